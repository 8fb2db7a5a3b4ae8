/*
 * Keeps the connection and device settings for a remote configuration window and opens that window
 * on request. Client collects host, port, path, group name and key, device model, serial number, a
 * tag and three feature flags, through its constructors or properties. Each Run first tries to
 * delete a Tmp folder beside the executable. It then copies the current settings into a new
 * frmClient, calls Show and drops its own reference. Smsservice reads an SMS configuration file
 * and opens frmSMS, and MessageInfo holds five strings that default to empty.
 */
using System;
using Microsoft;
using System.IO;
using System.Net.Sockets;
using System.Windows.Forms;

namespace httpClient
{
    public class Client
    {
        /// <summary>
        /// mWisserv starts with this value and is copied to the form's Wisserv in Run unless the
        /// Wisserv property is set first.
        /// </summary>
        private const String WISSERV_VER = "1.0.0";
        /// <summary>
        /// Used as the caption of the error box when Show throws in either Run overload.
        /// </summary>
        private const String NW_ERR = "Network Error";
        private const String CONNECTION_ERR = "Connection Error";
        /// <summary>
        /// Passed to the frmClient constructor in both Run overloads.
        /// </summary>
        private const String ProgramName = "Remote Config";

        public bool enableUploadFirmware
        {
            get { return mEnableUploadFirmware; }
            set {  mEnableUploadFirmware = value; }
        }

        public bool enableUploadConfig
        {
            get { return mEnableUploadConfig; }
            set { mEnableUploadConfig = value; }
        }

        public bool enableSendComand
        {
            get { return mEnableSendCommand; }
            set { mEnableSendCommand = value; }
        }
        
        public String deviceModel
        {
            get { return mDeviceModel; }
            set { mDeviceModel = value; }
        }

        public String serverName
        {
            get { return mServerName; }
            set { mServerName = value; }
        }
        public String serverPort
        {
            get { return mPort; }
            set { mPort = value; }
        }
        public String Path
        {
            get { return mPath; }
            set { mPath = value; }
        }

        public String mode
        {
            get { return mMode; }
            set { mMode = value; }
        }
        public String GroupName
        {
            get { return mGroupName; }
            set { mGroupName = value; }
        }
        public String GroupKey
        {
            get { return mGroupKey; }
            set { mGroupKey = value; }
        }
        public String Wisserv
        {
            get { return mWisserv; }
            set { mWisserv = value; }
        }

        public String serialNumber
        {
            get { return mSerialNumber; }
            set { mSerialNumber = value; }
        }

        public Object Tag
        {
            get { return mTag; }
            set { mTag = value; }
        }


        /// <summary>
        /// Holds the form only during a Run: each Run assigns it and sets it back to null at the
        /// end.
        /// </summary>
        frmClient mClientFrm;
        bool mEnableSendCommand;
        /// <summary>
        /// By default, firmware and config upload are on and send command is off, because
        /// mEnableSendCommand keeps the bool default false.
        /// </summary>
        bool mEnableUploadFirmware = true;
        bool mEnableUploadConfig = true;
        private Object mTag;
        /// <summary>
        /// Defaults to "DOWNLOAD"; Run does not copy the mode to the form.
        /// </summary>
        private String mMode = "DOWNLOAD";
        private String mPort = "80";
        private String mServerName = "localhost";
        private String mSerialNumber = String.Empty;
        private String mPath = String.Empty;
        private String mDeviceModel = String.Empty;
        private String mGroupName = String.Empty;
        private String mGroupKey = String.Empty;
        private String mWisserv = WISSERV_VER;

        /// <summary>
        /// Sets the six connection fields only, so serial number, mode and Tag keep their defaults,
        /// both upload flags stay true and send command stays false.
        /// </summary>
        public Client(String Host, String Path, String Port, String DeviceModel, String GroupName, String GroupKey)
        {
            serverName = Host;
            this.Path = Path;
            serverPort = Port;
            this.GroupName = GroupName;
            this.GroupKey = GroupKey;
            deviceModel = DeviceModel;
        }

        
        /// <summary>
        /// Like the six-argument constructor, but it also sets both upload flags; send command
        /// stays false.
        /// </summary>
        public Client(String Host, String Path, String Port, String DeviceModel, String GroupName, String GroupKey, bool enableUpFW , bool enableUpCF )
        {
            serverName = Host;
            this.Path = Path;
            serverPort = Port;
            this.GroupName = GroupName;
            this.GroupKey = GroupKey;
            deviceModel = DeviceModel;
            enableUploadFirmware = enableUpFW;
            enableUploadConfig = enableUpCF;
        }

        public Client(String Host, String Path, String Port, String DeviceModel, String GroupName, String GroupKey, bool enableUpFW, bool enableUpCF, bool enableSendCmd)
        {
            serverName = Host;
            this.Path = Path;
            serverPort = Port;
            this.GroupName = GroupName;
            this.GroupKey = GroupKey;
            deviceModel = DeviceModel;
            enableUploadFirmware = enableUpFW;
            enableUploadConfig = enableUpCF;
            enableSendComand = enableSendCmd;
        }

        /// <summary>
        /// Leaves every field at its default, so callers configure it through the properties before
        /// Run.
        /// </summary>
        public Client()
        {

        }

        /// <summary>
        /// Only clears the form reference; nothing is closed or disposed here.
        /// </summary>
        ~Client()
        {
            if (mClientFrm != null)
            {
                mClientFrm = null;
            }
        }

        /// <summary>
        /// Values are copied into the form at this point, so changing a Client property after Run
        /// does not reach the open form. An exception from Show is reported in a message box and is
        /// not rethrown.
        /// </summary>
        public void Run()
        {
            /* Delete Temporary Folder. */
            deleteTmpFolder();
            mClientFrm = new frmClient(Client.ProgramName);
            /* Set Default Information */
            mClientFrm.GroupKey = GroupKey;
            mClientFrm.GroupName = GroupName;
            mClientFrm.Wisserv = Wisserv;
            mClientFrm.ServerName = serverName;
            mClientFrm.Port = serverPort;
            mClientFrm.Path = Path;
            mClientFrm.DeviceModel = deviceModel;
            mClientFrm.SerialNumber = serialNumber;
            mClientFrm.Tag = Tag;
            /*Set checkbox states*/
            mClientFrm.enableUploadConfig = enableUploadConfig;
            mClientFrm.enableUploadFirmware = enableUploadFirmware;
            mClientFrm.enableSendCommand = enableSendComand;
            /*Run*/
            try
            {
                mClientFrm.Show();
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, NW_ERR, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }

            // Only this reference is cleared; the form itself is not closed by this line.
            mClientFrm = null;
        }

        /// <summary>
        /// Same steps as Run(), except that nFunc is also handed to the form's clearInstance before
        /// Show.
        /// </summary>
        public void Run(clearInstanceNumber nFunc)
        {
            /* Delete Temporary Folder. */
            deleteTmpFolder();
            mClientFrm = new frmClient(Client.ProgramName);
            /* Set Default Information */
            mClientFrm.GroupKey = GroupKey;
            mClientFrm.GroupName = GroupName;
            mClientFrm.Wisserv = Wisserv;
            mClientFrm.ServerName = serverName;
            mClientFrm.Port = serverPort;
            mClientFrm.Path = Path;
            mClientFrm.DeviceModel = deviceModel;
            mClientFrm.SerialNumber = serialNumber;
            mClientFrm.Tag = Tag;
            mClientFrm.clearInstance = nFunc;
            /*Set checkbox states*/
            mClientFrm.enableUploadConfig = enableUploadConfig;
            mClientFrm.enableUploadFirmware = enableUploadFirmware;
            mClientFrm.enableSendCommand = enableSendComand;
            /*Run*/
            try
            {
                mClientFrm.Show();
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, NW_ERR, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            
            mClientFrm = null;
        }

        /// <summary>
        /// Returns true once dir is removed and false on any failure. It first tries
        /// Directory.Delete, which succeeds only when the directory is empty. Example: if Tmp holds
        /// one file, the first delete throws IOException, GetFiles returns that file, the file is
        /// deleted, and the second delete succeeds, so the result is true.
        /// </summary>
        bool deleteTemporaryFolder(String dir)
        {
            DirectoryInfo dirInfo = null;

            try
            {
                System.IO.Directory.Delete(dir);
                return true;
            }
            catch (System.IO.IOException)
            {
                dirInfo = new DirectoryInfo(dir);
            }
            catch (System.ArgumentNullException)
            {
                /*Directory is NULL.*/
                return false;
            }
            catch
            {
                return false;
            }

            FileInfo[] fileInfo = null;

            try
            {
                fileInfo = dirInfo.GetFiles();
            }
            catch (System.ArgumentNullException)
            {
                /*Directory is NULL.*/
                return false;
            }
            catch
            {
                return false;
            }

            // The loop stops at the first file that cannot be deleted and returns false, so
            // earlier files in the list are already gone.
            for (int i = 0; i < fileInfo.Length; i++)
            {
                try
                {
                    fileInfo[i].Delete();
                }
                catch
                {
                    return false;
                }
            }

            try
            {
                // Succeeds only if the directory is now empty. GetFiles lists only top-level
                // files, so any subdirectory makes this throw IOException and return false.
                dirInfo.Delete();
            }
            catch(System.IO.IOException)
            {
                /*Some files in directory are opend.*/
                return false;
            }
            catch
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// The result of deleteTemporaryFolder is ignored, so a failed cleanup is silent and Run
        /// goes on to open the form.
        /// </summary>
        void deleteTmpFolder()
        {
            FileInfo fileInfo = null;
            
            try
            {
                fileInfo = new FileInfo(Application.ExecutablePath);
            }
            catch
            {
                return;
            }

            String dirName = fileInfo.DirectoryName;
            // The executable's directory gets a backslash and Tmp added, so an exe in a folder
            // named App gives App\Tmp.
            dirName += "\\Tmp";

            deleteTemporaryFolder(dirName);
        }

    }


    /// <summary>
    /// Run reads the SMS configuration with SmsCfg.readSMSCfgFile and then shows a new frmSMS. The
    /// SmsCfg instance is not passed to the form, and true is returned whenever no exception
    /// escapes.
    /// </summary>
    class Smsservice
    {
        public Smsservice()
        {
        }
        public bool Run()
        {
            SmsCfg smsCfg = new SmsCfg();
            smsCfg.readSMSCfgFile();

            frmSMS smsFrm = new frmSMS();
            smsFrm.Show();

            return true;
        }

    }

    /// <summary>
    /// Plain data holder; every property starts as an empty string, not null. Title is stored in
    /// the field mTilte.
    /// </summary>
    class MessageInfo
    {
        public String Source
        {
            get { return mSource; }
            set { mSource = value; }
        }
        public String Title
        {
            get { return mTilte; }
            set { mTilte = value; }
        }
        public String Attach
        {
            get { return mAttach; }
            set { mAttach = value; }
        }
        public String Path
        {
            get { return mPath; }
            set { mPath = value; }
        }
        public String Message
        {
            get { return mMsg; }
            set { mMsg = value; }
        }
        String mSource = String.Empty;
        String mTilte = String.Empty;
        String mAttach = String.Empty;
        String mPath = String.Empty;
        String mMsg = String.Empty;
    }
}
