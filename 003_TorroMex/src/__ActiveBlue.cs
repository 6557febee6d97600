using System;
using System.Runtime.InteropServices;
namespace TorroMex
{
	/// <summary>
	/// Outgoing (source) interface of ActiveBlueClass: the control calls these on every advised
	/// sink. The last parameter of Received, Recieving and Sending is ByRef, so a sink's change
	/// goes back to the control.
	/// </summary>
	[ComImport]
	[Guid("ED4D6775-AD0D-4A02-950A-5CA3206D1A29")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FNonExtensible)]
	public interface __ActiveBlue
	{
		[DispId(1)]
		void DevicesChanged([In] ActiveBlueDevicesChangedResult eChanged);
		[DispId(2)]
		void Received([In, MarshalAs(UnmanagedType.BStr)] string DeviceID, [In, MarshalAs(UnmanagedType.BStr)] string DeviceName, [In] bool DeviceAuthenticated, [In] bool DeviceRemembered, [In, MarshalAs(UnmanagedType.BStr)] string File, [In, MarshalAs(UnmanagedType.BStr)] string OriginalFilename, [In, Out] ref bool DeleteFile);
		[DispId(3)]
		void Recieving([In] ActiveBlueReceiveFileState State, [In, MarshalAs(UnmanagedType.BStr)] string DeviceID, [In, MarshalAs(UnmanagedType.BStr)] string DeviceName, [In] bool DeviceAuthenticated, [In] bool DeviceRemembered, [In] int PercentComplete, [In, Out] ref bool Cancel);
		[DispId(4)]
		void Sending([In] ActiveBlueSendFileState State, [In, MarshalAs(UnmanagedType.BStr)] string DeviceID, [In, MarshalAs(UnmanagedType.BStr)] string DeviceName, [In] int PercentComplete, [In, Out] ref bool Cancel);
	}

	/// <summary>
	/// The runtime binds a .NET handler to the control's events through the provider named here.
	/// </summary>
	[ComEventInterface(typeof(__ActiveBlue), typeof(__ActiveBlue_EventProvider))]
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ComVisible(false)]
	public interface __ActiveBlue_Event
	{
		event __ActiveBlue_DevicesChangedEventHandler DevicesChanged;
		event __ActiveBlue_ReceivedEventHandler Received;
		event __ActiveBlue_RecievingEventHandler Recieving;
		event __ActiveBlue_SendingEventHandler Sending;
	}

	[ComImport]
	[Guid("2F4E991C-8002-4A6D-897B-D9230FD6BBEE")]
	[CoClass(typeof(ActiveBlueClass))]
	public interface ActiveBlue : _ActiveBlue, __ActiveBlue_Event
	{
	}

	internal sealed partial class __ActiveBlue_EventProvider
	{
		event __ActiveBlue_DevicesChangedEventHandler __ActiveBlue_Event.DevicesChanged
		{
			add { add_DevicesChanged(value); }
			remove { remove_DevicesChanged(value); }
		}

		event __ActiveBlue_ReceivedEventHandler __ActiveBlue_Event.Received
		{
			add { add_Received(value); }
			remove { remove_Received(value); }
		}

		event __ActiveBlue_RecievingEventHandler __ActiveBlue_Event.Recieving
		{
			add { add_Recieving(value); }
			remove { remove_Recieving(value); }
		}

		event __ActiveBlue_SendingEventHandler __ActiveBlue_Event.Sending
		{
			add { add_Sending(value); }
			remove { remove_Sending(value); }
		}

		/// <summary>
		/// Ends every connection still held and releases the connection point.
		/// </summary>
		public void Finalize()
		{
			lock (this)
			{
				if (m_ConnectionPoint == null)
					return;

				foreach (__ActiveBlue_SinkHelper tempSinkHelper in m_aEventSinkHelpers)
					m_ConnectionPoint.Unadvise(tempSinkHelper.m_dwCookie);

				System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
				m_ConnectionPoint = null;
				m_aEventSinkHelpers = null;
			}
		}
	}
}
