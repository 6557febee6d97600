/*
 * Exposes a COM control to .NET. ActiveBlueClass is a runtime-implemented wrapper whose extern
 * members are dispatched to the COM object by their DispId, and the enums name the integer codes
 * that those members and the events carry. Events flow the other way: the COM object calls a sink
 * helper's methods, and each one forwards the call to the delegate in its matching field, or does
 * nothing when that field is null. The ref parameters in the event signatures let a handler send
 * an answer back to the COM caller, such as Cancel or DeleteFile.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace TorroMex
{
	/// <summary>
	/// The runtime creates the underlying COM object from this Guid. ClassInterfaceType.None means
	/// no class interface is generated, so members are reached through the listed interfaces. The
	/// source-interface string is a double-null-terminated list naming the event interface.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	[ComImport]
	[Guid("9FB4AE6B-E574-4B92-AABD-DF7A8BCB1B59")]
	[ComSourceInterfaces("TorroMex.__ActiveBlue\0\0")]
	[TypeLibType(TypeLibTypeFlags.FControl)]
	public class ActiveBlueClass : _ActiveBlue, ActiveBlue, __ActiveBlue_Event
	{
		/// <summary>
		/// InternalCall with MethodCodeType.Runtime means the runtime supplies the body, which
		/// invokes the COM member with this DispId. The returned code is negative on failure and
		/// zero or positive on success.
		/// </summary>
		[DispId(1610809466)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern ActiveBlueAuthenticateDeviceResult AuthenticateDevice([In] int DeviceIndex, [In] [MarshalAs(UnmanagedType.BStr)] string Password);

		[DispId(1610809467)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern bool ShowAuthenticateDevice([In] int DeviceIndex, [In] int hWndOwner = 0);

		[DispId(1610809468)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern bool ShowDeviceProperties([In] int DeviceIndex, [In] int hWndOwner = 0);

		[DispId(1610809469)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void CancelSendReceive();

		[DispId(1610809470)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern ActiveBlueRefreshDeviceResult RefreshDevices();

		[DispId(1610809471)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern bool RemoveDevice([In] int DeviceIndex);

		[DispId(1610809472)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern ActiveBlueSendFileResult SendFile([In] int DeviceIndex, [In] [MarshalAs(UnmanagedType.BStr)] string File);

		[DispId(1610809473)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern ActiveBlueReceiveFileResult ReceiveFile([In] int DeviceIndex = -1);

		/// <summary>
		/// -552 is the standard COM dispatch id for showing a control's about box.
		/// </summary>
		[DispId(-552)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void ShowAbout();

		/// <summary>
		/// The defaults are emitted as optional parameters, so a C# caller may pass only hWndOwner,
		/// or nothing at all.
		/// </summary>
		[DispId(1610809474)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern bool ShowAddNewDevice([In] int hWndOwner = 0, [In] ActiveBlueDeviceFilter Classes = ActiveBlueDeviceFilter.abdf_All, [In] bool ShowSelectClass = false, [In] [MarshalAs(UnmanagedType.BStr)] string InfoString = "", [In] bool SkipServicesPage = false);

		/// <summary>
		/// Returns an int rather than a result enum, so the caller must interpret the value itself.
		/// </summary>
		[DispId(1610809475)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern int ShowSelectDevice([In] int hWndOwner = 0, [In] ActiveBlueDeviceFilter Classes = ActiveBlueDeviceFilter.abdf_All, [In] bool ShowSelectClass = false, [In] [MarshalAs(UnmanagedType.BStr)] string InfoString = "");

		/// <summary>
		/// The events are extern as well; the runtime wires add and remove to the COM connection
		/// for the __ActiveBlue_Event interface.
		/// </summary>
		public virtual extern event __ActiveBlue_DevicesChangedEventHandler DevicesChanged;
		public virtual extern event __ActiveBlue_ReceivedEventHandler Received;
		public virtual extern event __ActiveBlue_RecievingEventHandler Recieving;
		public virtual extern event __ActiveBlue_SendingEventHandler Sending;
	}
	/// <summary>
	/// Failure codes are negative and spaced by ten, so a test of result &gt;= 0 accepts both
	/// abadr_SUCCESS and abadr_SUCCESS_CHANGED.
	/// </summary>
	[Guid("3BE9F57A-0121-421A-9E31-36ABBFA45348")]
	public enum ActiveBlueAuthenticateDeviceResult
	{
		abadr_BUSY = -40,
		abadr_TIMEOUT = -30,
		abadr_ERROR = -20,
		abadr_CANCELLED = -10,
		abadr_SUCCESS = 0,
		/// <summary>
		/// Success that changed the device's authenticated state.
		/// </summary>
		abadr_SUCCESS_CHANGED = 1
	}
	[Guid("1048077D-9142-4E9E-966A-56E7CCAF81BD")]
	public enum ActiveBlueAutoRefreshMode
	{
		abar_Standard = 0,
		abar_Intensive = 1,
		abar_MoreIntensive = 2
	}
	[Guid("57CB50C8-E30B-4059-B1C4-42957EA8E5AD")]
	public enum ActiveBlueAvailable
	{
		aba_NONE = 0,
		aba_WC_STACK = 1,
		aba_MS_STACK = 2
	}
	[Guid("0D7D2C32-DE58-4663-940A-6AD376312493")]
	public enum ActiveBlueDeviceClass
	{
		abdc_Miscellaneous = 0,
		abdc_Computer = 1,
		abdc_Phone = 2,
		abdc_LAN = 3,
		abdc_AudioVideo = 4,
		abdc_Peripheral = 5,
		abdc_Imaging = 6,
		abdc_Wearable = 7,
		abdc_Toy = 8,
		/// <summary>
		/// abdc_Uncategorized is -1 and sits outside the 0 to 8 range used by the other classes, so
		/// code that treats the value as an index must handle it separately.
		/// </summary>
		abdc_Uncategorized = -1
	}
	/// <summary>
	/// Receives the event calls made by the COM object through __ActiveBlue and relays them to .NET
	/// delegates. Each public field holds at most one delegate chain per event.
	/// </summary>
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ClassInterface(ClassInterfaceType.None)]
	public sealed class __ActiveBlue_SinkHelper : __ActiveBlue
	{
		public __ActiveBlue_DevicesChangedEventHandler m_DevicesChangedDelegate;

		public __ActiveBlue_ReceivedEventHandler m_ReceivedDelegate;

		public __ActiveBlue_RecievingEventHandler m_RecievingDelegate;

		public __ActiveBlue_SendingEventHandler m_SendingDelegate;

		/// <summary>
		/// Starts at zero. It is an int slot for the connection cookie and is not read by any
		/// method shown here.
		/// </summary>
		public int m_dwCookie;

		/// <summary>
		/// The null check makes the event a no-op when no handler is attached, rather than throwing
		/// back into the COM caller.
		/// </summary>
		public void DevicesChanged(ActiveBlueDevicesChangedResult eChanged)
		{
			if (m_DevicesChangedDelegate != null)
			{
				m_DevicesChangedDelegate(eChanged);
			}
		}

		/// <summary>
		/// DeleteFile is passed by ref, so a value set by the handler reaches the COM caller. With
		/// no handler attached, the caller's value stays as it was.
		/// </summary>
		public void Received(string DeviceID, string DeviceName, bool DeviceAuthenticated, bool DeviceRemembered, string File, string OriginalFilename, ref bool DeleteFile)
		{
			if (m_ReceivedDelegate != null)
			{
				m_ReceivedDelegate(DeviceID, DeviceName, DeviceAuthenticated, DeviceRemembered, File, OriginalFilename, ref DeleteFile);
			}
		}

		/// <summary>
		/// Cancel travels back to the COM caller by ref, so setting it to true in a handler is how
		/// a receive is stopped.
		/// </summary>
		public void Recieving(ActiveBlueReceiveFileState State, string DeviceID, string DeviceName, bool DeviceAuthenticated, bool DeviceRemembered, int PercentComplete, ref bool Cancel)
		{
			if (m_RecievingDelegate != null)
			{
				m_RecievingDelegate(State, DeviceID, DeviceName, DeviceAuthenticated, DeviceRemembered, PercentComplete, ref Cancel);
			}
		}

		public void Sending(ActiveBlueSendFileState State, string DeviceID, string DeviceName, int PercentComplete, ref bool Cancel)
		{
			if (m_SendingDelegate != null)
			{
				m_SendingDelegate(State, DeviceID, DeviceName, PercentComplete, ref Cancel);
			}
		}

		/// <summary>
		/// Being internal, the helper can be created only within this assembly. The constructor
		/// clears every field, so all events start unhandled.
		/// </summary>
		internal __ActiveBlue_SinkHelper()
		{
			m_dwCookie = 0;
			m_DevicesChangedDelegate = null;
			m_ReceivedDelegate = null;
			m_RecievingDelegate = null;
			m_SendingDelegate = null;
		}
	}
	/// <summary>
	/// Mirrors __ActiveBlue_SinkHelper for the __clsActiveBlue source interface, and adds
	/// PropertyChanged with its own delegate field.
	/// </summary>
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ClassInterface(ClassInterfaceType.None)]
	public sealed class __clsActiveBlue_SinkHelper : __clsActiveBlue
	{
		public __clsActiveBlue_DevicesChangedEventHandler m_DevicesChangedDelegate;

		public __clsActiveBlue_ReceivedEventHandler m_ReceivedDelegate;

		public __clsActiveBlue_RecievingEventHandler m_RecievingDelegate;

		public __clsActiveBlue_SendingEventHandler m_SendingDelegate;

		public __clsActiveBlue_PropertyChangedEventHandler m_PropertyChangedDelegate;

		public int m_dwCookie;

		public void DevicesChanged(ActiveBlueDevicesChangedResult eChanged)
		{
			if (m_DevicesChangedDelegate != null)
			{
				m_DevicesChangedDelegate(eChanged);
			}
		}

		public void Received(string DeviceID, string DeviceName, bool DeviceAuthenticated, bool DeviceRemembered, string File, string OriginalFilename, ref bool DeleteFile)
		{
			if (m_ReceivedDelegate != null)
			{
				m_ReceivedDelegate(DeviceID, DeviceName, DeviceAuthenticated, DeviceRemembered, File, OriginalFilename, ref DeleteFile);
			}
		}

		public void Recieving(ActiveBlueReceiveFileState State, string DeviceID, string DeviceName, bool DeviceAuthenticated, bool DeviceRemembered, int PercentComplete, ref bool Cancel)
		{
			if (m_RecievingDelegate != null)
			{
				m_RecievingDelegate(State, DeviceID, DeviceName, DeviceAuthenticated, DeviceRemembered, PercentComplete, ref Cancel);
			}
		}

		public void Sending(ActiveBlueSendFileState State, string DeviceID, string DeviceName, int PercentComplete, ref bool Cancel)
		{
			if (m_SendingDelegate != null)
			{
				m_SendingDelegate(State, DeviceID, DeviceName, PercentComplete, ref Cancel);
			}
		}

		/// <summary>
		/// Forwards only the property name; the handler must read the new value itself.
		/// </summary>
		public void PropertyChanged(string PropertyName)
		{
			if (m_PropertyChangedDelegate != null)
			{
				m_PropertyChangedDelegate(PropertyName);
			}
		}

		internal __clsActiveBlue_SinkHelper()
		{
			m_dwCookie = 0;
			m_DevicesChangedDelegate = null;
			m_ReceivedDelegate = null;
			m_RecievingDelegate = null;
			m_SendingDelegate = null;
			m_PropertyChangedDelegate = null;
		}
	}
}
