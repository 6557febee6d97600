/*
 * Declares the COM-hidden delegates that the TorroMex event providers accept. The __ActiveBlue_
 * set serves ActiveBlue's four events and the __clsActiveBlue_ set serves clsActiveBlue's five.
 * Their parameters mirror the matching source-interface methods.
 */
using System.Runtime.InteropServices;
namespace TorroMex
{
	/// <summary>
	/// Receives a bit combination of change flags, so a handler should test each flag it cares
	/// about.
	/// </summary>
	[ComVisible(false)]
	public delegate void __ActiveBlue_DevicesChangedEventHandler([In] ActiveBlueDevicesChangedResult eChanged);
	/// <summary>
	/// Same signature as the delegate above, but a separate type, so a handler of one cannot be
	/// passed where the other is expected.
	/// </summary>
	[ComVisible(false)]
	public delegate void __clsActiveBlue_DevicesChangedEventHandler([In] ActiveBlueDevicesChangedResult eChanged);
	/// <summary>
	/// The last parameter is ByRef: a handler sets it, and the component reads it back.
	/// </summary>
	[ComVisible(false)]
	public delegate void __ActiveBlue_ReceivedEventHandler([In] string DeviceID, [In] string DeviceName, [In] bool DeviceAuthenticated, [In] bool DeviceRemembered, [In] string File, [In] string OriginalFilename, [In, Out] ref bool DeleteFile);
	[ComVisible(false)]
	public delegate void __ActiveBlue_RecievingEventHandler([In] ActiveBlueReceiveFileState State, [In] string DeviceID, [In] string DeviceName, [In] bool DeviceAuthenticated, [In] bool DeviceRemembered, [In] int PercentComplete, [In, Out] ref bool Cancel);
	/// <summary>
	/// Unlike Recieving, Sending carries no authenticated or remembered flags.
	/// </summary>
	[ComVisible(false)]
	public delegate void __ActiveBlue_SendingEventHandler([In] ActiveBlueSendFileState State, [In] string DeviceID, [In] string DeviceName, [In] int PercentComplete, [In, Out] ref bool Cancel);
	[ComVisible(false)]
	public delegate void __clsActiveBlue_ReceivedEventHandler([In] string DeviceID, [In] string DeviceName, [In] bool DeviceAuthenticated, [In] bool DeviceRemembered, [In] string File, [In] string OriginalFilename, [In, Out] ref bool DeleteFile);
	[ComVisible(false)]
	public delegate void __clsActiveBlue_RecievingEventHandler([In] ActiveBlueReceiveFileState State, [In] string DeviceID, [In] string DeviceName, [In] bool DeviceAuthenticated, [In] bool DeviceRemembered, [In] int PercentComplete, [In, Out] ref bool Cancel);
	[ComVisible(false)]
	public delegate void __clsActiveBlue_SendingEventHandler([In] ActiveBlueSendFileState State, [In] string DeviceID, [In] string DeviceName, [In] int PercentComplete, [In, Out] ref bool Cancel);
	/// <summary>
	/// Exists only for clsActiveBlue; ActiveBlue raises no property notification.
	/// </summary>
	[ComVisible(false)]
	public delegate void __clsActiveBlue_PropertyChangedEventHandler([In] string PropertyName);
}
