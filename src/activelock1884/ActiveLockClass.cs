/*
 * Wraps a COM licence component for managed callers: every property, method and event is extern,
 * so the runtime forwards each call through COM interop to the object named by the class GUID, and
 * no C# body runs. Properties and methods carry the same dispatch ids as _ActiveLock, and a
 * property's get and set share one id, with COM telling them apart by invoke kind. Strings cross
 * as BSTRs and DateTime as an OLE Automation date. Event subscriptions go through
 * __ActiveLock_Event, whose ComEventInterface attribute names __ActiveLock_EventProvider, and that
 * provider advises one sink per handler on the component's connection point.
 */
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
        /// Read-only, so assigning LastRunDate does not compile and the value is whatever the
        /// component reports. DateTime crosses as an OLE Automation DATE, which holds no time zone,
        /// so the value read here has DateTimeKind.Unspecified.
        /// </summary>
        [DispId(0x68030000)]
        public virtual extern DateTime LastRunDate
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030000)] get;
        }
        /// <summary>
        /// This is a 16-bit value, so a caller can pass only -32768 to 32767. An int must be cast,
        /// and an unchecked cast wraps: 40000 becomes 40000 - 65536 = -25536. The setter is marked
        /// In, so the value only flows to the component.
        /// </summary>
        [DispId(0x68030001)]
        public virtual extern short SoftwareCodeLength
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030001)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030001)] [param: In] set;
        }
        /// <summary>
        /// Same shape as SoftwareCodeLength: a short in both directions, with one dispatch id for
        /// get and set.
        /// </summary>
        [DispId(0x68030002)]
        public virtual extern short LiberationKeyLength
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030002)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030002)] [param: In] set;
        }
        /// <summary>
        /// The getter returns a BSTR allocated by the component. The interop marshaller copies it
        /// into a managed string and frees the BSTR, so the caller has nothing to release. Setting
        /// null passes a null BSTR.
        /// </summary>
        [DispId(0x68030003)]
        public virtual extern string LockToCustomString
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030003)] [return: MarshalAs(UnmanagedType.BStr)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030003)] [param: In, MarshalAs(UnmanagedType.BStr)] set;
        }
        /// <summary>
        /// A set value is copied into a new BSTR for the length of the call. Because the setter is
        /// In only, nothing the component does to that buffer reaches the caller's string.
        /// </summary>
        [DispId(0x68030004)]
        public virtual extern string SoftwarePassword
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030004)] [return: MarshalAs(UnmanagedType.BStr)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030004)] [param: In, MarshalAs(UnmanagedType.BStr)] set;
        }
        [DispId(0x68030005)]
        public virtual extern string SoftwareName
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030005)] [return: MarshalAs(UnmanagedType.BStr)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030005)] [param: In, MarshalAs(UnmanagedType.BStr)] set;
        }
        /// <summary>
        /// RegisteredUser, UsedDays, Counter and SoftwareCode expose only getters, so managed code
        /// can read them but cannot assign them through this class. On COM interfaces, bool crosses
        /// as VARIANT_BOOL by default.
        /// </summary>
        [DispId(0x68030006)]
        public virtual extern bool RegisteredUser
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030006)] get;
        }
        /// <summary>
        /// int is 32 bits on both sides, so the count returned here is neither widened nor
        /// truncated.
        /// </summary>
        [DispId(0x68030007)]
        public virtual extern int UsedDays
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030007)] get;
        }
        [DispId(0x68030008)]
        public virtual extern int Counter
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030008)] get;
        }
        /// <summary>
        /// This is the only string property here with a getter and no setter. Its value comes back
        /// as a fresh managed string on each read.
        /// </summary>
        [DispId(0x68030009)]
        public virtual extern string SoftwareCode
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030009)] [return: MarshalAs(UnmanagedType.BStr)] get;
        }
        /// <summary>
        /// RegistryPath, RegistryKey and RegistryHive are plain read-write BSTR pairs. The wrapper
        /// does no checking, so any string, including null, reaches the component unchanged.
        /// </summary>
        [DispId(0x6803000A)]
        public virtual extern string RegistryPath
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000A)] [return: MarshalAs(UnmanagedType.BStr)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000A)] [param: In, MarshalAs(UnmanagedType.BStr)] set;
        }
        [DispId(0x6803000B)]
        public virtual extern string RegistryKey
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000B)] [return: MarshalAs(UnmanagedType.BStr)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000B)] [param: In, MarshalAs(UnmanagedType.BStr)] set;
        }
        [DispId(0x6803000C)]
        public virtual extern string RegistryHive
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000C)] [return: MarshalAs(UnmanagedType.BStr)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000C)] [param: In, MarshalAs(UnmanagedType.BStr)] set;
        }
        /// <summary>
        /// This flag and the LockTo flags below are independent read-write bools. Each setter sends
        /// one value, and no managed code checks how the flags combine.
        /// </summary>
        [DispId(0x6803000D)]
        public virtual extern bool UseDataLock
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000D)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000D)] [param: In] set;
        }
        [DispId(0x6803000E)]
        public virtual extern bool LockToMACAddress
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000E)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000E)] [param: In] set;
        }
        [DispId(0x6803000F)]
        public virtual extern bool LockToRandomNumber
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000F)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803000F)] [param: In] set;
        }
        [DispId(0x68030010)]
        public virtual extern bool LockToWindowsSerial
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030010)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030010)] [param: In] set;
        }
        [DispId(0x68030011)]
        public virtual extern bool LockToHardDrive
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030011)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030011)] [param: In] set;
        }
        [DispId(0x68030012)]
        public virtual extern bool LockToComputerName
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030012)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030012)] [param: In] set;
        }
        /// <summary>
        /// Write-only: there is no getter, so the value cannot be read back through this class. The
        /// by-ref parameter of Register, also named LiberationKey, is a separate route to the
        /// component.
        /// </summary>
        [DispId(0x68030013)]
        public virtual extern string LiberationKey
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030013)] [param: In, MarshalAs(UnmanagedType.BStr)] set;
        }
        [DispId(0x68030014)]
        public virtual extern THastType HashAlgorithm
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030014)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030014)] [param: In] set;
        }
        /// <summary>
        /// The properties from RegRandomKey to EncKey all follow the read-write BSTR pattern, and
        /// their ids continue in sequence from the registry properties above.
        /// </summary>
        [DispId(0x68030015)]
        public virtual extern string RegRandomKey
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030015)] [return: MarshalAs(UnmanagedType.BStr)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030015)] [param: In, MarshalAs(UnmanagedType.BStr)] set;
        }
        [DispId(0x68030016)]
        public virtual extern string RegInitialRunDateKey
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030016)] [return: MarshalAs(UnmanagedType.BStr)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030016)] [param: In, MarshalAs(UnmanagedType.BStr)] set;
        }
        [DispId(0x68030017)]
        public virtual extern string RegLastRunDateKey
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030017)] [return: MarshalAs(UnmanagedType.BStr)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030017)] [param: In, MarshalAs(UnmanagedType.BStr)] set;
        }
        [DispId(0x68030018)]
        public virtual extern string RegLiberationKey
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030018)] [return: MarshalAs(UnmanagedType.BStr)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030018)] [param: In, MarshalAs(UnmanagedType.BStr)] set;
        }
        [DispId(0x68030019)]
        public virtual extern string RegCounterKey
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030019)] [return: MarshalAs(UnmanagedType.BStr)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030019)] [param: In, MarshalAs(UnmanagedType.BStr)] set;
        }
        [DispId(0x6803001A)]
        public virtual extern string RegistryName
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803001A)] [return: MarshalAs(UnmanagedType.BStr)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803001A)] [param: In, MarshalAs(UnmanagedType.BStr)] set;
        }
        /// <summary>
        /// As with every string setter here, the caller's own string is not modified by the call.
        /// </summary>
        [DispId(0x6803001B)]
        public virtual extern string EncKey
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803001B)] [return: MarshalAs(UnmanagedType.BStr)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803001B)] [param: In, MarshalAs(UnmanagedType.BStr)] set;
        }
        /// <summary>
        /// Each DispId here must equal the one on _ActiveLock, because dispatch calls are routed by
        /// id.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001E)]
        public virtual extern void Reset();
        /// <summary>
        /// The string is marshalled In and Out. A BSTR copy is sent, and after the call the
        /// caller's variable is set to whatever BSTR the component left, so the argument must be a
        /// writable variable, not a literal or a property.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001F)]
        public virtual extern void Transfer([In, Out, MarshalAs(UnmanagedType.BStr)] ref string OtherSoftwareCode);
        /// <summary>
        /// Register returns nothing. A failing HRESULT from the component surfaces as an exception
        /// from the interop layer, typically COMException, as it does for every member here.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030020)]
        public virtual extern void Register([In, Out, MarshalAs(UnmanagedType.BStr)] ref string LiberationKey);
        /// <summary>
        /// This keeps the same DispId and TypeLibFunc as _ActiveLock.About, so the class and the
        /// interface describe one member.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(-552), TypeLibFunc((short) 0x40)]
        public virtual extern void About();
        /// <summary>
        /// An extern event has no managed backing field. Adding or removing a handler is routed
        /// through __ActiveLock_Event to the provider named by its ComEventInterface attribute.
        /// </summary>
        public virtual extern event __ActiveLock_RegistrationEventHandler Registration;
        public virtual extern event __ActiveLock_TransferenceEventHandler Transference;
        /// <summary>
        /// All three events share the provider's single sink list and connection point, so handlers
        /// for Registration, Transference and InvalidDate are kept together.
        /// </summary>
        public virtual extern event __ActiveLock_InvalidDateEventHandler InvalidDate;
    }
}
