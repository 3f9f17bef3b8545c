/*
 * Gives the three entry kinds the values 0, 1 and 2.
 */
namespace NWVolAdmLib
{
	public enum NWEntryType
	{
		// Fields
		NETWAREDELFILE = 2,
		NETWAREDIR = 0,
		NETWAREFILE = 1
	}
}
