/*
 * Sends a file, or two files, to an HTTP endpoint as a hand-built multipart/form-data POST and
 * returns the response body as text. Each overload picks a boundary, sets the request headers and
 * a ContentLength summed from every part it will send, opens the request stream, writes the parts
 * in that same order, closes the stream and then reads the reply. Every write goes through
 * writeDataToStream, which starts an asynchronous write and keeps the Windows Forms message loop
 * running until writeStreamComplete sets the shared AsyncWriteComplete field. Because that one
 * field tracks every write, only one write per instance may be in flight at a time.
 */
using System;
using System.Text;
using System.IO;
using System.IO.Ports;
using System.Net;
using System.Windows;
using System.Media;
using System.Windows.Forms;
namespace httpClient
{
    class Uploadfile
    {
        /// <summary>
        /// Set to false before each write and to true by writeStreamComplete; the wait loop in
        /// writeDataToStream polls it.
        /// </summary>
        bool AsyncWriteComplete = false;
        /// <summary>
        /// Passed as the AsyncCallback for every BeginWrite; it only raises the flag, leaving
        /// EndWrite to writeDataToStream.
        /// </summary>
        void writeStreamComplete(IAsyncResult result)
        {
            AsyncWriteComplete = true;
        }
        /// <summary>
        /// Writes buffLen bytes from the start of buffer and returns only when the write has
        /// finished. callBack must be one that sets AsyncWriteComplete, such as
        /// writeStreamComplete, or the wait below never ends. The result is always true; a failed
        /// write shows up as an exception from EndWrite instead.
        /// </summary>
        bool writeDataToStream(ref Stream s, byte[] buffer, int buffLen, AsyncCallback callBack)
        {
            object objectState = null;
            // Cleared before BeginWrite so a flag left over from the previous write cannot end
            // this wait early.
            AsyncWriteComplete = false;
            IAsyncResult ar = s.BeginWrite(buffer, 0, buffLen, callBack, objectState);
            while (!AsyncWriteComplete)
            {
                // Processes pending window messages while waiting, so a form calling this on its
                // UI thread keeps repainting and responding during the upload.
                Application.DoEvents();
            }
            // EndWrite completes the call and throws here if the asynchronous write failed.
            s.EndWrite(ar);
            return true;
        }
        public string UploadFilesToRemoteUrl(Uri url, string fileName, string para, updateLabel updateFunc, string indicate)
        {
            // The boundary is the current tick count in hex after four dashes, so it changes with
            // each call. For a boundary of B characters, the three markers below are B+4, B+6 and
            // B+8 bytes long.
            string boundary = "----" + DateTime.Now.Ticks.ToString("x");
            // Opening marker before the first part; the body starts with it, not with a line
            // break.
            byte[] boundarybytes = System.Text.Encoding.ASCII.GetBytes("--" + boundary + "\r\n");
            // Ends one part and opens the next; the leading CRLF belongs to the delimiter, not to
            // the part data.
            byte[] newLineBytes = System.Text.Encoding.ASCII.GetBytes("\r\n--" + boundary + "\r\n");
            // Closing marker: the trailing two dashes tell the server that no parts follow.
            byte[] boundaryEnd = System.Text.Encoding.ASCII.GetBytes("\r\n--" + boundary + "--\r\n");
            HttpWebRequest Hreq;
            //Create Hreq instance with url
            try
            {
                Hreq = (HttpWebRequest)WebRequest.Create(url);
            }
            catch (Exception ex)
            {
                throw new Exception("Create URL Error", ex);
            }
            AsyncCallback writeCallback = new AsyncCallback(writeStreamComplete);
            FileInfo fi;
            try
            {
                //Declare FileInfo instance with file name
                fi = new FileInfo(fileName);
            }
            catch (Exception ex)
            {
                writeCallback = null;
                throw ex;
            }
            //initial Hreq property
            Hreq.Method = "POST";
            Hreq.KeepAlive = true;
            Hreq.UserAgent = "Mozilla/5.0 (Windows NT 5.1; rv:19.0) Gecko/20100101 Firefox/19.0";
            Hreq.Referer = url.AbsoluteUri;
            // Without this, HttpWebRequest would send an Expect: 100-continue header and hold back
            // the body until the server answers or a timeout passes.
            Hreq.ServicePoint.Expect100Continue = false;
            // The boundary in this header must match the markers written into the body, or the
            // server cannot split the parts.
            Hreq.ContentType = "multipart/form-data; boundary=" + boundary;        //Important！
            Hreq.Accept = "text/html,application/xhtml+xml,application/xml;q=0.9,*/*;q=0.8";
            WebHeaderCollection whc = Hreq.Headers;
            whc.Add("Accept-Language", "th-th,th;q=0.8,en-us;q=0.6,en-gb;q=0.4,en;q=0.2");
            //write parameter name
            string formdataTemplate = "Content-Disposition: form-data; name=\"MSG\"\r\n\r\n";
            // The text part is named MSG and carries para encoded as UTF-8.
            byte[] MSG_str = System.Text.Encoding.UTF8.GetBytes(formdataTemplate);
            byte[] MSG_data = System.Text.Encoding.UTF8.GetBytes(para);
            //write file name
            string headerTemplate = "Content-Disposition: form-data; name=\"{0}\"; filename=\"{1}\"\r\nContent-Type: application/octet-stream\r\n\r\n";
            // Builds the file part header with the field name ULF and only the file's name,
            // without its folder.
            string header = string.Format(headerTemplate, "ULF", fi.Name);
            // Lengths are taken from the encoded byte arrays, not the strings, so a file name with
            // non-ASCII characters is counted at its UTF-8 size.
            byte[] headerbytes = System.Text.Encoding.UTF8.GetBytes(header);
            //Set Content length
            Hreq.ContentLength = fi.Length + headerbytes.Length + boundarybytes.Length + newLineBytes.Length + boundaryEnd.Length +
                MSG_data.Length + MSG_str.Length;     
            Stream rs;          //Request Stream
            try
            {
                // ContentLength has to be set before the stream is fetched; HttpWebRequest then
                // checks the bytes written against it, rejecting extra bytes and failing if the
                // stream is closed before all of them arrive.
                rs = Hreq.GetRequestStream();               //Create Stream
            }
            catch (Exception ex)
            {
                throw ex;
            }
            //write parameter to request stream
            writeDataToStream(ref rs, boundarybytes, boundarybytes.Length, writeCallback);
            // Together with the opening marker just written, these writes follow the order counted
            // into ContentLength: MSG header, MSG text, part delimiter, then the file part header.
            writeDataToStream(ref rs, MSG_str, MSG_str.Length, writeCallback);
            writeDataToStream(ref rs, MSG_data, MSG_data.Length, writeCallback);
            writeDataToStream(ref rs, newLineBytes, newLineBytes.Length, writeCallback);
            //write file
            writeDataToStream(ref rs, headerbytes, headerbytes.Length, writeCallback);
            FileStream fs;
            try
            {
                fs = new FileStream(fileName, FileMode.Open, FileAccess.Read);
            }
            catch (Exception ex)
            {
                throw new Exception("File Stream Error", ex);
            }
            byte[] buffer;
            try
            {
                buffer = new byte[4096];         //buffer size 4096 btyes
            }
            catch (Exception ex)
            {
                throw new Exception("Allocate Memory Error", ex);
            }
            int bytesRead = 0;                          //for Read(buffer, index, count)
            int bytesSent = 0;                          //for Read(buffer, index, count)
            // Copies the file in 4096-byte pieces until as many bytes as fi.Length reported have
            // gone out; a 10000-byte file takes reads of 4096, 4096 and 1808 bytes.
            while (bytesSent < fi.Length)
            {
                bytesRead = fs.Read(buffer, 0, buffer.Length);
                // Only bytesRead bytes are sent, so the shorter final read does not send stale
                // buffer contents.
                writeDataToStream(ref rs, buffer, bytesRead, writeCallback);
                rs.Flush();
                bytesSent += bytesRead;
            }

            //write boundary end
            writeDataToStream(ref rs, boundaryEnd, boundaryEnd.Length, writeCallback);
            // Disposing the request stream ends the body; GetResponse is called only after every
            // byte has been written.
            rs.Dispose();
            fs.Close();

            WebResponse wr;
            try
            {
                // Waits for the server's reply; HttpWebRequest throws a WebException here for an
                // error status or a failed connection.
                wr = Hreq.GetResponse();
            }
            catch (Exception ex)
            {
                throw ex;
            }

            Stream s;
            try
            {
                s = wr.GetResponseStream();
            }
            catch (Exception ex)
            {
                throw new Exception("Http Get Response Stream Error", ex);
            }
            StreamReader sr;
            try
            {
                // A StreamReader with no encoding given reads the reply as UTF-8, switching if it
                // finds a byte order mark.
                sr = new StreamReader(s);
            }
            catch (Exception ex)
            {
                throw new Exception("Create Response Stream Object Error", ex);
            }
            // Reads the whole reply into memory before the reader, stream and response are closed
            // in turn.
            string responseText = sr.ReadToEnd();
            sr.Close();
            s.Close();
            wr.Close();
            return responseText;
        }

        /// <summary>
        /// Same flow as the single-file overload, but the body carries the MSG text part followed
        /// by two file parts, cfg first and then fw.
        /// </summary>
        public string UploadFilesToRemoteUrl(Uri url, string cfg, string fw, string para)
        {
            string boundary = "----" + DateTime.Now.Ticks.ToString("x");
            byte[] boundarybytes = System.Text.Encoding.ASCII.GetBytes("--" + boundary + "\r\n");
            byte[] newLineBytes = System.Text.Encoding.ASCII.GetBytes("\r\n--" + boundary + "\r\n");
            byte[] boundaryEnd = System.Text.Encoding.ASCII.GetBytes("\r\n--" + boundary + "--\r\n");
            HttpWebRequest httpReq;
            try
            {
                //Create httpReq instance with url
                httpReq = (HttpWebRequest)WebRequest.Create(url);
            }
            catch (Exception ex)
            {
                throw new Exception("Create URL Error.", ex);
            }
            AsyncCallback writeCallback = new AsyncCallback(writeStreamComplete);

            FileInfo fi1;
            FileInfo fi2;
            try
            {
                //Declare FileInfo instance with file name
                fi1 = new FileInfo(cfg);
            }
            catch (Exception ex)
            {
                writeCallback = null;
                throw ex;
            }
            try
            {
                //Declare FileInfo instance with file name
                fi2 = new FileInfo(fw);
            }
            catch (Exception ex)
            {
                writeCallback = null;
                throw ex;
            }
            //initial httpReq property
            httpReq.Method = "POST";
            httpReq.KeepAlive = true;
            httpReq.UserAgent = "Mozilla/5.0 (Windows NT 5.1; rv:19.0) Gecko/20100101 Firefox/19.0";
            httpReq.Referer = url.AbsoluteUri;
            httpReq.ServicePoint.Expect100Continue = false;
            httpReq.ContentType = "multipart/form-data; boundary=" + boundary;        //Important！
            httpReq.Accept = "text/html,application/xhtml+xml,application/xml;q=0.9,*/*;q=0.8";
            WebHeaderCollection whc = httpReq.Headers;
            whc.Add("Accept-Language", "th-th,th;q=0.8,en-us;q=0.6,en-gb;q=0.4,en;q=0.2");

            //write parameter name
            string formdataTemplate = "Content-Disposition: form-data; name=\"MSG\"\r\n\r\n";
            byte[] MSG_str = System.Text.Encoding.UTF8.GetBytes(formdataTemplate);
            byte[] MSG_data = System.Text.Encoding.UTF8.GetBytes(para);

            //Set Content length
            string headerTemplate1 = "Content-Disposition: form-data; name=\"{0}\"; filename=\"{1}\"\r\nContent-Type: application/octet-stream\r\n\r\n";
            // Both file parts use the field name ULF[], so the server receives the two files under
            // one repeated name.
            string header1 = string.Format(headerTemplate1, "ULF[]", fi1.Name);
            byte[] headerbytes1 = System.Text.Encoding.UTF8.GetBytes(header1);
            string headerTemplate2 = "Content-Disposition: form-data; name=\"{0}\"; filename=\"{1}\"\r\nContent-Type: application/octet-stream\r\n\r\n";
            string header2 = string.Format(headerTemplate2, "ULF[]", fi2.Name);
            byte[] headerbytes2 = System.Text.Encoding.UTF8.GetBytes(header2);
            // Counts one opening marker, two part delimiters (after the MSG text and after the cfg
            // data) and one closing marker, plus the MSG part and both file parts with their
            // headers.
            httpReq.ContentLength = fi1.Length + fi2.Length + headerbytes1.Length + headerbytes2.Length + boundarybytes.Length
                + 2 * newLineBytes.Length + boundaryEnd.Length + MSG_data.Length + MSG_str.Length;

            Stream rs;          //Request Stream
            try
            {
                rs = httpReq.GetRequestStream();               //Create Stream
            }
            catch (Exception ex)
            {
                writeCallback = null;
                fi1 = null;
                throw ex;
            }
            // The order must match the sum above: opening marker, MSG header and text, delimiter,
            // then the cfg part header.
            writeDataToStream(ref rs, boundarybytes, boundarybytes.Length, writeCallback);
            writeDataToStream(ref rs, MSG_str, MSG_str.Length, writeCallback);
            writeDataToStream(ref rs, MSG_data, MSG_data.Length, writeCallback);
            writeDataToStream(ref rs, newLineBytes, newLineBytes.Length, writeCallback);
            writeDataToStream(ref rs, headerbytes1, headerbytes1.Length, writeCallback);
            FileStream fs;
            try
            {
                fs = new FileStream(cfg, FileMode.Open, FileAccess.Read);
            }
            catch (Exception ex)
            {
                writeCallback = null;
                fi1 = null;
                throw new Exception("File Stream Error.", ex);
            }
            byte[] buffer;
            try
            {
                buffer = new byte[4096];         //buffer size 4096 btyes
            }
            catch (Exception ex)
            {
                fs = null;
                writeCallback = null;
                fi1 = null;
                throw new Exception("Allocate Memory Error.", ex);
            }
            int bytesRead = 0;                          //for Read(buffer, index, count)
            int bytesSent = 0;                          //for Read(buffer, index, count)
            // The same 4096-byte copy as in the other overload, counted against the cfg file's
            // length.
            while (bytesSent < fi1.Length)
            {
                bytesRead = fs.Read(buffer, 0, buffer.Length);
                writeDataToStream(ref rs, buffer, bytesRead, writeCallback);
                rs.Flush();
                bytesSent += bytesRead;
            }
            // The cfg stream is closed before fs is reused for the second file; the buffer is
            // reused as is.
            fs.Close();
            // The delimiter and header for the second part follow the cfg data directly, with no
            // extra line break.
            writeDataToStream(ref rs, newLineBytes, newLineBytes.Length, writeCallback);
            writeDataToStream(ref rs, headerbytes2, headerbytes2.Length, writeCallback);
            try
            {
                fs = new FileStream(fw, FileMode.Open, FileAccess.Read);
            }
            catch (Exception ex)
            {
                buffer = null;
                fs = null;
                writeCallback = null;
                fi1 = null;
                throw new Exception("File Stream Error", ex);
            }
            bytesRead = 0;                          //for Read(buffer, index, count)
            bytesSent = 0;                          //for Read(buffer, index, count)
            // Counts against the firmware file's own length. bytesSent was reset to zero for this
            // file.
            while (bytesSent < fi2.Length)
            {
                bytesRead = fs.Read(buffer, 0, buffer.Length);
                writeDataToStream(ref rs, buffer, bytesRead, writeCallback);
                rs.Flush();
                bytesSent += bytesRead;
            }
            // The closing marker goes after the fw data; adding or removing any write in this
            // sequence also changes the ContentLength sum.
            writeDataToStream(ref rs, boundaryEnd, boundaryEnd.Length, writeCallback);
            rs.Dispose();
            fs.Close();

            WebResponse wr;
            try
            {
                wr = httpReq.GetResponse();
            }
            catch (Exception ex)
            {
                fs = null;
                buffer = null;
                fs = null;
                writeCallback = null;
                fi1 = null;
                throw ex;
            }

            Stream s;
            try
            {
                s = wr.GetResponseStream();
            }
            catch (Exception ex)
            {
                fs = null;
                buffer = null;
                fs = null;
                writeCallback = null;
                fi1 = null;
                throw new Exception("Http Get Response Stream Error", ex);
            }
            StreamReader sr;
            try
            {
                sr = new StreamReader(s);
            }
            catch (Exception ex)
            {
                fs = null;
                buffer = null;
                fs = null;
                writeCallback = null;
                fi1 = null;
                throw new Exception("Create Response Stream Object Error", ex);
            }
            // Closing the reader, stream and response releases the connection so it can be reused
            // for later requests to the same host.
            string responseText = sr.ReadToEnd();
            sr.Close();
            s.Close();
            wr.Close();
            fs = null;
            buffer = null;
            fs = null;
            writeCallback = null;
            fi1 = null;
            sr = null;
            return responseText;
        }
    }
}
