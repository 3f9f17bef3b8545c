/*
 * Declares the dispatch interface for a collection of space limits: Add creates one from a user
 * name and a total space and returns it as NWSpaceLimit, while Remove and the getter take a
 * VARIANT index.
 */
namespace NWVolAdmLib
{
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;

	[Guid("7E274562-6D4C-11D1-A149-00401C6047E4"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable), ComImport]
	public interface INWSpaceLimits
	{
		[DispId(2), MethodImpl(MethodImplOptions.InternalCall), PreserveSig]
		[return: MarshalAs(UnmanagedType.Interface)]
		NWSpaceLimit Add([MarshalAs(UnmanagedType.BStr)] string User, int TotalSpace);
		
		[DispId(3), MethodImpl(MethodImplOptions.InternalCall), PreserveSig]
		void Remove([MarshalAs(UnmanagedType.Struct)] object Index);
		
		/// <summary>
		/// DispId 0 makes this the default member for late-bound indexing.
		/// </summary>
		[PreserveSig, MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0)]
		[return: MarshalAs(UnmanagedType.IDispatch)]
		object get__Item([MarshalAs(UnmanagedType.Struct)] object Index);
	}
}
