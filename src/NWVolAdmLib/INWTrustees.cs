/*
 * Declares the dispatch interface for a collection of trustees; add, remove and get all accept an
 * optional NWBinderyObjectType, so a trustee is chosen by name or index together with its object
 * type.
 */
namespace NWVolAdmLib
{
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;

	[ComImport, Guid("59B79488-7528-11D1-A149-00401C6047E4"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	public interface INWTrustees
	{
		/// <summary>
		/// If ObjectType is omitted, C# passes default(NWBinderyObjectType), which is 0, vaUnknown.
		/// </summary>
		[DispId(2), MethodImpl(MethodImplOptions.InternalCall), PreserveSig]
		[return: MarshalAs(UnmanagedType.Interface)]
		NWTrustee Add([MarshalAs(UnmanagedType.BStr)] string TrusteeName, [Optional] NWBinderyObjectType ObjectType);
		
		[DispId(3), MethodImpl(MethodImplOptions.InternalCall), PreserveSig]
		void Remove([MarshalAs(UnmanagedType.Struct)] object Index, [Optional] NWBinderyObjectType ObjectType);
		
		[DispId(0), SpecialName, PreserveSig, MethodImpl(MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.IDispatch)]
		object get__Item([MarshalAs(UnmanagedType.Struct)] object Index, [Optional] NWBinderyObjectType ObjectType);
	}
}
