/*
 * Send outcomes: 0 is success and failures are negative. DEVICEBUSY, ERRFILE and TIMEOUT exist
 * only here, not in ActiveBlueReceiveFileResult.
 */
using System;
using System.Runtime.InteropServices;
namespace TorroMex
{
	[Guid("DC3444C2-261D-45E8-9004-0E5416FA9F4D")]
	public enum ActiveBlueSendFileResult
	{
		absfr_SUCCESS = 0,
		absfr_BUSY = -1,
		absfr_DEVICEBUSY = -10,
		absfr_ERRSYSTEM = -100,
		absfr_ERRDEVICE = -210,
		absfr_ERRFILE = -220,
		absfr_CANCEL = -300,
		absfr_TIMEOUT = -310,
		absfr_CANCELERROR = -320,
		absfr_INTERNALERROR = -330,
	}
}
