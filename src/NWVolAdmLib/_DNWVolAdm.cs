/*
 * Declares the hidden dispatch interface of the volume administration control, with methods to
 * load and unload the volume, look up an entry by full name and show the about box. Its properties
 * report the volume's names, state and space figures. Strings cross as BSTRs and sizes as ints,
 * and FullName is the only property that can be set.
 */
namespace NWVolAdmLib
{
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;
	
	[ComImport, Guid("EBE2FDAB-6C8F-11D1-A149-00401C6047E4"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDispatchable)]
	public interface _DNWVolAdm
	{
		[PreserveSig, MethodImpl(MethodImplOptions.InternalCall), DispId(15)]
		bool Load();
		
		[PreserveSig, DispId(0x10), MethodImpl(MethodImplOptions.InternalCall)]
		bool Unload();
		
		/// <summary>
		/// FullName is sent as a BSTR, and the matching entry comes back through the NWEntry
		/// interface.
		/// </summary>
		[DispId(0x11), PreserveSig, MethodImpl(MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		NWEntry FindEntry([MarshalAs(UnmanagedType.BStr)] string FullName);
		
		/// <summary>
		/// DispId -552 is the standard DISPID_ABOUTBOX, so containers that offer an About command
		/// call this member.
		/// </summary>
		[PreserveSig, DispId(-552), MethodImpl(MethodImplOptions.InternalCall)]
		void AboutBox();
		
		/// <summary>
		/// The volume the control administers, as "\\server\volume".
		/// </summary>
		[DispId(1)]
		string FullName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
		
		[DispId(2)]
		string HostServer { [return: MarshalAs(UnmanagedType.BStr)] get; }
		
		[DispId(3)]
		string LastModified { [return: MarshalAs(UnmanagedType.BStr)] get; }
		
		/// <summary>
		/// True while the volume is mounted.
		/// </summary>
		[DispId(4)]
		bool Loaded { get; }
		
		/// <summary>
		/// Sizes are in KB.
		/// </summary>
		[DispId(5)]
		int PurgeableSpace { get; }
		
		[DispId(6)]
		bool Removable { get; }
		
		[DispId(7)]
		string ShortName { [return: MarshalAs(UnmanagedType.BStr)] get; }
		
		[DispId(8)]
		int TotalSpace { get; }
		
		[DispId(9)]
		int UnusableSpace { get; }
		
		[DispId(10)]
		int UsedSpace { get; }
	}
}
