/*
 * A fixed-size error dialog with a logo, three message lines, contact labels and a dashed
 * separator, laid out by InitializeComponent. Beyond its controls, the form holds the references
 * its owner passes in. InitData stores a bpGarveFen and a ModelConfig. The DUMMY property then
 * stores the owning hardware configuration and, when that value is non-null, reloads bound and
 * non-bound data from it. The owner calls these in that order, after the constructor has created a
 * ZaldedorProtocol and the controls.
 */
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;
using System.Runtime.CompilerServices;
using Microsoft.VisualBasic.CompilerServices;
using MELVANEX;

namespace GARVEFEN.DUMMY
{
    /// <summary>
    /// InitializeComponent fixes the dialog at 329 by 311 client pixels, with no maximize or
    /// minimize box, centred on screen.
    /// </summary>
    [global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public class MainForm : Form
    {

        // Form overrides dispose to clean up the component list.
        [DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            // The finally block makes base.Dispose run even if disposing the component container
            // throws.
            try
            {
                // InitializeComponent never assigns components, so this null check is what lets
                // the disposing path reach base.Dispose without an exception.
                if (disposing && components != null)
                {
                    components.Dispose();
                }
            }
            finally
            {
                base.Dispose(disposing);
            }
        }

        // Required by the Windows Form Designer
        private System.ComponentModel.IContainer components;

        // NOTE: The following procedure is required by the Windows Form Designer
        // It can be modified using the Windows Form Designer.  
        // Do not modify it using the code editor.
        [DebuggerStepThrough()]
        private void InitializeComponent()
        {
            Label1 = new Label();
            Label2 = new Label();
            Label3 = new Label();
            picZaldedorLogo = new PictureBox();
            Label7 = new Label();
            llbWeb = new LinkLabel();
            Label6 = new Label();
            Label5 = new Label();
            Label4 = new Label();
            Label8 = new Label();
            lblUnderline = new Label();
            ((System.ComponentModel.ISupportInitialize)picZaldedorLogo).BeginInit();
            SuspendLayout();
            // 
            // Label1
            // 
            Label1.AutoSize = true;
            Label1.Font = new Font("Microsoft Sans Serif", 12F, FontStyle.Bold, GraphicsUnit.Point, Conversions.ToByte(222));
            Label1.Location = new Point(12, 83);
            Label1.Name = "Label1";
            Label1.Size = new Size(270, 20);
            Label1.TabIndex = 0;
            Label1.Text = "Utility of this device is not found.";
            // 
            // Label2
            // 
            Label2.AutoSize = true;
            Label2.Font = new Font("Microsoft Sans Serif", 12F, FontStyle.Regular, GraphicsUnit.Point, Conversions.ToByte(222));
            Label2.Location = new Point(12, 115);
            Label2.Name = "Label2";
            Label2.Size = new Size(304, 20);
            Label2.TabIndex = 1;
            Label2.Text = "Please contact Zaldedor Company to update";
            // 
            // Label3
            // 
            Label3.AutoSize = true;
            Label3.Font = new Font("Microsoft Sans Serif", 12F, FontStyle.Regular, GraphicsUnit.Point, Conversions.ToByte(222));
            Label3.Location = new Point(12, 145);
            Label3.Name = "Label3";
            Label3.Size = new Size(101, 20);
            Label3.TabIndex = 2;
            Label3.Text = "this program.";
            // 
            // picZaldedorLogo
            // 
            picZaldedorLogo.Image = My.Resources.Resources.zaldedor_logo;
            picZaldedorLogo.Location = new Point(2, 1);
            picZaldedorLogo.Name = "picZaldedorLogo";
            picZaldedorLogo.Size = new Size(326, 70);
            picZaldedorLogo.TabIndex = 3;
            picZaldedorLogo.TabStop = false;
            // 
            // Label7
            // 
            Label7.AutoSize = true;
            Label7.Font = new Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, Conversions.ToByte(222));
            Label7.ForeColor = SystemColors.ActiveCaption;
            Label7.Location = new Point(86, 282);
            Label7.Name = "Label7";
            Label7.Size = new Size(108, 16);
            Label7.TabIndex = 14;
            Label7.Text = "info@vendor.example";
            // 
            // llbWeb
            // 
            llbWeb.AutoSize = true;
            llbWeb.Font = new Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, Conversions.ToByte(222));
            llbWeb.Location = new Point(86, 257);
            llbWeb.Name = "llbWeb";
            llbWeb.Size = new Size(103, 16);
            llbWeb.TabIndex = 13;
            llbWeb.TabStop = true;
            llbWeb.Text = "www.vendor.example";
            // 
            // Label6
            // 
            Label6.AutoSize = true;
            Label6.Font = new Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, Conversions.ToByte(222));
            Label6.Location = new Point(19, 282);
            Label6.Name = "Label6";
            Label6.Size = new Size(45, 16);
            Label6.TabIndex = 12;
            Label6.Text = "Email:";
            // 
            // Label5
            // 
            Label5.AutoSize = true;
            Label5.Font = new Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, Conversions.ToByte(222));
            Label5.Location = new Point(19, 257);
            Label5.Name = "Label5";
            Label5.Size = new Size(61, 16);
            Label5.TabIndex = 11;
            Label5.Text = "Website:";
            // 
            // Label4
            // 
            Label4.AutoSize = true;
            Label4.Font = new Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, Conversions.ToByte(222));
            Label4.Location = new Point(19, 230);
            Label4.Name = "Label4";
            Label4.Size = new Size(107, 16);
            Label4.TabIndex = 10;
            Label4.Text = "Fax: 0-2000-0002";
            // 
            // Label8
            // 
            Label8.AutoSize = true;
            Label8.Font = new Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, Conversions.ToByte(222));
            Label8.Location = new Point(19, 205);
            Label8.Name = "Label8";
            Label8.Size = new Size(193, 16);
            Label8.TabIndex = 9;
            Label8.Text = "Tel: 0-2000-0000-1, 0-2000-0001";
            // 
            // lblUnderline
            // 
            lblUnderline.AutoSize = true;
            lblUnderline.Location = new Point(12, 177);
            lblUnderline.Name = "lblUnderline";
            lblUnderline.Size = new Size(289, 13);
            lblUnderline.TabIndex = 43;
            lblUnderline.Text = "----------------------------------------------------------------------------------------------";
            // 
            // MainForm
            // 
            AutoScaleDimensions = new SizeF(6F, 13F);
            AutoScaleMode = AutoScaleMode.Font;
            ClientSize = new Size(329, 311);
            Controls.Add(lblUnderline);
            Controls.Add(Label7);
            Controls.Add(llbWeb);
            Controls.Add(Label6);
            Controls.Add(Label5);
            Controls.Add(Label4);
            Controls.Add(Label8);
            Controls.Add(picZaldedorLogo);
            Controls.Add(Label3);
            Controls.Add(Label2);
            Controls.Add(Label1);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = false;
            MinimizeBox = false;
            Name = "MainForm";
            ShowIcon = false;
            StartPosition = FormStartPosition.CenterScreen;
            Text = "ERROR";
            ((System.ComponentModel.ISupportInitialize)picZaldedorLogo).EndInit();
            ResumeLayout(false);
            PerformLayout();
        }
        /// <summary>
        /// Each control has this shape: an internal virtual property over a private field. The
        /// setter is Synchronized, so each assignment holds the lock on the form instance.
        /// </summary>
        internal virtual Label Label1
        {
            get
            {
                return _Label1;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Label1 = value;
            }
        }

        private Label _Label1;
        internal virtual Label Label2
        {
            get
            {
                return _Label2;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Label2 = value;
            }
        }

        private Label _Label2;
        internal virtual Label Label3
        {
            get
            {
                return _Label3;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Label3 = value;
            }
        }

        private Label _Label3;
        internal virtual PictureBox picZaldedorLogo
        {
            get
            {
                return _picZaldedorLogo;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _picZaldedorLogo = value;
            }
        }

        private PictureBox _picZaldedorLogo;
        internal virtual Label Label7
        {
            get
            {
                return _Label7;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Label7 = value;
            }
        }

        private Label _Label7;
        internal virtual LinkLabel llbWeb
        {
            get
            {
                return _llbWeb;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _llbWeb = value;
            }
        }

        private LinkLabel _llbWeb;
        internal virtual Label Label6
        {
            get
            {
                return _Label6;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Label6 = value;
            }
        }

        private Label _Label6;
        internal virtual Label Label5
        {
            get
            {
                return _Label5;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Label5 = value;
            }
        }

        private Label _Label5;
        internal virtual Label Label4
        {
            get
            {
                return _Label4;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Label4 = value;
            }
        }

        private Label _Label4;
        internal virtual Label Label8
        {
            get
            {
                return _Label8;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Label8 = value;
            }
        }

        private Label _Label8;
        internal virtual Label lblUnderline
        {
            get
            {
                return _lblUnderline;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblUnderline = value;
            }
        }

        private Label _lblUnderline;

        /// <summary>
        /// Created once per form in the constructor, before any controls exist.
        /// </summary>
        private ZaldedorProtocol mProtocol;
        /// <summary>
        /// Both references are null until InitData runs. The form keeps the caller's objects, so
        /// changes made through them affect the owner's data.
        /// </summary>
        private bpGarveFen mGarveFen;
        private ModelConfig mModelConfig;

        /// <summary>
        /// Backing field for mHwConfig. Outside code writes it only through the DUMMY property
        /// setter.
        /// </summary>
        private DUMMY _mHwConfig;

        private DUMMY mHwConfig
        {
            get
            {
                return _mHwConfig;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _mHwConfig = value;
            }
        }


        public MainForm() : base()
        {
            mProtocol = new ZaldedorProtocol();
            // Builds every control and sets the dialog's fixed size and border style.
            InitializeComponent();
        }

        /// <summary>
        /// Stores both arguments as given, without checks, and always returns true, so the result
        /// carries no failure information.
        /// </summary>
        public bool InitData(bpGarveFen xGarvefen, ModelConfig xModelConfig)
        {
            mGarveFen = xGarvefen;
            mModelConfig = xModelConfig;
            return true;
        }





        /// <summary>
        /// The setter assigns first, then, for a non-null value, calls RefreshAllBindingSource
        /// before GetFromNonBindingData. Both routines read from the newly set owner.
        /// </summary>
        public DUMMY DUMMY
        {
            set
            {
                mHwConfig = value;
                if (mHwConfig != null)
                {
                    RefreshAllBindingSource();
                    GetFromNonBindingData();
                }

                var CurrentCh = mHwConfig.CurrentChannel;
            }

            get
            {
                return mHwConfig;
            }
        }


        /// <summary>
        /// First of the two reload steps run when the owner is assigned; it handles data-bound
        /// values.
        /// </summary>
        private void RefreshAllBindingSource()
        {
            
        }

        /// <summary>
        /// Runs after RefreshAllBindingSource, so non-bound values can rely on bindings already
        /// reloaded.
        /// </summary>
        private void GetFromNonBindingData()
        {
            // NOTE: ALL NON BINDING DATA MUST BE REFRESHED IN THIS ROUTINE
            
        }

        /// <summary>
        /// Write-back counterpart of GetFromNonBindingData: it sends non-bound values back toward
        /// the owner instead of reading them.
        /// </summary>
        private void SetToNonBindingData()
        {
            // NOTE: ALL NON BINDING DATA MUST BE WRITE BACK IN THIS ROUTINE
            
        }



    }
}
