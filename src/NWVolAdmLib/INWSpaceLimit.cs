/*
 * Declares the dispatch interface of one space limit, whose single method adjusts its total space
 * by ChangeAmount and returns a bool.
 */
namespace NWVolAdmLib
{
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;
	
	[Guid("7E274565-6D4C-11D1-A149-00401C6047E4"), ComImport, InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface INWSpaceLimit
	{
		[DispId(5), MethodImpl(MethodImplOptions.InternalCall), PreserveSig]
		bool ChangeTotalSpace(int ChangeAmount);
	}
}
