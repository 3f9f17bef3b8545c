using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Security;
using Microsoft.Win32;

namespace activelock1884
{
    /// <summary>
    /// Coclass for the licence object. Events come from the __ActiveLock source interface, and
    /// ClassInterface 0 means no class interface is generated.
    /// </summary>
    [ComImport, ComSourceInterfaces("activelock1884.__ActiveLock\0\0"), Guid("EE3CE890-4258-4FD6-ABE6-285FBF949912"), TypeLibType((short) 32), ClassInterface((short) 0)]
    public class ActiveLockClass : _ActiveLock, ActiveLock, __ActiveLock_Event
    {
        /// <summary>
        /// Each DispId here must equal the one on _ActiveLock, because dispatch calls are routed by
        /// id.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001E)]
        public virtual extern void Reset();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001F)]
        public virtual extern void Transfer([In, Out, MarshalAs(UnmanagedType.BStr)] ref string OtherSoftwareCode);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030020)]
        public virtual extern void Register([In, Out, MarshalAs(UnmanagedType.BStr)] ref string LiberationKey);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(-552), TypeLibFunc((short) 0x40)]
        public virtual extern void About();
    }
}
