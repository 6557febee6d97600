/*
 * Send stages numbered 1 to 3. No member is 0.
 */
using System;
using System.Runtime.InteropServices;
namespace TorroMex
{
	[Guid("C605F664-B8A3-4489-81EB-055B5BB51A5B")]
	public enum ActiveBlueSendFileState
	{
		absfs_PREPARE = 1,
		absfs_CONNECT = 2,
		absfs_SEND = 3,
	}
}
