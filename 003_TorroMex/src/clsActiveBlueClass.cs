/*
 * Declares the managed face of the ActiveBlue COM coclass. Each extern InternalCall member has no
 * managed body, so the runtime turns every call into a call on the created COM object.
 * ComSourceInterfaces names __clsActiveBlue as the outgoing interface. Because of that, the five
 * events are reached through __clsActiveBlue_Event, whose event provider advises one sink on the
 * object's connection point for each handler added; the test file shows this.
 */
namespace TorroMex
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// COM coclass wrapper; every member is implemented by the registered component, so instances
    /// work only where that class GUID is registered. ClassInterfaceType.None means no class
    /// interface is generated, so callers go through the declared interfaces.
    /// </summary>
    [ComImport, ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("TorroMex.__clsActiveBlue\0\0"), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("08CBB287-6E63-417E-9ED3-45A689A9F58C")]
    public class clsActiveBlueClass : _clsActiveBlue, clsActiveBlue, __clsActiveBlue_Event
    {
        /// <summary>
        /// DispIds must match the component's type library; changing one breaks late-bound calls to
        /// that member.
        /// </summary>
        [DispId(0x600300a0), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void CancelSendReceive();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x600300a7)]
        public virtual extern bool RemoveDevice([In] int DeviceIndex);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003009e)]
        public virtual extern void ShowAbout();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x600300a8)]
        public virtual extern ActiveBlueAuthenticateDeviceResult AuthenticateDevice([In] int DeviceIndex, [In, MarshalAs(UnmanagedType.BStr)] string Password);
        [DispId(0x600300a6), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern ActiveBlueReceiveFileResult ReceiveFile([In] int DeviceIndex = -1);
        [DispId(0x600300aa), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool ShowAddNewDevice([In] int hWndOwner = 0, [In] ActiveBlueDeviceFilter Classes = ActiveBlueDeviceFilter.abdf_All, [In] bool ShowSelectClass = false, [In, MarshalAs(UnmanagedType.BStr)] string InfoString = "", [In] bool SkipServicesPage = false);
        [DispId(0x600300ab), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool ShowAuthenticateDevice([In] int DeviceIndex, [In] int hWndOwner = 0);
        [DispId(0x600300ac), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool ShowDeviceProperties([In] int DeviceIndex, [In] int hWndOwner = 0);
        /// <summary>
        /// Unlike the other Show methods, this one returns an int rather than a bool; the component
        /// decides what the number means.
        /// </summary>
        [DispId(0x600300ad), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int ShowSelectDevice([In] int hWndOwner = 0, [In] ActiveBlueDeviceFilter Classes = ActiveBlueDeviceFilter.abdf_All, [In] bool ShowSelectClass = false, [In, MarshalAs(UnmanagedType.BStr)] string InfoString = "", [In] bool ShowSelectUnknown = false);
        [DispId(0x600300a4), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern ActiveBlueRefreshDeviceResult RefreshDevices();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x600300a5)]
        public virtual extern ActiveBlueSendFileResult SendFile([In] int DeviceIndex, [In, MarshalAs(UnmanagedType.BStr)] string File);
        /// <summary>
        /// Each accessor repeats the property's DispId. A COM property has one DispId, and get and
        /// set are told apart by the invocation kind, not by separate ids.
        /// </summary>
        [DispId(0x68030000)]
        public virtual extern ActiveBlueAvailable BluetoothAvailable { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030000)] get; }
        [DispId(0x68030001)]
        public virtual extern int Devices { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030001)] get; }
        /// <summary>
        /// IndexerName makes this indexer appear in metadata as a parameterized property named
        /// Device rather than Item. C# callers still write obj[index].
        /// </summary>
        [DispId(0x68030002), IndexerName("Device")]
        public virtual extern ActiveBlueDevice this[[In] int DeviceIndex] { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030002)] get; }
        [DispId(0x68030003)]
        public virtual extern int CurrentDevice { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030003)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030003)] [param: In] set; }
        [DispId(0x68030004)]
        public virtual extern bool AutoRefreshDevices { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030004)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030004)] [param: In] set; }
        [DispId(0x68030005)]
        public virtual extern bool SupportUnknownDevices { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030005)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030005)] [param: In] set; }
        [DispId(0x68030006)]
        public virtual extern ActiveBlueSendReceiveState SendReceiveState { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030006)] get; }
        /// <summary>
        /// The runtime serves add and remove for these extern events through __clsActiveBlue_Event.
        /// Its ComEventInterface attribute names the provider that creates and advises the sink.
        /// </summary>
        public virtual extern event __clsActiveBlue_DevicesChangedEventHandler DevicesChanged;
        public virtual extern event __clsActiveBlue_ReceivedEventHandler Received;
        public virtual extern event __clsActiveBlue_RecievingEventHandler Recieving;
        public virtual extern event __clsActiveBlue_SendingEventHandler Sending;
        public virtual extern event __clsActiveBlue_PropertyChangedEventHandler PropertyChanged;
    }
}
