/*
 * Declares NWEntry over INWEntry, with NWEntryClass named as its CoClass.
 */
namespace NWVolAdmLib
{
	using System.Runtime.InteropServices;

	[CoClass(typeof(NWEntryClass)), Guid("59B79485-7528-11D1-A149-00401C6047E4"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public interface NWEntry : INWEntry
	{
	}
}
