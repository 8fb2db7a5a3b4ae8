using System;
using System.Windows.Forms;

namespace GARVEFEN.RC34 {
    public partial class MainForm : System.Windows.Forms.Form {
        //Form overrides dispose to clean up the component list.
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            try
            {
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

        private void btnRefresh_Click(object sender,EventArgs e) {
            tmrStatus.Enabled = false;
            tsStatus.Text = "";
            try {
            
            if (!mHwConfig.DoRegProg("ReadModem", mSystem.MAC_Address))  {
                throw new Exception(mHwConfig.ErrMessage);
            }

            if (!mHwConfig.DoRegProg("ReadRemote", mSystem.MAC_Address))  {
                throw new Exception(mHwConfig.ErrMessage);
            }
                   
            mHwConfig.UpdateObjectData();
            
            RefreshAllBindingSource();

            GetFromNonBindingData();
            
            tsStatus.Text= "Reading Status Completed.";

            tmrStatus.Enabled = true;

            if (string.IsNullOrEmpty(mRemote.Remote_IP)) {
                txtRemIP.Text = "0.0.0.0";
            } else {
                txtRemIP.Text = mRemote.Remote_IP;
            }

            if (mLocal.Modem_Status == 13) {
                txtConSt.Text = "Connected to Server";
            }
            else {
                txtConSt.Text = "Disconnected";
            }
            } catch (Exception ex) {
                tsStatus.Text = ex.Message;
                tmrStatus.Enabled = true;
            }

        }
    }
}
