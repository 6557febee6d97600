/*
 * Declares clsActiveBlue's outgoing dispatch interface and its five events, mapped through
 * __clsActiveBlue_EventProvider. The CoClass interface combines _clsActiveBlue with those events.
 * Subscribing through the interface goes to the provider's add_ and remove_ methods, which keep
 * one connection point and helper list for all five events. Finalize is the shared teardown and
 * Dispose calls it.
 */
using System;
using System.Runtime.InteropServices;
namespace TorroMex
{
	/// <summary>
	/// Outgoing (source) interface of clsActiveBlueClass: the component calls these on every
	/// advised sink. The last parameter of Received, Recieving and Sending is ByRef, so a sink's
	/// change goes back to the component.
	/// </summary>
	[ComImport]
	[Guid("7F35D64C-6F4D-4085-939E-604216275B57")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FNonExtensible)]
	public interface __clsActiveBlue
	{
		/// <summary>
		/// The interface is IDispatch-only, so each call arrives by DispId, not by member order,
		/// and the numbers must match what the component dispatches.
		/// </summary>
		[DispId(1)]
		void DevicesChanged([In] ActiveBlueDevicesChangedResult eChanged);
		[DispId(2)]
		void Received([In, MarshalAs(UnmanagedType.BStr)] string DeviceID, [In, MarshalAs(UnmanagedType.BStr)] string DeviceName, [In] bool DeviceAuthenticated, [In] bool DeviceRemembered, [In, MarshalAs(UnmanagedType.BStr)] string File, [In, MarshalAs(UnmanagedType.BStr)] string OriginalFilename, [In, Out] ref bool DeleteFile);
		[DispId(3)]
		void Recieving([In] ActiveBlueReceiveFileState State, [In, MarshalAs(UnmanagedType.BStr)] string DeviceID, [In, MarshalAs(UnmanagedType.BStr)] string DeviceName, [In] bool DeviceAuthenticated, [In] bool DeviceRemembered, [In] int PercentComplete, [In, Out] ref bool Cancel);
		[DispId(4)]
		void Sending([In] ActiveBlueSendFileState State, [In, MarshalAs(UnmanagedType.BStr)] string DeviceID, [In, MarshalAs(UnmanagedType.BStr)] string DeviceName, [In] int PercentComplete, [In, Out] ref bool Cancel);
		/// <summary>
		/// DispId 5 has no counterpart in __ActiveBlue.
		/// </summary>
		[DispId(5)]
		void PropertyChanged([In, MarshalAs(UnmanagedType.BStr)] string PropertyName);
	}

	/// <summary>
	/// The runtime binds a .NET handler to the component's events through the provider named here.
	/// </summary>
	[ComEventInterface(typeof(__clsActiveBlue), typeof(__clsActiveBlue_EventProvider))]
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ComVisible(false)]
	public interface __clsActiveBlue_Event
	{
		event __clsActiveBlue_DevicesChangedEventHandler DevicesChanged;
		event __clsActiveBlue_ReceivedEventHandler Received;
		event __clsActiveBlue_RecievingEventHandler Recieving;
		event __clsActiveBlue_SendingEventHandler Sending;
		event __clsActiveBlue_PropertyChangedEventHandler PropertyChanged;
	}

	/// <summary>
	/// The CoClass attribute lets new clsActiveBlue() create a clsActiveBlueClass.
	/// </summary>
	[ComImport]
	[Guid("28DF3F7D-032B-44BA-B741-1E7253250D37")]
	[CoClass(typeof(clsActiveBlueClass))]
	public interface clsActiveBlue : _clsActiveBlue, __clsActiveBlue_Event
	{
	}

	internal sealed partial class __clsActiveBlue_EventProvider
	{
		/// <summary>
		/// These explicit implementations forward to the public add_ and remove_ methods, so both
		/// routes share one helper list.
		/// </summary>
		event __clsActiveBlue_DevicesChangedEventHandler __clsActiveBlue_Event.DevicesChanged
		{
			add { add_DevicesChanged(value); }
			remove { remove_DevicesChanged(value); }
		}

		event __clsActiveBlue_ReceivedEventHandler __clsActiveBlue_Event.Received
		{
			add { add_Received(value); }
			remove { remove_Received(value); }
		}

		event __clsActiveBlue_RecievingEventHandler __clsActiveBlue_Event.Recieving
		{
			add { add_Recieving(value); }
			remove { remove_Recieving(value); }
		}

		event __clsActiveBlue_SendingEventHandler __clsActiveBlue_Event.Sending
		{
			add { add_Sending(value); }
			remove { remove_Sending(value); }
		}

		event __clsActiveBlue_PropertyChangedEventHandler __clsActiveBlue_Event.PropertyChanged
		{
			add { add_PropertyChanged(value); }
			remove { remove_PropertyChanged(value); }
		}

		/// <summary>
		/// Ends every connection still held and releases the connection point.
		/// </summary>
		public void Finalize()
		{
			// Same lock as add and remove, so teardown never interleaves with a subscription.
			lock (this)
			{
				// Null when nothing is subscribed or teardown already ran, so a second call
				// returns at once.
				if (m_ConnectionPoint == null)
					return;

				foreach (__clsActiveBlue_SinkHelper tempSinkHelper in m_aEventSinkHelpers)
					m_ConnectionPoint.Unadvise(tempSinkHelper.m_dwCookie);

				// The next add finds m_ConnectionPoint null and runs Init again.
				System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
				m_ConnectionPoint = null;
				m_aEventSinkHelpers = null;
			}
		}
	}
}
