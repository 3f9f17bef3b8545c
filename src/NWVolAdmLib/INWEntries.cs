/*
 * Declares a late-bound COM dispatch interface for a collection of entries: callers read an item
 * by index, remove one by index, or add one by name with an optional type, and each call reaches
 * the COM object by its DispId through IDispatch.
 */
namespace NWVolAdmLib
{
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;
	
	[ComImport, Guid("59B79482-7528-11D1-A149-00401C6047E4"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface INWEntries
	{
		/// <summary>
		/// DispId 0 marks the default member, so indexing in late-bound clients resolves to this
		/// getter.
		/// </summary>
		[DispId(0), SpecialName, PreserveSig, MethodImpl(MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.IDispatch)]
		object get__Item([MarshalAs(UnmanagedType.Struct)] object Index);
		
		[DispId(2), PreserveSig, MethodImpl(MethodImplOptions.InternalCall)]
		void Remove([MarshalAs(UnmanagedType.Struct)] object Index);
		
		[DispId(3), PreserveSig, MethodImpl(MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		NWEntry Add([MarshalAs(UnmanagedType.BStr)] string Name, [MarshalAs(UnmanagedType.Struct), Optional] object NWEntryType);
	}
}
