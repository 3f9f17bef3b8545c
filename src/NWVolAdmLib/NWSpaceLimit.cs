/*
 * Declares NWSpaceLimit over INWSpaceLimit, with NWSpaceLimitClass named as its CoClass.
 */
namespace NWVolAdmLib
{
	using System.Runtime.InteropServices;

	[CoClass(typeof(NWSpaceLimitClass)), Guid("7E274565-6D4C-11D1-A149-00401C6047E4"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public interface NWSpaceLimit : INWSpaceLimit
	{
	}
}
