using System;
using System.IO;
using System.Windows.Forms;

namespace httpClient
{
    /// <summary>
    /// Dialog that picks the configuration file and/or the firmware file of a new message to one
    /// device. The Browse dialogs start in ConfigPath and FirmwarePath of httpClientConfig.xml
    /// and save the chosen folder back there. On OK, ConfigName and FirmwareName hold the paths
    /// of the checked choices and string.Empty for the others.
    /// </summary>
    public partial class frmSelectFile : Form
    {
        private string mModel = string.Empty;
        private string mSerial = string.Empty;
        private string mFirmwareName = string.Empty;
        private string mCfgName = string.Empty;
        private bool mEnableUploadFirmware = true;
        private bool mEnableUploadConfig = true;

        public frmSelectFile(string model, string serial)
        {
            InitializeComponent();
            mModel = model;
            mSerial = serial;
        }

        public bool enableUplaodConfig
        {
            get { return mEnableUploadConfig; }
            set { mEnableUploadConfig = value; }
        }
        public bool enableUploadFirmware
        {
            get { return mEnableUploadFirmware; }
            set { mEnableUploadFirmware = value; }
        }
        public string FirmwareName
        {
            get { return mFirmwareName; }
            set { mFirmwareName = value; }
        }
        public string ConfigName
        {
            get { return mCfgName; }
            set { mCfgName = value; }
        }

        /// <summary>
        /// A choice the owner does not allow stays unchecked and disabled.
        /// </summary>
        private void frmSelectFile_Load(object sender, EventArgs e)
        {
            lblDevice.Text = "Model: " + mModel + "    Serial: " + mSerial;
            chkConfig.Enabled = enableUplaodConfig;
            chkFirmware.Enabled = enableUploadFirmware;
            chkConfig.Checked = false;
            chkFirmware.Checked = false;
            chk_CheckedChanged(sender, e);
        }

        private void chk_CheckedChanged(object sender, EventArgs e)
        {
            txtConfig.Enabled = chkConfig.Checked;
            btnConfig.Enabled = chkConfig.Checked;
            txtFirmware.Enabled = chkFirmware.Checked;
            btnFirmware.Enabled = chkFirmware.Checked;
        }

        /// <summary>
        /// Shows an open dialog starting in the folder of the settings file and returns the chosen
        /// file, or string.Empty when cancelled.
        /// </summary>
        private string browseFile(string title, string filter, bool firmware)
        {
            InitialCfg cfg = new InitialCfg();
            cfg.readInitialFile();
            OpenFileDialog fDlg = new OpenFileDialog();
            fDlg.Title = title;
            fDlg.Filter = filter;
            fDlg.InitialDirectory = firmware ? cfg.FirmwarePath : cfg.ConfigFilePath;
            if (fDlg.ShowDialog() != DialogResult.OK)
            {
                return string.Empty;
            }
            if (firmware)
            {
                cfg.FirmwarePath = System.IO.Path.GetDirectoryName(fDlg.FileName);
            }
            else
            {
                cfg.ConfigFilePath = System.IO.Path.GetDirectoryName(fDlg.FileName);
            }
            cfg.writeInitialFile();
            return fDlg.FileName;
        }

        private void btnConfig_Click(object sender, EventArgs e)
        {
            string fileName = browseFile("Select a configuration file", "Configuration files (*.cfg)|*.cfg|All file (*.*)|*.*", false);
            if (fileName != string.Empty)
            {
                txtConfig.Text = fileName;
            }
        }

        private void btnFirmware_Click(object sender, EventArgs e)
        {
            string fileName = browseFile("Select a firmware file", "Firmware files (*.bin)|*.bin|All file (*.*)|*.*", true);
            if (fileName != string.Empty)
            {
                txtFirmware.Text = fileName;
            }
        }

        private void btnOK_Click(object sender, EventArgs e)
        {
            ConfigName = chkConfig.Checked ? txtConfig.Text : string.Empty;
            FirmwareName = chkFirmware.Checked ? txtFirmware.Text : string.Empty;
            this.DialogResult = DialogResult.OK;
        }
    }
}
