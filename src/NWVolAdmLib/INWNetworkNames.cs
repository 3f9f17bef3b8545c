/*
 * Declares a dispatch interface exposing only an indexed getter; unlike the other collections
 * here, its getter uses DispId 3 rather than the default-member DispId 0.
 */
namespace NWVolAdmLib
{
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;

	[ComImport, Guid("ADE63760-2309-11D3-83E2-00E02C017FBE"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface INWNetworkNames
	{
		[PreserveSig, MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(3)]
		[return: MarshalAs(UnmanagedType.IDispatch)]
		object get__Item([MarshalAs(UnmanagedType.Struct)] object Index);
	}
}
