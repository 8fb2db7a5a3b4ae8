/*
 * Windows Forms client that lists devices and their inbox and outbox messages in a tree and lets
 * the user upload files, send commands, download attachments and delete messages on an HTTP
 * message server. Device, message, upload, delete and command requests go through the Command
 * object created in the Load handler, which receives the form's progress and label methods as
 * callbacks; file downloads use DownloadFile and are checked with Errordetection.
 * refreshInfomation fills mLstDev and mLstMsg, and refreshTreeview turns them into nodes whose
 * Name marks their role and whose Tag holds the device or Message. A node click records the node
 * and its role in devSelectedNode, which the toolbar and context-menu handlers then read, so those
 * actions depend on a prior click. Progress runs on tmrProcess, and waitProgress pumps messages
 * until the timer reports the bar as full.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using System.Xml.XPath;

namespace httpClient
{
    public partial class frmClient : Form
    {
        #region ParamsDefines

        /// <summary>
        /// Node Name values that getDevNodeInfo gives each tree level and that
        /// trvDevInfo_NodeMouseClick switches on to decide what a click selected. Both sides use
        /// these constants, so a changed value stays consistent. Description nodes and message-line
        /// nodes are not in that switch and count as no selection.
        /// </summary>
        private const string cTitleNodeName = "TitleNode";
        private const string cAttachNodeName = "AttachNode";
        private const string cDeviceNodeName = "DeviceNode";
        private const string cInboxNodeName = "InboxNodename";
        private const string cOutboxNodeName = "OutboxNodeName";
        private const string cDescriptionName = "DescriptionName";
        private const string cMessageNodeName = "MessageNode";

        /// <summary>
        /// Texts shown in the tree. cCommandText is also the title given to messages by
        /// sendControlCommand and a case label for upper-cased outbox titles in getDevNodeInfo, so
        /// a title returned as COMMAND in any letter case lands in that branch.
        /// </summary>
        private const string cInboxText = "INBOX";
        private const string cOutboxText = "OUTBOX";
        private const string cDescriptionText = "DESCRIPTION";
        private const string cAttactText = "ATTACH";
        private const string cCommandText = "COMMAND";
        private const string cMessageText = "MESSAGE";
        /// <summary>
        /// Default for the Wisserv property, which every Command request sends as its version
        /// argument.
        /// </summary>
        private const string WISSERV_VER = "1.0.0";

        /// <summary>
        /// Script name that getPath appends to the configured Path.
        /// </summary>
        private const string mMessagePath = "message.php";

        /// <summary>
        /// applicationError is the title of the tree-building error boxes; the texts below it are
        /// what createSendCommandMsg maps each frmSndCommand choice to before sending.
        /// </summary>
        private const string applicationError = "APPLICATION ERROR";
        private const string uploadConfigFileCommand = "UPLOAD CONFIG FILE";
        private const string uploadLogFileCommand = "UPLOAD LOG FILE";
        private const string createNothingCommand = "CREATE NOTHING";
        private const string createBackupCommand = "CREATE BACKUP";
        private const string createClearCommand = "CREATE CLEAR";
        private const string editRemoveCommand = "EDIT REMOVE";
        private const string editUnRemoveCommand = "EDIT UNREMOVE";
        private const string synchronizeCurrentTime = "SYNC TIME";

        #endregion

        #region StructParams

        /// <summary>
        /// Indexes into imgList as keyed in InitializeComponent: 0 CL27.png, 1 Description.png, 2
        /// inbox.png, 3 outbox.png, 4 Mail_Close.png, 5 Attach.png, 6 Mail_Open.png. So
        /// MAILOPEN_INDEX, which getDevNodeInfo uses for PENDING titles, shows the image keyed
        /// Mail_Close.png, and MAILCLOSE_INDEX, used for SENT titles, shows the one keyed
        /// Mail_Open.png.
        /// </summary>
        private enum IMAGE_INDEX:int
        {
            DEVICE_INDEX = 0,
            DESCRIPTION_INDEX = 1,
            INBOX_INDEX = 2,
            OUTBOX_INDEX = 3,
            MAILOPEN_INDEX = 4,
            ATTACH_INDEX = 5,
            MAILCLOSE_INDEX = 6
        }
        /// <summary>
        /// Role of the last clicked node, which trvDevInfo_NodeMouseClick derives from the node
        /// Name. Because devSelectedNode is a struct field, its role is NONE (0) and its node null
        /// before the first click.
        /// </summary>
        private enum NODE_SELECT:int
        {
            NONE = 0,
            DEVICENODE = 1,
            MSGBOXNODE = 2,
            MSGTITLENODE = 3,
            MSGATTACHNODE = 4
        }

        /// <summary>
        /// Pairs the clicked node with its role. Handlers that act on the selection start at
        /// selectNode and walk Parent from it, so they rely on the device, box, title, attachment
        /// layout that getDevNodeInfo builds.
        /// </summary>
        private struct DEVNODE
        {
            public TreeNode selectNode;
            public NODE_SELECT nodeType;
        }

        #endregion

        #region ExternalParams

        /// <summary>
        /// Results of the last refreshInfomation: the devices returned for the model and serial
        /// filter, and the messages of those devices or of one device. refreshInfomation clears
        /// both before fetching, so after a failed fetch they can be empty while the old lists are
        /// gone.
        /// </summary>
        private List<device> mLstDev = null;
        private List<Message> mLstMsg = null;
        /// <summary>
        /// Created in clientFrm_Load with the form's progress and label methods as callbacks. Every
        /// request except file downloads goes through it, so nothing that sends a request may run
        /// before Load.
        /// </summary>
        private Command mCmdObj = null;

        /// <summary>
        /// Selection state written by trvDevInfo_NodeMouseClick and read by the delete, upload,
        /// download and send-command handlers.
        /// </summary>
        private DEVNODE devSelectedNode;

        /// <summary>
        /// About window opened by tspBtnAbout_Click.
        /// </summary>
        private frmAbout mAboutFrm;

        /// <summary>
        /// Cursor saved by inactiveMouseCursor and put back by activeMouseCursor; the two are meant
        /// to bracket each long action in that order.
        /// </summary>
        private Cursor mSavedCursor = null;

        /// <summary>
        /// Delegate called with no arguments when the form starts closing. It is set from outside
        /// through the clearInstance property and skipped while null.
        /// </summary>
        private clearInstanceNumber mClearInstance = null;

        private string mProgramName = string.Empty;

        #endregion

        #region gloabalVariable

        /// <summary>
        /// Connection and group settings. Each request reads them anew through the get helpers, so
        /// a change made in the Setting dialog applies from the next request on.
        /// </summary>
        private string mServerName = string.Empty;
        private string mServerPort = string.Empty;
        private string mServerPath = string.Empty;

        /// <summary>
        /// File names picked in frmSelectFile. createMessageUploadFile stores them here and
        /// uploadProcess reads them back to choose which upload to make.
        /// </summary>
        private string mCfgName = string.Empty;
        private string mFirmwareName = string.Empty;

        /// <summary>
        /// mDeviceModel is the model sent on device, message, upload and command requests. The name
        /// and serial used for filtering come from the filter text boxes, not from mDeviceName or
        /// mSerialNumber.
        /// </summary>
        private string mDeviceModel = string.Empty;
        private string mDeviceName = string.Empty;
        private string mGroupName = string.Empty;
        private string mGroupKey = string.Empty;
        private string mWisserv = WISSERV_VER;
        private string mSerialNumber = string.Empty;

        /// <summary>
        /// Passed to frmSelectFile by createMessageUploadFile to allow or block firmware files; the
        /// config flag below does the same for config files.
        /// </summary>
        public bool enableUploadFirmware {
            get { return mEnableUploadFirmware; }
            set { mEnableUploadFirmware = value; }
        }
        public bool enableUploadConfig
        {
            get { return mEnableUploadConfig;}
            set { mEnableUploadConfig = value;}
        }
        /// <summary>
        /// Decides whether the Send Command item of the outbox context menu is enabled each time
        /// that menu opens; false unless the owner sets it.
        /// </summary>
        public bool enableSendCommand
        {
            get { return mEnableSendCommand; }
            set { mEnableSendCommand = value; }
        }
        #region Invoke
        /// <summary>
        /// Setter through which the owner hands in the delegate that frmClient_FormClosing calls.
        /// </summary>
        public clearInstanceNumber clearInstance
        {
            get { return mClearInstance; }
            set { mClearInstance = value; }
        }
        #endregion

        /// <summary>
        /// Copied to the window title by the Load handler and passed to frmAbout.
        /// </summary>
        public string ProgramName
        {
            get { return mProgramName; }
            set { mProgramName = value; }
        }
        public string ServerName
        {
            get { return mServerName;}
            set { mServerName = value;}
        }
        /// <summary>
        /// Base path on the server. getPath adds the message script to it, while downloadFile with
        /// an index uses it as it stands.
        /// </summary>
        public string Path
        {
            get { return mServerPath; }
            set { mServerPath = value; }
        }
        /// <summary>
        /// Kept as text: getMessage parses it with int.TryParse and the download paths with
        /// Convert.ToInt16.
        /// </summary>
        public string Port
        {
            get { return mServerPort;}
            set { mServerPort = value;}
        }
        public string FirmwareName
        {
            get { return mFirmwareName; }
            set { mFirmwareName = value; }
        }
        public string ConfigName
        {
            get { return mCfgName;}
            set { mCfgName = value;}
        }
        public string GroupName
        {
            get { return mGroupName;}
            set { mGroupName = value;}
        }
        public string GroupKey
        {
            get { return mGroupKey;}
            set { mGroupKey = value;}
        }
        public string Wisserv
        {
            get { return mWisserv; }
            set { mWisserv = value; }
        }

        #endregion

        #region ProgList

        /// <summary>
        /// Backing field for ProgessStatus: tmrProcess_Tick and updateProgressbar write it and
        /// waitProgress polls it.
        /// </summary>
        private bool mProgressState = false;
        /// <summary>
        /// Upload of firmware and config starts allowed and sending commands from the outbox menu
        /// starts blocked, until the owner sets the public properties.
        /// </summary>
        private bool mEnableUploadFirmware = true;
        private bool mEnableUploadConfig = true;
        private bool mEnableSendCommand = false;
        /// <summary>
        /// Progress run state: mTickCount counts the ticks of the current run, mTickLimit is its
        /// tick limit and step is added to the bar on each tick.
        /// </summary>
        private int mTickCount = 0;
        private int step = 1;
        private int mTickLimit = 0;

        public bool ProgessStatus
        {
            get { return mProgressState;}
            set { mProgressState = value;}
        }

        #endregion

        #region DeviceParams

        public string DeviceName
        {
            get { return mDeviceName; }
            set { mDeviceName = value; }
        }
        public string DeviceModel
        {
            get { return mDeviceModel; }
            set { mDeviceModel = value; }
        }
        public string SerialNumber
        {
            get { return mSerialNumber; }
            set { mSerialNumber = value; }
        }

        #endregion

        #region Initial

        /// <summary>
        /// Without a program name the window title becomes empty at Load, because ProgramName
        /// defaults to an empty string.
        /// </summary>
        public frmClient()
        {
            InitializeComponent();
        }
        /// <summary>
        /// ProgramName is set after InitializeComponent, so it is in place when the Load handler
        /// copies it to the title.
        /// </summary>
        public frmClient(string programName)
        {
            InitializeComponent();
            ProgramName = programName;
        }

        ~frmClient()
        {
            if (mLstDev != null)
            {
                mLstDev = null;
            }
            if (mLstMsg != null)
            {
                mLstMsg = null;
            }
            if (mCmdObj != null)
            {
                mCmdObj = null;
            }
            if (this.Tag != null)
            {
                Form tempFrm = (Form)this.Tag;
                tempFrm.Enabled = true;
                this.Tag = null;
            }
        }

        #endregion

        #region ProcessGUI

        /// <summary>
        /// Adds step to the bar once per tick, for at most mTickLimit ticks. Example with step 1,
        /// a bar starting at 0 and the default Maximum of 100: ticks 1 to 99 set values 1 to 99.
        /// Tick 100 computes 100, which is not below Maximum, so the bar stays at 99, ProgessStatus
        /// becomes true and the timer stops. At the 10 ms interval set by updateProgressbar that is
        /// 100 ticks of 10 ms.
        /// </summary>
        private void tmrProcess_Tick(object sender, EventArgs e)
        {
            int val = this.tsmProgress.Value;
            if (mTickCount < mTickLimit)
            {
                this.ProgessStatus = false;
                mTickCount += 1;
                val += this.step;
                if (val < tsmProgress.Maximum)
                {
                    this.tsmProgress.Value = val;
                }
                else
                {
                    this.ProgessStatus = true;
                    tmrProcess.Stop();
                }
            }
        }

        /// <summary>
        /// Shows the status label if hidden and sets it to status followed by msg. Command receives
        /// this method as a callback; clearProcessStatus calls it with two empty strings before
        /// hiding the label.
        /// </summary>
        public void updateLbl(string status, string msg)
        {
            if (!tsmLabelStatus.Visible)
            {
                tsmLabelStatus.Visible = true;
            }
            tsmLabelStatus.Text = status + msg;
        }

        public void hideLbl()
        {
            tsmLabelStatus.Visible = false;
        }

        public void showLbl()
        {
            tsmLabelStatus.Visible = true;
        }

        /// <summary>
        /// Stops the timer only. Value, tick count and ProgessStatus stay as they are, so
        /// clearProcessStatus is still needed for a full reset.
        /// </summary>
        public void stopProgress()
        {
            this.tmrProcess.Stop();
        }

        /// <summary>
        /// Sets the tick interval in milliseconds and restarts the timer so the new interval counts
        /// from now. Timer.Interval throws ArgumentOutOfRangeException for values below 1. A later
        /// updateProgressbar with a positive limit sets the interval back to 10.
        /// </summary>
        public void progressSpeed(int speed)
        {
            this.tmrProcess.Stop();
            this.tmrProcess.Interval = speed;
            this.tmrProcess.Start();
        }
        /// <summary>
        /// Sets how much each tick adds to the bar; updateProgressbar(0) puts it back to 1.
        /// </summary>
        public void progressStep(int nstep)
        {
            this.step = nstep;
        }
        public void hideProgressBar()
        {
            tsmProgress.Visible = false;
        }
        public void showProgressBar()
        {
            if (!tsmProgress.Visible)
            {
                tsmProgress.Visible = true;
            }
        }
        /// <summary>
        /// tickLimit is not a share of the bar but the tick limit, mTickLimit. Zero or less resets
        /// the counters, value, step and status and stops the timer. A positive value restarts the
        /// tick count but keeps the bar's current value, so the animation goes on from wherever the
        /// bar stands. Callers that want it to start from 0 call clearProcessStatus first.
        /// </summary>
        public void updateProgressbar(int tickLimit)
        {
            // showProgressBar runs on both branches, so even a reset leaves the bar visible;
            // clearProcessStatus hides it afterwards.
            showProgressBar();
            if (tickLimit <= 0)
            {
                mTickCount = 0;
                mTickLimit = 0;
                tsmProgress.Value = 0;
                ProgessStatus = false;
                step = 1;
                tmrProcess.Stop();
            }
            else
            {
                // The interval is forced back to 10 ms on every start, replacing any value set
                // earlier through progressSpeed.
                tmrProcess.Enabled = true;
                tmrProcess.Interval = 10;
                mTickCount = 0;
                mTickLimit = tickLimit;
                this.tmrProcess.Start();
            }
        }

        /// <summary>
        /// Blocks the caller until the progress timer has pushed the bar to its Maximum. It pumps
        /// the message queue with Application.DoEvents so that tmrProcess_Tick can run on this same
        /// UI thread. ProgessStatus turns true only inside the tick handler, when the next value
        /// would reach Maximum. A run that uses up its mTickLimit ticks before that point leaves
        /// it false. While this loops, clicks and other UI events are dispatched, so a handler can
        /// be entered again before the first call returns.
        /// </summary>
        public void waitProgress()
        {
            while (ProgessStatus == false)
            {
                Application.DoEvents();
            }
        }

        /// <summary>
        /// Full reset used after each request path: updateProgressbar(0) zeroes counters, value and
        /// step and stops the timer, then label and bar are emptied and hidden. Hiding has to come
        /// last because updateProgressbar makes the bar visible.
        /// </summary>
        public void clearProcessStatus()
        {
            updateProgressbar(0);
            updateLbl("", "");
            hideProgressBar();
            hideLbl();
        }

        #endregion

        #region Operation

        private string getServerName()
        {
            return ServerName;
        }
        /// <summary>
        /// Returns the bare configured path without the message script; only downloadFile with an
        /// index uses it.
        /// </summary>
        private string getserverPath()
        {
            return mServerPath;
        }

        /// <summary>
        /// Request path for every message-script call: Path plus "/message.php". Path "srv" gives
        /// "srv/message.php", and an empty Path gives "/message.php", so the result is never empty.
        /// </summary>
        private string getPath()
        {
            string path = Path + "/" + mMessagePath;
            return path;
        }

        private string getPort()
        {
            return Port;
        }
        private string getWisservVersion()
        {
            return Wisserv;
        }
        private string getDeviceModel()
        {
            return DeviceModel;
        }
        /// <summary>
        /// Reads the Serial filter box, not the SerialNumber property, so refreshes and the upload
        /// dialog use what the user typed there.
        /// </summary>
        private string getDeviceSerial()
        {
            return this.txtSerial.Text;
        }
        /// <summary>
        /// Reads the Name filter box, not the DeviceName property.
        /// </summary>
        private string getDeviceName()
        {
            return this.txtdevName.Text;
        }
        private string getGroupName()
        {
            return GroupName;
        }
        private string getGroupKey()
        {
            return GroupKey;
        }

        private void addDeviceToTreeView(ref TreeView devView, List<device> devLst)
        {
            devView.Nodes.Clear();
        }
        
        /// <summary>
        /// Empties the tree, which also removes the sample nodes that InitializeComponent puts
        /// there, between BeginUpdate and EndUpdate so it redraws once.
        /// </summary>
        private void initialDeviceTreeView()
        {
            this.trvDevInfo.BeginUpdate();
            this.trvDevInfo.Nodes.Clear();
            this.trvDevInfo.EndUpdate();
        }

        /// <summary>
        /// Disables the refresh button, About, Setting, the tree and both filter boxes while a
        /// refresh runs and moves focus to Close, which stays enabled.
        /// </summary>
        private void inactiveControl()
        {
            this.btnRefresh.Enabled = false;
            this.tspBtnAbout.Enabled = false;
            this.tspBtnSetting.Enabled = false;
            this.trvDevInfo.Enabled = false;
            this.txtdevName.Enabled = false;
            this.txtSerial.Enabled = false;
            this.tspBtnClose.Select();
        }

        /// <summary>
        /// Reverses inactiveControl and puts focus on the refresh button.
        /// </summary>
        private void activeControl()
        {
            this.btnRefresh.Enabled = true;
            this.tspBtnAbout.Enabled = true;
            this.tspBtnSetting.Enabled = true;
            this.trvDevInfo.Enabled = true;
            this.txtdevName.Enabled = true;
            this.txtSerial.Enabled = true;
            this.btnRefresh.Select();
            this.btnRefresh.Focus();
        }

        /// <summary>
        /// Saves the current cursor and shows the wait cursor; activeMouseCursor restores the saved
        /// cursor and clears the field.
        /// </summary>
        private void inactiveMouseCursor()
        {
            mSavedCursor = Cursor.Current;
            Cursor.Current = Cursors.WaitCursor;
        }

        private void activeMouseCursor()
        {
            Cursor.Current = mSavedCursor;
            mSavedCursor = null;
        }

        private string[] getMessageID()
        {
            string[] msgID = new string[5];
            return msgID;
        }

        private bool deleteMessage(string[] msgID)
        {
            bool rv = false;
            int n = 0;
            for (int i = 0; i < msgID.Length; i++)
            {
                if (msgID[i] != string.Empty)
                {
                    n += 1;
                }
            }
            if (n == 0)
            {
                // Tell GUI not select message
                MessageBox.Show("Please selecte message which would be delete.", "Message Selection Information", MessageBoxButtons.OK, MessageBoxIcon.Information);
                return false;
            }

            // Server and group values are read at call time and handed to Command together with
            // all IDs, so the whole list is deleted in one call.
            string server_name = getServerName();
            string server_path = getPath();
            string server_port = getPort();
            string wisserv_ver = getWisservVersion();
            string group_name = getGroupName();
            string group_key = getGroupKey();

            // Returns what Command reports; exceptions from the request reach the caller, which
            // maps them with indicateHeader.
            try
            {
                rv = mCmdObj.deleteMessage(msgID, server_name, server_path, server_port, wisserv_ver, group_name, group_key);
            }
            catch (Exception ex)
            {
                throw ex;
            }
            if (rv == false)
            {
                return false;
            }
            return rv;
        }

        /// <summary>
        /// Deletes one message by ID through Command with the current server and group settings and
        /// returns its result. Failures come back as exceptions that DeleteSelectFunction shows.
        /// </summary>
        private bool deleteMessage(string msgID)
        {
            bool rv = false;
            string server_name = getServerName();
            string server_path = getPath();
            string server_port = getPort();

            string wisserv_ver = getWisservVersion();
            string group_name = getGroupName();
            string group_key = getGroupKey();
            try
            {
                rv = mCmdObj.deleteMessage(msgID, server_name, server_path, server_port, wisserv_ver, group_name, group_key);
            }
            catch (Exception ex)
            {
                throw ex;
            }
            if (rv == false)
            {
                return false;
            }
            return rv;
        }
        /// <summary>
        /// Asks the server, through Command, for devices matching the model and serial. The refresh
        /// flag Command may set is not read here. A null result makes refreshInfomation return -1,
        /// shown as model not found.
        /// </summary>
        private List<device> getDeviceListFromServer(string deviceModel, string serialNumber)
        {
            bool fRefresh = false;
            List<device> tmpDev = null;
            string server_name = getServerName();
            string server_port = getPort();
            string server_path = getPath();

            string wisserv_ver = getWisservVersion();
            string group_name = getGroupName();
            string group_key = getGroupKey();

            try
            {
                tmpDev = mCmdObj.getDeviceList(deviceModel, serialNumber, server_name, server_path, server_port, wisserv_ver, group_name, group_key, ref fRefresh);
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return tmpDev;
        }
        /// <summary>
        /// Fetches the messages of each listed device in turn and appends them, so N devices mean N
        /// requests. The first failing request aborts the whole fetch by rethrowing.
        /// </summary>
        private List<Message> getMessageForAll(List<device> lstDev, ref Command cmdObj)
        {
            List<Message> messages = new List<Message>();
            List<Message> msgLst = null;
            bool fRefresh = false;

            string server_name = getServerName();
            string server_path = getPath();
            string server_port = getPort();

            string wisserv_ver = getWisservVersion();
            string group_name = getGroupName();
            string group_key = getGroupKey();
            foreach (device dev in lstDev)
            {
                try
                {
                    // The first argument is passed empty; model and serial come from each listed
                    // device.
                    msgLst = cmdObj.getMessageList("", dev.Model, dev.SerialNumber,
                                                   server_name, server_path, server_port,
                                                   wisserv_ver, group_name, group_key,
                                                   ref fRefresh);
                }
                catch (Exception ex)
                {
                    messages = null;
                    throw ex;
                }
                foreach (Message tempMsg in msgLst)
                {
                    messages.Add(tempMsg);
                }
            }
            msgLst.Clear();
            return messages;
        }
        private List<Message> getMessageForDevice(List<device> lstDev, ref Command cmdObj)
        {
            List<Message> messages = new List<Message>();
            bool fRefresh = false;
            foreach(device dev in lstDev)
            {
                List<Message> msgLst = null;
                string server_name = getServerName();
                string server_path = getPath();
                string server_port = getPort();

                string wisserv_ver = getWisservVersion();
                string group_name = getGroupName();
                string group_key = getGroupKey();
                try
                {
                    msgLst = cmdObj.getMessageList(
                               "",
                                dev.Model,
                                dev.SerialNumber,
                                server_name, 
                                server_path, 
                                server_port,
                                wisserv_ver, 
                                group_name, 
                                group_key, 
                                ref fRefresh);
                }
                catch (Exception ex)
                {
                    messages = null;
                    throw ex;
                }
                foreach (Message tempMsg in msgLst)
                {
                    messages.Add(tempMsg);
                }
                msgLst.Clear();
            }
            return messages;
        }
        /// <summary>
        /// Single message request for one model and serial. The messages are copied into a new list
        /// before the list Command returned is cleared, so the result keeps them.
        /// </summary>
        private List<Message> getMessageForDevice(string dev, string serialNum, ref Command cmdObj)
        {
            List<Message> messages = new List<Message>();
            bool fRefresh = false;
            List<Message> msgLst = null;
                string server_name = getServerName();
                string server_path = getPath();
                string server_port = getPort();

                string wisserv_ver = getWisservVersion();
                string group_name = getGroupName();
                string group_key = getGroupKey();
                try
                {
                    msgLst = cmdObj.getMessageList(
                               "",
                                dev,
                                serialNum,
                                server_name, 
                                server_path, 
                                server_port,
                                wisserv_ver, 
                                group_name, 
                                group_key, 
                                ref fRefresh);
                }
                catch (Exception ex)
                {
                    messages = null;
                    throw ex;
                }
                foreach (Message tempMsg in msgLst)
                {
                    messages.Add(tempMsg);
                }
                msgLst.Clear();
            return messages;
        }
        /// <summary>
        /// Picks the fetch by the serial filter. An empty serial asks for every listed device, one
        /// request each; any other serial makes one request for that model and serial, and the
        /// device list then serves only for the null check.
        /// </summary>
        private List<Message> getMessageListFromServer(List<device> lstDev, string devModel, string serialNum)
        {
            if(lstDev == null)
            {
                return null;
            }
            List<Message> lstMsg = null;
                if (serialNum == string.Empty)
                {
                    lstMsg = getMessageForAll(lstDev, ref mCmdObj);
                }
                else
                {
                    lstMsg = getMessageForDevice(devModel, serialNum, ref mCmdObj);
                }
            return lstMsg;
        }
        /// <summary>
        /// Maps an exception message to a dialog title and, for marked errors, trims the marker
        /// from the message. "NETWORK_ERR#" is tested before "CONNECTION_ERR#". Everything after
        /// the first '#' is kept: "NETWORK_ERR#Timed out" becomes title "NETWORK ERROR" and message
        /// "Timed out". Messages with neither marker lose an "APPLICATION_ERR#" marker, keep the
        /// rest of their text and get "VERIFY ERROR", whichever switch case they match.
        /// </summary>
        private string indicateHeader(ref string exMsg)
        {
            string strheader = "Error";
            if (!exMsg.Contains(Command.CONN_ERR) && !exMsg.Contains(Command.NW_ERR))
            {
                exMsg = exMsg.Replace(Command.APP_ERR, "");
                switch (exMsg)
                {
                    case Command.GRPKEY_ERR_EX:
                    case Command.GRPNAME_ERR_EX:
                    case Command.GRP_ERR_EX:
                    case Command.UNKWN_ERR_EX:
                        strheader = Command.VR_ERR_HEAD;
                        break;
                    default:
                        strheader = Command.VR_ERR_HEAD;
                        break;
                }
            }
            else if (exMsg.Contains(Command.NW_ERR))
            {
                strheader = Command.NW_ERR_HEAD;
                exMsg = exMsg.Substring(exMsg.IndexOf("#") + 1);
            }
            else if (exMsg.Contains(Command.CONN_ERR))
            {
                strheader = Command.CN_ERR_HEAD;
                exMsg = exMsg.Substring(exMsg.IndexOf("#") + 1);
            }
            return strheader;
        }
        /// <summary>
        /// Reloads mLstDev and then mLstMsg and returns -1 when the device call gives null, 0
        /// otherwise. Exceptions from either call go to the caller.
        /// </summary>
        private int refreshInfomation(string deviceModel, string serialNumber)
        {
            if (mLstDev != null)
            {
                mLstDev.Clear();
            }
            if (mLstMsg != null)
            {
                mLstMsg.Clear();
            }
            try
            {
                mLstDev = getDeviceListFromServer(deviceModel, serialNumber);
            }
            catch (Exception ex)
            {
                throw ex;
            }
            // Progress left by the device request is reset before the message fetch, whether or
            // not a list came back.
            clearProcessStatus();
            if (mLstDev == null)
            {
                return -1;
            }
            try
            {
                // Uses the freshly loaded device list; with an empty serial filter this makes one
                // request per device.
                mLstMsg = getMessageListFromServer(mLstDev, deviceModel, serialNumber);
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return 0;
        }

        /// <summary>
        /// Runs when the form opens: sets the title, clears the sample tree, resets progress,
        /// disables the action buttons and creates mCmdObj, then loads devices and messages and
        /// builds the tree. The filters come from the text boxes, which start empty, so the first
        /// load lists every device returned for DeviceModel.
        /// </summary>
        private void clientFrm_Load(object sender, EventArgs e)
        {
            this.Text = ProgramName;
            initialDeviceTreeView();
            clearProcessStatus();
            refreshMainMenu();
            // The eight callbacks let Command drive this form's progress bar and status label
            // during requests. mCmdObj has to exist before any handler sends a request.
            mCmdObj = new Command(updateProgressbar,
                                  showProgressBar,
                                  hideProgressBar,
                                  progressStep,
                                  progressSpeed,
                                  waitProgress,
                                  updateLbl,
                                  stopProgress);
            mCmdObj.Tag = this;
            string serverAddr = getServerName();
            // An empty server name ends Load here; the tree stays empty until the settings are
            // filled in and Refresh is pressed.
            if (serverAddr == string.Empty)
            {
                return;
            }
            string serverPath = getPath();
            if (serverPath == string.Empty)
            {
                return;
            }
            string serverPort = getPort();
            if (serverPort == string.Empty)
            {
                return;
            }
            string deviceModel = getDeviceModel();
            string serialNumber = getDeviceSerial();
            int nref;
            try
            {
                nref = refreshInfomation(deviceModel,serialNumber);
                if (nref == -1)
                {
                    MessageBox.Show("Model not found.", "Request Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    // Both failure paths jump to finish, so progress is reset and the action
                    // buttons disabled just as on success.
                    goto finish;
                }
            }
            catch (Exception ex)
            {
                string strerrmsg = ex.Message;
                // indicateHeader trims the error marker from the text and chooses the dialog
                // title.
                string strheader = indicateHeader(ref strerrmsg);
                MessageBox.Show(strerrmsg, strheader, MessageBoxButtons.OK, MessageBoxIcon.Error);
                goto finish;
            }
            // The Name filter is read only now, for the tree; the server requests used the model
            // and serial alone.
            string devName = getDeviceName();
            try
            {
                refreshTreeview(devName, serialNumber);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        finish:
            clearProcessStatus();
            refreshMainMenu();
        }
        private void tspBtnClose_Click(object sender, EventArgs e)
        {
            this.Close();
        }
        /// <summary>
        /// Filters mLstMsg by direction. "DEVICE" keeps messages whose destination is UTIL,
        /// ignoring case, and these become inbox entries; "UTIL" keeps those whose Source is UTIL,
        /// which become outbox entries. Any other direction gives an empty list. The per-device
        /// split happens later in getDevNodeInfo.
        /// </summary>
        private List<Message> getMessage(string direction)
        {
            List<Message> msgLst = new List<Message>();
            int n = 0;
            for (n = 0; n < mLstMsg.Count; n++)
            {
                Message tmpMsg = mLstMsg[n];
                switch (direction)
                {
                    case "DEVICE":
                        if (tmpMsg.destination.ToUpper() == "UTIL")
                        {
                            msgLst.Add(tmpMsg);
                        }
                        break;
                    case "UTIL":
                        if (tmpMsg.Source.ToUpper() == "UTIL")
                        {
                            msgLst.Add(tmpMsg);
                        }
                        break;
                    default:
                        break;
                }
            }
            return msgLst;
        }
        /// <summary>
        /// serialNumber is not used; the result covers every device and the caller filters it by
        /// serial.
        /// </summary>
        private List<Message> getMessageInformation(string direction, string serialNumber)
        {
            List<Message> msgLst = null;
            msgLst = getMessage(direction);
            return msgLst;
        }
        /// <summary>
        /// Turns an attachment list into display names: it splits on ',' into entries and each
        /// entry on ':' into fields, keeping field 1. "a:b:c:d,e:f:g:h" gives {"b","f"}. An empty
        /// string gives null, which means no attachment nodes. An entry without ':' throws
        /// IndexOutOfRangeException, which getDevNodeInfo catches and reports. downloadFile with an
        /// index reads the same entries, with field 0 the server file part and fields 2 and 3 the
        /// hex size and checksum.
        /// </summary>
        private string[] extractAttachInfo(string attachInfo)
        {
            if (attachInfo == string.Empty)
            {
                return null;
            }
            string[] attach = null;
            string[] attinfo = null;
            char[] Delim = new char[1];
            char[] Delim2 = new char[1];
            Delim[0] = ',';
            Delim2[0] = ':';


            attach = attachInfo.Split(Delim);
            string[] attachAr = new string[attach.Length];
            for (int i = 0; i < attach.Length; i++)
            {
                string tmpInfo = attach[i];
                attinfo = tmpInfo.Split(Delim2);
                string attachName = attinfo[1];
                attachAr[i] = attachName;
            }
            return attachAr;
        }
        /// <summary>
        /// Splits a message body on ','; each item becomes one child node under an UPLOAD or
        /// COMMAND outbox title. An empty body gives null and no children.
        /// </summary>
        private string[] extractMsgInfo(string msgInfo)
        {
            if (msgInfo == string.Empty)
            {
                return null;
            }
            char[] Delim = new char[1];
            Delim[0] = ',';
            string[] msgItems = null;
            msgItems = msgInfo.Split(Delim);
            return msgItems;
        }
        private void refreshTreeview()
        {
            List<Message> lstInbox = null;
            List<Message> lstOutbox = null;
            trvDevInfo.BeginUpdate();
            trvDevInfo.Nodes.Clear();
            trvDevInfo.EndUpdate();
            for (int devCnt = 0; devCnt < mLstDev.Count; devCnt++)
            {
                TreeNode devNode = new TreeNode();
                TreeNode inboxNode = new TreeNode();
                TreeNode outboxNode = new TreeNode();
                inboxNode.Text = "Inbox";
                outboxNode.Text = "Outbox";
                device tmpDev = mLstDev[devCnt];
                devNode.Text = tmpDev.Name + "(" + tmpDev.SerialNumber + ")";
                lstInbox = getMessageInformation("DEVICE", tmpDev.SerialNumber);
                lstOutbox = getMessageInformation("UTIL", tmpDev.SerialNumber);
                for (int inBCnt = 0; inBCnt < lstInbox.Count; inBCnt++)
                {
                    Message tmpMsg = lstInbox[inBCnt];
                    if (tmpDev.SerialNumber == tmpMsg.Source)
                    {
                        string strMsg = string.Empty;
                        TreeNode titleInboxNode = new TreeNode();
                        if (tmpMsg.Status == "PENDING")
                        {
                            strMsg = tmpMsg.Title + ": PENDING";
                        }
                        else if (tmpMsg.Status == "SENT")
                        {
                            strMsg = tmpMsg.Title + ": " + tmpMsg.LastUpdate;
                        }
                        titleInboxNode.Text = strMsg;
                        string[] strAttach = extractAttachInfo(tmpMsg.Attach);
                        for (int attCnt = 0; attCnt < strAttach.Length; attCnt++)
                        {
                            TreeNode tmpNode = new TreeNode();
                            tmpNode.Text = "Attach: " + strAttach[attCnt];
                            titleInboxNode.Nodes.Add(tmpNode);
                        }
                        inboxNode.Nodes.Add(titleInboxNode);
                    }
                }
                for (int outBCnt = 0; outBCnt < lstOutbox.Count; outBCnt++)
                {
                    Message tmpMsg = lstOutbox[outBCnt];
                    if (tmpMsg.destination == tmpDev.SerialNumber)
                    {
                        string strMsg = string.Empty;
                        TreeNode titleOutboxNode = new TreeNode();
                        if (tmpMsg.Status == "PENDING")
                        {
                            strMsg = tmpMsg.Title + ": PENDING";
                        }
                        else if (tmpMsg.Status == "SENT")
                        {
                            strMsg = tmpMsg.Title + ": " + tmpMsg.LastUpdate;
                        }
                        titleOutboxNode.Text = strMsg;
                        string[] strAttach = extractAttachInfo(tmpMsg.Attach);
                        for (int attCnt = 0; attCnt < strAttach.Length; attCnt++)
                        {
                            TreeNode tmpNode = new TreeNode();
                            tmpNode.Text = "Attach: " + strAttach[attCnt];
                            titleOutboxNode.Nodes.Add(tmpNode);
                        }
                        outboxNode.Nodes.Add(titleOutboxNode);
                    }
                }
                devNode.Nodes.Add(inboxNode);
                devNode.Nodes.Add(outboxNode);
                trvDevInfo.BeginUpdate();
                trvDevInfo.Nodes.Add(devNode);
                trvDevInfo.EndUpdate();
            }
        }

        private void reportError()
        {
            return;
        }
        /// <summary>
        /// Builds one device subtree holding a DESCRIPTION node, an INBOX with the messages whose
        /// Source equals the device serial and an OUTBOX with those whose destination equals it.
        /// Title nodes carry their Message in Tag and attachment or message lines as children. It
        /// returns null, after a message box, only when a message lookup throws; other errors are
        /// reported and the node is still built.
        /// </summary>
        private TreeNode getDevNodeInfo(device nDev)
        {
            List<Message> lstInbox = null;
            List<Message> lstOutbox = null;
            TreeNode devNode = new TreeNode();
            devNode.Name = cDeviceNodeName;
            devNode.SelectedImageIndex = (int)IMAGE_INDEX.DEVICE_INDEX;
            devNode.ImageIndex = (int)IMAGE_INDEX.DEVICE_INDEX;
            
            TreeNode descriptionNode = new TreeNode();
            descriptionNode.Name = cDescriptionName;
            descriptionNode.SelectedImageIndex = (int)IMAGE_INDEX.DESCRIPTION_INDEX;
            descriptionNode.ImageIndex = (int)IMAGE_INDEX.DESCRIPTION_INDEX;
            
            TreeNode inboxNode = new TreeNode();
            inboxNode.Name = cInboxNodeName;
            inboxNode.SelectedImageIndex = (int)IMAGE_INDEX.INBOX_INDEX;
            inboxNode.ImageIndex = (int)IMAGE_INDEX.INBOX_INDEX;
            
            TreeNode outboxNode = new TreeNode();
            outboxNode.Name = cOutboxNodeName;
            outboxNode.SelectedImageIndex = (int)IMAGE_INDEX.OUTBOX_INDEX;
            outboxNode.ImageIndex = (int)IMAGE_INDEX.OUTBOX_INDEX;

            // Device label is the name with the serial in parentheses: name "Unit" and serial "S1"
            // give "Unit(S1)".
            devNode.Text = nDev.Name + "(" + nDev.SerialNumber + ")";
            inboxNode.Text = cInboxText;
            outboxNode.Text = cOutboxText;
            descriptionNode.Text = cDescriptionText + ": " + nDev.Description;
            try
            {
                lstInbox = getMessageInformation("DEVICE", nDev.SerialNumber);
            }
            catch (Exception ex)
            {
                // A failed lookup for either box drops the whole device, because null makes
                // refreshTreeview skip it.
                MessageBox.Show(ex.Message + " DEVICE", applicationError, MessageBoxButtons.OK);
                return null;
            }
            try
            {
                lstOutbox = getMessageInformation("UTIL", nDev.SerialNumber);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message + " UTIL", applicationError, MessageBoxButtons.OK);
                return null;
            }
            for (int inBCnt = 0; inBCnt < lstInbox.Count; inBCnt++)
            {
                Message tmpMsg = lstInbox[inBCnt];
                if (nDev.SerialNumber == tmpMsg.Source)
                {
                    string strMsg = string.Empty;
                    TreeNode titleInboxNode = new TreeNode();
                    titleInboxNode.Name = cTitleNodeName;
                    // Titles are matched upper-cased, so "Upload Config" and "UPLOAD CONFIG" take
                    // the same branch while the node text keeps the original case.
                    string strMsgTitle = tmpMsg.Title.ToUpper();
                    switch (strMsgTitle)
                    {
                        case "UPLOAD LOGFILE":
                        case "UPLOAD CONFIG":
                            {
                                // A status that is neither PENDING nor SENT sets no text and no
                                // image, so the node shows empty text and the tree's default image
                                // 0.
                                if (tmpMsg.Status.ToUpper() == "PENDING")
                                {
                                    titleInboxNode.SelectedImageIndex = (int)IMAGE_INDEX.MAILOPEN_INDEX;
                                    titleInboxNode.ImageIndex = (int)IMAGE_INDEX.MAILOPEN_INDEX;
                                    strMsg = tmpMsg.Title + ": Pending";
                                }
                                else if (tmpMsg.Status.ToUpper() == "SENT")
                                {
                                    titleInboxNode.SelectedImageIndex = (int)IMAGE_INDEX.MAILCLOSE_INDEX;
                                    titleInboxNode.ImageIndex = (int)IMAGE_INDEX.MAILCLOSE_INDEX;
                                    strMsg = tmpMsg.Title + ": " + tmpMsg.LastUpdate;
                                }
                                titleInboxNode.Text = strMsg;
                                // Tag keeps the Message, which the delete and download handlers
                                // read back from the selected node.
                                titleInboxNode.Tag = tmpMsg;
                                string[] strAttach = null;
                                try
                                {
                                    strAttach = extractAttachInfo(tmpMsg.Attach);
                                }
                                catch (Exception ex)
                                {
                                    MessageBox.Show(ex.Message + " inbox attached file error.", applicationError, MessageBoxButtons.OK);
                                }
                                // This break leaves the switch, not the loop: the title node is
                                // still added below, only without children.
                                if (strAttach == null)
                                {
                                    break;
                                }
                                for (int attCnt = 0; attCnt < strAttach.Length; attCnt++)
                                {
                                    TreeNode tmpNode = new TreeNode();
                                    tmpNode.NodeFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25f, System.Drawing.FontStyle.Italic);
                                    tmpNode.SelectedImageIndex = (int)IMAGE_INDEX.ATTACH_INDEX;
                                    tmpNode.ImageIndex = (int)IMAGE_INDEX.ATTACH_INDEX;
                                    tmpNode.Name = cAttachNodeName;
                                    tmpNode.Text = cAttactText + ": " + strAttach[attCnt];
                                    try
                                    {
                                        titleInboxNode.Nodes.Add(tmpNode);
                                    }
                                    catch (Exception ex)
                                    {
                                        MessageBox.Show(ex.Message + " adding attached file to inbox have failed.", applicationError, MessageBoxButtons.OK);
                                    }
                                }
                                break;
                            }
                        // WARNING messages show their creation time and one child holding the
                        // message body. The child gets cMessageNodeName, which
                        // trvDevInfo_NodeMouseClick treats as no selection.
                        case "WARNING":
                            {
                                titleInboxNode.SelectedImageIndex = (int)IMAGE_INDEX.MAILOPEN_INDEX;
                                titleInboxNode.ImageIndex = (int)IMAGE_INDEX.MAILOPEN_INDEX;
                                strMsg = tmpMsg.Title + ": " + tmpMsg.Create;
                                titleInboxNode.Text = strMsg;
                                titleInboxNode.Tag = tmpMsg;
                                TreeNode tmpNode = new TreeNode();
                                tmpNode.NodeFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25f, System.Drawing.FontStyle.Italic);
                                tmpNode.SelectedImageIndex = (int)IMAGE_INDEX.ATTACH_INDEX;
                                tmpNode.ImageIndex = (int)IMAGE_INDEX.ATTACH_INDEX;
                                tmpNode.Name = cMessageNodeName;
                                tmpNode.Text = cMessageText + ": " + tmpMsg.Msg;
                                try
                                {
                                    titleInboxNode.Nodes.Add(tmpNode);
                                }
                                catch (Exception ex)
                                {
                                    MessageBox.Show(ex.Message + " adding attached file to inbox have failed.", applicationError, MessageBoxButtons.OK);
                                }
                                break;
                            }
                        // Unsupported titles are reported but still added below, with empty text
                        // and the default image.
                        default:
                            {
                                MessageBox.Show("This title doesn't support yet.\r\nPlease check title of inbox message.", applicationError, MessageBoxButtons.OK, MessageBoxIcon.Error);
                                break;
                            }
                    }
                    try
                    {
                        inboxNode.Nodes.Add(titleInboxNode);
                    }
                    catch (Exception ex)
                    {
                        MessageBox.Show(ex.Message + "  Inbox MsgNode", "Error", MessageBoxButtons.OK);
                    }
                }
            }
            for (int outBCnt = 0; outBCnt < lstOutbox.Count; outBCnt++)
            {
                Message tmpMsg = lstOutbox[outBCnt];
                // An outbox message belongs to this device when its destination equals the device
                // serial exactly, case included.
                if (tmpMsg.destination == nDev.SerialNumber)
                {
                    string strMsg = string.Empty;
                    TreeNode titleOutboxNode = new TreeNode();
                    titleOutboxNode.Name = cTitleNodeName;
                    string strMsgTitle = tmpMsg.Title.ToUpper();
                    switch (strMsgTitle)
                    {
                        case "UPGRADE":
                            {
                                if (tmpMsg.Status.ToUpper() == "PENDING")
                                {
                                    titleOutboxNode.SelectedImageIndex = (int)IMAGE_INDEX.MAILOPEN_INDEX;
                                    titleOutboxNode.ImageIndex = (int)IMAGE_INDEX.MAILOPEN_INDEX;
                                    strMsg = tmpMsg.Title + ": Pending";
                                }
                                else if (tmpMsg.Status.ToUpper() == "SENT")
                                {
                                    titleOutboxNode.SelectedImageIndex = (int)IMAGE_INDEX.MAILCLOSE_INDEX;
                                    titleOutboxNode.ImageIndex = (int)IMAGE_INDEX.MAILCLOSE_INDEX;
                                    strMsg = tmpMsg.Title + ": " + tmpMsg.LastUpdate;
                                }
                                titleOutboxNode.Text = strMsg;
                                titleOutboxNode.Tag = tmpMsg;
                                string[] strAttach = null;
                                try
                                {
                                    strAttach = extractAttachInfo(tmpMsg.Attach);
                                }
                                catch (Exception ex)
                                {
                                    MessageBox.Show(ex.Message + " outbox attached file error.", applicationError, MessageBoxButtons.OK, MessageBoxIcon.Error);
                                }
                                if (strAttach == null)
                                {
                                    break;
                                }
                                for (int attCnt = 0; attCnt < strAttach.Length; attCnt++)
                                {
                                    TreeNode tmpNode = new TreeNode();
                                    tmpNode.NodeFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25f, System.Drawing.FontStyle.Italic);
                                    tmpNode.Name = cAttachNodeName;
                                    tmpNode.SelectedImageIndex = (int)IMAGE_INDEX.ATTACH_INDEX;
                                    tmpNode.ImageIndex = (int)IMAGE_INDEX.ATTACH_INDEX;
                                    tmpNode.Text = cAttactText + ": " + strAttach[attCnt];
                                    try
                                    {
                                        titleOutboxNode.Nodes.Add(tmpNode);
                                    }
                                    catch (Exception ex)
                                    {
                                        MessageBox.Show(ex.Message + " Outbox AttachNode", "Error", MessageBoxButtons.OK);
                                    }
                                }
                                break;
                            }
                        // UPLOAD children come from the Msg body split on ',', not from Attach,
                        // though they carry the attachment name and label.
                        case "UPLOAD":
                            {
                                if (tmpMsg.Status.ToUpper() == "PENDING")
                                {
                                    titleOutboxNode.SelectedImageIndex = (int)IMAGE_INDEX.MAILOPEN_INDEX;
                                    titleOutboxNode.ImageIndex = (int)IMAGE_INDEX.MAILOPEN_INDEX;
                                    strMsg = tmpMsg.Title + ": Pending";
                                }
                                else if (tmpMsg.Status.ToUpper() == "SENT")
                                {
                                    titleOutboxNode.SelectedImageIndex = (int)IMAGE_INDEX.MAILCLOSE_INDEX;
                                    titleOutboxNode.ImageIndex = (int)IMAGE_INDEX.MAILCLOSE_INDEX;
                                    strMsg = tmpMsg.Title + ": " + tmpMsg.LastUpdate;
                                }
                                titleOutboxNode.Text = strMsg;
                                titleOutboxNode.Tag = tmpMsg;
                                string[] strMsgInfo = null;
                                try
                                {
                                    strMsgInfo = extractMsgInfo(tmpMsg.Msg);
                                }
                                catch (Exception ex)
                                {
                                    MessageBox.Show(ex.Message + " outbox attached file error.", applicationError, MessageBoxButtons.OK, MessageBoxIcon.Error);
                                }
                                if (strMsgInfo == null)
                                {
                                    break;
                                }
                                for (int attCnt = 0; attCnt < strMsgInfo.Length; attCnt++)
                                {
                                    TreeNode tmpNode = new TreeNode();
                                    tmpNode.NodeFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25f, System.Drawing.FontStyle.Italic);
                                    tmpNode.Name = cAttachNodeName;
                                    tmpNode.SelectedImageIndex = (int)IMAGE_INDEX.ATTACH_INDEX;
                                    tmpNode.ImageIndex = (int)IMAGE_INDEX.ATTACH_INDEX;
                                    tmpNode.Text = cAttactText + ": " + strMsgInfo[attCnt];
                                    try
                                    {
                                        titleOutboxNode.Nodes.Add(tmpNode);
                                    }
                                    catch (Exception ex)
                                    {
                                        MessageBox.Show(ex.Message + " Outbox AttachNode", "Error", MessageBoxButtons.OK);
                                    }
                                }
                                break;
                            }
                        // cCommandText is a const, so it can serve as a case label. The children
                        // are the comma-separated parts of Msg, labelled COMMAND and named
                        // cMessageNodeName.
                        case cCommandText:
                            {
                                if (tmpMsg.Status.ToUpper() == "PENDING")
                                {
                                    titleOutboxNode.SelectedImageIndex = (int)IMAGE_INDEX.MAILOPEN_INDEX;
                                    titleOutboxNode.ImageIndex = (int)IMAGE_INDEX.MAILOPEN_INDEX;
                                    strMsg = tmpMsg.Title + ": Pending";
                                }
                                else if (tmpMsg.Status.ToUpper() == "SENT")
                                {
                                    titleOutboxNode.SelectedImageIndex = (int)IMAGE_INDEX.MAILCLOSE_INDEX;
                                    titleOutboxNode.ImageIndex = (int)IMAGE_INDEX.MAILCLOSE_INDEX;
                                    strMsg = tmpMsg.Title + ": " + tmpMsg.LastUpdate;
                                }
                                titleOutboxNode.Text = strMsg;
                                titleOutboxNode.Tag = tmpMsg;
                                string[] strMsgInfo = null;
                                try
                                {
                                    strMsgInfo = extractMsgInfo(tmpMsg.Msg);
                                }
                                catch (Exception ex)
                                {
                                    MessageBox.Show(ex.Message + " outbox attached file error.", applicationError, MessageBoxButtons.OK, MessageBoxIcon.Error);
                                }
                                if (strMsgInfo == null)
                                {
                                    break;
                                }
                                for (int attCnt = 0; attCnt < strMsgInfo.Length; attCnt++)
                                {
                                    TreeNode tmpNode = new TreeNode();
                                    tmpNode.NodeFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25f, System.Drawing.FontStyle.Italic);
                                    tmpNode.Name = cMessageNodeName;
                                    tmpNode.SelectedImageIndex = (int)IMAGE_INDEX.ATTACH_INDEX;
                                    tmpNode.ImageIndex = (int)IMAGE_INDEX.ATTACH_INDEX;
                                    tmpNode.Text = cCommandText + ": " + strMsgInfo[attCnt];
                                    try
                                    {
                                        titleOutboxNode.Nodes.Add(tmpNode);
                                    }
                                    catch (Exception ex)
                                    {
                                        MessageBox.Show(ex.Message + " Outbox AttachNode", "Error", MessageBoxButtons.OK);
                                    }
                                }
                                break;
                            }
                        default:
                            {
                                MessageBox.Show("This title doesn't support yet.\r\nPlease check title of outbox message.", applicationError, MessageBoxButtons.OK, MessageBoxIcon.Error);
                                break;
                            }
                    }
                    try
                    {
                        outboxNode.Nodes.Add(titleOutboxNode);
                    }
                    catch (Exception ex)
                    {
                        MessageBox.Show(ex.Message + "  Outbox MsgNode", "Error", MessageBoxButtons.OK);
                    }
                }
            }
            // The description node is added first, so each device lists DESCRIPTION, INBOX and
            // OUTBOX in that order.
            try
            {
                devNode.Nodes.Add(descriptionNode);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message + "  DescriptionNode", "Error", MessageBoxButtons.OK);
            }
            try
            {
                devNode.Nodes.Add(inboxNode);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message + "  InboxNode", "Error", MessageBoxButtons.OK);
            }
            try
            {
                devNode.Nodes.Add(outboxNode);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message + "  OutboxNode", "Error", MessageBoxButtons.OK);
            }
            return devNode;
        }
        /// <summary>
        /// Rebuilds the tree from mLstDev. An empty filter field matches any device. A filled one
        /// must equal the device's Name or SerialNumber exactly, case included. For example, name
        /// "" and serial "A1" keep only devices with serial "A1". Each device node's Tag is set to
        /// its device, which getSelectedOutboxSerial reads through the outbox node's Parent.
        /// </summary>
        private void refreshTreeview(string name, string serialNumber)
        {
            this.trvDevInfo.BeginUpdate();
            this.trvDevInfo.Nodes.Clear();
            this.trvDevInfo.EndUpdate();
            for (int devCnt = 0; devCnt < mLstDev.Count; devCnt++)
            {
                TreeNode devNode = null;
                device tmpDev = mLstDev[devCnt];
                if ((name == string.Empty) && (serialNumber == string.Empty))
                {
                    try
                    {
                        devNode = getDevNodeInfo(tmpDev);
                    }
                    catch (Exception ex)
                    {
                        MessageBox.Show(ex.Message, applicationError, MessageBoxButtons.OK);
                    }
                }
                else if ((name == string.Empty) && (serialNumber != string.Empty))
                {
                    if (tmpDev.SerialNumber == serialNumber)
                    {
                        try
                        {
                            devNode = getDevNodeInfo(tmpDev);
                        }
                        catch (Exception ex)
                        {
                            MessageBox.Show(ex.Message, applicationError, MessageBoxButtons.OK);
                        }
                    }
                }
                else if ((name != string.Empty) && (serialNumber == string.Empty))
                {
                    if (tmpDev.Name == name)
                    {
                        try
                        {
                            devNode = getDevNodeInfo(tmpDev);
                        }
                        catch (Exception ex)
                        {
                            MessageBox.Show(ex.Message, applicationError, MessageBoxButtons.OK);
                        }
                    }
                }
                else if ((name != string.Empty) && (serialNumber != string.Empty))
                {
                    if ((tmpDev.Name == name) && (tmpDev.SerialNumber == serialNumber))
                    {
                        try
                        {
                            devNode = getDevNodeInfo(tmpDev);
                        }
                        catch (Exception ex)
                        {
                            MessageBox.Show(ex.Message, applicationError, MessageBoxButtons.OK);
                        }
                    }
                }
                // devNode stays null when the filters exclude the device or getDevNodeInfo
                // returned null or threw, and then nothing is added.
                if (devNode != null)
                {
                    devNode.Tag = tmpDev;
                    try
                    {
                        this.trvDevInfo.BeginUpdate();
                        this.trvDevInfo.Nodes.Add(devNode);
                        this.trvDevInfo.EndUpdate();
                    }
                    catch (Exception ex)
                    {
                        MessageBox.Show(ex.Message, applicationError, MessageBoxButtons.OK);
                    }
                }
            }
        }
        /// <summary>
        /// Disables Delete, Create and Send Command; trvDevInfo_NodeMouseClick enables them again
        /// for a node of the right kind.
        /// </summary>
        private void refreshMainMenu()
        {
            this.tspBtnDelete.Enabled = false;
            this.tspBtnCreate.Enabled = false;
            this.tspBtnSndCommand.Enabled = false;
            btnRefresh.Select();
            btnRefresh.Focus();
        }
        private void tabInfo_SelectedIndexChanged(object sender, EventArgs e)
        {
            refreshMainMenu();
        }
        /// <summary>
        /// Posts the GETMSG request for the device that sent the selected attachment's message,
        /// blocks in waitProgress until the bar fills, then returns the raw reply. The selection
        /// must be an attachment node whose Parent is a title node with a Message in Tag; the
        /// serial is that message's Source.
        /// </summary>
        private string getMessage(ref Command cmdObj)
        {
            int portNum = 0;

            string server_name = getServerName();
            string server_port = getPort();
            string server_path = getPath();

            string wisserv_ver = getWisservVersion();
            string group_name = getGroupName();
            string group_key = getGroupKey();
            // A port that is not an integer returns this text as the reply;
            // extractResponseFromGetMessage then finds no ":GETMSG" in it and reports a response
            // error.
            if (!int.TryParse(server_port, out portNum))
            {
                return "Invalid port number.";
            }
            UriBuilder builder = new UriBuilder();
            builder.Scheme = "http";
            builder.Host = server_name;
            builder.Port = portNum;
            builder.Path = server_path;
            // Find parent node for device if user select attach of message.
            TreeNode tmpNode = devSelectedNode.selectNode.Parent;
            Message tmpMsg = (Message)tmpNode.Tag;
            string deviceSerial = tmpMsg.Source;

            string getMsgStr = cmdObj.getMessageCommand(wisserv_ver, group_name, group_key, deviceSerial);
            // Progress is reset so the bar starts at 0, then a 100-tick run is started so that
            // waitProgress after the post has a run that can reach Maximum.
            clearProcessStatus();
            updateProgressbar(100);
            updateLbl("", "Connecting to Server.....");
            string response = null;
            try
            {
                // Scheme, host, port and path go to postRequest as separate strings. An exception
                // leaves before waitProgress, and the caller's cleanup resets progress.
                response = cmdObj.postRequest("http", server_name, server_port, server_path, getMsgStr);
            }
            catch (Exception ex)
            {
                builder = null;
                throw ex;
            }
            waitProgress();

            return response;
        }
        /// <summary>
        /// Checks a GETMSG reply and, when it carries a message, fills attach, path and msgInfo for
        /// downloadFile. Markers are matched in an upper-cased copy, so their case does not matter,
        /// but fields are taken from the original text. It returns RESPONSE_OK on success and an
        /// error or warning guiMessage otherwise, with the ref outputs left untouched.
        /// </summary>
        private guiMessage extractResponseFromGetMessage(
            string response,
            string serverPath,
            ref string[] attach,
            ref string[] path,
            ref MessageInfo msgInfo,
            ref Command cmdObj)
        {
            guiMessage tmpMsg = null;
            int cntMsg = 0;
            string tmpText = response.ToUpper();
            if (!tmpText.Contains(":GETMSG"))
            {
                tmpMsg = new guiMessage();
                tmpMsg.Type = guiMessage.ERROR_TYPE;
                tmpMsg.Message = "Response from remote server not according to request command.";
                tmpMsg.MessageHeader = "Get Message Error";
                return tmpMsg;
            }

            // Tested before the OK marker, so a reply containing both counts as an error.
            if (tmpText.Contains("ERROR:GETMSG"))
            {
                tmpMsg = new guiMessage();
                tmpMsg.Type = guiMessage.ERROR_TYPE;
                tmpMsg.Message = "Cannot get message from server.";
                tmpMsg.MessageHeader = "Get Message Error";
                return tmpMsg;
            }
            if (tmpText.Contains("OK:GETMSG"))
            {
                // The count is the single character after the first comma: "OK:GETMSG,0" gives 0
                // and the no-file warning.
                string strMsgCnt = tmpText.Substring(tmpText.IndexOf(',') + 1, 1);
                cntMsg = Convert.ToInt32(strMsgCnt);
                if (cntMsg == 0)
                {
                    tmpMsg = new guiMessage();
                    tmpMsg.Type = guiMessage.WARNNING_TYPE;
                    tmpMsg.Message = "There is no file for this device.";
                    tmpMsg.MessageHeader = "Downloading File Information";
                    return tmpMsg;
                }
            }
            // Lines are separated by "\r\n<BR>"; the first is the status line.
            string[] replyLines = null;
            // Split response string.
            string[] replySeparator = { "\r\n<BR>" };
            replyLines = response.Split(replySeparator, StringSplitOptions.None);
            string strvalue = replyLines[0].Substring(replyLines[0].IndexOf(',') + 1);
            // The value is not kept. The call throws FormatException when the text after the first
            // comma of the status line is not a number, and that error ends the download.
            Convert.ToInt32(strvalue);
            // The status line is overwritten with "S" before the lines go to getMessageInfo.
            replyLines[0] = "S";
            // getMessageInfo turns the lines into the MessageInfo whose Attach and Path fields are
            // used below and in downloadFile.
            msgInfo = cmdObj.getMessageInfo(replyLines);
            // Label and bar from the request are cleared once the reply is parsed.
            this.updateLbl("", "");
            this.hideProgressBar();
            // Extract attached and server path
            char[] Delim = new char[1];
            Delim[0] = ':';
            char[] Delim2 = new char[1];
            Delim2[0] = '/';
            // attach holds the ':' fields of the single attachment in the order downloadFile reads
            // them, and path the '/' segments of serverPath: "srv/message.php" gives
            // {"srv","message.php"}, and downloadFile uses the first.
            attach = msgInfo.Attach.Split(Delim);
            path = serverPath.Split(Delim2);

            tmpMsg = new guiMessage();
            tmpMsg.Type = guiMessage.RESPONSE_OK;
            tmpMsg.Message = String.Empty;
            tmpMsg.MessageHeader = String.Empty;
            return tmpMsg;
        }
        /// <summary>
        /// Saves one attachment from the GETMSG flow and checks its size and checksum.
        /// attachFields must hold at least four ':' fields as laid out by
        /// extractResponseFromGetMessage. It returns Type 4 when saveFile gives an empty path. A
        /// failed transfer, size mismatch or checksum mismatch gives Type 0, and success gives
        /// Type 1.
        /// </summary>
        private guiMessage downloadFile(string[] attachFields, string[] pathSegments, MessageInfo msgInfo)
        {
            string saveTo = string.Empty;
            guiMessage tmpMsg = null;
            // Select Path to save file.
            Managefile fileManager = new Managefile();
            // Field 1 is offered as the file name. saveFile returns an empty string when no target
            // is chosen, which ends here without a request.
            saveTo = fileManager.saveFile(attachFields[1]);
            if (saveTo == String.Empty)
            {
                fileManager = null;
                tmpMsg = new guiMessage();
                tmpMsg.Type = guiMessage.CANCEL_TYPE;
                tmpMsg.MessageHeader = "Downloading File Error";
                tmpMsg.Message = "Invalid file name.";
                return tmpMsg;
            }
            fileManager = null;
            // A new UriBuilder starts with the http scheme, so only host, port and path are set.
            UriBuilder httpbuilder = new UriBuilder();
            string server_name = getServerName();
            string server_port = getPort();
            httpbuilder.Host = server_name;
            // Convert.ToInt16 accepts ports up to 32767; a larger or non-numeric port throws, and
            // the exception reaches DownloadPendingMsgFunction.
            httpbuilder.Port = System.Convert.ToInt16(server_port);
            // Download path is the first segment of the request path, '/', the message Path and
            // field 0. Segment "srv", Path "files/" and field "fw.bin" give "srv/files/fw.bin"; no
            // separator is added between Path and field 0.
            httpbuilder.Path = pathSegments[0] + @"/" + msgInfo.Path + attachFields[0];
            this.showProgressBar();
            this.updateLbl("", "Dowloading file from Server.....");
            // Starts a 100-tick bar run for the transfer; the downloader reports its status text
            // through updateLbl.
            this.updateProgressbar(100);
            bool dnStatus = false;
            DownloadFile downloader = new DownloadFile();
            try
            {
                // Exceptions from the transfer reach the caller, while a false result is reported
                // as a failed download.
                dnStatus = downloader.Download(httpbuilder.Uri, saveTo, updateLbl);
            }
            catch (Exception ex)
            {
                httpbuilder = null;
                downloader = null;
                throw ex;
            }
            if (dnStatus == false)
            {
                httpbuilder = null;
                downloader = null;
                tmpMsg = new guiMessage();
                tmpMsg.Type = guiMessage.ERROR_TYPE;
                tmpMsg.MessageHeader = "Downloading File Error";
                tmpMsg.Message = "Download failed.";
                return tmpMsg;
            }
            // Size and checksum arrive as hex text of up to eight digits. The checksum is read as
            // unsigned, so "FFFFFFFF" is 4294967295, as checksum32 gives it. More than eight digits
            // throws OverflowException.
            long file_size = System.Convert.ToInt32(attachFields[2], 16);
            long file_cs = System.Convert.ToUInt32(attachFields[3], 16);
            System.IO.FileInfo TheFile = null;
            try
            {
                TheFile = new System.IO.FileInfo(saveTo);
            }
            catch (Exception ex)
            {
                fileManager = null;
                httpbuilder = null;
                downloader = null;
                throw ex;
            }
            Errordetection errdt = new Errordetection();
            long localsize = TheFile.Length;
            long localcs = errdt.checksum32(saveTo);
            TheFile = null;
            errdt = null;
            // Size is compared before checksum, so a file wrong in both is reported as a size
            // error.
            if ((file_size != localsize) || (file_cs != localcs))
            {
                if (file_size != localsize)
                {
                    tmpMsg = new guiMessage();
                    tmpMsg.Type = guiMessage.ERROR_TYPE;
                    tmpMsg.MessageHeader = "Downloading File Error";
                    tmpMsg.Message = "File size error.";
                    return tmpMsg;
                }
                else if (file_cs != localcs)
                {
                    tmpMsg = new guiMessage();
                    tmpMsg.Type = guiMessage.ERROR_TYPE;
                    tmpMsg.MessageHeader = "Downloading File Error";
                    tmpMsg.Message = "Check sum error.";
                    return tmpMsg;
                }
            }
            tmpMsg = new guiMessage();
            tmpMsg.Type = guiMessage.INFORMATION_TYPE;
            tmpMsg.MessageHeader = "Downloading File Information.";
            tmpMsg.Message = "Download complete.";
            return tmpMsg;
        }
        private guiMessage downloadFile(Message msg)
        {
            string saveTo = string.Empty;
            guiMessage tmpMsg = null;
            // Select Path to save file.
            Managefile fileManager = new Managefile();
            // Extract attach info
            char[] ch = new char[1];
            ch[0] = ':';
            string[] attachFields = msg.Attach.Split(ch);
            saveTo = fileManager.saveFile(attachFields[0]);
            if (saveTo == String.Empty)
            {
                fileManager = null;
                tmpMsg = new guiMessage();
                tmpMsg.Type = guiMessage.ERROR_TYPE;
                tmpMsg.MessageHeader = "Downloading File Error";
                tmpMsg.Message = "Invalid file name.";
                return tmpMsg;
            }
            fileManager = null;
            UriBuilder httpbuilder = new UriBuilder();
            string serverPath = getPath();
            string server_name = getServerName();
            string server_port = getPort();
            httpbuilder.Host = server_name;
            httpbuilder.Port = System.Convert.ToInt16(server_port);
            httpbuilder.Path = serverPath + "/" + msg.Path + attachFields[0];
            this.showProgressBar();
            this.updateLbl("", "Dowloading file from Server.....");
            this.updateProgressbar(100);
            bool dnStatus = false;
            DownloadFile downloader = new DownloadFile();
            try
            {
                dnStatus = downloader.Download(httpbuilder.Uri, saveTo, updateLbl);
            }
            catch (Exception ex)
            {
                httpbuilder = null;
                downloader = null;
                throw ex;
            }
            if (dnStatus == false)
            {
                httpbuilder = null;
                downloader = null;
                tmpMsg = new guiMessage();
                tmpMsg.Type = guiMessage.ERROR_TYPE;
                tmpMsg.MessageHeader = "Downloading File Error";
                tmpMsg.Message = "Download failed.";
                return tmpMsg;
            }
            long file_size = System.Convert.ToInt32(attachFields[1], 16);
            long file_cs = System.Convert.ToUInt32(attachFields[2], 16);
            System.IO.FileInfo TheFile = null;
            try
            {
                TheFile = new System.IO.FileInfo(saveTo);
            }
            catch (Exception ex)
            {
                fileManager = null;
                httpbuilder = null;
                downloader = null;
                throw ex;
            }
            Errordetection errdt = new Errordetection();
            long localsize = TheFile.Length;
            long localcs = errdt.checksum32(saveTo);
            TheFile = null;
            errdt = null;
            if ((file_size != localsize) || (file_cs != localcs))
            {
                if (file_size != localsize)
                {
                    tmpMsg = new guiMessage();
                    tmpMsg.Type = guiMessage.ERROR_TYPE;
                    tmpMsg.MessageHeader = "Downloading File Error";
                    tmpMsg.Message = "File size error.";
                    return tmpMsg;
                }
                else if (file_cs != localcs)
                {
                    tmpMsg = new guiMessage();
                    tmpMsg.Type = guiMessage.ERROR_TYPE;
                    tmpMsg.MessageHeader = "Downloading File Error";
                    tmpMsg.Message = "Check sum error.";
                    return tmpMsg;
                }
            }
            tmpMsg = new guiMessage();
            tmpMsg.Type = 0;
            tmpMsg.MessageHeader = "Downloading File Information.";
            tmpMsg.Message = "Download complete.";
            return tmpMsg;
        }
        // This function for selected message file. Not used from PendingFile button.
        private guiMessage downloadFile(Message msg, int index)
        {
            string saveTo = string.Empty;
            guiMessage tmpMsg = null;
            // Select Path to save file.
            Managefile fileManager = new Managefile();
            // Extract attach info
            string[] attachFields;
            char[] ch = new char[1];
            ch[0] = ':';
            char[] ch2 = new char[1];
            ch2[0] = ',';
            // Attach holds comma-separated entries, and index is the position of the clicked
            // attachment node among its title's children, which extractAttachInfo built from the
            // same entries in the same order. Entry 1 of "a:b:c:d,e:f:g:h" splits into
            // {"e","f","g","h"}.
            string[] strfield = msg.Attach.Split(ch2);
            int viewcnt = strfield.Length;
            if (index > viewcnt)
            {
                tmpMsg = new guiMessage();
                tmpMsg.Type = guiMessage.ERROR_TYPE;
                tmpMsg.MessageHeader = "Downloading File Error";
                tmpMsg.Message = "Check sum error.";
                return tmpMsg;
            }
            attachFields = strfield[index].Split(ch);
            // Field 1 names the file in the save dialog. An empty result is returned as a cancel,
            // so DownloadSelectedMsgFunction skips its reload.
            saveTo = fileManager.saveFile(attachFields[1]);
            if (saveTo == String.Empty)
            {
                fileManager = null;
                tmpMsg = new guiMessage();
                tmpMsg.Type = guiMessage.CANCEL_TYPE;
                tmpMsg.MessageHeader = "Downloading File Error";
                tmpMsg.Message = "Invalid file name.";
                return tmpMsg;
            }
            fileManager = null;
            UriBuilder httpbuilder = new UriBuilder();
            // This route uses the bare configured Path, not the first segment of the request path:
            // Path "srv", message Path "files/" and field "fw.bin" give "srv/files/fw.bin".
            string serverPath = getserverPath();
            string server_name = getServerName();
            string server_port = getPort();
            httpbuilder.Host = server_name;
            httpbuilder.Port = System.Convert.ToInt16(server_port);
            httpbuilder.Path = serverPath + "/" + msg.Path + attachFields[0];
            this.showProgressBar();
            // clearProcessStatus hides the bar that was just shown; updateLbl shows the label
            // again and updateProgressbar shows the bar again, starting from 0 with a 100-tick
            // run.
            this.clearProcessStatus();
            this.updateLbl("", "Dowloading file.....");
            this.updateProgressbar(100);
            bool dnStatus = false;
            DownloadFile downloader = new DownloadFile();
            try
            {
                dnStatus = downloader.Download(httpbuilder.Uri, saveTo, updateLbl);
            }
            catch (Exception ex)
            {
                httpbuilder = null;
                downloader = null;
                throw ex;
            }
            if (dnStatus == false)
            {
                httpbuilder = null;
                downloader = null;
                tmpMsg = new guiMessage();
                tmpMsg.Type = guiMessage.ERROR_TYPE;
                tmpMsg.MessageHeader = "Downloading File Error";
                tmpMsg.Message = "Download failed.";
                return tmpMsg;
            }
            // Hex size and checksum come from fields 2 and 3 of this entry and are parsed as in
            // the GETMSG download.
            long file_size = System.Convert.ToInt32(attachFields[2], 16);
            long file_cs = System.Convert.ToUInt32(attachFields[3], 16);
            System.IO.FileInfo TheFile = null;
            try
            {
                TheFile = new System.IO.FileInfo(saveTo);
            }
            catch (Exception ex)
            {
                fileManager = null;
                httpbuilder = null;
                downloader = null;
                throw ex;
            }
            Errordetection errdt = new Errordetection();
            long localsize = TheFile.Length;
            long localcs = errdt.checksum32(saveTo);
            TheFile = null;
            errdt = null;
            if ((file_size != localsize) || (file_cs != localcs))
            {
                if (file_size != localsize)
                {
                    this.clearProcessStatus();
                    tmpMsg = new guiMessage();
                    tmpMsg.Type = guiMessage.ERROR_TYPE;
                    tmpMsg.MessageHeader = "Downloading File Error";
                    tmpMsg.Message = "File size error.";
                    return tmpMsg;
                }
                else if (file_cs != localcs)
                {
                    tmpMsg = new guiMessage();
                    tmpMsg.Type = guiMessage.ERROR_TYPE;
                    tmpMsg.MessageHeader = "Downloading File Error";
                    tmpMsg.Message = "Check sum error.";
                    return tmpMsg;
                }
            }
            tmpMsg = new guiMessage();
            tmpMsg.Type = guiMessage.INFORMATION_TYPE;
            tmpMsg.MessageHeader = "Downloading File Information.";
            tmpMsg.Message = "Download complete.";
            return tmpMsg;
        }
        /// <summary>
        /// GETMSG route: posts the request, checks and parses the reply, then downloads and
        /// verifies the file. Exceptions from each step go up to DownloadPendingMsgFunction, and a
        /// parse result other than RESPONSE_OK is returned as it is for display. The path handed on
        /// is getPath, whose first '/' segment becomes the download base.
        /// </summary>
        private guiMessage downloadPendingProcess()
        {
            string response = string.Empty;
            guiMessage tmpMsg = null;
            string server_name = getServerName();
            string server_path = getPath();
            string server_port = getPort();
            string wisserv_ver = getWisservVersion();
            string group_name = getGroupName();
            string group_key = getGroupKey();
            string[] attach = null;
            string[] path = null;

            MessageInfo msgInfo = null;
            try
            {
                response = getMessage(ref mCmdObj);
            }
            catch (Exception ex)
            {
                throw ex;
            }
            try
            {
                tmpMsg = extractResponseFromGetMessage(
                    response,
                    server_path,
                        ref attach,
                        ref path,
                        ref msgInfo,
                        ref mCmdObj);
            }
            catch (Exception ex)
            {
                throw ex;
            }
            if (tmpMsg.Type != guiMessage.RESPONSE_OK)
            {
                return tmpMsg;
            }
            try
            {
                tmpMsg = downloadFile(attach, path, msgInfo);
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return tmpMsg;
        }
        /// <summary>
        /// Direct download of the clicked attachment with no request beforehand: its index among
        /// its siblings picks the entry in the parent title's Message. The selection must be an
        /// attachment node under a title node.
        /// </summary>
        private guiMessage downloadSelectedMsgProcess()
        {
            string response = string.Empty;
            guiMessage tmpMsg = null;
            TreeNode tmpNode = devSelectedNode.selectNode;
            int itemidx = tmpNode.Index;
            Message tmpMes = (Message)tmpNode.Parent.Tag;
            try
            {
                tmpMsg = this.downloadFile(tmpMes, itemidx);
            }
            catch (Exception ex)
            {
                throw ex;
            }

            return tmpMsg;
        }
        /// <summary>
        /// Sends the files chosen in frmSelectFile and turns the reply into a guiMessage. devName
        /// receives the device serial from createMessageUploadFile. Config only and firmware only
        /// go through uploadFile, both together through uploadCfgFWFile. With neither, no request
        /// is made and the empty reply yields NO_RSP.
        /// </summary>
        private guiMessage uploadProcess(string devName)
        {
            string firmware_name = getFirmwareName();
            string cfg_name = getConfigName();
            string strResponse = string.Empty;
            guiMessage tmpMsg = null;
            if ((firmware_name == string.Empty) && (cfg_name != string.Empty))
            {
                try
                {
                    strResponse = uploadFile(cfg_name, devName);
                }
                catch (Exception ex)
                {
                    throw ex;
                }
            }
            else if ((firmware_name != string.Empty) && (cfg_name == string.Empty))
            {
                try
                {
                    strResponse = uploadFile(firmware_name, devName);
                }
                catch (Exception ex)
                {
                    throw ex;
                }
            }
            else if ((firmware_name != string.Empty) && (cfg_name != string.Empty))
            {
                try
                {
                    strResponse = uploadCfgFWFile(cfg_name, firmware_name, devName);
                }
                catch (Exception ex)
                {
                    throw ex;
                }
            }
            // The reply is upper-cased and split on "\r\n<BR>". A first line containing WARNING:
            // and a second containing OK: mean a file is already pending; a single line containing
            // OK: means success and reloads the tree; a single line containing ERROR: means
            // failure.
            strResponse = strResponse.ToUpper();
            if (strResponse == string.Empty)
            {
                tmpMsg = new guiMessage();
                tmpMsg.Type = guiMessage.NO_RSP;
                tmpMsg.Message = "There is no response from server";
                tmpMsg.MessageHeader = "Server Response";
                return tmpMsg;
            }
            string[] result = null;
            string[] replySeparator = { "\r\n<BR>" };
            result = strResponse.Split(replySeparator, StringSplitOptions.None);
            if (result.Length > 1)
            {
                if (result[0].Contains("WARNING:") &&
                    result[1].Contains("OK:"))
                {
                    tmpMsg = new guiMessage();
                    tmpMsg.Type = guiMessage.WARNNING_TYPE;
                    tmpMsg.Message = "There are pending file for this device.";
                    tmpMsg.MessageHeader = "Uploading File Information";
                    return tmpMsg;
                }
            }
            else
            {
                if (result[0].Contains("OK:"))
                {
                    string strName = getDeviceName();
                    string strSerial = getDeviceSerial();
                    try
                    {
                        // The reload reuses the filter boxes, so the rebuilt tree keeps the user's
                        // filter.
                        refreshDeviceView(strName, strSerial);
                    }
                    catch (Exception ex)
                    {
                        throw ex;
                    }
                    tmpMsg= new guiMessage();
                    tmpMsg.Type = guiMessage.INFORMATION_TYPE;
                    tmpMsg.Message= "Uploading file has been completed."; 
                    tmpMsg.MessageHeader = "Uploading File Information";
                    return tmpMsg;
                }
                else if (result[0].Contains("ERROR:"))
                {
                    tmpMsg = new guiMessage();
                    tmpMsg.Type = guiMessage.ERROR_TYPE;
                    tmpMsg.Message = "Cannot upload file to remote server.";
                    tmpMsg.MessageHeader = "Uploading File Error";
                    return tmpMsg;
                }
            }
            // Any other reply returns a guiMessage with no fields set, and its Type decides what
            // the caller shows.
            tmpMsg = new guiMessage();
            return tmpMsg;
        }

        /// <summary>
        /// Runs the GETMSG download with the wait cursor. Exceptions are shown with the title from
        /// indicateHeader. Otherwise, unless the save dialog was dismissed, devices and messages
        /// are reloaded before the result box so the tree matches the server after the download.
        /// Every path ends at Finish, which restores the cursor and resets progress.
        /// </summary>
        private void DownloadPendingMsgFunction()
        {
            guiMessage tmpMsg = null;
            inactiveMouseCursor();
            try
            {
                tmpMsg = downloadPendingProcess();
            }
            catch (Exception ex)
            {
                string strErrMsg = ex.Message;
                string strHeader = indicateHeader(ref strErrMsg);
                MessageBox.Show(strErrMsg, strHeader, MessageBoxButtons.OK, MessageBoxIcon.Error);
                goto Finish;
            }
            // CANCEL_TYPE means the save dialog was dismissed and no file was fetched, so no
            // reload is made.
            if (tmpMsg.Type != guiMessage.CANCEL_TYPE)
            {
                string strName = getDeviceName();
                string strSerial = getDeviceSerial();
                refreshDeviceView(strName, strSerial);
            }
            // Types other than information, error and warning show no box.
            switch (tmpMsg.Type)
            {
                case guiMessage.INFORMATION_TYPE:
                    MessageBox.Show(tmpMsg.Message, tmpMsg.MessageHeader, MessageBoxButtons.OK, MessageBoxIcon.Information);
                    break;
                case guiMessage.ERROR_TYPE:
                    MessageBox.Show(tmpMsg.Message, tmpMsg.MessageHeader, MessageBoxButtons.OK, MessageBoxIcon.Error);
                    break;
                case guiMessage.WARNNING_TYPE:
                    MessageBox.Show(tmpMsg.Message, tmpMsg.MessageHeader, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    break;
                default:
                    break;
            }
        Finish:
            activeMouseCursor();
            clearProcessStatus();
        }

        /// <summary>
        /// Same sequence as DownloadPendingMsgFunction, for the direct download of the clicked
        /// attachment.
        /// </summary>
        private void DownloadSelectedMsgFunction()
        {
            guiMessage tmpMsg = null;
            inactiveMouseCursor();
            try
            {
                tmpMsg = downloadSelectedMsgProcess();
            }
            catch (Exception ex)
            {
                string strErrMsg = ex.Message;
                string strHeader = indicateHeader(ref strErrMsg);
                MessageBox.Show(strErrMsg, strHeader, MessageBoxButtons.OK, MessageBoxIcon.Error);
                goto Finish;
            }
            if (tmpMsg.Type != guiMessage.CANCEL_TYPE)
            {
                string strName = getDeviceName();
                string strSerial = getDeviceSerial();
                refreshDeviceView(strName, strSerial);
            }
            switch (tmpMsg.Type)
            {
                case guiMessage.INFORMATION_TYPE:
                    MessageBox.Show(tmpMsg.Message, tmpMsg.MessageHeader, MessageBoxButtons.OK, MessageBoxIcon.Information);
                    break;
                case guiMessage.ERROR_TYPE:
                    MessageBox.Show(tmpMsg.Message, tmpMsg.MessageHeader, MessageBoxButtons.OK, MessageBoxIcon.Error);
                    break;
                case guiMessage.WARNNING_TYPE:
                    MessageBox.Show(tmpMsg.Message, tmpMsg.MessageHeader, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    break;
                default:
                    break;
            }
        Finish:
            activeMouseCursor();
            clearProcessStatus();
        }
        private void tsBtnDownload_Click(object sender, EventArgs e)
        {
            if (devSelectedNode.nodeType == NODE_SELECT.MSGATTACHNODE)
            {
                DownloadSelectedMsgFunction();
                return;
            }
            if ((devSelectedNode.nodeType == NODE_SELECT.DEVICENODE) ||
                (devSelectedNode.nodeType == NODE_SELECT.MSGBOXNODE))
            {
                if (devSelectedNode.nodeType == NODE_SELECT.MSGBOXNODE)
                {
                    if (devSelectedNode.selectNode.Name != cInboxNodeName)
                    {
                        return;
                    }
                }
                DownloadPendingMsgFunction();
            }
        }
        /// <summary>
        /// Reloads devices and messages for the current model and the given filters, then rebuilds
        /// the tree. Errors are shown here and not rethrown. On a fetch error the tree is also
        /// cleared, because refreshInfomation has already emptied the lists the old nodes came
        /// from. Progress is reset on every path.
        /// </summary>
        private void refreshDeviceView(string devName, string devSerial)
        {
            string devModel = getDeviceModel();
            int nref;
            try
            {
                nref = refreshInfomation(devModel, devSerial);
                if (nref == -1)
                {
                    MessageBox.Show("Model not found.", "Request Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    goto finish;
                }
            }
            catch (Exception ex)
            {
                string strErrMsg = ex.Message;
                string strHeader = indicateHeader(ref strErrMsg);
                this.stopProgress();
                clearProcessStatus();
                this.trvDevInfo.BeginUpdate();
                this.trvDevInfo.Nodes.Clear();
                this.trvDevInfo.EndUpdate();
                MessageBox.Show(strErrMsg, strHeader, MessageBoxButtons.OK, MessageBoxIcon.Error);
                goto finish;
            }
            try
            {
                refreshTreeview(devName, devSerial);
            }
            catch (Exception ex)
            {
                this.stopProgress();
                this.trvDevInfo.BeginUpdate();
                this.trvDevInfo.Nodes.Clear();
                this.trvDevInfo.EndUpdate();
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        finish:
            this.clearProcessStatus();
        }
        /// <summary>
        /// Deletes one message by ID with the wait cursor and, when Command reports success,
        /// reloads the view with the current filters. Exceptions are shown with the title from
        /// indicateHeader and jump to finish, which restores the cursor and resets progress.
        /// </summary>
        private void DeleteSelectFunction(string msgID)
        {
            bool refreshFlg = false;
            inactiveMouseCursor();
            try
            {
                refreshFlg = deleteMessage(msgID);
            }
            catch (Exception ex)
            {
                string strErrMsg = ex.Message;
                string strHeader = indicateHeader(ref strErrMsg);
                this.stopProgress();
                MessageBox.Show(strErrMsg, strHeader, MessageBoxButtons.OK, MessageBoxIcon.Error);
                goto finish;
            }
            // Progress from the delete request is reset before the reload starts its own.
            clearProcessStatus();
            if (refreshFlg)
            {
                string strName = getDeviceName();
                string strSerial = getDeviceSerial();
                try
                {
                    refreshDeviceView(strName, strSerial);
                }
                catch (Exception ex)
                {
                    string strErrMsg = ex.Message;
                    string strHeader = indicateHeader(ref strErrMsg);
                    this.stopProgress();
                    MessageBox.Show(strErrMsg, strHeader, MessageBoxButtons.OK, MessageBoxIcon.Error);
                    goto finish;
                }
            }
            MessageBox.Show("Deleting message have been completed.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information);
        finish:
            activeMouseCursor();
            clearProcessStatus();
        }

        /// <summary>
        /// Toolbar Delete acts on the last clicked node: a title node deletes its own message after
        /// confirmation, and an inbox or outbox node deletes every message listed under it.
        /// </summary>
        private void tspBtnDelete_Click(object sender, EventArgs e)
        {
            if (devSelectedNode.nodeType == NODE_SELECT.MSGTITLENODE)
            {
                DialogResult diaRes = MessageBox.Show("Are you sure you want to delete this message?", "Question", MessageBoxButtons.OKCancel, MessageBoxIcon.Question);
                if (diaRes == DialogResult.OK)
                {
                    // The title node's Tag is the Message set by getDevNodeInfo.
                    Message tmpMsg = (Message)devSelectedNode.selectNode.Tag;
                    DeleteSelectFunction(tmpMsg.ID);
                }
            }
            else if (devSelectedNode.nodeType == NODE_SELECT.MSGBOXNODE)
            {
                DialogResult diaRes = DialogResult.Cancel;
                if (devSelectedNode.selectNode.Name == cInboxNodeName)
                {
                    diaRes = MessageBox.Show("Are you sure you want to delete all message from INBOX?", "Question", MessageBoxButtons.OKCancel, MessageBoxIcon.Question);
                }
                else if (devSelectedNode.selectNode.Name == cOutboxNodeName)
                {
                    diaRes = MessageBox.Show("Are you sure you want to delete all message from OUTBOX?", "Question", MessageBoxButtons.OKCancel, MessageBoxIcon.Question);
                }
                if (diaRes == DialogResult.OK)
                {
                    deleteAllMsgSelection();
                }
            }
        }
        private string getFirmwareName()
        {
            string strName = string.Empty;
            if (FirmwareName != string.Empty)
            {
                strName = FirmwareName;
            }
            return strName;
        }
        private string getConfigName()
        {
            string strName = string.Empty;
            if (ConfigName != string.Empty)
            {
                strName = ConfigName;
            }
            return strName;
        }
        /// <summary>
        /// One-file upload for the given serial. The title is UPGRADE whether the file is firmware
        /// or config, and the last argument is the status text Command shows.
        /// </summary>
        private string uploadFile(string fileName, string devSerial)
        {
            string server_name = getServerName();
            string server_path = getPath();
            string server_port = getPort();
            string wisserv_ver = getWisservVersion();
            string group_name = getGroupName();
            string group_key = getGroupKey();
            string strResponse = string.Empty;
            try
            {
                strResponse = mCmdObj.upload(server_name, server_path, server_port, "UPGRADE", fileName, devSerial, wisserv_ver, group_name, group_key, "Uploading file.....");
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return strResponse;
        }
        /// <summary>
        /// Config and firmware upload in one request, with the same title and status text as
        /// uploadFile.
        /// </summary>
        private string uploadCfgFWFile(string cfg, string fw, string devSerial)
        {
            string server_name = getServerName();
            string server_path = getPath();
            string server_port = getPort();
            string wisserv_ver = getWisservVersion();
            string group_name = getGroupName();
            string group_key = getGroupKey();
            string strResponse = string.Empty;
            try
            {
                strResponse = mCmdObj.upload(server_name, server_path, server_port, "UPGRADE", cfg, fw, devSerial, wisserv_ver, group_name, group_key, "Uploading file.....");
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return strResponse;
        }
        private string getDevFromTreeview()
        {
            string devSerial = string.Empty;
            TreeView treeInfo = trvDevInfo;
            for (int scnt = 0; scnt < treeInfo.Nodes.Count; scnt++)
            {
                if (treeInfo.Nodes[scnt].IsSelected == true)
                {
                    string tmpName = treeInfo.Nodes[scnt].Name;
                    if (tmpName == cDeviceNodeName)
                    {
                        devSerial = treeInfo.Nodes[scnt].Text;
                        if (devSerial.Contains("("))
                        {
                            devSerial = devSerial.Substring(devSerial.IndexOf("(") + 1);
                            devSerial = devSerial.Remove(devSerial.IndexOf(")"));
                            return devSerial;
                        }
                    }
                }
            }
            return string.Empty;
        }
        private string getMsgFromTreeview()
        {
            string devSerial = string.Empty;
            TreeView treeInfo = trvDevInfo;
            for (int scnt = 0; scnt < treeInfo.Nodes.Count; scnt++)
            {
                TreeNode globalNode = treeInfo.Nodes[scnt];
                for (int mboxcnt = 0; mboxcnt < globalNode.Nodes.Count; mboxcnt++)
                {
                    TreeNode mboxNode = globalNode.Nodes[mboxcnt];
                    for (int ttlcnt = 0; ttlcnt < mboxNode.Nodes.Count; ttlcnt++)
                    {
                        TreeNode tlNode = mboxNode.Nodes[ttlcnt];
                        if (tlNode.IsSelected == true)
                        {
                            string tmpName = tlNode.Name;
                            if (tmpName == cTitleNodeName)
                            {
                                Message tmpMsg = (Message)tlNode.Tag;
                                string strIDs = tmpMsg.ID;
                                return strIDs;
                            }
                        }
                    }
                }
            }
            return string.Empty;
        }
        /// <summary>
        /// Deletes every message under the selected inbox or outbox node in one request, taking the
        /// ID from each title node's Tag. The selection must be a box node whose children are all
        /// title nodes, as getDevNodeInfo builds them. An empty box gives a zero-length array, and
        /// deleteMessage then shows its selection prompt without sending anything.
        /// </summary>
        private void deleteAllMsgSelection()
        {
            TreeNode tmpNode = devSelectedNode.selectNode;
            // One slot per title node, so every message listed in the box is included.
            string[] strMsgAry = new string[tmpNode.Nodes.Count];
            int idx = 0;
            bool refreshFlg = false;
            for (int i = 0; i < tmpNode.Nodes.Count; i++)
            {
                TreeNode tlNode = tmpNode.Nodes[i];
                Message tmpMsg = (Message)tlNode.Tag;
                strMsgAry[idx++] = tmpMsg.ID;
            }
            inactiveMouseCursor();
            try
            {
                refreshFlg = deleteMessage(strMsgAry);
            }
            catch (Exception ex)
            {
                string strErrMsg = ex.Message;
                string strHeader = indicateHeader(ref strErrMsg);
                MessageBox.Show(strErrMsg, strHeader, MessageBoxButtons.OK, MessageBoxIcon.Error);
                goto finish;
            }
            if (refreshFlg)
            {
                string strName = getDeviceName();
                string strSerial = getDeviceSerial();
                try
                {
                    refreshDeviceView(strName, strSerial);
                }
                catch (Exception ex)
                {
                    string strErrMsg = ex.Message;
                    string strHeader = indicateHeader(ref strErrMsg);
                    MessageBox.Show(strErrMsg, strHeader, MessageBoxButtons.OK, MessageBoxIcon.Error);
                    goto finish;
                }
            }
            MessageBox.Show("Deleting message have been completed.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information);
        finish:
            activeMouseCursor();
            clearProcessStatus();
        }
        /// <summary>
        /// Returns the serial of the device owning the selected outbox node, read from the device
        /// node's Tag that refreshTreeview sets. Any other selection gives an empty string.
        /// </summary>
        private string getSelectedOutboxSerial()
        {
            if (devSelectedNode.nodeType != NODE_SELECT.MSGBOXNODE)
            {
                return string.Empty;
            }
            if (devSelectedNode.selectNode.Name != cOutboxNodeName)
            {
                return string.Empty;
            }
            device tmpDev = (device)devSelectedNode.selectNode.Parent.Tag;
            string strDevSerial = tmpDev.SerialNumber;
            return strDevSerial;
        }
        /// <summary>
        /// Lets the user pick firmware and/or config files for the device of the selected outbox
        /// and uploads them. The dialog gets the model and serial upper-cased and the two enable
        /// flags. Cancelling or picking no file ends without a request. The chosen names go into
        /// FirmwareName and ConfigName before uploadProcess, which reads them from there.
        /// </summary>
        private void createMessageUploadFile()
        {
            string strDevSerial = getSelectedOutboxSerial();
            inactiveMouseCursor();
            frmSelectFile mDiaSelectFile = null;
            string strDevModel = getDeviceModel();
            mDiaSelectFile = new frmSelectFile(strDevModel.ToUpper(), strDevSerial.ToUpper());
            mDiaSelectFile.enableUplaodConfig = enableUploadConfig;
            mDiaSelectFile.enableUploadFirmware = enableUploadFirmware;
            DialogResult diaRes = mDiaSelectFile.ShowDialog();
            // The dialog is closed right after ShowDialog; its FirmwareName and ConfigName are
            // still read below.
            mDiaSelectFile.Close();
            if (diaRes == DialogResult.OK)
            {
                // OK with both names empty means nothing was chosen, so no request is made.
                if ((mDiaSelectFile.FirmwareName == string.Empty)
                    && (mDiaSelectFile.ConfigName == string.Empty))
                {
                    goto gotoReset;
                }
                this.FirmwareName = mDiaSelectFile.FirmwareName;
                this.ConfigName = mDiaSelectFile.ConfigName;

                guiMessage tmpMsg = null;
                try
                {
                    tmpMsg = uploadProcess(strDevSerial);
                }
                catch (Exception ex)
                {
                    string strErrMsg = ex.Message;
                    string strHeader = indicateHeader(ref strErrMsg);
                    this.stopProgress();
                    MessageBox.Show(strErrMsg, strHeader, MessageBoxButtons.OK, MessageBoxIcon.Error);
                    goto gotoReset;
                }
                // Progress is stopped and cleared before the result box, so the bar is gone while
                // the box is open.
                this.stopProgress();
                clearProcessStatus();
                switch (tmpMsg.Type)
                {
                    case guiMessage.INFORMATION_TYPE:
                        MessageBox.Show(tmpMsg.Message, tmpMsg.MessageHeader, MessageBoxButtons.OK, MessageBoxIcon.Information);
                        break;
                    case guiMessage.ERROR_TYPE:
                        MessageBox.Show(tmpMsg.Message, tmpMsg.MessageHeader, MessageBoxButtons.OK, MessageBoxIcon.Error);
                        break;
                    case guiMessage.WARNNING_TYPE:
                        MessageBox.Show(tmpMsg.Message, tmpMsg.MessageHeader, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                        break;
                    case guiMessage.NO_RSP:
                        MessageBox.Show(tmpMsg.Message, tmpMsg.MessageHeader, MessageBoxButtons.OK, MessageBoxIcon.Information);
                        break;
                    default:
                        MessageBox.Show("Unknown error.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        break;
                }
            }
        // Every path ends here to restore the cursor and reset progress.
        gotoReset:
            mDiaSelectFile = null;
            activeMouseCursor();
            clearProcessStatus();
        }
        private void UploadSelectFunction(bool enbUplaodFW, bool enbUploadCF)
        {
            if (devSelectedNode.nodeType != NODE_SELECT.MSGBOXNODE)
            {
                return;
            }

            if (devSelectedNode.selectNode.Name != cOutboxNodeName)
            {
                return;
            }
            device tmpDev = (device)devSelectedNode.selectNode.Parent.Tag;
            string strDevSerial = tmpDev.SerialNumber;
            inactiveMouseCursor();
            frmSelectFile mDiaSelectFile = null;
            string strDevModel = getDeviceModel();
            mDiaSelectFile = new frmSelectFile(strDevModel.ToUpper(), strDevSerial.ToUpper());
            DialogResult diaRes = mDiaSelectFile.ShowDialog();
            mDiaSelectFile.Close();
            if (diaRes == DialogResult.OK)
            {
                if ((mDiaSelectFile.FirmwareName == string.Empty)
                    && (mDiaSelectFile.ConfigName == string.Empty))
                {
                    goto gotoReset;
                }
                this.FirmwareName = mDiaSelectFile.FirmwareName;
                this.ConfigName = mDiaSelectFile.ConfigName;

                guiMessage tmpMsg = null;
                try
                {
                    tmpMsg = uploadProcess(strDevSerial);
                }
                catch (Exception ex)
                {
                    string strErrMsg = ex.Message;
                    string strHeader = indicateHeader(ref strErrMsg);
                    this.stopProgress();
                    MessageBox.Show(strErrMsg, strHeader, MessageBoxButtons.OK, MessageBoxIcon.Error);
                    goto gotoReset;
                }
                this.stopProgress();
                switch (tmpMsg.Type)
                {
                    case guiMessage.INFORMATION_TYPE:
                        MessageBox.Show(tmpMsg.Message, tmpMsg.MessageHeader, MessageBoxButtons.OK, MessageBoxIcon.Information);
                        break;
                    case guiMessage.ERROR_TYPE:
                        MessageBox.Show(tmpMsg.Message, tmpMsg.MessageHeader, MessageBoxButtons.OK, MessageBoxIcon.Error);
                        break;
                    case guiMessage.WARNNING_TYPE:
                        MessageBox.Show(tmpMsg.Message, tmpMsg.MessageHeader, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                        break;
                    case guiMessage.NO_RSP:
                        MessageBox.Show(tmpMsg.Message, tmpMsg.MessageHeader, MessageBoxButtons.OK, MessageBoxIcon.Information);
                        break;
                    default:
                        MessageBox.Show("Unknown error.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        break;
                }
            }
            gotoReset:
            mDiaSelectFile = null;
            activeMouseCursor();
            clearProcessStatus();
        }
        /// <summary>
        /// Create Message toolbar button; trvDevInfo_NodeMouseClick enables it for an outbox node.
        /// </summary>
        private void tsBtnUpload_Click(object sender, EventArgs e)
        {
            createMessageUploadFile();
        }
        private void updateBtnDeleteMsg(bool val)
        {
            if (val)
            {
                this.tspBtnDelete.Enabled = true;
            }
            else
            {
                this.tspBtnDelete.Enabled = false;
            }
        }
        /// <summary>
        /// Opens the About window without an owner and does not keep it: the field is cleared right
        /// after Show.
        /// </summary>
        private void tspBtnAbout_Click(object sender, EventArgs e)
        {
            mAboutFrm = new frmAbout(ProgramName);
            mAboutFrm.Show();
            mAboutFrm = null;
        }
        private void tspUpdate_Click(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// Drops the references to Command and both lists, and calls the clearInstance delegate if
        /// one was set. mAboutFrm is closed only while it still holds a window.
        /// </summary>
        private void frmClient_FormClosing(object sender, FormClosingEventArgs e)
        {
            if (mAboutFrm != null)
            {
                mAboutFrm.Close();
                mAboutFrm = null;
            }
            if (mCmdObj != null)
            {
                mCmdObj = null;
            }
            if (mLstDev != null)
            {
                mLstDev = null;
            }
            if (mLstMsg != null)
            {
                mLstMsg = null;
            }
            if (mClearInstance != null)
            {
                mClearInstance();
            }
        }
        /// <summary>
        /// The dialog starts with the current settings, and only OK copies them back. Nothing is
        /// reloaded here; the next request, such as Refresh, uses the new values.
        /// </summary>
        private void tspBtnSetting_Click(object sender, EventArgs e)
        {
            frmServerSetting dlgServ = new frmServerSetting(ServerName, Path, Port, GroupName, GroupKey);
            if (dlgServ.ShowDialog() != DialogResult.OK)
            {
                return;
            }
            ServerName = dlgServ.Host;
            Port = dlgServ.Port;
            Path = dlgServ.Path;
            GroupName = dlgServ.GroupName;
            GroupKey = dlgServ.GroupKey;
        }
        /// <summary>
        /// Reads the filter boxes, then disables the inputs and shows the wait cursor for the
        /// reload. refreshMainMenu disables the action buttons again because the rebuilt tree needs
        /// a new click before they apply.
        /// </summary>
        private void btnRefresh_Click(object sender, EventArgs e)
        {
            string tmpDevName = getDeviceName();
            string tmpDevSerial = getDeviceSerial();
            inactiveMouseCursor();
            inactiveControl();
            refreshDeviceView(tmpDevName, tmpDevSerial);
            refreshMainMenu();
            activeMouseCursor();
            activeControl();
        }
        private DEVNODE checkSelectMsg()
        {
            DEVNODE tmp;
            tmp.nodeType = NODE_SELECT.NONE;
            tmp.selectNode = null;
            TreeView treeInfo = trvDevInfo;
            // Refer to global node.
            for (int scnt = 0; scnt < treeInfo.Nodes.Count; scnt++)
            {
                TreeNode globalNode = treeInfo.Nodes[scnt];
                if (globalNode.IsSelected)
                {
                    tmp.nodeType = NODE_SELECT.DEVICENODE;
                    tmp.selectNode = globalNode;
                    return tmp;
                }
                // Refer to Message box(Inbox,Outbox) node
                for (int mboxcnt = 0; mboxcnt < globalNode.Nodes.Count; mboxcnt++)
                {
                    TreeNode mboxNode = globalNode.Nodes[mboxcnt];
                    if (mboxNode.IsSelected)
                    {
                        tmp.selectNode = mboxNode;
                        tmp.nodeType = NODE_SELECT.MSGBOXNODE;
                        return tmp;
                    }
                    // Refer to Title node
                    for (int ttlcnt = 0; ttlcnt < mboxNode.Nodes.Count; ttlcnt++)
                    {
                        TreeNode tlNode = mboxNode.Nodes[ttlcnt];
                        if (tlNode.IsSelected)
                        {
                            tmp.selectNode = tlNode;
                            tmp.nodeType = NODE_SELECT.MSGTITLENODE;
                            return tmp;
                        }
                        // Refer to Attach node.
                        for (int acnt = 0; acnt < tlNode.Nodes.Count; acnt++)
                        {
                            TreeNode aNode = tlNode.Nodes[acnt];
                            if (aNode.IsSelected)
                            {
                                tmp.selectNode = aNode;
                                tmp.nodeType = NODE_SELECT.MSGATTACHNODE;
                                return tmp;
                            }
                        }
                    }
                }
            }
            return tmp;
        }
        private void trvDevInfo_AfterSelect(object sender, TreeViewEventArgs e)
        {
            devSelectedNode = checkSelectMsg();
            switch (devSelectedNode.nodeType)
            {
                case NODE_SELECT.DEVICENODE:
                    {
                        tspBtnCreate.Enabled = true;
                        tspBtnDelete.Enabled = false;
                        break;
                    }
                case NODE_SELECT.MSGBOXNODE:
                    {
                        tspBtnCreate.Enabled = false;
                        tspBtnDelete.Enabled = false;
                        break;
                    }
                case NODE_SELECT.MSGTITLENODE:
                    {
                        tspBtnCreate.Enabled = false;
                        tspBtnDelete.Enabled = true;
                        break;
                    }
                case NODE_SELECT.MSGATTACHNODE:
                    {
                        tspBtnCreate.Enabled = false;
                        tspBtnDelete.Enabled = false;
                        break;
                    }
                default:
                    {
                        tspBtnCreate.Enabled = false;
                        tspBtnDelete.Enabled = false;
                        break;
                    }
            }
        }

        /// <summary>
        /// Main selection handler: it makes the clicked node the selected one, records it and its
        /// role in devSelectedNode from the node Name, sets the toolbar buttons for that role and,
        /// on a right click, opens the matching context menu at the mouse position.
        /// </summary>
        private void trvDevInfo_NodeMouseClick(object sender, TreeNodeMouseClickEventArgs e)
        {
            // TreeView does not select a node on a right click by itself, so both buttons set
            // SelectedNode before the role is read.
            if (e.Button == MouseButtons.Right)
            {
                // Select the clicked node
                trvDevInfo.SelectedNode = e.Node;
            }
            else if (e.Button == MouseButtons.Left)
            {
                // Select the clicked node
                trvDevInfo.SelectedNode = e.Node;
            }
            // The role comes from the node Name alone. After the tree is rebuilt, devSelectedNode
            // keeps pointing at the old node until the next click.
            this.devSelectedNode.selectNode = trvDevInfo.SelectedNode;
            switch (trvDevInfo.SelectedNode.Name)
            {
                case cDeviceNodeName:
                    {
                        this.devSelectedNode.nodeType = NODE_SELECT.DEVICENODE;
                        tspBtnCreate.Enabled = false;
                        tspBtnDelete.Enabled = false;
                        tspBtnSndCommand.Enabled = false;
                        break;
                    }
                case cInboxNodeName:
                    {
                        this.devSelectedNode.nodeType = NODE_SELECT.MSGBOXNODE;
                        // Inbox: Delete only when the box lists messages, and no Create or Send
                        // Command.
                        if (this.devSelectedNode.selectNode.Nodes.Count > 0)
                        {
                            tspBtnDelete.Enabled = true;
                        }
                        else
                        {
                            tspBtnDelete.Enabled = false;
                        }
                        tspBtnCreate.Enabled = false;
                        tspBtnSndCommand.Enabled = false;
                        break;
                    }
                case cOutboxNodeName:
                    {
                        // Outbox: Create and Send Command are always enabled, Delete only when
                        // messages are listed.
                        this.devSelectedNode.nodeType = NODE_SELECT.MSGBOXNODE;
                        if (this.devSelectedNode.selectNode.Nodes.Count > 0)
                        {
                            tspBtnDelete.Enabled = true;
                            tspBtnCreate.Enabled = true;
                        }
                        else
                        {
                            tspBtnDelete.Enabled = false;
                            tspBtnCreate.Enabled = true;
                        }
                        tspBtnSndCommand.Enabled = true;
                        break;
                    }
                case cTitleNodeName:
                    {
                        this.devSelectedNode.nodeType = NODE_SELECT.MSGTITLENODE;
                        tspBtnCreate.Enabled = false;
                        tspBtnDelete.Enabled = true;
                        tspBtnSndCommand.Enabled = false;
                        break;
                    }
                case cAttachNodeName:
                    {
                        this.devSelectedNode.nodeType = NODE_SELECT.MSGATTACHNODE;
                        tspBtnDelete.Enabled = false;
                        tspBtnCreate.Enabled = false;
                        tspBtnSndCommand.Enabled = false;
                        break;
                    }
                // Description nodes and WARNING or COMMAND message lines land here and enable
                // nothing.
                default:
                    {
                        this.devSelectedNode.nodeType = NODE_SELECT.NONE;
                        tspBtnDelete.Enabled = false;
                        tspBtnCreate.Enabled = false;
                        tspBtnSndCommand.Enabled = false;
                        break;
                    }
            }
            if (e.Button == MouseButtons.Right)
            {
                // Cursor.Position is in screen coordinates, which is what
                // ContextMenuStrip.Show(Point) takes.
                System.Drawing.Point pt = Cursor.Position;
                switch (this.devSelectedNode.nodeType)
                {
                    case NODE_SELECT.MSGBOXNODE:
                        {
                            if (this.devSelectedNode.selectNode.Name == cInboxNodeName)
                            {
                                // The inbox menu holds Delete All and Cancel, so it opens only
                                // when there is something to delete.
                                if (this.devSelectedNode.selectNode.Nodes.Count > 0)
                                {
                                    ctmInboxMsg.Show(pt);
                                }
                            }
                            else if (this.devSelectedNode.selectNode.Name == cOutboxNodeName)
                            {
                                // The Send Command item follows enableSendCommand each time the
                                // menu opens, while the toolbar button is enabled for any outbox.
                                this.sendCmdTsmUpload.Enabled = this.enableSendCommand;
                                ctmOutboxMsg.Show(pt);
                            }
                            break;
                        }
                    case NODE_SELECT.MSGTITLENODE:
                        {
                            ctmMsgTitle.Show(pt);
                            break;
                        }
                    // Attachment nodes open the download menu; device nodes get no menu.
                    case NODE_SELECT.MSGATTACHNODE:
                        {
                            ctmDown.Show(pt);
                            break;
                        }
                    default:
                        {
                            break;
                        }
                }
            }
        }

        /// <summary>
        /// Checks that a title node is still the selection, then confirms and deletes its message.
        /// </summary>
        private void deleteTsmTitleMsg_Click(object sender, EventArgs e)
        {
            if (devSelectedNode.nodeType != NODE_SELECT.MSGTITLENODE)
            {
                return;
            }
            Message tmpMsg = (Message)devSelectedNode.selectNode.Tag;
            DialogResult diaRes = MessageBox.Show("Are you sure you want to delete message?", "Question", MessageBoxButtons.OKCancel, MessageBoxIcon.Question);
            if (diaRes == DialogResult.OK)
            {
                DeleteSelectFunction(tmpMsg.ID);
            }
        }

        private void cancelTsmTitleMsg_Click(object sender, EventArgs e)
        {
            ctmMsgTitle.Close();
        }

        /// <summary>
        /// The inbox menu opens only for an inbox node, so devSelectedNode is that box here.
        /// </summary>
        private void deleteAllTsmInboxMsg_Click(object sender, EventArgs e)
        {
            DialogResult diaRes = MessageBox.Show("Are you sure you want to delete all message in INBOX?", "Question", MessageBoxButtons.OKCancel, MessageBoxIcon.Question);
            if (diaRes == DialogResult.OK)
            {
                deleteAllMsgSelection();
            }
        }

        private void cancelTsmInboxMsg_Click(object sender, EventArgs e)
        {
            ctmInboxMsg.Close();
        }

        private void uploadTsmUpDown_Click(object sender, EventArgs e)
        {
            createMessageUploadFile();
        }

        private void downloadTsmUpDown_Click(object sender, EventArgs e)
        {
            if ((devSelectedNode.nodeType != NODE_SELECT.DEVICENODE) ||
                (devSelectedNode.nodeType != NODE_SELECT.MSGBOXNODE))
            {
                return;
            }
            DownloadPendingMsgFunction();
        }

        private void cancelTsmUpDown_Click(object sender, EventArgs e)
        {
            ctmUpDown.Close();
        }

        private void uploadTsmUpload_Click(object sender, EventArgs e)
        {
            if (devSelectedNode.nodeType != NODE_SELECT.DEVICENODE)
            {
                return;
            }
            createMessageUploadFile();
        }

        private void cancelTsmUpload_Click(object sender, EventArgs e)
        {
            ctmUp.Close();
        }

        private void cancelTsmDownload_Click(object sender, EventArgs e)
        {
            ctmDown.Close();
        }

        /// <summary>
        /// Picks the download route for the clicked attachment, whose grandparent is the box node.
        /// In the inbox a PENDING message goes through the GETMSG request and any other status
        /// downloads the entry directly; in the outbox the entry is always downloaded directly.
        /// </summary>
        private void downloadTsmDownload_Click(object sender, EventArgs e)
        {
            if (devSelectedNode.nodeType != NODE_SELECT.MSGATTACHNODE)
            {
                return;
            }
            TreeNode tmpParent = devSelectedNode.selectNode.Parent.Parent;
            if (tmpParent.Name == cInboxNodeName)
            {
                TreeNode t = devSelectedNode.selectNode.Parent;
                Message tmpMsg = (Message)t.Tag;
                // Status is compared upper-cased, so Pending and PENDING both take the request
                // route.
                if (tmpMsg.Status.ToUpper() == "PENDING")
                {
                    DownloadPendingMsgFunction();
                }
                else
                {
                    DownloadSelectedMsgFunction();
                }
                return;

            }
            else if (tmpParent.Name == cOutboxNodeName)
            {
                DownloadSelectedMsgFunction();
                return;
            }
        }

        private void uploadTsmOutboxMsg_Click(object sender, EventArgs e)
        {
            createMessageUploadFile();
        }

        /// <summary>
        /// Outbox menu; as with the inbox, devSelectedNode is the outbox node that opened it.
        /// </summary>
        private void deleteAllTsmOutboxMsg_Click(object sender, EventArgs e)
        {
            DialogResult diaRes = MessageBox.Show("Are you sure you want to delete all message from OUTBOX?", "Question", MessageBoxButtons.OKCancel, MessageBoxIcon.Question);
            if (diaRes == DialogResult.OK)
            {
                deleteAllMsgSelection();
            }
        }

        private void cancelTsmOutboxMsg_Click(object sender, EventArgs e)
        {
            ctmOutboxMsg.Close();
        }

        /// <summary>
        /// If Tag holds a Form when this one closes, that form is enabled again and Tag cleared.
        /// </summary>
        private void frmClient_FormClosed(object sender, FormClosedEventArgs e)
        {
            if (this.Tag != null)
            {
                Form tempFrm = (Form)this.Tag;
                tempFrm.Enabled = true;
                this.Tag = null;
            }
        }

        /// <summary>
        /// Sends one command text, as a message titled COMMAND, to the device of the selected
        /// outbox with the configured model, server and group values. The serial is empty unless an
        /// outbox node is selected. The refresh flag Command sets is not read, and exceptions go to
        /// sendCommandProcess.
        /// </summary>
        private string sendControlCommand(string command)
        {
            bool refreshFlg = false;
            string title = cCommandText;
            string server_name = getServerName();
            string server_port = getPort();
            string server_path = getPath();
            string wisserv_ver = getWisservVersion();
            string group_name = getGroupName();
            string group_key = getGroupKey();
            string devModel = getDeviceModel();
            string strDevSerial = getSelectedOutboxSerial();
            string strResponse = 
                mCmdObj.sendCommandControl(
                title, 
                command,
                devModel,
                strDevSerial,
                server_name, 
                server_path, 
                server_port, 
                wisserv_ver, 
                group_name, 
                group_key, 
                ref refreshFlg);
            return strResponse;
        }

        /// <summary>
        /// Sends the command and reads the reply the way uploadProcess does: WARNING then OK lines
        /// give a pending-command warning, a single OK line reloads the view and reports success,
        /// and a single ERROR line reports failure. On an exception it shows the error itself,
        /// clears the tree and action buttons and returns null, which callers take as already
        /// handled.
        /// </summary>
        private guiMessage sendCommandProcess(string command)
        {
            string response = string.Empty; 
            try
            {
                response  = sendControlCommand(command);
            }
            catch (Exception ex)
            {
                string strErrMsg = ex.Message;
                string strHeader = indicateHeader(ref strErrMsg);
                stopProgress();
                clearProcessStatus();
                trvDevInfo.BeginUpdate();
                trvDevInfo.Nodes.Clear();
                trvDevInfo.EndUpdate();
                MessageBox.Show(strErrMsg, strHeader, MessageBoxButtons.OK, MessageBoxIcon.Error);
                refreshMainMenu();
                return null;
            }
            guiMessage guiMsg = null;
            // An empty reply, checked after upper-casing, becomes NO_RSP.
            response = response.ToUpper();
            if (response == string.Empty)
            {
                guiMsg = new guiMessage();
                guiMsg.Type = guiMessage.NO_RSP;
                guiMsg.Message = "There is no response from server";
                guiMsg.MessageHeader = "Server Response";
                return guiMsg;
            }
            string[] result = null;
            string[] replySeparator = { "\r\n<BR>" };
            result = response.Split(replySeparator, StringSplitOptions.None);
            if (result.Length > 1)
            {
                if (result[0].Contains("WARNING:") &&
                    result[1].Contains("OK:"))
                {
                    guiMsg = new guiMessage();
                    guiMsg.Type = guiMessage.WARNNING_TYPE;
                    guiMsg.Message = "There is pending command for this device.";
                    guiMsg.MessageHeader = "Sending Command Information";
                    return guiMsg;
                }
            }
            else
            {
                if (result[0].Contains("OK:"))
                {
                    string strName = getDeviceName();
                    string strSerial = getDeviceSerial();
                    try
                    {
                        // The reload reuses the filter boxes, so the rebuilt tree keeps the user's
                        // filter.
                        refreshDeviceView(strName, strSerial);
                    }
                    catch (Exception ex)
                    {
                        throw ex;
                    }
                    guiMsg = new guiMessage();
                    guiMsg.Type = guiMessage.INFORMATION_TYPE;
                    guiMsg.Message = "Command has been sent.";
                    guiMsg.MessageHeader = "Sending command Information";
                    return guiMsg;
                }
                else if (result[0].Contains("ERROR:"))
                {
                    guiMsg = new guiMessage();
                    guiMsg.Type = guiMessage.ERROR_TYPE;
                    guiMsg.Message = "Cannot send command to remote server.";
                    guiMsg.MessageHeader = "Sending command Error";
                    return guiMsg;
                }
            }
            guiMsg = new guiMessage();
            return guiMsg;
        }

        /// <summary>
        /// Asks for a command in frmSndCommand and sends it. Cancel returns at once; any other
        /// result maps the chosen enum value to its command text. noCommand, or a value with no
        /// case, leaves the text empty and ends without a request. After sending, progress is
        /// stopped and cleared before the result box, and gotoReset resets it again.
        /// </summary>
        private void createSendCommandMsg()
        {
            string command= string.Empty;
            guiMessage guiMsg = null;
            frmSndCommand frmCmdDlg = new frmSndCommand();
                DialogResult diaRes = frmCmdDlg.ShowDialog();
                switch(diaRes)
                {
                    case DialogResult.Cancel:
                        return;
                    case DialogResult.OK:
                    default:
                        // Each case maps one dialog choice to the text sent to the device.
                        switch(frmCmdDlg.command)
                        {
                            case frmSndCommand.eCOMMAND.noCommand:
                                 command = string.Empty;break;
                            case frmSndCommand.eCOMMAND.createBackup:
                                command = createBackupCommand; break;
                            case frmSndCommand.eCOMMAND.createClear:
                                command = createClearCommand; break;
                            case frmSndCommand.eCOMMAND.createNothing:
                                command = createNothingCommand; break;
                            case frmSndCommand.eCOMMAND.editRemoveTag:
                                command = editRemoveCommand; break;
                            case frmSndCommand.eCOMMAND.uploadCfgFile:
                                command = uploadConfigFileCommand; break;
                            case frmSndCommand.eCOMMAND.uploadLogFile:
                                command = uploadLogFileCommand; break;
                            case frmSndCommand.eCOMMAND.editUnremoveTag:
                                command = editUnRemoveCommand; break;
                            case frmSndCommand.eCOMMAND.syncTime:
                                command = synchronizeCurrentTime; break;
                        }
                        if (command == string.Empty)
                        {
                            return;
                        }
                        guiMsg = null;
                        try
                        {
                            guiMsg = sendCommandProcess(command);
                        }
                        catch (Exception ex)
                        {
                            string strErrMsg = ex.Message;
                            string strHeader = indicateHeader(ref strErrMsg);
                            this.stopProgress();
                            MessageBox.Show(strErrMsg, strHeader, MessageBoxButtons.OK, MessageBoxIcon.Error);
                            goto gotoReset;
                        }
                        // null means sendCommandProcess has already shown the error and reset the
                        // view.
                        if (guiMsg == null)
                        {
                            goto gotoReset;
                        }
                        this.stopProgress();
                        clearProcessStatus();
                        switch (guiMsg.Type)
                        {
                            case guiMessage.INFORMATION_TYPE:
                                MessageBox.Show(guiMsg.Message, guiMsg.MessageHeader, MessageBoxButtons.OK, MessageBoxIcon.Information);
                                break;
                            case guiMessage.ERROR_TYPE:
                                MessageBox.Show(guiMsg.Message, guiMsg.MessageHeader, MessageBoxButtons.OK, MessageBoxIcon.Error);
                                break;
                            case guiMessage.WARNNING_TYPE:
                                MessageBox.Show(guiMsg.Message, guiMsg.MessageHeader, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                                break;
                            case guiMessage.NO_RSP:
                                MessageBox.Show(guiMsg.Message, guiMsg.MessageHeader, MessageBoxButtons.OK, MessageBoxIcon.Information);
                                break;
                            default:
                                MessageBox.Show("Unknown error.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                                break;
                        }
                        gotoReset:
                        activeMouseCursor();
                        clearProcessStatus();
                        break;
                }
        }

        /// <summary>
        /// The toolbar button and the outbox context menu share this path;
        /// trvDevInfo_NodeMouseClick enables the toolbar button for an outbox node.
        /// </summary>
        private void tspBtnSndCommand_Click(object sender, EventArgs e)
        {
            createSendCommandMsg();
        }

        private void sendCmdTsmUpload_Click(object sender, EventArgs e)
        {
            createSendCommandMsg();
        }

        #endregion
    }
}
