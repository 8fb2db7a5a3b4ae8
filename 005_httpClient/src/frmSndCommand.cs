using System;
using System.Windows.Forms;

namespace httpClient
{
    /// <summary>
    /// Dialog that picks one command for the device. Each option button carries its eCOMMAND in
    /// Tag; OK sets command from the checked one, and with none checked it stays noCommand.
    /// </summary>
    public partial class frmSndCommand : Form
    {
        public enum eCOMMAND
        {
            noCommand,
            createBackup,
            createClear,
            createNothing,
            editRemoveTag,
            uploadCfgFile,
            uploadLogFile,
            editUnremoveTag,
            syncTime
        }

        private eCOMMAND mCommand = eCOMMAND.noCommand;

        public frmSndCommand()
        {
            InitializeComponent();
        }

        public eCOMMAND command
        {
            get { return mCommand; }
            set { mCommand = value; }
        }

        private void btnOK_Click(object sender, EventArgs e)
        {
            command = eCOMMAND.noCommand;
            foreach (Control ctl in grpCommand.Controls)
            {
                RadioButton rb = ctl as RadioButton;
                if ((rb != null) && rb.Checked)
                {
                    command = (eCOMMAND)rb.Tag;
                }
            }
            this.DialogResult = DialogResult.OK;
        }
    }
}
