using System;
using System.IO;
using System.Net;

namespace httpClient
{
    /// <summary>
    /// Fetches a file from the message server over HTTP.
    /// </summary>
    class DownloadFile
    {
        /// <summary>
        /// Saves the body of a GET of url to savePath, reporting the bytes received through
        /// updateFunc. Returns false when the server gives no file (an error status or no
        /// connection); the caller then checks size and checksum of what was saved.
        /// </summary>
        public bool Download(Uri url, string savePath, updateLabel updateFunc)
        {
            HttpWebRequest req = (HttpWebRequest)WebRequest.Create(url);
            req.Method = "GET";
            WebResponse response;
            try
            {
                response = req.GetResponse();
            }
            catch (WebException)
            {
                return false;
            }
            Stream receiveStream = response.GetResponseStream();
            FileStream fs = new FileStream(savePath, FileMode.Create, FileAccess.Write);
            byte[] buffer = new byte[4096];
            long total = 0;
            int bytesRead;
            while ((bytesRead = receiveStream.Read(buffer, 0, buffer.Length)) > 0)
            {
                fs.Write(buffer, 0, bytesRead);
                total += bytesRead;
                if (updateFunc != null)
                {
                    updateFunc("", "Downloading file " + total.ToString() + " bytes.....");
                }
            }
            fs.Close();
            receiveStream.Close();
            response.Close();
            return true;
        }
    }
}
