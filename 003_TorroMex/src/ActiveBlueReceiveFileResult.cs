/*
 * Receive outcomes: 0 is success and every failure is negative. Codes shared with
 * ActiveBlueSendFileResult carry the same numbers.
 */
using System;
using System.Runtime.InteropServices;
namespace TorroMex
{
	[Guid("BDCF415B-6940-41C4-A568-83706718D6A7")]
	public enum ActiveBlueReceiveFileResult
	{
		abrfr_SUCCESS = 0,
		abrfr_BUSY = -1,
		abrfr_ERRSYSTEM = -100,
		abrfr_ERRNOTCONNECTABLE = -110,
		abrfr_ERRDEVICE = -210,
		abrfr_CANCEL = -300,
		abrfr_CANCELERROR = -320,
		abrfr_INTERNALERROR = -330,
	}
}
