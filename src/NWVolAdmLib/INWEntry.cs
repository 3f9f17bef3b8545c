/*
 * Declares the dispatch interface of a single entry, which can be moved or copied to a named
 * destination; Move returns a bool while Copy returns nothing.
 */
namespace NWVolAdmLib
{
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;

	[ComImport, Guid("59B79485-7528-11D1-A149-00401C6047E4"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface INWEntry
	{
		[DispId(0x1e), PreserveSig, MethodImpl(MethodImplOptions.InternalCall)]
		bool Move([MarshalAs(UnmanagedType.BStr)] string EntryName);
		
		[DispId(0x1f), PreserveSig, MethodImpl(MethodImplOptions.InternalCall)]
		void Copy([MarshalAs(UnmanagedType.BStr)] string EntryName);
	}
}
