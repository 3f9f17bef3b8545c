/*
 * Declares NWSpaceLimits over INWSpaceLimits, with NWSpaceLimitsClass named as its CoClass.
 */
namespace NWVolAdmLib
{
	using System.Runtime.InteropServices;

	[CoClass(typeof(NWSpaceLimitsClass)), Guid("7E274562-6D4C-11D1-A149-00401C6047E4"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public interface NWSpaceLimits : INWSpaceLimits
	{
	}
}
