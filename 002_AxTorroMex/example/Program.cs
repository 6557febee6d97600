// Hosts AxActiveBlue and handles its four events. The control itself cannot be created here, so
// the example plays the control's connection point: it hands one notification of each kind to the
// AxActiveBlueEventMulticaster that AxActiveBlue connects to it.
using System;
using AxTorroMex;
using TorroMex;

static class Program
{
	static void Main()
	{
		var control = new AxActiveBlue();
		control.DevicesChanged += (sender, e) => Console.WriteLine("DevicesChanged from {0}: {1}", sender.GetType().Name, e.eChanged);
		control.Received += (sender, e) =>
		{
			Console.WriteLine("Received from {0}: {1} sent {2} as {3}", sender.GetType().Name, e.deviceName, e.originalFilename, e.file);
			e.deleteFile = true;
		};
		control.Recieving += (sender, e) =>
		{
			Console.WriteLine("Recieving from {0}: {1} {2}%", sender.GetType().Name, e.state, e.percentComplete);
			e.cancel = true;
		};
		control.Sending += (sender, e) =>
		{
			Console.WriteLine("Sending from {0}: {1} {2}%", sender.GetType().Name, e.state, e.percentComplete);
			e.cancel = true;
		};

		__ActiveBlue connectionPoint = new AxActiveBlueEventMulticaster(control);
		bool deleteFile = false, cancelReceive = false, cancelSend = false;
		connectionPoint.DevicesChanged(ActiveBlueDevicesChangedResult.abdcr_DEVICES_CHANGED);
		connectionPoint.Received("00:1A:7D:DA:71:01", "Phone", true, true, "received.tmp", "note.txt", ref deleteFile);
		connectionPoint.Recieving(ActiveBlueReceiveFileState.abrfs_RECIEVING, "00:1A:7D:DA:71:01", "Phone", true, true, 40, ref cancelReceive);
		connectionPoint.Sending(ActiveBlueSendFileState.absfs_SEND, "00:1A:7D:DA:71:02", "Laptop", 60, ref cancelSend);
		Console.WriteLine("Back at the control: DeleteFile={0}, Cancel (receiving)={1}, Cancel (sending)={2}", deleteFile, cancelReceive, cancelSend);
	}
}
