namespace NWVolAdmLib
{
	using System.Runtime.InteropServices;

	/// <summary>
	/// Without COM (non-Windows builds) the CoClass is the NetWare stand-in compiled into this
	/// assembly.
	/// </summary>
#if NETWARE_STANDIN
	[CoClass(typeof(NetWare.VolumeAdmin)), Guid("EBE2FDAB-6C8F-11D1-A149-00401C6047E4"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
#else
	[CoClass(typeof(NWVolAdmClass)), Guid("EBE2FDAB-6C8F-11D1-A149-00401C6047E4"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
#endif
	public interface NWVolAdm : _DNWVolAdm
	{
	}
}
