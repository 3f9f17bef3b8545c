/*
 * Declares the COM interface that ActiveLockClass implements and through which the runtime
 * dispatches each property and method call. Its GUID is the same as the one on the ActiveLock
 * coclass interface, so both names refer to one COM interface. No InterfaceType attribute is
 * given, so the interface is treated as dual. Member declaration order therefore fixes the vtable
 * layout, and each DispId fixes late-bound calls. Both must match what the component exposes.
 */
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
        /// <summary>
        /// Property accessors take vtable slots in the order they are written. Moving a property or
        /// swapping its accessors would send early-bound calls to the wrong slot.
        /// </summary>
        [DispId(0x68030000)]
        DateTime LastRunDate
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030000)] get;
        }
        /// <summary>
        /// A short is a 16-bit VT_I2. For example, 70000 does not fit, and an unchecked cast of it
        /// sends 70000 - 65536 = 4464.
        /// </summary>
        [DispId(0x68030001)]
        short SoftwareCodeLength
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030001)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030001)] [param: In] set;
        }
        [DispId(0x68030002)]
        short LiberationKeyLength
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030002)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030002)] [param: In] set;
        }
        [DispId(0x68030003)]
        string LockToCustomString
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030003)] [return: MarshalAs(UnmanagedType.BStr)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030003)] [param: In, MarshalAs(UnmanagedType.BStr)] set;
        }
        [DispId(0x68030004)]
        string SoftwarePassword
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030004)] [return: MarshalAs(UnmanagedType.BStr)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030004)] [param: In, MarshalAs(UnmanagedType.BStr)] set;
        }
        [DispId(0x68030005)]
        string SoftwareName
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030005)] [return: MarshalAs(UnmanagedType.BStr)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030005)] [param: In, MarshalAs(UnmanagedType.BStr)] set;
        }
        /// <summary>
        /// Only a getter is declared, so the interface has no slot for setting this value. The bool
        /// crosses as VARIANT_BOOL.
        /// </summary>
        [DispId(0x68030006)]
        bool RegisteredUser
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030006)] get;
        }
        /// <summary>
        /// A 32-bit VT_I4, read-only, so the value passes back without conversion.
        /// </summary>
        [DispId(0x68030007)]
        int UsedDays
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030007)] get;
        }
        [DispId(0x68030008)]
        int Counter
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030008)] get;
        }
        /// <summary>
        /// Get-only. The component's BSTR is copied into a new managed string, and the marshaller
        /// frees the original.
        /// </summary>
        [DispId(0x68030009)]
        string SoftwareCode
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030009)] [return: MarshalAs(UnmanagedType.BStr)] get;
        }
        /// <summary>
        /// Setters take [param: In]. The BSTR is allocated for the call and freed afterwards, so
        /// under COM's ownership rules the component must copy it if it wants to keep it.
        /// </summary>
        [DispId(0x6803000A)]
        string RegistryPath
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000A)] [return: MarshalAs(UnmanagedType.BStr)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000A)] [param: In, MarshalAs(UnmanagedType.BStr)] set;
        }
        [DispId(0x6803000B)]
        string RegistryKey
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000B)] [return: MarshalAs(UnmanagedType.BStr)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000B)] [param: In, MarshalAs(UnmanagedType.BStr)] set;
        }
        [DispId(0x6803000C)]
        string RegistryHive
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000C)] [return: MarshalAs(UnmanagedType.BStr)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000C)] [param: In, MarshalAs(UnmanagedType.BStr)] set;
        }
        [DispId(0x6803000D)]
        bool UseDataLock
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000D)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000D)] [param: In] set;
        }
        [DispId(0x6803000E)]
        bool LockToMACAddress
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000E)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000E)] [param: In] set;
        }
        [DispId(0x6803000F)]
        bool LockToRandomNumber
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000F)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000F)] [param: In] set;
        }
        [DispId(0x68030010)]
        bool LockToWindowsSerial
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030010)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030010)] [param: In] set;
        }
        [DispId(0x68030011)]
        bool LockToHardDrive
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030011)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030011)] [param: In] set;
        }
        [DispId(0x68030012)]
        bool LockToComputerName
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030012)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030012)] [param: In] set;
        }
        /// <summary>
        /// Put-only: there is no get slot, so nothing on this interface can read the value back.
        /// </summary>
        [DispId(0x68030013)]
        string LiberationKey
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030013)] [param: In, MarshalAs(UnmanagedType.BStr)] set;
        }
        [DispId(0x68030014)]
        THastType HashAlgorithm
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030014)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030014)] [param: In] set;
        }
        /// <summary>
        /// RegRandomKey to EncKey fill the last property slots. Adding a member between them and
        /// Reset would shift every later slot.
        /// </summary>
        [DispId(0x68030015)]
        string RegRandomKey
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030015)] [return: MarshalAs(UnmanagedType.BStr)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030015)] [param: In, MarshalAs(UnmanagedType.BStr)] set;
        }
        [DispId(0x68030016)]
        string RegInitialRunDateKey
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030016)] [return: MarshalAs(UnmanagedType.BStr)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030016)] [param: In, MarshalAs(UnmanagedType.BStr)] set;
        }
        [DispId(0x68030017)]
        string RegLastRunDateKey
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030017)] [return: MarshalAs(UnmanagedType.BStr)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030017)] [param: In, MarshalAs(UnmanagedType.BStr)] set;
        }
        [DispId(0x68030018)]
        string RegLiberationKey
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030018)] [return: MarshalAs(UnmanagedType.BStr)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030018)] [param: In, MarshalAs(UnmanagedType.BStr)] set;
        }
        [DispId(0x68030019)]
        string RegCounterKey
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030019)] [return: MarshalAs(UnmanagedType.BStr)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030019)] [param: In, MarshalAs(UnmanagedType.BStr)] set;
        }
        [DispId(0x6803001A)]
        string RegistryName
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803001A)] [return: MarshalAs(UnmanagedType.BStr)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803001A)] [param: In, MarshalAs(UnmanagedType.BStr)] set;
        }
        [DispId(0x6803001B)]
        string EncKey
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803001B)] [return: MarshalAs(UnmanagedType.BStr)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803001B)] [param: In, MarshalAs(UnmanagedType.BStr)] set;
        }
        /// <summary>
        /// The methods use ids ending 1E, 1F and 20. Clients that bind by id keep working only
        /// while these stay fixed.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001E)]
        void Reset();
        /// <summary>
        /// A BSTR copy of the caller's string goes in. On return the variable is replaced by the
        /// BSTR the component leaves, which the marshaller then frees.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001F)]
        void Transfer([In, Out, MarshalAs(UnmanagedType.BStr)] ref string OtherSoftwareCode);
        /// <summary>
        /// Like Transfer, this needs a writable variable as its argument, because the marshaller
        /// writes the returned BSTR back into it.
        /// </summary>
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
