/*
 * Declares a dual COM interface of the ActiveBlue component, so calls go through the
 * runtime-callable wrapper into the component rather than into any C# body. Each member has a
 * fixed DispId for late-bound calls. For early-bound calls the member order must match the
 * component's vtable, so members must not be reordered, added or removed here. Devices are
 * addressed by an integer index.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
namespace TorroMex
{
	[ComImport]
	[Guid("2F4E991C-8002-4A6D-897B-D9230FD6BBEE")]
	[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	public interface _ActiveBlue
	{
		[DispId(1610809466)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		ActiveBlueAuthenticateDeviceResult AuthenticateDevice([In] int DeviceIndex, [In, MarshalAs(UnmanagedType.BStr)] string Password);
		[DispId(1610809467)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		bool ShowAuthenticateDevice([In] int DeviceIndex, [Optional, In, DefaultParameterValue(0)] int hWndOwner);
		[DispId(1610809468)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		bool ShowDeviceProperties([In] int DeviceIndex, [Optional, In, DefaultParameterValue(0)] int hWndOwner);
		[DispId(1610809469)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		void CancelSendReceive();
		[DispId(1610809470)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		ActiveBlueRefreshDeviceResult RefreshDevices();
		[DispId(1610809471)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		bool RemoveDevice([In] int DeviceIndex);
		[DispId(1610809472)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		ActiveBlueSendFileResult SendFile([In] int DeviceIndex, [In, MarshalAs(UnmanagedType.BStr)] string File);
		/// <summary>
		/// When a caller omits DeviceIndex, -1 is passed.
		/// </summary>
		[DispId(1610809473)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		ActiveBlueReceiveFileResult ReceiveFile([Optional, In, DefaultParameterValue(-1)] int DeviceIndex);
		/// <summary>
		/// -552 is the standard OLE DISPID_ABOUTBOX id, unlike the ordinary ids on the other
		/// members.
		/// </summary>
		[DispId(-552)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		void ShowAbout();
		/// <summary>
		/// Omitted arguments take their DefaultParameterValue: owner handle 0, every class through
		/// abdf_All (1023), an empty InfoString, and both flags false.
		/// </summary>
		[DispId(1610809474)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		bool ShowAddNewDevice([Optional, In, DefaultParameterValue(0)] int hWndOwner, [Optional, In, DefaultParameterValue(ActiveBlueDeviceFilter.abdf_All)] ActiveBlueDeviceFilter Classes, [Optional, In, DefaultParameterValue(false)] bool ShowSelectClass, [Optional, In, DefaultParameterValue("")][MarshalAs(UnmanagedType.BStr)] string InfoString, [Optional, In, DefaultParameterValue(false)] bool SkipServicesPage);
		/// <summary>
		/// Unlike the same method on _clsActiveBlue, this one has no ShowSelectUnknown argument.
		/// Its DispId also differs from that interface's, so late-bound ids apply only to the
		/// interface they come from.
		/// </summary>
		[DispId(1610809475)]
		[MethodImpl(MethodImplOptions.InternalCall)]
		int ShowSelectDevice([Optional, In, DefaultParameterValue(0)] int hWndOwner, [Optional, In, DefaultParameterValue(ActiveBlueDeviceFilter.abdf_All)] ActiveBlueDeviceFilter Classes, [Optional, In, DefaultParameterValue(false)] bool ShowSelectClass, [Optional, In, DefaultParameterValue("")][MarshalAs(UnmanagedType.BStr)] string InfoString);
	}
}
