/*
 * Transfer direction in progress; the default value 0 is absrs_NONE.
 */
using System;
using System.Runtime.InteropServices;
namespace TorroMex
{
	[Guid("639801CA-97E4-4395-A714-240A2E7BF265")]
	public enum ActiveBlueSendReceiveState
	{
		absrs_NONE = 0,
		absrs_SENDING = 1,
		absrs_RECEIVING = 2,
	}
}
