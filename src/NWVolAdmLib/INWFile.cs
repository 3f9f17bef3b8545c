/*
 * Declares the dispatch interface of a file: open, close, purge and salvage each return a bool,
 * while seek, read and write work with a byte count and pass data as VARIANTs.
 */
namespace NWVolAdmLib
{
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;

	[ComImport, Guid("59B79494-7528-11D1-A149-00401C6047E4"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface INWFile
	{
		[DispId(13), PreserveSig, MethodImpl(MethodImplOptions.InternalCall)]
		bool Close();
		
		[DispId(14), PreserveSig, MethodImpl(MethodImplOptions.InternalCall)]
		bool Open();
		
		[PreserveSig, DispId(15), MethodImpl(MethodImplOptions.InternalCall)]
		bool Purge();
		
		[PreserveSig, DispId(0x10), MethodImpl(MethodImplOptions.InternalCall)]
		bool Salvage();
		
		[MethodImpl(MethodImplOptions.InternalCall), PreserveSig, DispId(0x11)]
		void Seek(int Bytes);
		
		/// <summary>
		/// Data is passed by reference, so the COM object can replace the caller's VARIANT; Bytes
		/// is the count requested and the call returns an int.
		/// </summary>
		[DispId(0x12), PreserveSig, MethodImpl(MethodImplOptions.InternalCall)]
		int Read([MarshalAs(UnmanagedType.Struct)] ref object Data, int Bytes);
		
		[DispId(0x13), PreserveSig, MethodImpl(MethodImplOptions.InternalCall)]
		int Write([MarshalAs(UnmanagedType.Struct)] object Data, int Bytes);
	}
}
