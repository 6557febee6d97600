/*
 * Refresh outcomes: BUSY, NO_CHANGE, or distinct change bits that are tested with &.
 */
using System;
using System.Runtime.InteropServices;
namespace TorroMex
{
	[Guid("43E6B4FD-7B05-4E1B-95DF-74B3851FCC20")]
	public enum ActiveBlueRefreshDeviceResult
	{
		/// <summary>
		/// As -1 this value has every bit set, so compare for it before testing any bit.
		/// </summary>
		abrdr_BUSY = -1,
		abrdr_NO_CHANGE = 0,
		abrdr_DEVICES_CHANGED = 1,
		abrdr_DEVICES_NAME_CHANGED = 16,
		abrdr_DEVICES_CLASS_CHANGED = 32,
		abrdr_DEVICES_CONNECTED_CHANGED = 256,
		abrdr_DEVICES_REMEMBERED_CHANGED = 512,
		abrdr_DEVICES_AUTHENTICATED_CHANGED = 1024,
		abrdr_DEVICES_LASTSEEN_CHANGED = 8192,
		abrdr_DEVICES_LASTUSED_CHANGED = 16384,
		abrdr_DEVICES_SERVICES_CHANGED = 65536,
	}
}
