/*
 * Describes one device entry as a dual COM interface of read-only properties. Each getter is
 * reached by its DispId, and InternalCall marks the getter as implemented by the runtime's COM
 * binding.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
namespace TorroMex
{
	/// <summary>
	/// One entry of the component's device list, as clsActiveBlue.Device(index) returns it.
	/// </summary>
	[ComImport]
	[Guid("F36B3680-1857-4E10-8A9C-3858B8B6DA2C")]
	[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	public interface ActiveBlueDevice
	{
		/// <summary>
		/// DispId 0 is the default member in COM dispatch, so Name is the value a late-bound caller
		/// gets from the object itself.
		/// </summary>
		[DispId(0)]
		string Name { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(0)] [return: MarshalAs(UnmanagedType.BStr)] get; }
		[DispId(1)]
		ActiveBlueDeviceClass Class { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1)] get; }
		[DispId(2)]
		ActiveBlueDeviceClassDetailed ClassDetailed { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(2)] get; }
		[DispId(3)]
		DateTime LastSeen { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(3)] get; }
		[DispId(4)]
		DateTime LastUsed { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(4)] get; }
		[DispId(5)]
		bool Remembered { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(5)] get; }
		[DispId(6)]
		bool Authenticated { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(6)] get; }
		[DispId(7)]
		bool Connected { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(7)] get; }
	}
}
