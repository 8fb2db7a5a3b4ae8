/*
 * Mutable record of string fields for one message. Every field starts as string.Empty rather than
 * null, so it can be compared or concatenated before it is ever set. The properties pass values
 * through with no validation.
 */
namespace httpClient
{
/***********************************************
 * Message data class
 ***********************************************/
	class Message
	{
		private string mId = string.Empty;
		public string ID {
			get { return mId; }
			set { mId = value; }
		}

		private string mFrom = string.Empty;
		public string Source {
			get { return mFrom; }
			set { mFrom = value; }
		}
		private string mTo = string.Empty;
		/// <summary>
		/// The lowercase destination reads and writes mTo, while Source wraps mFrom.
		/// </summary>
		public string destination {
			get { return mTo; }
			set { mTo = value; }
		}
		private string mTitle = string.Empty;

		public string Title {
			get { return mTitle; }
			set { mTitle = value; }
		}
		private string mAttach = string.Empty;
		public string Attach {
			get { return mAttach; }
			set { mAttach = value; }
		}
		private string mPath = string.Empty;
		public string Path {
			get { return mPath; }
			set { mPath=value; }
		}
		private string mMsg = string.Empty;
		public string Msg {
			get { return mMsg; }
			set { mMsg = value; }
		}
		private string mStatus = string.Empty;
		public string Status {
			get { return mStatus; }
			set { mStatus = value; }
		}
		/// <summary>
		/// Create and LastUpdate store text exactly as given; no date format is parsed or enforced.
		/// </summary>
		private string mCreate = string.Empty;
		public string Create {
			get { return mCreate; }
			set { mCreate = value; }
		}
		private string mLastUpdate = string.Empty;
		public string LastUpdate {
			get { return mLastUpdate; }
			set { mLastUpdate = value; }
		}
	}
}
