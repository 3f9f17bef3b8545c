/*
 * Declares the creatable COM coclass for one space limit, binding its extern ChangeTotalSpace to
 * the COM object under DispId 5.
 */
namespace NWVolAdmLib
{
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;

	[ClassInterface(ClassInterfaceType.None), ComImport, Guid("7E274567-6D4C-11D1-A149-00401C6047E4"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public class NWSpaceLimitClass : INWSpaceLimit, NWSpaceLimit
	{
		[PreserveSig, MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
		public virtual extern bool ChangeTotalSpace(int ChangeAmount);
	}
}
