/*
 * Declares the creatable COM coclass for the trustee collection; its extern members forward to the
 * COM object under the same DispIds as INWTrustees, and each accepts an optional
 * NWBinderyObjectType.
 */
namespace NWVolAdmLib
{
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;

	[ComImport, ClassInterface(ClassInterfaceType.None), Guid("59B7948A-7528-11D1-A149-00401C6047E4"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public class NWTrusteesClass : INWTrustees, NWTrustees
	{
		[DispId(2), PreserveSig, MethodImpl(MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern NWTrustee Add([MarshalAs(UnmanagedType.BStr)] string TrusteeName, [Optional] NWBinderyObjectType ObjectType);
		
		/// <summary>
		/// Index is marshalled as a VARIANT, so the caller's boxed value reaches the COM object
		/// with its type intact.
		/// </summary>
		[PreserveSig, MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
		public virtual extern void Remove([MarshalAs(UnmanagedType.Struct)] object Index, [Optional] NWBinderyObjectType ObjectType);
		
		[DispId(0), MethodImpl(MethodImplOptions.InternalCall), PreserveSig, SpecialName]
		[return: MarshalAs(UnmanagedType.IDispatch)]
		public virtual extern object get__Item([MarshalAs(UnmanagedType.Struct)] object Index, [Optional] NWBinderyObjectType ObjectType);
	}
}
