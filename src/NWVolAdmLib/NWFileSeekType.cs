/*
 * FILEBEGIN equals int.MinValue + 2 and FILEEND equals int.MaxValue - 1.
 */
namespace NWVolAdmLib
{
	public enum NWFileSeekType
	{
		// Fields
		FILEBEGIN = -2147483646,
		FILEEND = 0x7ffffffe
	}
}
