/*
 * Device class bits, each a distinct power of two, that combine with OR. For example, abdf_Phone |
 * abdf_Computer is 6, and abdf_All (1023) sets all ten bits.
 */
using System;
using System.Runtime.InteropServices;
namespace TorroMex
{
	[Guid("D1636F6A-4A11-4BE6-8B8C-91FF988542AA")]
	public enum ActiveBlueDeviceFilter
	{
		abdf_Miscellaneous = 1,
		abdf_Computer = 2,
		abdf_Phone = 4,
		abdf_LAN = 8,
		abdf_AudioVideo = 16,
		abdf_Peripheral = 32,
		abdf_Imaging = 64,
		abdf_Wearable = 128,
		abdf_Toy = 256,
		abdf_Uncategorized = 512,
		abdf_All = 1023,
	}
}
