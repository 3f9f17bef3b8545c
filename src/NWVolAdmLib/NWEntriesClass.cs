/*
 * Declares the creatable COM coclass behind the entries collection; it implements INWEntries and
 * NWEntries with extern members that the runtime forwards to the COM object under the same
 * DispIds, so calls match by id.
 */
namespace NWVolAdmLib
{
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;

	[ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("59B79484-7528-11D1-A149-00401C6047E4"), ComImport]
	public class NWEntriesClass : INWEntries, NWEntries
	{
		// Methods
		[MethodImpl(MethodImplOptions.InternalCall), PreserveSig, DispId(3)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern NWEntry Add([MarshalAs(UnmanagedType.BStr)] string Name, [MarshalAs(UnmanagedType.Struct), Optional] object NWEntryType);
		[MethodImpl(MethodImplOptions.InternalCall), PreserveSig, DispId(2)]
		public virtual extern void Remove([MarshalAs(UnmanagedType.Struct)] object Index);
		[MethodImpl(MethodImplOptions.InternalCall), PreserveSig, DispId(0), SpecialName]
		[return: MarshalAs(UnmanagedType.IDispatch)]
		public virtual extern object get__Item([MarshalAs(UnmanagedType.Struct)] object Index);
	}
}
