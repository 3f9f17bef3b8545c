/*
 * Declares the COM interface through which BlowFishClass reaches the encryption component. Each
 * method is dispatched by its DispId, from 0x60030003 through 0x60030008, and those IDs must stay
 * identical to the ones on BlowFishClass so both views map to the same COM entries. Every string
 * argument is marshaled as a BSTR and passed ByRef, so the component can write new values back
 * into the caller's variables.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Security;
using Microsoft.Win32;

namespace activelock1884
{
    [ComImport, Guid("D28EC304-E893-4C56-A76A-2856614DCE92"), ComConversionLoss, TypeLibType((short) 4304)]
    public interface _BlowFish
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030003)]
        void EncryptByte([In, Out] ref Array ByteArray, [In, Out, Optional, MarshalAs(UnmanagedType.BStr)] ref string Key);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030004)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string EncryptString([In, Out, MarshalAs(UnmanagedType.BStr)] ref string Text, [In, Out, Optional, MarshalAs(UnmanagedType.BStr)] ref string Key);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030005)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string DecryptString([In, Out, MarshalAs(UnmanagedType.BStr)] ref string Text, [In, Out, Optional, MarshalAs(UnmanagedType.BStr)] ref string Key);
        /// <summary>
        /// Both paths are plain BSTR strings handed to the component, and the Key argument is
        /// optional here as it is in the string methods.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030006)]
        void EncryptFile([In, Out, MarshalAs(UnmanagedType.BStr)] ref string SourceFile, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string DestFile, [In, Out, Optional, MarshalAs(UnmanagedType.BStr)] ref string Key);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030007)]
        void DecryptFile([In, Out, MarshalAs(UnmanagedType.BStr)] ref string SourceFile, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string DestFile, [In, Out, Optional, MarshalAs(UnmanagedType.BStr)] ref string Key);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030008)]
        void DecryptByte([In, Out] ref Array ByteArray, [In, Out, Optional, MarshalAs(UnmanagedType.BStr)] ref string Key);
    }
}
