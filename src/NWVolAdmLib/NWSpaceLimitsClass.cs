/*
 * Declares the creatable COM coclass for the space-limit collection; its extern Add, Remove and
 * item getter forward to the COM object under DispIds 2, 3 and 0, matching INWSpaceLimits.
 */
namespace NWVolAdmLib
{
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;

	[ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("7E274564-6D4C-11D1-A149-00401C6047E4"), ClassInterface(ClassInterfaceType.None)]
	public class NWSpaceLimitsClass : INWSpaceLimits, NWSpaceLimits
	{
		/// <summary>
		/// TotalSpace crosses as a plain int, and the new limit is returned through the
		/// NWSpaceLimit interface.
		/// </summary>
		[DispId(2), MethodImpl(MethodImplOptions.InternalCall), PreserveSig]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern NWSpaceLimit Add([MarshalAs(UnmanagedType.BStr)] string User, int TotalSpace);
		[DispId(3), PreserveSig, MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Remove([MarshalAs(UnmanagedType.Struct)] object Index);
		
		[DispId(0), PreserveSig, MethodImpl(MethodImplOptions.InternalCall), SpecialName]
		[return: MarshalAs(UnmanagedType.IDispatch)]
		public virtual extern object get__Item([MarshalAs(UnmanagedType.Struct)] object Index);
	}
}
