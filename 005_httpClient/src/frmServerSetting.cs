/*
 * Keeps five server and group settings as strings, copies them into the text boxes when the form
 * loads, and copies the boxes back only when OK is clicked. The caller reads the properties after
 * ShowDialog returns. No value is checked or parsed, so a port that is not a number comes back
 * exactly as typed.
 */
using System;
using System.Windows.Forms;

namespace httpClient
{
    /// <summary>
    /// Dialog for the message server's host, path and port and the group name and key. It opens
    /// with the values given and, on OK, hands back what the boxes hold; Cancel keeps the
    /// caller's values.
    /// </summary>
    public partial class frmServerSetting : Form
    {
        private string mHost = string.Empty;
        private string mPath = string.Empty;
        private string mPort = string.Empty;
        private string mGroupName = string.Empty;
        private string mGroupKey = string.Empty;

        public frmServerSetting(string host, string path, string port, string groupName, string groupKey)
        {
            InitializeComponent();
            // The properties are set before the form is shown so that the Load handler can copy
            // them into the boxes.
            Host = host;
            Path = path;
            Port = port;
            GroupName = groupName;
            GroupKey = groupKey;
        }

        public string Host
        {
            get { return mHost; }
            set { mHost = value; }
        }
        public string Path
        {
            get { return mPath; }
            set { mPath = value; }
        }
        public string Port
        {
            get { return mPort; }
            set { mPort = value; }
        }
        public string GroupName
        {
            get { return mGroupName; }
            set { mGroupName = value; }
        }
        public string GroupKey
        {
            get { return mGroupKey; }
            set { mGroupKey = value; }
        }

        private void frmServerSetting_Load(object sender, EventArgs e)
        {
            // Load runs when the form is first shown, so values set through the properties after
            // construction still appear.
            txtHost.Text = Host;
            txtPath.Text = Path;
            txtPort.Text = Port;
            txtGroupName.Text = GroupName;
            txtGroupKey.Text = GroupKey;
        }

        private void btnOK_Click(object sender, EventArgs e)
        {
            Host = txtHost.Text;
            Path = txtPath.Text;
            Port = txtPort.Text;
            GroupName = txtGroupName.Text;
            GroupKey = txtGroupKey.Text;
            // Setting DialogResult closes the modal dialog and makes ShowDialog return OK.
            this.DialogResult = DialogResult.OK;
        }
    }
}
