using System.Runtime.InteropServices;
namespace TorroMex
{
	/// <summary>
	/// Receives a bit combination of change flags, so a handler should test each flag it cares
	/// about.
	/// </summary>
	[ComVisible(false)]
	public delegate void __ActiveBlue_DevicesChangedEventHandler([In] ActiveBlueDevicesChangedResult eChanged);
	[ComVisible(false)]
	public delegate void __clsActiveBlue_DevicesChangedEventHandler([In] ActiveBlueDevicesChangedResult eChanged);
}
