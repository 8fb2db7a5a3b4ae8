/*
 * Holds a message type code, text and header. Type is a plain int meant to take one of the
 * constants below, but its setter does no checking.
 */
using System;
using System.Windows.Forms;

namespace httpClient
{
/*************************************************
 *  Data structure of GUI message
 *************************************************/
	class guiMessage {
		/// <summary>
		/// The codes run from 0 to 5 and are distinct; a Type that was never set reads 0, the same
		/// as ERROR_TYPE.
		/// </summary>
		public const int ERROR_TYPE = 0;
		public const int INFORMATION_TYPE = 1;
		public const int RESPONSE_OK = 2;
		public const int WARNNING_TYPE = 3;
		public const int CANCEL_TYPE = 4;
		public const int NO_RSP = 5;
		private int mType;
		private string mMessage = string.Empty;
		private string mHeader = string.Empty;
		public int Type {
			get { return mType; }
			set { mType = value; }
		}
		public string Message {
			get { return mMessage; }
			set { mMessage = value; }
		}
		public string MessageHeader {
			get { return mHeader; }
			set { mHeader = value; }
		}
	}
}
