/*
 * Declares the fuller dual COM interface of the ActiveBlue component. It offers the same
 * operations as _ActiveBlue under different DispIds, plus properties for Bluetooth availability,
 * the device count, indexed device access, the current device and two settings. Callers read
 * Devices and pass an index below it to the indexer and to the methods that take DeviceIndex.
 * Member order must match the component's vtable, so it must stay as declared.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
namespace TorroMex
{
	[ComImport]
	[Guid("28DF3F7D-032B-44BA-B741-1E7253250D37")]
	[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	public interface _clsActiveBlue
	{
		/// <summary>
		/// ShowAbout here uses an ordinary DispId, not the -552 that _ActiveBlue gives it.
		/// </summary>
		[DispId(1610809502)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		void ShowAbout();
		[DispId(1610809504)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		void CancelSendReceive();
		/// <summary>
		/// Returns BUSY (-1) or change bits. Check for BUSY first, because -1 would match every bit
		/// test.
		/// </summary>
		[DispId(1610809508)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		ActiveBlueRefreshDeviceResult RefreshDevices();
		[DispId(1610809509)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		ActiveBlueSendFileResult SendFile([In] int DeviceIndex, [In, MarshalAs(UnmanagedType.BStr)] string File);
		/// <summary>
		/// An omitted DeviceIndex is passed as -1, the same value CurrentDevice reports for no
		/// device.
		/// </summary>
		[DispId(1610809510)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		ActiveBlueReceiveFileResult ReceiveFile([Optional, In, DefaultParameterValue(-1)] int DeviceIndex);
		[DispId(1610809511)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		bool RemoveDevice([In] int DeviceIndex);
		[DispId(1610809512)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		ActiveBlueAuthenticateDeviceResult AuthenticateDevice([In] int DeviceIndex, [In, MarshalAs(UnmanagedType.BStr)] string Password);
		[DispId(1610809514)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		bool ShowAddNewDevice([Optional, In, DefaultParameterValue(0)] int hWndOwner, [Optional, In, DefaultParameterValue(ActiveBlueDeviceFilter.abdf_All)] ActiveBlueDeviceFilter Classes, [Optional, In, DefaultParameterValue(false)] bool ShowSelectClass, [Optional, In, DefaultParameterValue("")][MarshalAs(UnmanagedType.BStr)] string InfoString, [Optional, In, DefaultParameterValue(false)] bool SkipServicesPage);
		[DispId(1610809515)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		bool ShowAuthenticateDevice([In] int DeviceIndex, [Optional, In, DefaultParameterValue(0)] int hWndOwner);
		[DispId(1610809516)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		bool ShowDeviceProperties([In] int DeviceIndex, [Optional, In, DefaultParameterValue(0)] int hWndOwner);
		/// <summary>
		/// Adds a fifth optional flag, ShowSelectUnknown, which is false when omitted and which the
		/// _ActiveBlue version lacks. The other defaults match ShowAddNewDevice.
		/// </summary>
		[DispId(1610809517)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		int ShowSelectDevice([Optional, In, DefaultParameterValue(0)] int hWndOwner, [Optional, In, DefaultParameterValue(ActiveBlueDeviceFilter.abdf_All)] ActiveBlueDeviceFilter Classes, [Optional, In, DefaultParameterValue(false)] bool ShowSelectClass, [Optional, In, DefaultParameterValue("")][MarshalAs(UnmanagedType.BStr)] string InfoString, [Optional, In, DefaultParameterValue(false)] bool ShowSelectUnknown);
		/// <summary>
		/// aba_NONE when the system has no Bluetooth stack, else the stack found.
		/// </summary>
		[DispId(1745027072)]
		ActiveBlueAvailable BluetoothAvailable { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1745027072)] get; }
		/// <summary>
		/// Number of devices in the device list; valid indexes run from 0 to Devices - 1.
		/// </summary>
		[DispId(1745027073)]
		int Devices { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1745027073)] get; }
		/// <summary>
		/// IndexerName("Device") exposes this indexer to COM and other languages as a property
		/// named Device, while C# calls it as obj[index]. It has only a getter, so entries cannot
		/// be replaced through it.
		/// </summary>
		[DispId(1745027074)]
		[IndexerName("Device")]
		ActiveBlueDevice this[[In] int DeviceIndex] { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1745027074)] get; }
		/// <summary>
		/// Index of the current device, -1 for none.
		/// </summary>
		[DispId(1745027075)]
		int CurrentDevice { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1745027075)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1745027075)] [param: In] set; }
		/// <summary>
		/// A read-write setting. Each get or set is a COM call through the wrapper, not a field
		/// access.
		/// </summary>
		[DispId(1745027076)]
		bool AutoRefreshDevices { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1745027076)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1745027076)] [param: In] set; }
		[DispId(1745027077)]
		bool SupportUnknownDevices { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1745027077)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1745027077)] [param: In] set; }
		/// <summary>
		/// Read-only, like BluetoothAvailable and Devices. Only CurrentDevice, AutoRefreshDevices
		/// and SupportUnknownDevices have setters.
		/// </summary>
		[DispId(1745027078)]
		ActiveBlueSendReceiveState SendReceiveState { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1745027078)] get; }
	}
}
