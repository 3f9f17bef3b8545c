namespace NWVolAdmLib
{
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;
	
	/// <summary>
	/// ComSourceInterfaces uses a double-null-terminated list of event interface names.
	/// </summary>
	[Guid("EBE2FDAD-6C8F-11D1-A149-00401C6047E4"), ClassInterface(ClassInterfaceType.None), ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FControl), ComSourceInterfaces("NWVolAdmLib._DNWVolAdmEvents\0\0")]
	public class NWVolAdmClass : _DNWVolAdm, NWVolAdm, _DNWVolAdmEvents_Event
	{
		// Methods
		[MethodImpl(MethodImplOptions.InternalCall), PreserveSig, DispId(15)]
		public virtual extern bool Load();
		[MethodImpl(MethodImplOptions.InternalCall), PreserveSig, DispId(0x10)]
		public virtual extern bool Unload();
		[DispId(0x11), MethodImpl(MethodImplOptions.InternalCall), PreserveSig]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern NWEntry FindEntry([MarshalAs(UnmanagedType.BStr)] string FullName);
		/// <summary>
		/// -552 is the standard dispatch id for an ActiveX AboutBox.
		/// </summary>
		[DispId(-552), PreserveSig, MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void AboutBox();
		
	}
}
