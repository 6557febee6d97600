/*
 * Receive stages numbered 1 to 3. No member is 0, so the default value has no name.
 */
using System;
using System.Runtime.InteropServices;
namespace TorroMex
{
	[Guid("9B544F70-153D-47EF-A2F4-14E997F1E67A")]
	public enum ActiveBlueReceiveFileState
	{
		abrfs_PREPARE = 1,
		abrfs_WAITING = 2,
		abrfs_RECIEVING = 3,
	}
}
