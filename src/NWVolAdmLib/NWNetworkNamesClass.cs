/*
 * Declares the creatable COM coclass for network names; its single extern getter forwards to the
 * COM object under DispId 3, the same id INWNetworkNames uses, and returns the item as IDispatch.
 */
namespace NWVolAdmLib
{
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;

	[ComImport, ClassInterface(ClassInterfaceType.None), Guid("ADE63762-2309-11D3-83E2-00E02C017FBE"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public class NWNetworkNamesClass : INWNetworkNames, NWNetworkNames
	{
		[MethodImpl(MethodImplOptions.InternalCall), SpecialName, PreserveSig, DispId(3)]
		[return: MarshalAs(UnmanagedType.IDispatch)]
		public virtual extern object get__Item([MarshalAs(UnmanagedType.Struct)] object Index);
	}
}
