using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Security;
using Microsoft.Win32;

namespace activelock1884
{
    /// <summary>
    /// Licence object's interface. Transfer and Register take their key string by ref, so the
    /// component may hand a changed string back to the caller.
    /// </summary>
    [ComImport, Guid("5C72A993-C5C0-4D07-A882-F9D86C163D0B"), TypeLibType((short) 4304)]
    public interface _ActiveLock
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001E)]
        void Reset();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001F)]
        void Transfer([In, Out, MarshalAs(UnmanagedType.BStr)] ref string OtherSoftwareCode);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030020)]
        void Register([In, Out, MarshalAs(UnmanagedType.BStr)] ref string LiberationKey);
        /// <summary>
        /// -552 is the standard about-box dispatch id, and flag 0x40 hides the method from type
        /// browsers.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(-552), TypeLibFunc((short) 0x40)]
        void About();
    }
}
