/*
 * Declares a managed COM import of an ActiveX control class, identified by its GUID, so creating
 * it goes through COM rather than a managed constructor. Every member is an extern InternalCall,
 * so the runtime forwards each call to the underlying COM object by dispatch id. The class
 * implements _DNWVolAdm and NWVolAdm, and exposes events from _DNWVolAdmEvents through
 * _DNWVolAdmEvents_Event.
 */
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
		/// <summary>
		/// 0x10 is 16, which follows Load's DispId 15; changing either id would route calls to a
		/// different dispatch member.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall), PreserveSig, DispId(0x10)]
		public virtual extern bool Unload();
		/// <summary>
		/// 0x11 is 17. The name goes in as a BSTR, and the result comes back as a COM interface
		/// pointer exposed as NWEntry.
		/// </summary>
		[DispId(0x11), MethodImpl(MethodImplOptions.InternalCall), PreserveSig]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern NWEntry FindEntry([MarshalAs(UnmanagedType.BStr)] string FullName);
		/// <summary>
		/// -552 is the standard dispatch id for an ActiveX AboutBox.
		/// </summary>
		[DispId(-552), PreserveSig, MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void AboutBox();
		
		/// <summary>
		/// FullName is the only read-write property; both accessors marshal the string as a BSTR.
		/// </summary>
		[DispId(1)]
		public virtual extern string FullName { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: MarshalAs(UnmanagedType.BStr)] set; }
		
		[DispId(2)]
		public virtual extern string HostServer { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; }
		
		/// <summary>
		/// The value arrives as BSTR text, not a DateTime, so callers must parse it themselves.
		/// </summary>
		[DispId(3)]
		public virtual extern string LastModified { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; }
		
		[DispId(4)]
		public virtual extern bool Loaded { [MethodImpl(MethodImplOptions.InternalCall)] get; }
		
		/// <summary>
		/// The space properties return 32-bit signed ints exactly as the control supplies them,
		/// with no conversion in this wrapper.
		/// </summary>
		[DispId(5)]
		public virtual extern int PurgeableSpace { [MethodImpl(MethodImplOptions.InternalCall)] get; }
		
		[DispId(6)]
		public virtual extern bool Removable { [MethodImpl(MethodImplOptions.InternalCall)] get; }
		
		[DispId(7)]
		public virtual extern string ShortName { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; }
		
		[DispId(8)]
		public virtual extern int TotalSpace { [MethodImpl(MethodImplOptions.InternalCall)] get; }
		
		[DispId(9)]
		public virtual extern int UnusableSpace { [MethodImpl(MethodImplOptions.InternalCall)] get; }
		
		/// <summary>
		/// Properties use DispIds 1 through 10, and the methods use 15 to 17 and -552.
		/// </summary>
		[DispId(10)]
		public virtual extern int UsedSpace { [MethodImpl(MethodImplOptions.InternalCall)] get; }
	}
}
