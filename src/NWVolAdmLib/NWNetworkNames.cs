/*
 * Declares NWNetworkNames over INWNetworkNames, with NWNetworkNamesClass named as its CoClass.
 */
namespace NWVolAdmLib
{
	using System.Runtime.InteropServices;

	[CoClass(typeof(NWNetworkNamesClass)), Guid("ADE63760-2309-11D3-83E2-00E02C017FBE"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public interface NWNetworkNames : INWNetworkNames
	{
	}
}
