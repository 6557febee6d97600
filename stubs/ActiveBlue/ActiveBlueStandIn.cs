// Stand-in for the ActiveBlue component (the COM class behind TorroMex.clsActiveBlue) and its
// Bluetooth radio, which cannot be had here. The program creates it by its ProgId with
// CreateObject. The radio is the folder that ACTIVEBLUE_DEVICES names: no variable or no folder
// means no Bluetooth. Its events go out as a COM object's do: through its connection point to the
// sink helpers that the interop's event provider advises.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Threading;
using System.Windows.Forms;
using TorroMex;

namespace ActiveBlueStandIn
{
	[ProgId("TorroMex.clsActiveBlue")]
	public class ActiveBlueStandIn : clsActiveBlue, IConnectionPointContainer, IConnectionPoint
	{
		const int ChunkSize = 8192;
		const int ChunkDelay = 20;

		readonly string devicesFolder = Environment.GetEnvironmentVariable("ACTIVEBLUE_DEVICES");
		readonly System.Windows.Forms.Timer autoRefresh = new System.Windows.Forms.Timer { Interval = 1000 };
		readonly Dictionary<int, __clsActiveBlue> sinks = new Dictionary<int, __clsActiveBlue>();
		List<StandInDevice> devices = new List<StandInDevice>();
		int currentDevice = -1;
		int lastCookie;
		__clsActiveBlue_Event provider;
		ActiveBlueSendReceiveState state = ActiveBlueSendReceiveState.absrs_NONE;
		bool cancelRequested;

		public ActiveBlueStandIn()
		{
			Scan();
			autoRefresh.Tick += delegate
			{
				if (state == ActiveBlueSendReceiveState.absrs_NONE)
					RaiseDevicesChanged(Scan());
			};
		}

		bool Available
		{
			get { return !string.IsNullOrEmpty(devicesFolder) && Directory.Exists(devicesFolder); }
		}

		string RememberedFile
		{
			get { return Path.Combine(devicesFolder, "remembered.txt"); }
		}

		List<StandInDevice> InRange()
		{
			return Available ? StandInDevice.ReadInRange(devicesFolder) : new List<StandInDevice>();
		}

		StandInDevice InRange(StandInDevice device)
		{
			return InRange().Find(d => d.Address == device.Address);
		}

		void Save()
		{
			StandInDevice.WriteRemembered(RememberedFile, devices);
		}

		/// <summary>
		/// Reads the devices folder again and returns the ActiveBlueDevicesChangedResult bits of
		/// what differs from the list held.
		/// </summary>
		int Scan()
		{
			if (!Available)
				return 0;
			List<StandInDevice> fresh = StandInDevice.ReadRemembered(RememberedFile);
			List<StandInDevice> inRange = InRange();
			int bits = fresh.Select(d => d.Address).SequenceEqual(devices.Select(d => d.Address)) ? 0 : (int)ActiveBlueDevicesChangedResult.abdcr_DEVICES_CHANGED;
			foreach (StandInDevice device in fresh)
			{
				StandInDevice old = devices.Find(d => d.Address == device.Address);
				StandInDevice seen = inRange.Find(d => d.Address == device.Address);
				if (seen != null)
				{
					device.Name = seen.Name;
					device.ClassDetailed = seen.ClassDetailed;
					device.LastSeen = DateTime.Now;
				}
				if (old == null)
					continue;
				device.Connected = old.Connected;
				bits |= Changed(device.Name != old.Name, ActiveBlueDevicesChangedResult.abdcr_DEVICES_NAME_CHANGED)
					| Changed(device.ClassDetailed != old.ClassDetailed, ActiveBlueDevicesChangedResult.abdcr_DEVICES_CLASS_CHANGED)
					| Changed(device.Authenticated != old.Authenticated, ActiveBlueDevicesChangedResult.abdcr_DEVICES_AUTHENTICATED_CHANGED)
					| Changed(device.LastSeen != old.LastSeen, ActiveBlueDevicesChangedResult.abdcr_DEVICES_LASTSEEN_CHANGED)
					| Changed(device.LastUsed != old.LastUsed, ActiveBlueDevicesChangedResult.abdcr_DEVICES_LASTUSED_CHANGED);
			}
			string current = currentDevice > -1 ? devices[currentDevice].Address : null;
			devices = fresh;
			currentDevice = devices.FindIndex(d => d.Address == current);
			if (bits != 0)
				Save();
			return bits;
		}

		static int Changed(bool changed, ActiveBlueDevicesChangedResult bit)
		{
			return changed ? (int)bit : 0;
		}

		/// <summary>
		/// Offered in the dialogs: the class is in the filter, and Uncategorized only while
		/// SupportUnknownDevices is set.
		/// </summary>
		bool Offered(StandInDevice device, ActiveBlueDeviceFilter classes)
		{
			return ((int)classes & device.FilterBit) != 0 && (SupportUnknownDevices || device.Class != ActiveBlueDeviceClass.abdc_Uncategorized);
		}

		public ActiveBlueAvailable BluetoothAvailable
		{
			get { return Available ? ActiveBlueAvailable.aba_MS_STACK : ActiveBlueAvailable.aba_NONE; }
		}

		public int Devices
		{
			get { return devices.Count; }
		}

		public ActiveBlueDevice this[int DeviceIndex]
		{
			get { return devices[DeviceIndex]; }
		}

		public int CurrentDevice
		{
			get { return currentDevice; }
			set { currentDevice = value; }
		}

		public bool AutoRefreshDevices
		{
			get { return autoRefresh.Enabled; }
			set { autoRefresh.Enabled = value; }
		}

		public bool SupportUnknownDevices { get; set; }

		public ActiveBlueSendReceiveState SendReceiveState
		{
			get { return state; }
		}

		public void ShowAbout()
		{
			MessageBox.Show("ActiveBlue component (stand-in)\r\nBluetooth devices and file transfer", "About ActiveBlue");
		}

		public void CancelSendReceive()
		{
			cancelRequested = true;
		}

		public ActiveBlueRefreshDeviceResult RefreshDevices()
		{
			if (state != ActiveBlueSendReceiveState.absrs_NONE)
				return ActiveBlueRefreshDeviceResult.abrdr_BUSY;
			return (ActiveBlueRefreshDeviceResult)Scan();
		}

		public bool ShowAddNewDevice(int hWndOwner, ActiveBlueDeviceFilter Classes, bool ShowSelectClass, string InfoString, bool SkipServicesPage)
		{
			List<StandInDevice> offered = InRange().FindAll(d => Offered(d, Classes) && !devices.Exists(l => l.Address == d.Address));
			int chosen = StandInForms.Choose("Add Device " + InfoString, offered.Select(d => d.Name));
			if (chosen < 0)
				return false;
			StandInDevice device = offered[chosen];
			device.Remembered = true;
			device.LastSeen = DateTime.Now;
			devices.Add(device);
			Save();
			RaiseDevicesChanged((int)ActiveBlueDevicesChangedResult.abdcr_DEVICES_CHANGED);
			return true;
		}

		public int ShowSelectDevice(int hWndOwner, ActiveBlueDeviceFilter Classes, bool ShowSelectClass, string InfoString, bool ShowSelectUnknown)
		{
			List<int> offered = Enumerable.Range(0, devices.Count).Where(i => Offered(devices[i], Classes)).ToList();
			int chosen = StandInForms.Choose("Select Device " + InfoString, offered.Select(i => devices[i].Name));
			if (chosen < 0)
				return -1;
			currentDevice = offered[chosen];
			return currentDevice;
		}

		public bool ShowDeviceProperties(int DeviceIndex, int hWndOwner)
		{
			StandInDevice d = devices[DeviceIndex];
			StandInForms.Tell("Properties of " + d.Name, string.Format(
				"Name: {0}\r\nAddress: {1}\r\nClass: {2}\r\nDetailed class: {3}\r\nLast seen: {4}\r\nLast used: {5}\r\nAuthenticated: {6}\r\nConnected: {7}\r\nIn range: {8}",
				d.Name, d.Address, d.Class, d.ClassDetailed, d.LastSeen, d.LastUsed, d.Authenticated, d.Connected, InRange(d) != null));
			return true;
		}

		public ActiveBlueAuthenticateDeviceResult AuthenticateDevice(int DeviceIndex, string Password)
		{
			if (state != ActiveBlueSendReceiveState.absrs_NONE)
				return ActiveBlueAuthenticateDeviceResult.abadr_BUSY;
			StandInDevice device = devices[DeviceIndex];
			StandInDevice seen = InRange(device);
			if (seen == null)
				return ActiveBlueAuthenticateDeviceResult.abadr_TIMEOUT;
			if (seen.Pin != Password)
				return ActiveBlueAuthenticateDeviceResult.abadr_ERROR;
			bool changed = !device.Authenticated;
			device.Authenticated = true;
			device.LastUsed = DateTime.Now;
			Save();
			RaiseDevicesChanged(Changed(changed, ActiveBlueDevicesChangedResult.abdcr_DEVICES_AUTHENTICATED_CHANGED) | (int)ActiveBlueDevicesChangedResult.abdcr_DEVICES_LASTUSED_CHANGED);
			return changed ? ActiveBlueAuthenticateDeviceResult.abadr_SUCCESS_CHANGED : ActiveBlueAuthenticateDeviceResult.abadr_SUCCESS;
		}

		public bool ShowAuthenticateDevice(int DeviceIndex, int hWndOwner)
		{
			string pin = StandInForms.AskPin(devices[DeviceIndex].Name);
			return pin != null && AuthenticateDevice(DeviceIndex, pin) == ActiveBlueAuthenticateDeviceResult.abadr_SUCCESS_CHANGED;
		}

		public bool RemoveDevice(int DeviceIndex)
		{
			if (DeviceIndex < 0 || DeviceIndex >= devices.Count)
				return false;
			devices.RemoveAt(DeviceIndex);
			if (currentDevice == DeviceIndex)
				currentDevice = -1;
			else if (currentDevice > DeviceIndex)
				currentDevice--;
			Save();
			RaiseDevicesChanged((int)ActiveBlueDevicesChangedResult.abdcr_DEVICES_CHANGED);
			return true;
		}

		public ActiveBlueSendFileResult SendFile(int DeviceIndex, string File)
		{
			if (state != ActiveBlueSendReceiveState.absrs_NONE)
				return ActiveBlueSendFileResult.absfr_BUSY;
			StandInDevice device = DeviceIndex > -1 && DeviceIndex < devices.Count ? devices[DeviceIndex] : null;
			StandInDevice seen = device == null ? null : InRange(device);
			if (seen == null)
				return ActiveBlueSendFileResult.absfr_ERRDEVICE;
			if (!System.IO.File.Exists(File))
				return ActiveBlueSendFileResult.absfr_ERRFILE;
			Begin(ActiveBlueSendReceiveState.absrs_SENDING, device);
			try
			{
				string target = Path.Combine(seen.Folder, "received", Path.GetFileName(File));
				Directory.CreateDirectory(Path.GetDirectoryName(target));
				if (RaiseSending(ActiveBlueSendFileState.absfs_PREPARE, device, 0) || RaiseSending(ActiveBlueSendFileState.absfs_CONNECT, device, 0)
					|| !Copy(File, target, percent => RaiseSending(ActiveBlueSendFileState.absfs_SEND, device, percent)))
					return ActiveBlueSendFileResult.absfr_CANCEL;
				device.LastUsed = DateTime.Now;
				return ActiveBlueSendFileResult.absfr_SUCCESS;
			}
			finally
			{
				End(device);
			}
		}

		public ActiveBlueReceiveFileResult ReceiveFile(int DeviceIndex)
		{
			if (state != ActiveBlueSendReceiveState.absrs_NONE)
				return ActiveBlueReceiveFileResult.abrfr_BUSY;
			if (DeviceIndex < -1 || DeviceIndex >= devices.Count)
				return ActiveBlueReceiveFileResult.abrfr_ERRDEVICE;
			Begin(ActiveBlueSendReceiveState.absrs_RECEIVING, null);
			StandInDevice device = null;
			try
			{
				var nobody = new StandInDevice { Address = "", Name = "" };
				if (RaiseRecieving(ActiveBlueReceiveFileState.abrfs_PREPARE, nobody, 0) || RaiseRecieving(ActiveBlueReceiveFileState.abrfs_WAITING, nobody, 0))
					return ActiveBlueReceiveFileResult.abrfr_CANCEL;
				string offered = null;
				while (offered == null)
				{
					foreach (StandInDevice seen in InRange())
					{
						string send = Path.Combine(seen.Folder, "send");
						if ((DeviceIndex == -1 || seen.Address == devices[DeviceIndex].Address) && Directory.Exists(send))
							offered = Directory.GetFiles(send).FirstOrDefault();
						if (offered != null)
						{
							device = devices.Find(d => d.Address == seen.Address) ?? seen;
							break;
						}
					}
					if (offered == null && !Pump())
						return ActiveBlueReceiveFileResult.abrfr_CANCEL;
				}
				Connect(device, true);
				string received = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") + Path.GetExtension(offered));
				if (!Copy(offered, received, percent => RaiseRecieving(ActiveBlueReceiveFileState.abrfs_RECIEVING, device, percent)))
				{
					System.IO.File.Delete(received);
					return ActiveBlueReceiveFileResult.abrfr_CANCEL;
				}
				bool deleteFile = false;
				foreach (__clsActiveBlue sink in Sinks())
					sink.Received(device.Address, device.Name, device.Authenticated, device.Remembered, received, Path.GetFileName(offered), ref deleteFile);
				if (deleteFile)
					System.IO.File.Delete(received);
				System.IO.File.Delete(offered);
				device.LastUsed = DateTime.Now;
				return ActiveBlueReceiveFileResult.abrfr_SUCCESS;
			}
			finally
			{
				End(device);
			}
		}

		void Begin(ActiveBlueSendReceiveState transfer, StandInDevice device)
		{
			state = transfer;
			cancelRequested = false;
			if (device != null)
				Connect(device, true);
		}

		void End(StandInDevice device)
		{
			state = ActiveBlueSendReceiveState.absrs_NONE;
			if (device != null)
				Connect(device, false);
		}

		/// <summary>
		/// Connected follows the transfer; a device of the list reports it, and its last use, with
		/// DevicesChanged.
		/// </summary>
		void Connect(StandInDevice device, bool connected)
		{
			device.Connected = connected;
			if (!device.Remembered)
				return;
			if (!connected)
				Save();
			RaiseDevicesChanged((int)ActiveBlueDevicesChangedResult.abdcr_DEVICES_CONNECTED_CHANGED | Changed(!connected, ActiveBlueDevicesChangedResult.abdcr_DEVICES_LASTUSED_CHANGED));
		}

		/// <summary>
		/// Lets the program's window work while a transfer runs; false once the transfer is
		/// cancelled.
		/// </summary>
		bool Pump()
		{
			Application.DoEvents();
			Thread.Sleep(ChunkDelay);
			return !cancelRequested;
		}

		/// <summary>
		/// Copies in chunks, reporting the percentage done; false when cancelled, by
		/// CancelSendReceive or by the progress handler returning true.
		/// </summary>
		bool Copy(string source, string target, Func<int, bool> progress)
		{
			using (FileStream input = System.IO.File.OpenRead(source))
			using (FileStream output = System.IO.File.Create(target))
			{
				var buffer = new byte[ChunkSize];
				do
				{
					if (!Pump())
						return false;
					output.Write(buffer, 0, input.Read(buffer, 0, buffer.Length));
					if (progress(input.Length == 0 ? 100 : (int)(input.Position * 100 / input.Length)))
						return false;
				} while (input.Position < input.Length);
			}
			return true;
		}

		List<__clsActiveBlue> Sinks()
		{
			return sinks.Values.ToList();
		}

		void RaiseDevicesChanged(int bits)
		{
			if (bits != 0)
				foreach (__clsActiveBlue sink in Sinks())
					sink.DevicesChanged((ActiveBlueDevicesChangedResult)bits);
		}

		bool RaiseSending(ActiveBlueSendFileState sendState, StandInDevice device, int percent)
		{
			bool cancel = false;
			foreach (__clsActiveBlue sink in Sinks())
				sink.Sending(sendState, device.Address, device.Name, percent, ref cancel);
			return cancel;
		}

		bool RaiseRecieving(ActiveBlueReceiveFileState receiveState, StandInDevice device, int percent)
		{
			bool cancel = false;
			foreach (__clsActiveBlue sink in Sinks())
				sink.Recieving(receiveState, device.Address, device.Name, device.Authenticated, device.Remembered, percent, ref cancel);
			return cancel;
		}

		/// <summary>
		/// The event provider that the interop names for __clsActiveBlue_Event, created over this
		/// object as the runtime creates it over a COM object.
		/// </summary>
		__clsActiveBlue_Event Provider
		{
			get
			{
				if (provider == null)
				{
					var binding = (ComEventInterfaceAttribute)Attribute.GetCustomAttribute(typeof(__clsActiveBlue_Event), typeof(ComEventInterfaceAttribute));
					provider = (__clsActiveBlue_Event)Activator.CreateInstance(binding.EventProvider, BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic, null, new object[] { this }, null);
				}
				return provider;
			}
		}

		public event __clsActiveBlue_DevicesChangedEventHandler DevicesChanged
		{
			add { Provider.DevicesChanged += value; }
			remove { Provider.DevicesChanged -= value; }
		}

		public event __clsActiveBlue_ReceivedEventHandler Received
		{
			add { Provider.Received += value; }
			remove { Provider.Received -= value; }
		}

		public event __clsActiveBlue_RecievingEventHandler Recieving
		{
			add { Provider.Recieving += value; }
			remove { Provider.Recieving -= value; }
		}

		public event __clsActiveBlue_SendingEventHandler Sending
		{
			add { Provider.Sending += value; }
			remove { Provider.Sending -= value; }
		}

		public event __clsActiveBlue_PropertyChangedEventHandler PropertyChanged
		{
			add { Provider.PropertyChanged += value; }
			remove { Provider.PropertyChanged -= value; }
		}

		public void EnumConnectionPoints(out IEnumConnectionPoints ppEnum)
		{
			// Throws NotImplementedException here, whereas a COM connection point container
			// returns an enumerator over its connection points.
			throw new NotImplementedException();
		}

		public void FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP)
		{
			if (riid != typeof(__clsActiveBlue).GUID)
				throw new COMException("No connection point for this interface.", unchecked((int)0x80040200));
			ppCP = this;
		}

		public void GetConnectionInterface(out Guid pIID)
		{
			pIID = typeof(__clsActiveBlue).GUID;
		}

		public void GetConnectionPointContainer(out IConnectionPointContainer ppCPC)
		{
			ppCPC = this;
		}

		public void Advise(object pUnkSink, out int pdwCookie)
		{
			pdwCookie = ++lastCookie;
			// A sink that does not implement __clsActiveBlue makes this cast throw
			// InvalidCastException here, whereas COM's Advise returns CONNECT_E_CANNOTCONNECT for
			// such a sink.
			sinks.Add(pdwCookie, (__clsActiveBlue)pUnkSink);
		}

		public void Unadvise(int dwCookie)
		{
			// An unknown cookie is ignored here, whereas COM's Unadvise reports
			// CONNECT_E_NOCONNECTION for it.
			sinks.Remove(dwCookie);
		}

		public void EnumConnections(out IEnumConnections ppEnum)
		{
			// Throws NotImplementedException here, whereas a COM connection point returns an
			// enumerator of its current connections.
			throw new NotImplementedException();
		}
	}
}
