/*
 * Plain holder for one device's check state and text fields. addToList builds a list view row from
 * it.
 */
using System;
using System.Windows.Forms;

namespace httpClient
{
	class device
	{
		public device () {

		}
		private bool mSelect;
		public bool Select {
			get { return mSelect;}
			set { mSelect = value;}
		}
		private String mSerialNumber = String.Empty;
		public String SerialNumber {
			get {return mSerialNumber;}
			set {mSerialNumber = value;}
		}
		private String mID = String.Empty;
		public String ID {
			get {return mID;}
			set {mID = value;}
		}
		private String mDescription = String.Empty;
		private String mDeviceModel = String.Empty;
		public String Model {
			get {return mDeviceModel;}
			set {mDeviceModel = value;}
		}
		private String mDeviceName = String.Empty;
		public String Name {
			get {return mDeviceName;}
			set {mDeviceName = value;}
		}
		public String Description {
			get {return mDescription;}
			set {mDescription = value;}
		}
		public ListViewItem addToList (bool select) {
			// The row gets four empty subitems, and only its check box is set, from the argument;
			// none of this device's fields are copied in.
			string [] sa = new string[4];
			 ListViewItem item1 = new ListViewItem(sa);
			 item1.Checked = select;
			 return item1;
		}
	}
}
