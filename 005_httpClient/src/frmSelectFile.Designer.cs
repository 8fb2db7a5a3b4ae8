namespace httpClient
{
    partial class frmSelectFile
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        private void InitializeComponent()
        {
            this.lblDevice = new System.Windows.Forms.Label();
            this.chkConfig = new System.Windows.Forms.CheckBox();
            this.txtConfig = new System.Windows.Forms.TextBox();
            this.btnConfig = new System.Windows.Forms.Button();
            this.chkFirmware = new System.Windows.Forms.CheckBox();
            this.txtFirmware = new System.Windows.Forms.TextBox();
            this.btnFirmware = new System.Windows.Forms.Button();
            this.btnOK = new System.Windows.Forms.Button();
            this.btnCancel = new System.Windows.Forms.Button();
            this.SuspendLayout();
            // 
            // lblDevice
            // 
            this.lblDevice.AutoSize = true;
            this.lblDevice.Location = new System.Drawing.Point(12, 12);
            this.lblDevice.Name = "lblDevice";
            this.lblDevice.Size = new System.Drawing.Size(100, 13);
            this.lblDevice.TabIndex = 0;
            // 
            // chkConfig
            // 
            this.chkConfig.AutoSize = true;
            this.chkConfig.Location = new System.Drawing.Point(12, 40);
            this.chkConfig.Name = "chkConfig";
            this.chkConfig.Size = new System.Drawing.Size(120, 17);
            this.chkConfig.TabIndex = 1;
            this.chkConfig.Text = "Configuration file";
            this.chkConfig.CheckedChanged += new System.EventHandler(this.chk_CheckedChanged);
            // 
            // txtConfig
            // 
            this.txtConfig.Location = new System.Drawing.Point(30, 62);
            this.txtConfig.Name = "txtConfig";
            this.txtConfig.Size = new System.Drawing.Size(270, 20);
            this.txtConfig.TabIndex = 2;
            // 
            // btnConfig
            // 
            this.btnConfig.Location = new System.Drawing.Point(306, 60);
            this.btnConfig.Name = "btnConfig";
            this.btnConfig.Size = new System.Drawing.Size(66, 23);
            this.btnConfig.TabIndex = 3;
            this.btnConfig.Text = "Browse...";
            this.btnConfig.Click += new System.EventHandler(this.btnConfig_Click);
            // 
            // chkFirmware
            // 
            this.chkFirmware.AutoSize = true;
            this.chkFirmware.Location = new System.Drawing.Point(12, 94);
            this.chkFirmware.Name = "chkFirmware";
            this.chkFirmware.Size = new System.Drawing.Size(120, 17);
            this.chkFirmware.TabIndex = 4;
            this.chkFirmware.Text = "Firmware file";
            this.chkFirmware.CheckedChanged += new System.EventHandler(this.chk_CheckedChanged);
            // 
            // txtFirmware
            // 
            this.txtFirmware.Location = new System.Drawing.Point(30, 116);
            this.txtFirmware.Name = "txtFirmware";
            this.txtFirmware.Size = new System.Drawing.Size(270, 20);
            this.txtFirmware.TabIndex = 5;
            // 
            // btnFirmware
            // 
            this.btnFirmware.Location = new System.Drawing.Point(306, 114);
            this.btnFirmware.Name = "btnFirmware";
            this.btnFirmware.Size = new System.Drawing.Size(66, 23);
            this.btnFirmware.TabIndex = 6;
            this.btnFirmware.Text = "Browse...";
            this.btnFirmware.Click += new System.EventHandler(this.btnFirmware_Click);
            // 
            // btnOK
            // 
            this.btnOK.Location = new System.Drawing.Point(216, 152);
            this.btnOK.Name = "btnOK";
            this.btnOK.Size = new System.Drawing.Size(75, 23);
            this.btnOK.TabIndex = 7;
            this.btnOK.Text = "OK";
            this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
            // 
            // btnCancel
            // 
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btnCancel.Location = new System.Drawing.Point(297, 152);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(75, 23);
            this.btnCancel.TabIndex = 8;
            this.btnCancel.Text = "Cancel";
            // 
            // frmSelectFile
            // 
            this.AcceptButton = this.btnOK;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.btnCancel;
            this.ClientSize = new System.Drawing.Size(384, 188);
            this.Controls.Add(this.lblDevice);
            this.Controls.Add(this.chkConfig);
            this.Controls.Add(this.txtConfig);
            this.Controls.Add(this.btnConfig);
            this.Controls.Add(this.chkFirmware);
            this.Controls.Add(this.txtFirmware);
            this.Controls.Add(this.btnFirmware);
            this.Controls.Add(this.btnOK);
            this.Controls.Add(this.btnCancel);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmSelectFile";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Create Message";
            this.Load += new System.EventHandler(this.frmSelectFile_Load);
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion

        private System.Windows.Forms.Label lblDevice;
        private System.Windows.Forms.CheckBox chkConfig;
        private System.Windows.Forms.TextBox txtConfig;
        private System.Windows.Forms.Button btnConfig;
        private System.Windows.Forms.CheckBox chkFirmware;
        private System.Windows.Forms.TextBox txtFirmware;
        private System.Windows.Forms.Button btnFirmware;
        private System.Windows.Forms.Button btnOK;
        private System.Windows.Forms.Button btnCancel;
    }
}
