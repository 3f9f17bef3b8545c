/*
 * Declares NWFile over INWFile, with NWFileClass named as its CoClass.
 */
namespace NWVolAdmLib
{
	using System.Runtime.InteropServices;

	[CoClass(typeof(NWFileClass)), Guid("59B79494-7528-11D1-A149-00401C6047E4"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public interface NWFile : INWFile
	{
	}
}
