/*
 * Service bits combined with OR, such as ObjectTransfer | Audio = 96. No member is 0 or 1.
 */
using System;
using System.Runtime.InteropServices;
namespace TorroMex
{
	[Guid("1D9DCE51-E84E-4EE7-875F-663769895C10")]
	public enum ActiveBlueServices
	{
		absrv_Positioning = 2,
		absrv_Networking = 4,
		absrv_Rendering = 8,
		absrv_Capturing = 16,
		absrv_ObjectTransfer = 32,
		absrv_Audio = 64,
		absrv_Telephony = 128,
		absrv_Information = 256,
	}
}
