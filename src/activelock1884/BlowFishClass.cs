/*
 * Declares a managed wrapper for a registered COM class that exposes byte, string and file
 * encryption and decryption with an optional key, plus a Progress event. No method has a managed
 * body: each is extern with InternalCall, so the runtime routes calls to the COM object identified
 * by the class GUID through the _BlowFish interface, whose dispatch IDs these methods repeat.
 * Progress is wired through the __BlowFish source interface named in ComSourceInterfaces, so COM
 * progress notifications surface as managed event calls.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Security;
using Microsoft.Win32;

namespace activelock1884
{
    [ComImport, Guid("40B7D290-E3C5-4141-9DAC-F1E223736B34"), ComSourceInterfaces("activelock1884.__BlowFish\0\0"), ClassInterface((short) 0), TypeLibType((short) 2)]
    public class BlowFishClass : _BlowFish, BlowFish, __BlowFish_Event
    {
        /// <summary>
        /// Returns nothing, so any result has to come back through the ByRef array argument; Key
        /// may be left out because it is marked Optional.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030003)]
        public virtual extern void EncryptByte([In, Out] ref Array ByteArray, [In, Out, Optional, MarshalAs(UnmanagedType.BStr)] ref string Key);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030004)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string EncryptString([In, Out, MarshalAs(UnmanagedType.BStr)] ref string Text, [In, Out, Optional, MarshalAs(UnmanagedType.BStr)] ref string Key);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030005)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string DecryptString([In, Out, MarshalAs(UnmanagedType.BStr)] ref string Text, [In, Out, Optional, MarshalAs(UnmanagedType.BStr)] ref string Key);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030006)]
        public virtual extern void EncryptFile([In, Out, MarshalAs(UnmanagedType.BStr)] ref string SourceFile, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string DestFile, [In, Out, Optional, MarshalAs(UnmanagedType.BStr)] ref string Key);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030007)]
        public virtual extern void DecryptFile([In, Out, MarshalAs(UnmanagedType.BStr)] ref string SourceFile, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string DestFile, [In, Out, Optional, MarshalAs(UnmanagedType.BStr)] ref string Key);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030008)]
        public virtual extern void DecryptByte([In, Out] ref Array ByteArray, [In, Out, Optional, MarshalAs(UnmanagedType.BStr)] ref string Key);
        public virtual extern event __BlowFish_ProgressEventHandler Progress;
    }
}
