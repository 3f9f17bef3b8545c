/*
 * Declares the dispatch-only outgoing interface whose three callbacks, Registration, Transference
 * and InvalidDate, the ActiveLock COM component raises; __ActiveLock_SinkHelper implements it so
 * those calls reach managed handlers.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Security;
using Microsoft.Win32;

namespace activelock1884
{
    [ComImport, Guid("1CB6EB28-B1C5-4FEB-B2AC-6EFD4EBE9E8A"), TypeLibType((short) 4240), InterfaceType((short) 2)]
    public interface __ActiveLock
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1), TypeLibFunc((short) 0x40)]
        void Registration([In, Out] ref bool WasSuccessful);
        /// <summary>
        /// Both arguments are ByRef, so a handler can change the success flag or the key string.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2), TypeLibFunc((short) 0x40)]
        void Transference([In, Out] ref bool WasSuccessful, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string LiberationKey);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(3)]
        void InvalidDate();
    }
}
