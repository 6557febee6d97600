/*
 * Drives an AxActiveBlueEventMulticaster through its __ActiveBlue interface, as the control would.
 * Each handler records a string and sets its ref flag. The test then checks the order of the
 * notifications, that the sender is the control, and that all three flags come back true.
 */
using System.Collections.Generic;
using AxTorroMex;
using TorroMex;
using Xunit;

public class AxActiveBlueTests
{
	/// <summary>
	/// The control's notifications, handed to the multicaster as its connection point would, reach
	/// the form's handlers with the control as sender, and the handlers' choices go back.
	/// </summary>
	[Fact]
	public void HandlersGetEachNotificationAndAnswerTheControl()
	{
		var control = new AxActiveBlue();
		var got = new List<string>();
		// == compares references here, so a different sender object records "other sender" and
		// fails the equality check at the end.
		control.DevicesChanged += (sender, e) => got.Add(sender == control ? e.eChanged.ToString() : "other sender");
		control.Received += (sender, e) =>
		{
			got.Add(sender == control ? e.deviceName + " " + e.originalFilename + " " + e.file : "other sender");
			e.deleteFile = true;
		};
		control.Recieving += (sender, e) =>
		{
			got.Add(sender == control ? e.state + " " + e.percentComplete : "other sender");
			e.cancel = true;
		};
		control.Sending += (sender, e) =>
		{
			got.Add(sender == control ? e.state + " " + e.deviceName + " " + e.percentComplete : "other sender");
			e.cancel = true;
		};

		__ActiveBlue connectionPoint = new AxActiveBlueEventMulticaster(control);
		bool deleteFile = false, cancelReceiving = false, cancelSending = false;
		connectionPoint.DevicesChanged(ActiveBlueDevicesChangedResult.abdcr_DEVICES_NAME_CHANGED);
		connectionPoint.Received("00:1A", "Phone", true, true, "copy.tmp", "note.txt", ref deleteFile);
		connectionPoint.Recieving(ActiveBlueReceiveFileState.abrfs_RECIEVING, "00:1A", "Phone", true, true, 40, ref cancelReceiving);
		connectionPoint.Sending(ActiveBlueSendFileState.absfs_SEND, "00:1B", "Laptop", 60, ref cancelSending);

		Assert.Equal(new[] { "abdcr_DEVICES_NAME_CHANGED", "Phone note.txt copy.tmp", "abrfs_RECIEVING 40", "absfs_SEND Laptop 60" }, got);
		// All three flags start false, so true proves each handler's write reached the ref
		// argument.
		Assert.True(deleteFile && cancelReceiving && cancelSending);
	}
}
