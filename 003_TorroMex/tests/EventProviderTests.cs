/*
 * Builds the interop's event providers by reflection over a fake connection-point container, as
 * the runtime builds them over a COM object. It checks that each added handler becomes an advised
 * sink and that calls on the sinks reach the handlers, with ref arguments flowing back. It also
 * checks that removing a handler unadvises one matching sink.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using TorroMex;
using Xunit;

/// <summary>
/// The event providers, created as the runtime creates them over a COM object whose events a .NET
/// handler asks for.
/// </summary>
public class EventProviderTests
{
	/// <summary>
	/// The COM object's side: one connection point that keeps every sink advised to it.
	/// </summary>
	class ComObject : IConnectionPointContainer, IConnectionPoint
	{
		/// <summary>
		/// Keyed by the cookie that Advise returned, so a test can see which connections are still
		/// open.
		/// </summary>
		public readonly Dictionary<int, object> Sinks = new Dictionary<int, object>();
		public Guid Asked;
		int cookie;

		/// <summary>
		/// Returns itself for any IID and only records which IID was asked, so checking the IID is
		/// left to the test.
		/// </summary>
		public void FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP) { Asked = riid; ppCP = this; }
		/// <summary>
		/// Cookies count up from 1 in advise order. The second test relies on this to tell which
		/// connection a removal ended.
		/// </summary>
		public void Advise(object pUnkSink, out int pdwCookie) { pdwCookie = ++cookie; Sinks.Add(pdwCookie, pUnkSink); }
		public void Unadvise(int dwCookie) { Sinks.Remove(dwCookie); }
		public void EnumConnectionPoints(out IEnumConnectionPoints ppEnum) { throw new NotImplementedException(); }
		public void GetConnectionInterface(out Guid pIID) { throw new NotImplementedException(); }
		public void GetConnectionPointContainer(out IConnectionPointContainer ppCPC) { throw new NotImplementedException(); }
		public void EnumConnections(out IEnumConnections ppEnum) { throw new NotImplementedException(); }
	}

	static T Provider<T>(ComObject com)
	{
		var binding = (ComEventInterfaceAttribute)Attribute.GetCustomAttribute(typeof(T), typeof(ComEventInterfaceAttribute));
		// The event interface's name without _Event must be the source interface's name; for
		// example, __clsActiveBlue_Event gives __clsActiveBlue.
		Assert.Equal(typeof(T).Name.Replace("_Event", ""), binding.SourceInterface.Name);
		// Both public and non-public constructors are searched, and the fake object is passed as
		// the constructor's only argument.
		return (T)Activator.CreateInstance(binding.EventProvider, BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic, null, new object[] { com }, null);
	}

	[Fact]
	public void HandlerOfAClsActiveBlueEventGetsItsNotifications()
	{
		var com = new ComObject();
		var events = Provider<__clsActiveBlue_Event>(com);
		var got = new List<string>();
		__clsActiveBlue_DevicesChangedEventHandler devicesChanged = changed => got.Add(changed.ToString());
		__clsActiveBlue_ReceivedEventHandler received = (string id, string name, bool authenticated, bool remembered, string file, string original, ref bool deleteFile) =>
		{
			got.Add(name + " " + original);
			deleteFile = true;
		};
		events.DevicesChanged += devicesChanged;
		events.Received += received;

		Assert.Equal(typeof(__clsActiveBlue).GUID, com.Asked);
		bool delete = false;
		foreach (__clsActiveBlue sink in com.Sinks.Values)
		{
			sink.DevicesChanged(ActiveBlueDevicesChangedResult.abdcr_DEVICES_CHANGED);
			// delete starts false and comes back true only because the handler's ref assignment
			// flows back through the sink.
			sink.Received("00:1A", "Phone", true, true, "copy.tmp", "note.txt", ref delete);
		}
		Assert.Equal(new[] { "abdcr_DEVICES_CHANGED", "Phone note.txt" }, got);
		Assert.True(delete);

		events.Received -= received;
		// Each event has its own sink, so ending the Received connection leaves the DevicesChanged
		// one open.
		Assert.Single(com.Sinks);
	}

	static void Sending(ActiveBlueSendFileState state, string id, string name, int percent, ref bool cancel)
	{
		cancel = true;
	}

	[Fact]
	public void EachAddMakesAConnectionAndEachRemoveEndsOneOfTheMatchingHandler()
	{
		var com = new ComObject();
		var events = Provider<__ActiveBlue_Event>(com);
		__ActiveBlue_SendingEventHandler sending = Sending;
		__ActiveBlue_RecievingEventHandler recieving = (ActiveBlueReceiveFileState state, string id, string name, bool authenticated, bool remembered, int percent, ref bool cancel) => cancel = true;
		// Removing a handler that was never added opens no connection and throws nothing.
		events.Sending -= sending;
		events.Sending += sending;
		// A second delegate equal to the first still opens its own connection. Cookies 1 and 2 go
		// to Sending and cookie 3 to Recieving.
		events.Sending += Sending;
		events.Recieving += recieving;
		Assert.Equal(3, com.Sinks.Count);

		// A new lambda is equal to no added handler, so nothing is unadvised.
		events.Sending -= (ActiveBlueSendFileState state, string id, string name, int percent, ref bool cancel) => { };
		Assert.Equal(3, com.Sinks.Count);
		// sending and Sending wrap the same static method and are equal, so only one of cookies 1
		// and 2 is ended. The expected keys 2 and 3 show it is the first one added.
		events.Sending -= Sending;
		Assert.Equal(new[] { 2, 3 }, com.Sinks.Keys.OrderBy(k => k));

		bool cancelSending = false, cancelRecieving = false;
		foreach (__ActiveBlue sink in com.Sinks.Values)
		{
			sink.Sending(ActiveBlueSendFileState.absfs_SEND, "00:1A", "Phone", 50, ref cancelSending);
			sink.Recieving(ActiveBlueReceiveFileState.abrfs_WAITING, "", "", false, false, 0, ref cancelRecieving);
		}
		Assert.True(cancelSending && cancelRecieving);
	}
}
