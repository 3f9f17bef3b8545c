namespace NWVolAdmLib
{
	using System.Runtime.InteropServices;

	/// <summary>
	/// One trustee as INWTrustees.Add returns it; its members are reached late-bound.
	/// </summary>
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface NWTrustee
	{
	}
}
