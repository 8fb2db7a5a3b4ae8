/*
 * Builds line-based text commands for a message server, sends each one as a multipart HTTP POST,
 * and turns the server's replies into device lists, message lists or status strings. A public
 * sendCommand overload picks a private builder by command name (GETMSG, PUTMSG, LSTDEV, LSTMSG or
 * DELMSG), drives the progress display of the frmClient held in Tag, and hands the text to
 * postRequest. The list and delete methods call sendCommand and read its reply: the first reply
 * line carries a record count, and NAME>value lines follow. upload and download add file
 * descriptors made of name, hex length and hex checksum, pass the transfer to Uploadfile or
 * DownloadFile, and check size and checksum after a download. Tag must hold a frmClient before any
 * sending, upload or download call, and the AsyncWriteComplete flag is shared between
 * writeDataToStream and its callback.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.IO;
using System.Windows.Forms;
using System.Net;

namespace httpClient
{
    /// <summary>
    /// The constructor or the properties store the UI callback delegates. The sending methods drive
    /// the form directly through Tag, and only updateLabel is passed on, to the upload and download
    /// helpers.
    /// </summary>
    class Command
    {
        /// <summary>
        /// These three codes are compared with the fourth comma-separated field of an ERROR:VRF
        /// reply to choose the group-name, group-key or combined mismatch text.
        /// </summary>
        private const string GRPNAME_ERR = "GRPN";
        private const string GRPKEY_ERR = "GRPK";
        private const string GRP_ERR = "GRP";
        private const string TBMSG_ERR = "TB_MSG";
        /// <summary>
        /// These prefixes are put in front of exception messages. NW_ERR wraps sending failures in
        /// the list methods and in the single-id deleteMessage, CONN_ERR wraps them in
        /// sendCommandControl, and APP_ERR marks errors that the server reports in its reply.
        /// </summary>
        public const string CONN_ERR = "CONNECTION_ERR#";
        public const string NW_ERR = "NETWORK_ERR#";
        public const string APP_ERR = "APPLICATION_ERR#";
        /// <summary>
        /// These texts are appended to APP_ERR. The database text is used for ERROR:EXE replies,
        /// and the group texts are used for the ERROR:VRF type codes above.
        /// </summary>
        public const string DB_ERR_EX = "Data base error.";
        public const string GRPNAME_ERR_EX = "Group Name doesn't match.";
        public const string GRPKEY_ERR_EX = "Group Key doesn't match.";
        public const string GRP_ERR_EX = "Group name and Group key don't match.";
        public const string UNKWN_ERR_EX = "Unknown Error.";
        public const string NW_ERR_HEAD = "NETWORK ERROR";
        public const string CN_ERR_HEAD = "CONNECTION ERROR";
        public const string VR_ERR_HEAD = "VERIFY ERROR";
        /// <summary>
        /// Replies are split on CRLF followed by &lt;BR&gt;, so each piece is one line. A reply
        /// containing "\r\n&lt;BR&gt;\r\n&lt;BR&gt;" yields an empty piece, and the parsers treat
        /// an empty piece as the end of a record.
        /// </summary>
        static string[] spltStr = {"\r\n<BR>"};
        /// <summary>
        /// writeStreamComplete sets this flag and writeDataToStream polls it. Because the flag is a
        /// single field, only one asynchronous write per instance can be waited on at a time.
        /// </summary>
        private bool AsyncWriteComplete;
        private updateProgress mProgress;
        private updateLabel mLabel;
        private waitProgress mWaitProgress;
        private stopProgress mStopProgress;
        private hideProgressBar mHideProgressBar;
        private showProgressBar mShowProgressBar;
        private progressSpeed mProgressSpeed;
        private progressStep mProgressStep;
        private frmClient frmGUI;
        private object mTag;
        /// <summary>
        /// sendCommand, upload and download cast this value to frmClient and call it. Any other
        /// type causes an InvalidCastException at the cast, and null causes a
        /// NullReferenceException at the first form call.
        /// </summary>
        public Object Tag
        {
            get
            {
                return mTag;
            }
            set
            {
                mTag = value;
            }
        }
        /// <summary>
        /// Each delegate property reads or replaces the callback that the constructor stored in the
        /// matching field. Setting one after construction takes effect on the next call that reads
        /// it.
        /// </summary>
        public showProgressBar showProgressBar
        {
            get
            {
                return mShowProgressBar;
            }
            set
            {
                mShowProgressBar = value;
            }
        }
        public updateProgress updateProgress
        {
            get
            {
                return mProgress;
            }
            set
            {
                mProgress = value;
            }
        }
        public updateLabel updateLabel
        {
            get
            {
                return mLabel;
            }
            set
            {
                mLabel = value;
            }
        }
        public waitProgress waitProgress
        {
            get
            {
                return mWaitProgress;
            }
            set
            {
                mWaitProgress = value;
            }
        }
        public stopProgress stopProgress
        {
            get
            {
                return mStopProgress;
            }
            set
            {
                mStopProgress = value;
            }
        }
        public hideProgressBar hideProgressBar
        {
            get
            {
                return mHideProgressBar;
            }
            set
            {
                mHideProgressBar = value;
            }
        }
        public progressSpeed progressSpeed
        {
            get
            {
                return mProgressSpeed;
            }
            set
            {
                mProgressSpeed = value;
            }
        }
        public progressStep progressStep
        {
            get
            {
                return mProgressStep;
            }
            set
            {
                mProgressStep = value;
            }
        }
        private string lblStatusTxt = string.Empty;

        /// <summary>
        /// This constructor leaves every callback null. It suits callers that never reach upload or
        /// download, since those two methods read updateLabel.
        /// </summary>
        public Command(){}
        /// <summary>
        /// Each argument is stored in its matching field as it is, and nothing is checked for null.
        /// </summary>
        public Command(updateProgress updateFunc,showProgressBar ShowFunc,hideProgressBar HideFunc
            ,progressStep StepFunc,progressSpeed SpeedFunc,waitProgress WaitFunc,updateLabel UpdateLblFunc,
            stopProgress StopFunc)
        {
            mProgress = updateFunc;
            mShowProgressBar = ShowFunc;
            mHideProgressBar = HideFunc;
            mProgressStep = StepFunc;
            mProgressSpeed = SpeedFunc;
            mWaitProgress = WaitFunc;
            mLabel = UpdateLblFunc;
            mStopProgress = StopFunc;
        }

        /// <summary>
        /// The finalizer only drops the form reference. It runs on the finalizer thread, so it must
        /// not touch the form itself.
        /// </summary>
        ~Command()
        {

            if (frmGUI != null)
            {
                frmGUI = null;
            }
        }

        /// <summary>
        /// BeginWrite calls this callback when the write finishes, possibly on a thread-pool
        /// thread. It only sets the flag, which ends the polling loop in writeDataToStream.
        /// </summary>
        private void writeStreamComplete(IAsyncResult result)
        {
            AsyncWriteComplete = true;
        }

        /// <summary>
        /// This method starts an asynchronous write and then keeps pumping the UI message loop
        /// until the callback reports completion, so the form stays responsive while the caller
        /// still waits. EndWrite then rethrows any write error, so failures come back as exceptions
        /// and the method returns true otherwise.
        /// </summary>
        private bool writeDataToStream(ref Stream s,byte[] buffer, int buffLen, AsyncCallback callBack)
        {
            Object stateObject = null;
            // The flag must be reset before BeginWrite. A write that completes at once can run the
            // callback before BeginWrite returns, and resetting afterwards would lose that signal
            // and spin forever.
            AsyncWriteComplete = false;
            IAsyncResult ar = s.BeginWrite(buffer, 0, buffLen, callBack, stateObject);
            // This is a busy loop. Each pass handles pending window messages, so user actions such
            // as clicks can run in the middle of a request.
            while (AsyncWriteComplete == false)
            {
                Application.DoEvents();
            }
            s.EndWrite(ar);
            return true;
        }

        /// <summary>
        /// This method sends a GET with the command as its query string and returns the whole reply
        /// body as text. Each step wraps its failure in an exception naming the stage, with the
        /// original error as the inner exception.
        /// </summary>
        public string getRequest(string mProtocol, string mHost, string mPort, string mPath,string command)
        {
            
            Uri reqUrl;
            UriBuilder builder; 

            try
            {
                // Convert.ToInt32 throws for a non-numeric or empty port string. That error is
                // reported here as "Create URL Error".
                builder = new UriBuilder(mProtocol, mHost, Convert.ToInt32(mPort), mPath);
            }
            catch (Exception ex)
            {
                throw new Exception("Create URL Error",ex);
            }
            
            // The command, for example the output of CommandGetPara, becomes the query part of the
            // URL.
            builder.Query = command;

            reqUrl = builder.Uri;
            HttpWebRequest req;

            try
            {
                req = (HttpWebRequest)WebRequest.Create(reqUrl);
            }
            catch (Exception ex)
            {
                throw new Exception("Creating Http Request Error",ex);
            }


            req.Method = "GET";
            // The request sends browser-like headers, the same ones postRequest uses, with an
            // Accept-Language list that prefers Thai and then English.
            req.KeepAlive = true;
            req.UserAgent = "Mozilla/5.0 (Windows NT 5.1; rv:19.0) Gecko/20100101 Firefox/19.0";

            req.Accept = "text/html,application/xhtml+xml,application/xml;q=0.9,*/*;q=0.8";
            WebHeaderCollection header = req.Headers;
            header.Add("Accept-Language", "th-th,th;q=0.8,en-us;q=0.6,en-gb;q=0.4,en;q=0.2");

            WebResponse response;
            try
            {
                response = req.GetResponse();
            }
            catch (Exception ex)
            {
                throw new Exception("Http Request Get Response Error",ex);
            }

            Stream receiveStream;

            try
            {
                receiveStream = response.GetResponseStream();
            }
            catch (Exception ex)
            {
                throw new Exception("Get Response Stream Error",ex);
            }
            StreamReader readStream;

            try
            {
                readStream = new StreamReader(receiveStream);
            }
            catch (Exception ex)
            {
                throw new Exception("Create Stream Reader Error",ex);
            }
            
            string msg = string.Empty;
            try
            {
                msg = readStream.ReadToEnd();
            }
            catch (Exception ex)
            {
                throw new Exception("Read Response Error",ex);
            }

            // The response is closed before the reader. The text has already been read into msg at
            // this point.
            response.Close();
            readStream.Close();

            return msg;
        }

        /// <summary>
        /// This method posts para as a multipart/form-data body with two parts. One is a text field
        /// named MSG holding para as UTF-8, and the other is a file field named ULF with an empty
        /// file name and no content. It returns the reply body as text.
        /// </summary>
        public string postRequest(string mProtocol, string mHost, string mPort, string mPath,string para)
        {
            // The boundary is "----" followed by the current tick count in lowercase hex. For
            // example, a tick count of 255 would give "----ff".
            string boundary = "----" + DateTime.Now.Ticks.ToString("x");
            // The opening boundary has no leading CRLF, while the middle and closing ones start
            // with CRLF, and the closing one ends with "--". Together they frame the parts as --B
            // CRLF, header, data, CRLF --B CRLF, header, CRLF --B-- CRLF.
            Byte[] beginBoundary = System.Text.Encoding.ASCII.GetBytes("--" + boundary + "\r\n");
            Byte[] middleBoundary = System.Text.Encoding.ASCII.GetBytes("\r\n--" + boundary + "\r\n");
            Byte[] endBoundary = System.Text.Encoding.ASCII.GetBytes("\r\n--" + boundary + "--\r\n");
            UriBuilder builder;

            try
            {
                builder = new UriBuilder(mProtocol, mHost, Convert.ToInt32(mPort), mPath);
            }
            catch (Exception ex)
            {
                throw ex;
            }

            HttpWebRequest req;

            try
            {
                req = (HttpWebRequest)WebRequest.Create(builder.Uri);
            }
            catch (Exception ex)
            {
                throw new Exception("Create URL Error",ex);
            }
            AsyncCallback callBack = new AsyncCallback(writeStreamComplete);
            req.Method = "POST";
            req.KeepAlive = true;
            req.UserAgent = "Mozilla/5.0 (Windows NT 5.1; rv:19.0) Gecko/20100101 Firefox/19.0";
            // The Referer header is set to the target URL itself.
            req.Referer = builder.Uri.AbsoluteUri;
            // Turning off Expect100Continue makes the body go out straight away instead of waiting
            // for a 100 Continue reply.
            req.ServicePoint.Expect100Continue = false;
            req.ContentType = "multipart/form-data; boundary=" + boundary;
            req.Accept = "text/html,application/xhtml+xml,application/xml;q=0.9,*/*;q=0.8";
            WebHeaderCollection header = req.Headers;
            header.Add("Accept-Language", "th-th,th;q=0.8,en-us;q=0.6,en-gb;q=0.4,en;q=0.2");

            const string UPLOADMSG_HEADER_TEMPLATE = "Content-Disposition: form-data; name=\"MSG\"\r\n\r\n";
            Byte[] uploadMsgHeaderByte = Encoding.UTF8.GetBytes(UPLOADMSG_HEADER_TEMPLATE);
            // ContentLength counts bytes, not characters. A Thai character, for example, is three
            // bytes in UTF-8, so para must be measured after encoding.
            Byte[] MsgByte = Encoding.UTF8.GetBytes(para);

            const string ULF_HEADER_TEMPLATE = "Content-Disposition: form-data; name=\"{0}\"; filename=\"{1}\"\r\nContent-Type: application/octet-stream\r\n\r\n";
            // The ULF part gets an empty file name, and no file bytes are written after its
            // header, so the part arrives empty.
            string ulfHeader = string.Format(ULF_HEADER_TEMPLATE, "ULF", "");
            Byte[] ulfBuf = Encoding.UTF8.GetBytes(ulfHeader);

            // ContentLength must be set before GetRequestStream and must equal the bytes written.
            // It is the sum of the six arrays written below, so adding a write means adding its
            // length here as well.
            req.ContentLength = ulfBuf.Length + beginBoundary.Length +
                middleBoundary.Length + endBoundary.Length + uploadMsgHeaderByte.Length + MsgByte.Length;

            Stream dataStream;
            try
            {
                dataStream = req.GetRequestStream();
            }
            catch (Exception ex)
            {
                throw ex;
            }
            
            // The six writes go in body order, and each one waits for completion through
            // writeDataToStream before the next starts.
            writeDataToStream(ref dataStream, beginBoundary, beginBoundary.Length, callBack);
            writeDataToStream(ref dataStream, uploadMsgHeaderByte, uploadMsgHeaderByte.Length, callBack);
            writeDataToStream(ref dataStream, MsgByte, MsgByte.Length, callBack);
            writeDataToStream(ref dataStream, middleBoundary, middleBoundary.Length, callBack);
            writeDataToStream(ref dataStream, ulfBuf, ulfBuf.Length, callBack);            
            writeDataToStream(ref dataStream, endBoundary, endBoundary.Length, callBack);
            // Disposing the request stream ends the body, and GetResponse below needs that to have
            // happened.
            dataStream.Dispose();
            WebResponse response;

            try
            {
                response = req.GetResponse();
            }
            catch (Exception ex)
            {
                throw ex;
            }
            Stream receiveStream;
            try
            {
                receiveStream = response.GetResponseStream();
            }
            catch (Exception ex)
            {
                throw new Exception("Http Get Response Stream Error.",ex);   
            }
            StreamReader readStream;
            try
            {
                readStream = new StreamReader(receiveStream);
            }
            catch (Exception ex)
            {
                throw new Exception("Create Response Stream Object Error.",ex);
            }
            // StreamReader decodes the reply with its default UTF-8 encoding and honours a
            // byte-order mark if one is present.
            string msg = readStream.ReadToEnd();
            readStream.Close();
            receiveStream.Close();
            response.Close();

            return msg;
        }

        /// <summary>
        /// This method joins fourteen fixed NAME=value pairs with '&amp;' in a fixed order, and it
        /// puts empty values in as they are. For example, group "g" with everything else empty
        /// gives "WISSERV=&amp;GROUP=g&amp;DEVICE=&amp;...&amp;DATA=". Values are not URL-encoded,
        /// so an '&amp;' or '=' inside a value changes how the string splits.
        /// </summary>
        public string CommandGetPara(string wisserv,string group,string device,string extras,string cmd
            ,string para1,string para2,string para3,string para4,string para5,string para6,string para7,string para8
            ,string data)   
        {
            string strCmd = string.Empty;
            strCmd = "WISSERV=" + wisserv ;
            strCmd += "&" ;
            strCmd = strCmd + "GROUP=" +group;
            strCmd += "&";
            strCmd = strCmd + "DEVICE=" +device;
            strCmd += "&";
            strCmd = strCmd + "EXTRAS=" +extras;
            strCmd += "&";
            strCmd = strCmd + "COMMAND=" +cmd;
            strCmd += "&";
            strCmd = strCmd + "PARA1=" +para1;
            strCmd += "&";
            strCmd = strCmd + "PARA2=" +para2;
            strCmd += "&";
            strCmd = strCmd + "PARA3=" +para3;
            strCmd += "&";
            strCmd = strCmd + "PARA4=" +para4;
            strCmd += "&";
            strCmd = strCmd + "PARA5=" +para5;
            strCmd += "&";
            strCmd = strCmd + "PARA6=" +para6;
            strCmd += "&";
            strCmd = strCmd + "PARA7=" +para7;
            strCmd += "&";
            strCmd = strCmd + "PARA8=" +para8;
            strCmd += "&";
            strCmd = strCmd + "DATA=" +data;

            return strCmd;
        }

        /// <summary>
        /// Each attribute becomes a NAME&gt;value line, the lines are joined with CRLF, and one
        /// CRLF is added at the end. For example, [(COMMAND,GETMSG),(TO,X)] gives
        /// "COMMAND&gt;GETMSG\r\nTO&gt;X\r\n", and an empty list gives "\r\n". A value that is
        /// itself "\r\n" produces an empty line before the final CRLF.
        /// </summary>
        public string getStringCmdList(List<CmdAttribute> cmdLst)
        {
            string strCmd = string.Empty;

            // This placeholder object is replaced on the first pass of the loop.
            CmdAttribute cmd = new CmdAttribute();

            for (int i = 0; i < cmdLst.Count; i++)
            {
                cmd = cmdLst.ElementAt(i);
                strCmd = strCmd + cmd.attributeName + ">" + cmd.attributeValue;

                // The separator is skipped after the last item because the final CRLF is added
                // once after the loop.
                if (i < cmdLst.Count - 1)
                {
                    strCmd += "\r\n";
                }
            }

            strCmd += "\r\n";

            return strCmd;
        }

        /// <summary>
        /// This method builds a GETMSG command addressed (TO) to serialNumber. It always writes
        /// GROUP as name, comma, key, so an empty key gives "G,". The list and delete builders drop
        /// the comma in that case.
        /// </summary>
        public string getMessageCommand(string wisserv, string GroupName, string GroupKey, string serialNumber)
        {
            List<CmdAttribute> lst = new List<CmdAttribute>();
            string group = GroupName + "," + GroupKey;
            string from = "UTIL";
            string cmd = "GETMSG";

            lst.Add(new CmdAttribute("WISSERV", wisserv));
            lst.Add(new CmdAttribute("GROUP", group));
            lst.Add(new CmdAttribute("FROM", from));
            lst.Add(new CmdAttribute("COMMAND", cmd));
            lst.Add(new CmdAttribute("TO", serialNumber));

            string deviceCmd = getStringCmdList(lst);

            return deviceCmd;

        }

        /// <summary>
        /// This method builds a PUTMSG command addressed to model, with no TITLE or MESSAGE lines.
        /// </summary>
        string putMessageCommand(string wisserv, string GroupName, string GroupKey, string model)
        {
            List<CmdAttribute> lst = new List<CmdAttribute>();

            string group = GroupName + "," + GroupKey;
            string from = "UTIL";
            string to = model;

            lst.Add(new CmdAttribute("WISSERV", wisserv));
            lst.Add(new CmdAttribute("GROUP", group));
            lst.Add(new CmdAttribute("FROM", from));
            lst.Add(new CmdAttribute("COMMAND", "PUTMSG"));
            lst.Add(new CmdAttribute("TO", to));

            string deviceCmd = getStringCmdList(lst);

            return deviceCmd;

        }

        /// <summary>
        /// This method builds a PUTMSG command addressed to devSerial, carrying TITLE and MESSAGE
        /// lines. Here the TO line comes before COMMAND, while most of the other builders put
        /// COMMAND first.
        /// </summary>
        private string putMessageCommand(string title,string command,string wisserv,string GroupName,string GroupKey,string model,string devSerial,bool t)
        {
            List<CmdAttribute> lst = new List<CmdAttribute>();

            string group = GroupName+","+GroupKey;
            string from = "UTIL";
            string to = devSerial;
            string cmd = "PUTMSG";

            lst.Add(new CmdAttribute("WISSERV", wisserv));
            lst.Add(new CmdAttribute("GROUP", group));
            lst.Add(new CmdAttribute("FROM", from));
            lst.Add(new CmdAttribute("TO", to));
            lst.Add(new CmdAttribute("COMMAND", cmd));
            lst.Add(new CmdAttribute("TITLE", title));
            lst.Add(new CmdAttribute("MESSAGE", command));

            string cmdtxt = getStringCmdList(lst);

            return cmdtxt;
        }

        private string putMessageCommand(string wisserv, string GroupName, string GroupKey, List<device> devLst)
        {
            List<CmdAttribute> lst = new List<CmdAttribute>();

            string group = string.Empty;
            string from = "UTIL";
            string to = string.Empty;

            lst.Add(new CmdAttribute("WISSERV", wisserv));
            lst.Add(new CmdAttribute("GROUP", group));
            lst.Add(new CmdAttribute("FROM", from));
            lst.Add(new CmdAttribute("COMMAND", "GETMSG"));
            lst.Add(new CmdAttribute("TO", to));

            string deviceCmd = getStringCmdList(lst);

            return deviceCmd;

        }

        /// <summary>
        /// The key is added after a comma only when it is not empty. For example, ("G","") gives
        /// "G", and ("G","K") gives "G,K". This LSTDEV command is addressed to deviceModel.
        /// </summary>
        private string listDeviceCommand(string wisserv,string GroupName,string GroupKey,string deviceModel, string serialNumber)
        {
            List<CmdAttribute> lst = new List<CmdAttribute>();

            string group = GroupName;
            if (GroupKey != string.Empty)
            {
                group += ",";
                group += GroupKey;
            }
            string from = "UTIL";
            string cmd = "LSTDEV";

            lst.Add(new CmdAttribute("WISSERV", wisserv));
            lst.Add(new CmdAttribute("GROUP", group));
            lst.Add(new CmdAttribute("FROM", from));
            lst.Add(new CmdAttribute("COMMAND", cmd));
            lst.Add(new CmdAttribute("TO", deviceModel));

            string deviceCmd = getStringCmdList(lst);

            return deviceCmd;
        }

        /// <summary>
        /// This method builds an LSTMSG command addressed to serialNumber, with an added TITLE
        /// line. GROUP follows the same optional-key rule as listDeviceCommand.
        /// </summary>
        private string listMessageCommand(string title,string wisserv, string GroupName, string GroupKey, string deviceModel, string serialNumber)
        {
            List<CmdAttribute> lst = new List<CmdAttribute>();

            string group = GroupName;

            if (GroupKey != string.Empty)
            {
                group += ",";
                group += GroupKey;
            }

            string from = "UTIL";   
            string cmd = "LSTMSG";

            lst.Add(new CmdAttribute("WISSERV", wisserv));
            lst.Add(new CmdAttribute("GROUP", group));
            lst.Add(new CmdAttribute("FROM", from));
            lst.Add(new CmdAttribute("COMMAND", cmd));
            lst.Add(new CmdAttribute("TO", serialNumber));
            lst.Add(new CmdAttribute("TITLE", title));

            string deviceCmd = getStringCmdList(lst);

            return deviceCmd;
        }

        /// <summary>
        /// This method builds a DELMSG command whose TO line lists the message ids. It first counts
        /// the non-empty ids to choose between a joined list and the first entry. An empty array
        /// throws IndexOutOfRangeException at id[0].
        /// </summary>
        private string deleteMessageCommand(string[] id,string wisserv,string GroupName,string GroupKey)
        {
            List<CmdAttribute> lst = new List<CmdAttribute>();

            string group = GroupName;
            if (GroupKey != string.Empty)
            {
                group += ",";
                group += GroupKey;
            }

            string msgId = string.Empty;
            int countMsg = 0;

            for (int i = 0; i < id.Length; i++)
            {
                if (id[i] != string.Empty)
                {
                    countMsg++;
                }
            }

            // With two or more non-empty ids, only the non-empty ones are kept, and a comma
            // follows each one that is not at the last array index. For example, {"3","","5"}
            // gives "3,5".
            if (countMsg > 1)
            {
                for (int i = 0; i < id.Length; i++)
                {
                    if (id[i] != string.Empty)
                    {
                        msgId += id[i];
                        if (i < id.Length - 1)
                        {
                            msgId += ",";
                        }
                    }
                }
            }
            else
            {
                // With at most one non-empty id, id[0] is sent as it is, whatever its value.
                msgId = id[0];
            }

            string from = "UTIL";
            string cmd = "DELMSG";

            lst.Add(new CmdAttribute("WISSERV", wisserv));
            lst.Add(new CmdAttribute("GROUP", group));
            lst.Add(new CmdAttribute("FROM", from));
            lst.Add(new CmdAttribute("COMMAND", cmd));
            lst.Add(new CmdAttribute("TO", msgId));

            string deviceCmd = getStringCmdList(lst);

            return deviceCmd;
        }

        /// <summary>
        /// This single-id variant puts id straight into the TO line.
        /// </summary>
        private string deleteMessageCommand(string id, string wisserv, string GroupName, string GroupKey)
        {
            List<CmdAttribute> lst = new List<CmdAttribute>();

            string group = GroupName;
            if (GroupKey != string.Empty)
            {
                group += ",";
                group += GroupKey;
            }

            string from = "UTIL";
            string cmd = "DELMSG";

            lst.Add(new CmdAttribute("WISSERV", wisserv));
            lst.Add(new CmdAttribute("GROUP", group));
            lst.Add(new CmdAttribute("FROM", from));
            lst.Add(new CmdAttribute("COMMAND", cmd));
            lst.Add(new CmdAttribute("TO", id));

            string deviceCmd = getStringCmdList(lst);

            return deviceCmd;
        }

        /// <summary>
        /// This method checks the port, builds the command text for cmd, updates the form, posts
        /// the text through postRequest and returns the raw reply. An unrecognised cmd leaves
        /// cmdmsg empty, and the empty text is still posted as the MSG field.
        /// </summary>
        public string sendCommand(string cmd,string title, string deviceModel, string serialNumber, string serverName, string path,
            string port, string wisserv,string groupname,string groupkey, string indicate)
        {
            string response = string.Empty;

            int portNum;

            // The port is checked before anything else, so "80a" throws "This port is invalid."
            // without touching the form or the network.
            if (int.TryParse(port, out portNum) == false)
            {

                throw new Exception("This port is invalid.");
            }

            UriBuilder builder = new UriBuilder();
            builder.Scheme = "http";
            builder.Host = serverName;
            builder.Port = portNum;
            builder.Path = path;

            string cmdmsg = string.Empty;

            switch (cmd)
            {
                case "GETMSG":
                    {
                        cmdmsg = getMessageCommand(wisserv,groupname,groupkey, deviceModel);
                        break;
                    }
                case "PUTMSG":
                    {
                        cmdmsg = putMessageCommand(wisserv,groupname,groupkey,deviceModel);
                        break;
                    }
                case "LSTDEV":
                    {
                        cmdmsg = listDeviceCommand(wisserv,groupname,groupkey,deviceModel, serialNumber);
                        break;
                    }
                case "LSTMSG":
                    {
                        cmdmsg = listMessageCommand(title,wisserv,groupname,groupkey,deviceModel, serialNumber);
                        break;
                    }
                default:
                    {
                        break;
                    }
            }

            // The form is taken from Tag at every call. A non-frmClient Tag fails here, before any
            // request is sent.
            frmGUI = (frmClient)Tag;
            // The progress bar and the indicate text are set before the request. postRequest keeps
            // pumping window messages while it writes, so the form can repaint them.
            frmGUI.updateProgressbar(100);

            frmGUI.updateLbl("", indicate);

            try
            {
                // The parsed port is turned back into text, so " 080", which TryParse accepts, is
                // sent as "80". Errors are rethrown after builder is cleared.
                response = postRequest("http", serverName, portNum.ToString(), path, cmdmsg);
            }
            catch (Exception err)
            {
                builder = null;
                throw err;
            }

            // These form updates run only after a reply has arrived. A failed post skips them and
            // leaves the progress state as it was set above.
            frmGUI.progressSpeed(20);

            frmGUI.waitProgress();

            builder = null;

            return response;
        }

        /// <summary>
        /// This overload matches the one with a title, except that LSTMSG is built with an empty
        /// TITLE.
        /// </summary>
        public string sendCommand(string cmd, string deviceModel, string serialNumber, string serverName, string path,
            string port, string wisserv, string groupname, string groupkey, string indicate)
        {
            string response = string.Empty;

            int portNum;

            if (int.TryParse(port, out portNum) == false)
            {
                throw new Exception("This port is invalid.");
            }

            UriBuilder builder = new UriBuilder();
            builder.Scheme = "http";
            builder.Host = serverName;
            builder.Port = portNum;
            builder.Path = path;

            string cmdmsg = string.Empty;

            switch (cmd)
            {
                case "GETMSG":
                    {
                        cmdmsg = getMessageCommand(wisserv, groupname, groupkey, deviceModel);
                        break;
                    }
                case "PUTMSG":
                    {
                        cmdmsg = putMessageCommand(wisserv, groupname, groupkey, deviceModel);
                        break;
                    }
                case "LSTDEV":
                    {
                        cmdmsg = listDeviceCommand(wisserv, groupname, groupkey, deviceModel, serialNumber);
                        break;
                    }
                case "LSTMSG":
                    {
                        cmdmsg = listMessageCommand("", wisserv, groupname, groupkey, deviceModel, serialNumber);
                        break;
                    }
                default:
                    {
                        break;
                    }
            }

            frmGUI = (frmClient)Tag;
            frmGUI.updateProgressbar(100);

            frmGUI.updateLbl("", indicate);
            try
            {
                response = postRequest("http", serverName, portNum.ToString(), path, cmdmsg);
            }
            catch (Exception err)
            {

                builder = null;
                throw err;
            }

            frmGUI.progressSpeed(20);

            frmGUI.waitProgress();

            builder = null;

            return response;
        }

        /// <summary>
        /// This overload adds DELMSG, which receives the id array. The other commands are built
        /// with empty device, model and serial fields.
        /// </summary>
        public string sendCommand(string cmd, string[] id, string serverName, string path, string port, string wisserv,
            string groupname, string groupkey, string indicate)
        {
            string response = string.Empty;

            int portNum;

            if (int.TryParse(port, out portNum) == false)
            {
                throw new Exception("This port is invalid.");
            }

            UriBuilder builder = new UriBuilder();
            builder.Scheme = "http";
            builder.Host = serverName;
            builder.Port = portNum;
            builder.Path = path;

            string cmdmsg = string.Empty;

            switch (cmd)
            {
                // Without device arguments, GETMSG and PUTMSG carry an empty TO, and the GROUP
                // text keeps a trailing comma when the key is empty.
                case "GETMSG":
                    {
                        cmdmsg = getMessageCommand(wisserv, groupname, groupkey,"");
                        break;
                    }
                case "PUTMSG":
                    {
                        cmdmsg = putMessageCommand(wisserv, groupname, groupkey,"");
                        break;
                    }
                case "LSTDEV":
                    {
                        cmdmsg = listDeviceCommand(wisserv, groupname, groupkey,"", "");
                        break;
                    }
                case "LSTMSG":
                    {
                        cmdmsg = listMessageCommand("",wisserv, groupname, groupkey,"", "");
                        break;
                    }
                case "DELMSG":
                    {
                        cmdmsg = deleteMessageCommand(id, wisserv, groupname, groupkey);
                        break;
                    }
                default:
                    {
                        break;
                    }
            }

            frmGUI = (frmClient)Tag;
            frmGUI.updateProgressbar(100);

            frmGUI.updateLbl("", indicate);

            try
            {
                response = postRequest("http", serverName, portNum.ToString(), path, cmdmsg);
            }
            catch (Exception err)
            {
                builder = null;
                throw err;
            }

            frmGUI.progressSpeed(20);

            frmGUI.waitProgress();

            builder = null;

            return response;
        }

        /// <summary>
        /// This overload matches the array one, but DELMSG receives a single id that is placed in
        /// TO without processing.
        /// </summary>
        public string sendCommand(string cmd, string id, string serverName, string path, string port, string wisserv, 
            string groupname, string groupkey, string indicate)
        {
            string response = string.Empty;

            int portNum;

            if (int.TryParse(port, out portNum) == false)
            {
                throw new Exception("This port is invalid.");
            }

            UriBuilder builder = new UriBuilder();
            builder.Scheme = "http";
            builder.Host = serverName;
            builder.Port = portNum;
            builder.Path = path;

            string cmdmsg = string.Empty;

            switch (cmd)
            {
                case "GETMSG":
                    {
                        cmdmsg = getMessageCommand(wisserv, groupname, groupkey,"");
                        break;
                    }
                case "PUTMSG":
                    {
                        cmdmsg = putMessageCommand(wisserv, groupname, groupkey,"");
                        break;
                    }
                case "LSTDEV":
                    {
                        cmdmsg = listDeviceCommand(wisserv, groupname, groupkey,"", "");
                        break;
                    }
                case "LSTMSG":
                    {
                        cmdmsg = listMessageCommand("",wisserv, groupname, groupkey,"", "");
                        break;
                    }
                case "DELMSG":
                    {
                        cmdmsg = deleteMessageCommand(id, wisserv, groupname, groupkey);
                        break;
                    }
                default:
                    {
                        break;
                    }
            }

            frmGUI = (frmClient)Tag;
            frmGUI.updateProgressbar(100);

            frmGUI.updateLbl("", indicate);

            try
            {
                response = postRequest("http", serverName, portNum.ToString(), path, cmdmsg);
            }
            catch (Exception err)
            {
                builder = null;
                throw err;
            }

            frmGUI.progressSpeed(20);

            frmGUI.waitProgress();

            builder = null;

            return response;
        }

        /// <summary>
        /// In this overload PUTMSG uses the builder that carries TITLE and MESSAGE, addressed to
        /// serialNumber. The other commands behave as in the overload with a title.
        /// </summary>
        public string sendCommand(string cmd,string title,string message,string deviceModel,string serialNumber,string serverName,string path,string port
            ,string wisserv,string groupname,string groupkey,string indicate)
        {
            string response = string.Empty;

            int portNum;

            if (int.TryParse(port, out portNum) == false)
            {

                throw new Exception("This port is invalid.");
            }

            UriBuilder builder = new UriBuilder();
            builder.Scheme = "http";
            builder.Host = serverName;
            builder.Port = portNum;
            builder.Path = path;

            string cmdmsg = string.Empty;

            switch (cmd)
            {
                case "GETMSG":
                    {
                        cmdmsg = getMessageCommand(wisserv,groupname,groupkey, deviceModel);
                        break;
                    }
                case "PUTMSG":
                    {
                        cmdmsg = putMessageCommand(title,message,wisserv,groupname,groupkey,deviceModel,serialNumber,true);
                        break;
                    }
                case "LSTDEV":
                    {
                        cmdmsg = listDeviceCommand(wisserv,groupname,groupkey,deviceModel, serialNumber);
                        break;
                    }
                case "LSTMSG":
                    {
                        cmdmsg = listMessageCommand(title,wisserv,groupname,groupkey,deviceModel, serialNumber);
                        break;
                    }
                default:
                    {
                        break;
                    }
            }

            frmGUI = (frmClient)Tag;
            frmGUI.updateProgressbar(100);

            frmGUI.updateLbl("", indicate);

            try
            {
                response = postRequest("http", serverName, portNum.ToString(), path, cmdmsg);
            }
            catch (Exception err)
            {
                builder = null;
                throw err;
            }

            frmGUI.progressSpeed(20);

            frmGUI.waitProgress();

            builder = null;

            return response;
        }

        /// <summary>
        /// This method sends LSTDEV and returns the raw reply text without parsing it. Send errors
        /// are rethrown unchanged.
        /// </summary>
        public string getDeviceList(string deviceModel,string serialNumber, string serverName, string path, string port, string wisserv, 
            string groupname, string groupkey)
        {
            string response = string.Empty;

            try
            {
                response = sendCommand("LSTDEV","",deviceModel,serialNumber,serverName,path,port,wisserv,groupname,groupkey,"Getting list of device.....");
            }
            catch (Exception err)
            {
                throw err;
            }
            return response;
        }

        /// <summary>
        /// This method sends LSTDEV and parses the reply into devices. The first reply line ends in
        /// ",N", the record count. Records are runs of NAME&gt;value lines ended by an empty line.
        /// An empty reply sets err and returns null, and a zero count also returns null but leaves
        /// err as the caller passed it.
        /// </summary>
        public List<device> getDeviceList(string deviceModel, string serialNumber, string serverName, string path, string port, string wisserv,
            string groupname, string groupkey, ref bool err)
        {
            string response = string.Empty;
            string msgUpper = string.Empty;
            try
            {
                response = sendCommand("LSTDEV", "",deviceModel, serialNumber, serverName, path, port, wisserv, groupname, groupkey,
                    "Getting device list.....");                                            
            }
            catch (Exception ex)
            {
                // Only the message of the sending failure is kept, behind the NW_ERR prefix. The
                // inner exception is not attached.
                throw new Exception(NW_ERR + ex.Message);
            }
            // The uppercase copy is used only to detect error markers. All field values are taken
            // from the original reply, so their case is kept.
            msgUpper = response.ToUpper();
            if (msgUpper == string.Empty)
            {
                err = true;
                return null;
            }

            if (msgUpper.Contains("ERROR:VRF") == true)
            {
                msgUpper = msgUpper.Substring(msgUpper.IndexOf(":") + 1);

                char[] commaSeparator = { ',' };

                // The error type is the fourth comma field of the reply as sent. For example,
                // "ERROR:VRF,a,b,GRPK" gives "GRPK", which maps to the group-key text. The match
                // is case-sensitive here, and a reply with fewer than four fields throws
                // IndexOutOfRangeException.
                string[] strLine = response.Split(commaSeparator);

                string strErrType = string.Empty;

                strErrType = strLine[3];

                if (strErrType == GRPNAME_ERR)
                {

                    throw new Exception(APP_ERR + GRPNAME_ERR_EX);
                }
                else if (strErrType == GRPKEY_ERR)
                {
                    throw new Exception(APP_ERR + GRPKEY_ERR_EX);
                }
                else if (strErrType == GRP_ERR)
                {
                    throw new Exception(APP_ERR + GRP_ERR_EX);
                }

                throw new Exception(APP_ERR + UNKWN_ERR_EX);
            }
            int retLength = 0;
            int cnt = 0;
            int cnt2 = 0;

            string[] strResponse = response.Split(spltStr, StringSplitOptions.None);

            // The count is the text after the first comma of the first line. For example,
            // "OK:LSTDEV,2" gives "2", and text that is not a number makes Convert.ToInt32 throw
            // FormatException.
            string strLength = strResponse[0].Substring(strResponse[0].IndexOf(',') + 1);

            retLength = Convert.ToInt32(strLength);

            // A negative count, or one larger than the number of split pieces, is reported as an
            // unknown application error instead of being used to size the array.
            if (retLength < 0 || retLength > strResponse.Length)
            {
                throw new Exception(APP_ERR + UNKWN_ERR_EX);
            }

            // The header line is replaced with "S", a value that matches none of the field tests
            // and is not empty. That way it neither sets a field nor ends a record.
            strResponse[0] = "S";

            if (retLength != 0)
            {
                // Every slot is filled in advance, so a record that sends only some fields still
                // yields a device object with its other fields at their defaults.
                device[] getDev = new device[retLength];
                List<device> dev = new List<device>();

                for (int i = 0; i < retLength; i++)
                {
                    getDev[i] = new device();
                }

                while (cnt2 < strResponse.Length)
                {
                    string retStr = strResponse[cnt2];

                    // Each test uses Contains on the whole piece, so the first test in this order
                    // that matches decides the field. The value is everything after the first '>'.
                    // Names are matched case-sensitively against the original text.
                    if(retStr.Contains("ID>"))
                    {
                        getDev[cnt].ID = retStr.Substring(retStr.IndexOf('>') + 1);
                         
                    }
                    else if (retStr.Contains("SN>"))
                    {
                        getDev[cnt].SerialNumber = retStr.Substring(retStr.IndexOf('>') + 1);
                    }
                    else if (retStr.Contains("MODEL>"))
                    {
                        getDev[cnt].Model = retStr.Substring(retStr.IndexOf('>') + 1);
                        
                    }
                    else if (retStr.Contains("NAME>"))
                    {
                        getDev[cnt].Name = retStr.Substring(retStr.IndexOf('>') + 1);
                       
                    }
                    else if (retStr.Contains("DESC>"))
                    {
                        getDev[cnt].Description = retStr.Substring(retStr.IndexOf('>') + 1);
                        
                    }
                    else if (retStr == string.Empty)
                    {
                        if (cnt >= retLength-1)
                        {
                            break;
                        }
                        ++cnt;
                    }

                    cnt2++;
                }

                // All retLength slots are returned, including any that no line filled.
                for (int i = 0; i < retLength; i++)
                {
                    dev.Add(getDev[i]);
                }
                err = false;
                return dev;
            }
            return null;
        }

        /// <summary>
        /// This method parses an LSTMSG reply the same way getDeviceList does, with message fields,
        /// and it also maps ERROR:EXE to the database error. A zero count gives an empty list with
        /// err set to false, as long as no field line appears before the first empty piece.
        /// </summary>
        public List<Message> getMessageList(string title, string deviceModel, string serialNumber, string serverName, string path, string port,string wisserv,
            string groupname,string groupkey,ref bool err)
        {
            string response = string.Empty;
            string msgUpper = string.Empty;
            try
            {
                response = sendCommand("LSTMSG", title, deviceModel, serialNumber, serverName, path, port,wisserv, groupname,
                    groupkey, "Getting message list.....");
            }
            catch (Exception ex)
            {
                throw new Exception(NW_ERR + ex.Message);
            }
            msgUpper = response.ToUpper();
            if (msgUpper == string.Empty)
            {
                err = true;
                return null;             
            }

            if (msgUpper.Contains("ERROR:VRF") == true)
            {
                msgUpper = msgUpper.Substring(msgUpper.IndexOf(":") + 1);

                char[] commaSeparator = { ',' };

                string[] strLine = response.Split(commaSeparator);

                string strErrType = string.Empty;

                strErrType = strLine[3];

                if (strErrType == GRPNAME_ERR)
                {

                    throw new Exception(APP_ERR + GRPNAME_ERR_EX);
                }
                else if (strErrType == GRPKEY_ERR)
                {
                    throw new Exception(APP_ERR + GRPKEY_ERR_EX);
                }
                else if (strErrType == GRP_ERR)
                {
                    throw new Exception(APP_ERR + GRP_ERR_EX);
                }

                throw new Exception(APP_ERR + UNKWN_ERR_EX);
            }
            if (msgUpper.Contains("ERROR:EXE"))
            {
                throw new Exception(APP_ERR + DB_ERR_EX);
            }
            int retLength = 0;
            int cnt = 0;
            int cnt2 = 0;
            string[] strResponse = null;

            try
            {
                // Splitting a string on a fixed separator does not fail for a non-null reply. The
                // catch here only rethrows.
                strResponse = response.Split(spltStr, StringSplitOptions.None);
            }
            catch (Exception er)
            {
                throw er;
            }
            

            string strLength = strResponse[0].Substring(strResponse[0].IndexOf(',') + 1);

            retLength = Convert.ToInt32(strLength);

            if (retLength < 0 || retLength > strResponse.Length)
            {
                throw new Exception(APP_ERR + UNKWN_ERR_EX);
            }

            strResponse[0] = "S";

            Message[] getMsg = new Message[retLength];
            List<Message> msg = new List<Message>();

            for (int i = 0; i < retLength; i++)
            {
                getMsg[i] = new Message();
            }

            while (cnt2 < strResponse.Length)
            {
                string retStr = strResponse[cnt2];

                // The test order matters because Contains matches anywhere in a piece. For
                // example, FROM> is tested before TO>, and TITLE> before MESSAGE>, so each line
                // goes to the first name it contains.
                if (retStr.Contains("ID>"))
                {
                    getMsg[cnt].ID = retStr.Substring(retStr.IndexOf('>') + 1);

                }
                else if (retStr.Contains("FROM>"))
                {
                    getMsg[cnt].Source = retStr.Substring(retStr.IndexOf('>') + 1);

                }
                else if (retStr.Contains("TO>"))
                {
                    getMsg[cnt].destination = retStr.Substring(retStr.IndexOf('>') + 1);
                                        
                }
                else if (retStr.Contains("TITLE>"))
                {
                    getMsg[cnt].Title = retStr.Substring(retStr.IndexOf('>') + 1);

                }
                else if (retStr.Contains("ATTACH>"))
                {
                    getMsg[cnt].Attach = retStr.Substring(retStr.IndexOf('>') + 1);
                    
                }
                else if (retStr.Contains("PATH>"))
                {
                    getMsg[cnt].Path = retStr.Substring(retStr.IndexOf('>') + 1);
                    
                }
                else if (retStr.Contains("MESSAGE>"))
                {
                    getMsg[cnt].Msg = retStr.Substring(retStr.IndexOf('>') + 1);
                    
                }
                else if (retStr.Contains("STATUS>"))
                {
                    getMsg[cnt].Status = retStr.Substring(retStr.IndexOf('>') + 1);

                }
                else if (retStr.Contains("CREATE>"))
                {
                    getMsg[cnt].Create = retStr.Substring(retStr.IndexOf('>') + 1);

                }
                else if (retStr.Contains("LAST>"))
                {
                    getMsg[cnt].LastUpdate = retStr.Substring(retStr.IndexOf('>') + 1);

                }
                else if (retStr == string.Empty)
                {
                    if(cnt >= retLength-1)
                    {
                        break;
                    }
                    ++cnt;
                }

                cnt2++;
            }

            for (int i = 0; i < retLength; i++)
            {
                msg.Add(getMsg[i]);
            }

            err = false;

            return msg;
        }

        /// <summary>
        /// This method collects the sender, title, attachment, path and message from already-split
        /// reply lines. A later line with the same name overwrites an earlier one, so the last
        /// occurrence of each field wins. Lines naming no known field are ignored.
        /// </summary>
        public MessageInfo getMessageInfo(string[] msg)
        {
            MessageInfo msginfo = new MessageInfo();

            for (int i = 0; i < msg.Length; i++)
            {
                string retStr = msg[i];

                if (retStr.Contains("FROM>"))
                {
                    msginfo.Source = retStr.Substring(retStr.IndexOf('>') + 1);

                }
                else if (retStr.Contains("TITLE>"))
                {
                    msginfo.Title = retStr.Substring(retStr.IndexOf('>') + 1);

                }
                else if (retStr.Contains("ATTACH>"))
                {
                    msginfo.Attach = retStr.Substring(retStr.IndexOf('>') + 1);
                }
                else if (retStr.Contains("PATH>"))
                {
                    msginfo.Path = retStr.Substring(retStr.IndexOf('>') + 1);
                }
                else if (retStr.Contains("MESSAGE>"))
                {
                    msginfo.Message = retStr.Substring(retStr.IndexOf('>') + 1);
                }
            }
            return msginfo;
        }

        /// <summary>
        /// This method sends DELMSG for several ids. It returns false on an empty reply and throws
        /// APP_ERR exceptions for ERROR:VRF or ERROR:EXE. Any other reply counts as success, and
        /// send errors are rethrown without a prefix.
        /// </summary>
        public bool deleteMessage(string[] id,string serverName, string path, string port, string wisserv, 
            string groupname, string groupkey)
        {
            string response = string.Empty;
            string msgUpper = string.Empty;
            try
            {
                response = sendCommand("DELMSG", id, serverName, path, port, wisserv, groupname, groupkey, "Deleting message.....");
            }
            catch (Exception ex)
            {
                throw ex;
            }
            msgUpper = response.ToUpper();
            if (msgUpper == string.Empty)
            {
                return false;                
            }

            if (msgUpper.Contains("ERROR:VRF") == true)
            {
                msgUpper = msgUpper.Substring(msgUpper.IndexOf(":") + 1);

                char[] commaSeparator = { ',' };

                // Unlike the list parsers, this one splits the uppercased text after the first
                // colon. So "ERROR:VRF,x,y,grpk" becomes "VRF,X,Y,GRPK", index 3 is "GRPK", and
                // the type codes match whatever case the server used.
                string[] strLine = msgUpper.Split(commaSeparator);

                string strErrType = string.Empty;

                strErrType = strLine[3];

                if (strErrType == GRPNAME_ERR)
                {

                    throw new Exception(APP_ERR + GRPNAME_ERR_EX);
                }
                else if (strErrType == GRPKEY_ERR)
                {
                    throw new Exception(APP_ERR + GRPKEY_ERR_EX);
                }
                else if (strErrType == GRP_ERR)
                {
                    throw new Exception(APP_ERR + GRP_ERR_EX);
                }

                throw new Exception(APP_ERR + UNKWN_ERR_EX);
            }

            if (msgUpper.Contains("ERROR:EXE"))
            {
                throw new Exception(APP_ERR + DB_ERR_EX);
            }

            return true;
        }

        /// <summary>
        /// This single-id delete checks the reply the same way the array version does, but it
        /// prefixes send failures with NW_ERR.
        /// </summary>
        public bool deleteMessage(string id, string serverName, string path, string port, string wisserv,
            string groupname, string groupkey)
        {
            string response = string.Empty;
            string msgUpper = string.Empty;
            try
            {
                response = sendCommand("DELMSG", id, serverName, path, port, wisserv, groupname, groupkey, "Deleting message.....");
            }
            catch (Exception ex)
            {
                throw new Exception(NW_ERR + ex.Message);
            }
            msgUpper = response.ToUpper();
            if (msgUpper == string.Empty)
            {
                return false;  
            }

            if (msgUpper.Contains("ERROR:VRF") == true)
            {
                msgUpper = msgUpper.Substring(msgUpper.IndexOf(":") + 1);

                char[] commaSeparator = { ',' };

                string[] strLine = msgUpper.Split(commaSeparator);

                string strErrType = string.Empty;

                strErrType = strLine[3];

                if (strErrType == GRPNAME_ERR)
                {

                    throw new Exception(APP_ERR + GRPNAME_ERR_EX);
                }
                else if (strErrType == GRPKEY_ERR)
                {
                    throw new Exception(APP_ERR + GRPKEY_ERR_EX);
                }
                else if (strErrType == GRP_ERR)
                {
                    throw new Exception(APP_ERR + GRP_ERR_EX);
                }

                throw new Exception(APP_ERR + UNKWN_ERR_EX);
            }
            if (msgUpper.Contains("ERROR:EXE"))
            {
                throw new Exception(APP_ERR + DB_ERR_EX);
            }
            
            return true;
        }

        /// <summary>
        /// This method sends a PUTMSG carrying a title and a message to serialNumber and returns
        /// the raw reply. Send failures carry the CONN_ERR prefix, and err is never assigned.
        /// </summary>
        public string sendCommandControl(string title,string command, string deviceModel, string serialNumber, string serverName, string path, string port, string wisserv,
            string groupname, string groupkey,ref bool err)
        {
            string response = string.Empty;

            try
            {
                response = sendCommand("PUTMSG",title, command, deviceModel, serialNumber, serverName, path, port,wisserv,
                    groupname,groupkey, "Sending command.....");                
            }
            catch (Exception ex)
            {
                throw new Exception(CONN_ERR + ex.Message);

            }

            return response;
        }

        /// <summary>
        /// This helper left-pads a hex string with zeros to eight characters. For example, "1a2b"
        /// becomes "00001a2b", and a string already eight or more characters long comes back
        /// unchanged.
        /// </summary>
        private string padHex8(string msg)
        {
            while (msg.Length < 8)
            {
                msg = msg.Insert(0, "0");
            }

            return msg;
        }

        /// <summary>
        /// This method builds a PUTMSG with an ATTACH descriptor of the form name:length:checksum,
        /// with both numbers as 8-digit lowercase hex. For example, a 300-byte file "a.bin" with
        /// checksum 0x1F gives "a.bin:0000012c:0000001f". download later splits this format on ':'.
        /// </summary>
        private string putMessageCommandFile(string title,string fileName, string deviceName, string Wisserv,string GroupName,string GroupKey)
        {
            string totalCmd = string.Empty;
            string Group = string.Empty;

            if (GroupKey != string.Empty)
            {
                Group = GroupName + "," + GroupKey;
            }
            else
            {
                Group = GroupName;
            }
            string from = "UTIL";
            string cmd = "PUTMSG";
            if (cmd == string.Empty)
            {
                MessageBox.Show("Command is empty.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return string.Empty;
            }

            string to = deviceName;
                                   
            // FileInfo.Length throws FileNotFoundException when fileName does not exist, so a
            // missing file fails here before any request is made.
            FileInfo info = new FileInfo(fileName);
            Errordetection checkSum = new Errordetection();

            long fileLength = info.Length;
            uint checksumValue = checkSum.checksum32(fileName);

            // Both numbers are converted as longs (the uint checksum is widened), so the hex has
            // no sign and never goes beyond eight digits for a 32-bit checksum.
            string strLength = Convert.ToString(fileLength,16);
            string strChecksum = Convert.ToString(checksumValue,16);

            strLength = padHex8(strLength);
            strChecksum = padHex8(strChecksum);

            string msgCommand = info.Name +":"+ strLength +":"+ strChecksum;

            info = null;

            List<CmdAttribute> cmdLst = new List<CmdAttribute>();
            cmdLst.Add(new CmdAttribute("WISSERV", Wisserv));
            cmdLst.Add(new CmdAttribute("GROUP", Group));
            cmdLst.Add(new CmdAttribute("FROM", from));
            cmdLst.Add(new CmdAttribute("COMMAND", cmd));
            cmdLst.Add(new CmdAttribute("TO", to));
            cmdLst.Add(new CmdAttribute("TITLE", title));
            cmdLst.Add(new CmdAttribute("ATTACH", msgCommand));
            // The MESSAGE value is CRLF, so the command text ends with an empty line after
            // "MESSAGE>".
            cmdLst.Add(new CmdAttribute("MESSAGE", "\r\n"));

            totalCmd = getStringCmdList(cmdLst);

            cmdLst = null;
            info = null;
            checkSum = null;

            return totalCmd;
        }

        /// <summary>
        /// This method builds a text-only PUTMSG with a TITLE and a MESSAGE. GROUP includes the key
        /// only when the key is not empty.
        /// </summary>
        private string putMessageCommandControl(string title,string msgCommand,string deviceName, string Wisserv, string GroupName, string GroupKey)
        {
            string totalCmd = string.Empty;
            string Group = string.Empty;

            if (GroupKey != string.Empty)
            {
                Group = GroupName + "," + GroupKey;
            }
            else
            {
                Group = GroupName;
            }
            string from = "UTIL";
            string cmd = "PUTMSG";
            if (cmd == string.Empty)
            {
                MessageBox.Show("Command is empty.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return string.Empty;
            }

            string to = deviceName;

            List<CmdAttribute> cmdLst = new List<CmdAttribute>();
            cmdLst.Add(new CmdAttribute("WISSERV", Wisserv));
            cmdLst.Add(new CmdAttribute("GROUP", Group));
            cmdLst.Add(new CmdAttribute("FROM", from));
            cmdLst.Add(new CmdAttribute("COMMAND", cmd));
            cmdLst.Add(new CmdAttribute("TO", to));
            cmdLst.Add(new CmdAttribute("TITLE", title));
            cmdLst.Add(new CmdAttribute("MESSAGE", msgCommand));

            totalCmd = getStringCmdList(cmdLst);

            cmdLst = null;

            return totalCmd;
        }

        /// <summary>
        /// This method builds a PUTMSG whose ATTACH line names two files, a configuration file and
        /// a firmware file, joined by a comma. Each file takes the form name:len:sum in 8-digit
        /// hex, for example "c.cfg:00000010:000000ab,f.bin:00001000:0000beef".
        /// </summary>
        string putMessageCommand(string title,string cfg,string fw,string deviceName,string Wisserv,string GroupName,string GroupKey)
        {
            string totalCmd = string.Empty;
            string Group = string.Empty;

            if (GroupKey != string.Empty)
            {
                Group = GroupName + "," + GroupKey;
            }
            else
            {
                Group = GroupName;
            }

            string from = "UTIL";
            string cmd = "PUTMSG";

            FileInfo cfgInfo = new FileInfo(cfg);
            FileInfo fwInfo = new FileInfo(fw);
            Errordetection checkSum = new Errordetection();

            long cfgFileLength = cfgInfo.Length;
            long fwFileLength = fwInfo.Length;

            string cfgFileName = cfgInfo.Name;
            string fwFileName = fwInfo.Name;

            uint cfgSumValue = checkSum.checksum32(cfg);
            uint fwSumValue = checkSum.checksum32(fw);

            string strCfgLength = Convert.ToString(cfgFileLength,16);
            string strCfgChecksum = Convert.ToString(cfgSumValue,16);
            string strFwLength = Convert.ToString(fwFileLength,16);
            string strFwChecksum = Convert.ToString(fwSumValue,16);

            strCfgLength = padHex8(strCfgLength);
            strCfgChecksum = padHex8(strCfgChecksum);
            strFwLength = padHex8(strFwLength);
            strFwChecksum = padHex8(strFwChecksum);

            // The configuration file always comes first, and the upload overload with two files
            // passes cfg before fw to match.
            string msgline = cfgFileName + ":" + strCfgLength + ":" + strCfgChecksum
                + "," + fwFileName + ":" + strFwLength + ":" + strFwChecksum;

            List<CmdAttribute> cmdLst = new List<CmdAttribute>();
            cmdLst.Add(new CmdAttribute("WISSERV", Wisserv));
            cmdLst.Add(new CmdAttribute("GROUP", Group));
            cmdLst.Add(new CmdAttribute("FROM", from));
            cmdLst.Add(new CmdAttribute("COMMAND", cmd));
            cmdLst.Add(new CmdAttribute("TO", deviceName));
            cmdLst.Add(new CmdAttribute("TITLE", title));
            cmdLst.Add(new CmdAttribute("ATTACH", msgline));
            cmdLst.Add(new CmdAttribute("MESSAGE", "\r\n"));

            totalCmd = getStringCmdList(cmdLst);

            cmdLst = null;
            cfgInfo = null;
            fwInfo = null;
            checkSum = null;

            return totalCmd;
        }

        /// <summary>
        /// This method uploads one file with its PUTMSG descriptor through Uploadfile and returns
        /// the reply. A bad port or an empty reply comes back as a message string, not an
        /// exception, while upload errors are rethrown.
        /// </summary>
        public string upload(string serverName, string path, string port, string title, string fileName, string deviceName,
            string wisserv, string groupName, string groupKey, string indicate)
        {
            int portNum = 0;

            if (Int32.TryParse(port, out portNum) == false)
            {
                return "Invalid port number.";
            }
            // No scheme is set, so UriBuilder keeps its default of http.
            UriBuilder builder = new UriBuilder();
            builder.Host = serverName;
            builder.Port = portNum;
            builder.Path = path;

            // The command is built before any form update, so a missing file throws before the
            // progress display changes.
            string uploadCmd = putMessageCommandFile(title,fileName, deviceName,wisserv,groupName,groupKey);

            frmGUI = (frmClient)Tag;
            frmGUI.clearProcessStatus();
            frmGUI.updateProgressbar(100);

            frmGUI.updateLbl("", indicate);

            Uploadfile file = new Uploadfile();
            string resString = string.Empty;
            try
            {
                resString = file.UploadFilesToRemoteUrl(builder.Uri, fileName, uploadCmd, this.updateLabel, indicate);
            }
            catch(Exception er)
            {
                file = null;
                builder = null;
                throw er;
            }

            if (resString == string.Empty)
            {
                file = null;
                builder = null;
                return "The remote server doesn't reply.";
            }

            frmGUI.progressSpeed(20);

            frmGUI.waitProgress();

            file = null;
            builder = null;

            return resString;
        }

        /// <summary>
        /// This two-file upload passes cfg and fw to Uploadfile in the same order that the ATTACH
        /// line lists them. It returns the reply, a message string for a bad port or empty reply,
        /// or rethrows upload errors.
        /// </summary>
        public string upload(string serverName, string path, string port, string title, string cfg, string fw, string deviceName,
            string wisserv, string groupName, string groupKey, string indicate)
        {
            int portNum = 0;

            if (Int32.TryParse(port, out portNum) == false)
            {
                return "Invalid port number.";
            }
            UriBuilder builder = new UriBuilder();
            builder.Host = serverName;
            builder.Port = portNum;
            builder.Path = path;

            string uploadCmd = putMessageCommand(title,cfg, fw, deviceName,wisserv,groupName,groupKey);

            frmGUI = (frmClient)Tag;
            frmGUI.clearProcessStatus();
            frmGUI.updateProgressbar(100);

            frmGUI.updateLbl("", indicate);

            Uploadfile file = new Uploadfile();
            string resString = string.Empty;
            try
            {
                resString = file.UploadFilesToRemoteUrl(builder.Uri, cfg, fw, uploadCmd);
            }
            catch (Exception er)
            {
                file = null;
                builder = null;
                throw er;
            }
            if (resString == string.Empty)
            {
                file = null;
                builder = null;
                return "The remote server doesn't reply.";
            }

            frmGUI.progressSpeed(20);

            frmGUI.waitProgress();

            file = null;
            builder = null;

            return resString;
        }

        /// <summary>
        /// This method sends GETMSG for serialNumber and reads the PATH and ATTACH fields from the
        /// reply. It then downloads the named file to a location that Managefile chooses and checks
        /// its size and checksum against the descriptor. Every outcome except an exception is
        /// returned as a status string.
        /// </summary>
        public string download(string serverName, string path, string port, string serialNumber, string wisserv, string groupName,
            string groupKey, string indicate)
        {
            int portNum = 0;

            if (Int32.TryParse(port, out portNum) == false)
            {
                return "Invalid port number.";
            }

            UriBuilder builder = new UriBuilder();
            builder.Scheme = "http";
            builder.Host = serverName;
            builder.Port = portNum;
            builder.Path = path;

            string cmdMsg = getMessageCommand(wisserv, groupName, groupKey, serialNumber);

            string response = null;

            frmGUI = (frmClient)Tag;
            frmGUI.updateProgressbar(50);
            frmGUI.updateLbl("", indicate);
            try
            {
                response = postRequest("http", serverName, portNum.ToString(), path, cmdMsg);
            }
            catch (Exception err)
            {
                builder = null;
                throw err;
            }

            // Progress is set again after the reply arrives, and the label then shows the
            // connecting stage.
            frmGUI.updateProgressbar(50);
            frmGUI.updateLbl("", "Connecting to server");

            string reply = response;
            response = response.ToUpper();

            // The reply was uppercased, so these tests ignore the server's case. The fields are
            // split from the reply as sent, so PATH and ATTACH keep their case. A reply not
            // naming GETMSG is rejected, and an ERROR:GETMSG reply is handed back to the caller as
            // text.
            if (response.Contains(":GETMSG") == false)
            {
                builder = null;
                return "Response from remote server not according to request command.";
            }
            if (response.Contains("ERROR:GETMSG") == true)
            {
                builder = null;
                return response;
            }

            int fileCount = 0;

            if (response.Contains("OK:GETMSG") == true)
            {
                // Only the single character after the first comma is read. For example,
                // "OK:GETMSG,0" means no file. Only zero is acted on here, and a non-digit in that
                // position throws FormatException.
                string strLength = response.Substring(response.IndexOf(',') + 1, 1);

                fileCount = Convert.ToInt32(strLength);

                if (fileCount == 0)
                {                    
                    builder = null;
                    return "There is no file for this device.";
                }
            }

            // The reply as sent is split, so the PATH and ATTACH values keep the case the server
            // used, which matters for file names on the server.
            string[] replyPieces = reply.Split(spltStr, StringSplitOptions.None);

            string strMsgLength = replyPieces[0].Substring(replyPieces[0].IndexOf(',') + 1);

            int iLength = Convert.ToInt32(strMsgLength);

            // The header line is replaced with "S" so that getMessageInfo finds no field in it.
            replyPieces[0] = "S";

            MessageInfo msginfo = getMessageInfo(replyPieces);

            DownloadFile down = new DownloadFile();
            frmGUI.updateLbl("", "");

            // The progress bar is hidden before saveFile and shown again only after a usable path
            // comes back.
            frmGUI.hideProgressBar();

            char[] chrName = { ':' };
            char[] chrPath = { '/' };

            // The descriptor is split on ':'. For example, "a.bin:0000012c:0000001f" gives the
            // name, the hex size and the hex checksum at indexes 0, 1 and 2.
            string[] attachFields = msginfo.Attach.Split(chrName);
            string[] pathSegments = path.Split(chrPath);

            // Only the text before the first '/' of the configured path is kept, and PATH and the
            // file name are then appended with no separator between them. For example,
            // "srv/cmd.php", "files/" and "a.bin" give "srv/files/a.bin".
            builder.Path = pathSegments[0] + "/" + msginfo.Path + attachFields[0];

            string newPath = string.Empty;
            Managefile file = new Managefile();
            newPath = file.saveFile();

            // An empty path from saveFile ends the download before any bytes are fetched.
            if (newPath == string.Empty)
            {
                file = null;
                return "Invalid file name.";
            }

            frmGUI.showProgressBar();

            frmGUI.updateProgressbar(50);
            frmGUI.updateLbl("", "Download file from server");

            bool check = false;
            try
            {
                // The download reports progress through updateLabel, so that callback must be set
                // on this instance.
                check = down.Download(builder.Uri, newPath, this.updateLabel);
            }
            catch (Exception er)
            {
                file = null;
                builder = null;
                down = null;
                throw er;
            }

            if (check == false)
            {
                file = null;
                builder = null;
                down = null;
                return "Download failed.";
            }

            // The size and checksum are parsed back from the hex fields of the descriptor, so they
            // can be compared with the file that was actually saved.
            int attachSize = Convert.ToInt32(attachFields[1], 16);
            uint attachChecksum = Convert.ToUInt32(attachFields[2], 16);

            FileInfo info = null;
            try
            {
                info = new FileInfo(newPath);
            }
            catch (Exception er)
            {
                file = null;
                builder = null;
                down = null;
                throw er;
            }
            Errordetection check1 = new Errordetection();
            long len = info.Length;
            // The checksum is computed again from the saved file. It is held as a long, and the
            // comparison below widens the parsed uint to long.
            long sum = check1.checksum32(newPath);
            info = null;
            check1 = null;


            // The size is compared first, so a file that is wrong in both size and checksum
            // reports "File size not match.".
            if (attachSize != len || attachChecksum != sum)
            {
                if(attachSize != len)
                {
                    return "File size not match.";
                }
                else if(attachChecksum != sum)
                {
                    return "Checksum not match.";
                }
            }

            // The wait display is triggered only when both checks pass.
            frmGUI.waitProgress();
            builder = null;
            down = null;
            return "Download completed.";
        }
    }
}
