namespace httpClient
{
	/// <summary>
	/// All serial settings are strings, so implementers do their own parsing and range checks.
	/// </summary>
	interface Ihardware
	{
		/// <summary>
		/// This interface include all necessary method of hardware class.
		/// </summary>
		string PortName {
			get;
			set;
		}
		string Baudrate {
			get;
			set;
		}
		string DataBit {
			get;
			set;
		}
		string StopBit {
			get;
			set;
		}
		string ParityBit {
			get;
			set;
		}
		string FlowControl {
			get;
			set;
		}
	}
}
