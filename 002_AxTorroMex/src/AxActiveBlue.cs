/*
 * Wraps the ActiveX control in a Windows Forms AxHost and re-raises its four notifications as .NET
 * events with a sender and an argument object. AxHost fetches the control in AttachInterfaces,
 * then CreateSink connects an AxActiveBlueEventMulticaster to the control's __ActiveBlue
 * connection point, so ocx must be set before CreateSink runs. DetachSink ends that connection
 * through the stored cookie. Handlers may change fields of the argument object, and the test shows
 * deleteFile and cancel changes reaching the caller's ref arguments.
 */
namespace AxTorroMex
{
	/// <summary>
	/// Hosts the component's control (ActiveBlueClass) on a form and raises its notifications as
	/// .NET events, with this control as the sender.
	/// </summary>
	[System.Windows.Forms.AxHost.Clsid("{9fb4ae6b-e574-4b92-aabd-df7a8bcb1b59}")]
	public class AxActiveBlue : System.Windows.Forms.AxHost
	{
		/// <summary>
		/// Null until AttachInterfaces runs; CreateSink passes it as the source of the connection.
		/// </summary>
		private TorroMex._ActiveBlue ocx;

		private AxActiveBlueEventMulticaster eventMulticaster;

		/// <summary>
		/// Holds the connection made in CreateSink, which Disconnect in DetachSink ends.
		/// </summary>
		private System.Windows.Forms.AxHost.ConnectionPointCookie cookie;

		public AxActiveBlue() : base("9fb4ae6b-e574-4b92-aabd-df7a8bcb1b59")
		{
		}

		/// <summary>
		/// These delegate types are the AxTorroMex ones taking sender and args, not the same-named
		/// TorroMex ones, because this file does not import TorroMex.
		/// </summary>
		public event __ActiveBlue_DevicesChangedEventHandler DevicesChanged;

		public event __ActiveBlue_ReceivedEventHandler Received;

		public event __ActiveBlue_RecievingEventHandler Recieving;

		public event __ActiveBlue_SendingEventHandler Sending;

		/// <summary>
		/// Connects the multicaster to the control's __ActiveBlue connection point.
		/// </summary>
		protected override void CreateSink()
		{
			// The multicaster is given this control, which is why the test sees the control as
			// sender.
			this.eventMulticaster = new AxActiveBlueEventMulticaster(this);
			this.cookie = new System.Windows.Forms.AxHost.ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(TorroMex.__ActiveBlue));
		}

		protected override void DetachSink()
		{
			this.cookie.Disconnect();
		}

		protected override void AttachInterfaces()
		{
			this.ocx = (TorroMex._ActiveBlue)this.GetOcx();
		}

		/// <summary>
		/// With no handlers the notification is dropped and e keeps its values. All handlers get
		/// the same e, so the last write wins: if one handler sets deleteFile or cancel to true and
		/// a later one sets it to false, false goes back.
		/// </summary>
		internal void RaiseOnDevicesChanged(object sender, __ActiveBlue_DevicesChangedEvent e)
		{
			if (this.DevicesChanged != null)
				this.DevicesChanged(sender, e);
		}

		internal void RaiseOnReceived(object sender, __ActiveBlue_ReceivedEvent e)
		{
			if (this.Received != null)
				this.Received(sender, e);
		}

		internal void RaiseOnRecieving(object sender, __ActiveBlue_RecievingEvent e)
		{
			if (this.Recieving != null)
				this.Recieving(sender, e);
		}

		internal void RaiseOnSending(object sender, __ActiveBlue_SendingEvent e)
		{
			if (this.Sending != null)
				this.Sending(sender, e);
		}
	}

	public delegate void __ActiveBlue_DevicesChangedEventHandler(object sender, __ActiveBlue_DevicesChangedEvent e);

	public class __ActiveBlue_DevicesChangedEvent
	{
		public TorroMex.ActiveBlueDevicesChangedResult eChanged;

		public __ActiveBlue_DevicesChangedEvent(TorroMex.ActiveBlueDevicesChangedResult eChanged)
		{
			this.eChanged = eChanged;
		}
	}

	public delegate void __ActiveBlue_ReceivedEventHandler(object sender, __ActiveBlue_ReceivedEvent e);

	/// <summary>
	/// deleteFile is read back by the multicaster after the handlers ran.
	/// </summary>
	public class __ActiveBlue_ReceivedEvent
	{
		public string deviceID;
		public string deviceName;
		public bool deviceAuthenticated;
		public bool deviceRemembered;
		public string file;
		public string originalFilename;
		/// <summary>
		/// Starts at the value passed in, false in the test, and ends as whatever the last handler
		/// left.
		/// </summary>
		public bool deleteFile;

		public __ActiveBlue_ReceivedEvent(string deviceID, string deviceName, bool deviceAuthenticated, bool deviceRemembered, string file, string originalFilename, bool deleteFile)
		{
			this.deviceID = deviceID;
			this.deviceName = deviceName;
			this.deviceAuthenticated = deviceAuthenticated;
			this.deviceRemembered = deviceRemembered;
			this.file = file;
			this.originalFilename = originalFilename;
			this.deleteFile = deleteFile;
		}
	}

	public delegate void __ActiveBlue_RecievingEventHandler(object sender, __ActiveBlue_RecievingEvent e);

	/// <summary>
	/// cancel is read back by the multicaster after the handlers ran.
	/// </summary>
	public class __ActiveBlue_RecievingEvent
	{
		public TorroMex.ActiveBlueReceiveFileState state;
		public string deviceID;
		public string deviceName;
		public bool deviceAuthenticated;
		public bool deviceRemembered;
		/// <summary>
		/// Passed through unchanged; the example passes 40.
		/// </summary>
		public int percentComplete;
		public bool cancel;

		public __ActiveBlue_RecievingEvent(TorroMex.ActiveBlueReceiveFileState state, string deviceID, string deviceName, bool deviceAuthenticated, bool deviceRemembered, int percentComplete, bool cancel)
		{
			this.state = state;
			this.deviceID = deviceID;
			this.deviceName = deviceName;
			this.deviceAuthenticated = deviceAuthenticated;
			this.deviceRemembered = deviceRemembered;
			this.percentComplete = percentComplete;
			this.cancel = cancel;
		}
	}

	public delegate void __ActiveBlue_SendingEventHandler(object sender, __ActiveBlue_SendingEvent e);

	/// <summary>
	/// Sending has no authenticated or remembered fields, matching its shorter callback.
	/// </summary>
	public class __ActiveBlue_SendingEvent
	{
		public TorroMex.ActiveBlueSendFileState state;
		public string deviceID;
		public string deviceName;
		public int percentComplete;
		public bool cancel;

		public __ActiveBlue_SendingEvent(TorroMex.ActiveBlueSendFileState state, string deviceID, string deviceName, int percentComplete, bool cancel)
		{
			this.state = state;
			this.deviceID = deviceID;
			this.deviceName = deviceName;
			this.percentComplete = percentComplete;
			this.cancel = cancel;
		}
	}
}
