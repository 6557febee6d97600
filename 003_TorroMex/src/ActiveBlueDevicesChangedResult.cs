/*
 * Change flags with the same bit values as ActiveBlueRefreshDeviceResult but no BUSY member. Each
 * is a distinct power of two, so 16 | 256 = 272 reports both a name change and a connection
 * change; test each bit with &.
 */
using System;
using System.Runtime.InteropServices;
namespace TorroMex
{
	[Guid("9DDCDBB2-713E-4F2D-995E-EBDB1D262CB1")]
	public enum ActiveBlueDevicesChangedResult
	{
		abdcr_NO_CHANGE = 0,
		abdcr_DEVICES_CHANGED = 1,
		abdcr_DEVICES_NAME_CHANGED = 16,
		abdcr_DEVICES_CLASS_CHANGED = 32,
		abdcr_DEVICES_CONNECTED_CHANGED = 256,
		abdcr_DEVICES_REMEMBERED_CHANGED = 512,
		abdcr_DEVICES_AUTHENTICATED_CHANGED = 1024,
		abdcr_DEVICES_LASTSEEN_CHANGED = 8192,
		abdcr_DEVICES_LASTUSED_CHANGED = 16384,
		abdcr_DEVICES_SERVICES_CHANGED = 65536,
		/// <summary>
		/// Every change bit above set together.
		/// </summary>
		abdcr_ALL = 91953,
	}
}
