/*
 * Declares the creatable COM coclass for one entry; its extern Copy and Move are bound to the COM
 * object under the same DispIds as INWEntry.
 */
namespace NWVolAdmLib
{
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;
	
	[Guid("59B79487-7528-11D1-A149-00401C6047E4"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None), ComImport]
	public class NWEntryClass : INWEntry, NWEntry
	{
		[MethodImpl(MethodImplOptions.InternalCall), PreserveSig, DispId(0x1f)]
		public virtual extern void Copy([MarshalAs(UnmanagedType.BStr)] string EntryName);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(0x1e), PreserveSig]
		public virtual extern bool Move([MarshalAs(UnmanagedType.BStr)] string EntryName);
	}
}
