/*
 * Declares the creatable COM coclass for a file, binding each extern member to the COM object
 * under the DispId INWFile uses: open, close, purge and salvage return a bool, and seek, read and
 * write carry a byte count.
 */
namespace NWVolAdmLib
{
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;

	[TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None), ComImport, Guid("59B79496-7528-11D1-A149-00401C6047E4")]
	public class NWFileClass : INWFile, NWFile
	{
		[DispId(13), PreserveSig, MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Close();
		[PreserveSig, MethodImpl(MethodImplOptions.InternalCall), DispId(14)]
		public virtual extern bool Open();
		[PreserveSig, DispId(15), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool Purge();
		[DispId(0x10), MethodImpl(MethodImplOptions.InternalCall), PreserveSig]
		public virtual extern bool Salvage();
		[PreserveSig, DispId(0x11), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Seek(int Bytes);
		/// <summary>
		/// Data is passed by reference, so the VARIANT that the COM object fills comes back to the
		/// caller after the call.
		/// </summary>
		[DispId(0x12), PreserveSig, MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern int Read([MarshalAs(UnmanagedType.Struct)] ref object Data, int Bytes);
		/// <summary>
		/// Data is passed by value as a VARIANT, together with the count Bytes.
		/// </summary>
		[PreserveSig, DispId(0x13), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern int Write([MarshalAs(UnmanagedType.Struct)] object Data, int Bytes);
	}
}
