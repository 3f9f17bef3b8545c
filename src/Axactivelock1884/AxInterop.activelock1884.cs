/*
 * Wraps a COM control in a Windows Forms AxHost so .NET code can read and set its registration,
 * hashing, registry-location and machine-locking settings, call its About, Register, Transfer and
 * Reset methods, and receive its three events. AxActiveLock forwards each property and method to
 * the typed interface held in ocx, which AttachInterfaces fills from the hosted control, and every
 * member throws InvalidActiveXStateException while that field is null. Events travel the other
 * way: CreateSink connects an AxActiveLockEventMulticaster to the control's connection point. The
 * multicaster builds an argument object and calls one of the parent's internal Raise methods,
 * which invoke the delegates kept in the three event fields. For Transference and Registration,
 * values that handlers change are copied back into the by-reference parameters the control passed.
 */
namespace Axactivelock1884
{
    using Microsoft.VisualBasic;
    using System;
    using System.ComponentModel;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Windows.Forms;

    /// <summary>
    /// The class-id string here must stay identical to the one the constructor passes to AxHost.
    /// DefaultEvent names Registration as the event the Windows Forms designer wires up when the
    /// control is double-clicked.
    /// </summary>
    [DesignTimeVisible(true), ClsidAttribute("{ee3ce890-4258-4fd6-abe6-285fbf949912}"), DefaultEvent("Registration")]
    public class AxActiveLock : AxHost
    {
        /// <summary>
        /// Typed interface to the hosted control. It stays null until AttachInterfaces succeeds,
        /// and every forwarding member below checks it first and throws rather than calling through
        /// null.
        /// </summary>
        private activelock1884._ActiveLock ocx;

        /// <summary>
        /// Sink object that CreateSink hands to the control's connection point. It holds a back
        /// reference to this host and turns COM event calls into the Raise methods at the end of
        /// the class.
        /// </summary>
        private AxActiveLockEventMulticaster eventMulticaster;

        /// <summary>
        /// Connection returned when the sink is attached; DetachSink disconnects through it. It
        /// stays null if CreateSink fails.
        /// </summary>
        private ConnectionPointCookie cookie;

        /// <summary>
        /// Backing delegates for the three public events. The add and remove accessors combine into
        /// and remove from these fields, the Raise methods invoke them, and a null field means
        /// there is no subscriber.
        /// </summary>
        private EventHandler InvalidDateEvent;
        private __ActiveLock_TransferenceEventHandler TransferenceEvent;
        private __ActiveLock_RegistrationEventHandler RegistrationEvent;

        /// <summary>
        /// Passing the class id to the AxHost base constructor tells the host which COM control to
        /// host. This constructor does not set ocx; that happens only when AxHost later calls
        /// AttachInterfaces.
        /// </summary>
        public AxActiveLock()
            : base("ee3ce890-4258-4fd6-abe6-285fbf949912")
        {
            // Routes the host's About box request to About below, which calls the control's own
            // About method and, like every forwarding member, throws if ocx is still null.
            base.SetAboutBoxDelegate(new AboutBoxDelegate(this.About));
        }

        /// <summary>
        /// Hidden serialization keeps the designer from writing this value into generated
        /// initialization code, so the setting reaches the live control only through run-time code.
        /// The same attribute pattern repeats on every property below.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(0x6803001B)]
        public virtual string EncKey
        {
            get
            {
                // Guard shared by every member: with no attached control, the call fails with
                // InvalidActiveXStateException naming the member and whether it was a get, set or
                // method call, instead of a NullReferenceException.
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("EncKey", ActiveXInvokeKind.PropertyGet);
                }
                // Reads straight from the control on each access; nothing is cached on the .NET
                // side, so the value reflects the control's current state.
                return this.ocx.EncKey;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("EncKey", ActiveXInvokeKind.PropertySet);
                }
                // Hands the value to the control unchanged; the wrapper does no checking or
                // conversion of its own.
                this.ocx.EncKey = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(0x6803001A)]
        public virtual string RegistryName
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("RegistryName", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.RegistryName;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("RegistryName", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.RegistryName = value;
            }
        }

        [DispId(0x68030019), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string RegCounterKey
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("RegCounterKey", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.RegCounterKey;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("RegCounterKey", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.RegCounterKey = value;
            }
        }

        /// <summary>
        /// Like the other Reg... key names, this is a plain string pass-through; the wrapper never
        /// opens the registry itself.
        /// </summary>
        [DispId(0x68030018), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string RegLiberationKey
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("RegLiberationKey", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.RegLiberationKey;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("RegLiberationKey", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.RegLiberationKey = value;
            }
        }

        [DispId(0x68030017), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string RegLastRunDateKey
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("RegLastRunDateKey", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.RegLastRunDateKey;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("RegLastRunDateKey", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.RegLastRunDateKey = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(0x68030016)]
        public virtual string RegInitialRunDateKey
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("RegInitialRunDateKey", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.RegInitialRunDateKey;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("RegInitialRunDateKey", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.RegInitialRunDateKey = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(0x68030015)]
        public virtual string RegRandomKey
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("RegRandomKey", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.RegRandomKey;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("RegRandomKey", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.RegRandomKey = value;
            }
        }

        /// <summary>
        /// Typed with the control's own THastType interop enum, so callers pass that type rather
        /// than a raw integer.
        /// </summary>
        [DispId(0x68030014), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual activelock1884.THastType HashAlgorithm
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("HashAlgorithm", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.HashAlgorithm;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("HashAlgorithm", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.HashAlgorithm = value;
            }
        }

        /// <summary>
        /// Write-only: with no getter, a value can be handed to the control but not read back
        /// through this wrapper. Browsable(false) also keeps it off the property grid.
        /// </summary>
        [Browsable(false), DispId(0x68030013), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LiberationKey
        {
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("LiberationKey", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.LiberationKey = value;
            }
        }

        /// <summary>
        /// This and the following LockTo... flags and UseDataLock are independent boolean
        /// pass-throughs; the wrapper does not relate them to each other or check combinations.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(0x68030012)]
        public virtual bool LockToComputerName
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("LockToComputerName", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.LockToComputerName;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("LockToComputerName", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.LockToComputerName = value;
            }
        }

        [DispId(0x68030011), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool LockToHardDrive
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("LockToHardDrive", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.LockToHardDrive;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("LockToHardDrive", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.LockToHardDrive = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(0x68030010)]
        public virtual bool LockToWindowsSerial
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("LockToWindowsSerial", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.LockToWindowsSerial;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("LockToWindowsSerial", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.LockToWindowsSerial = value;
            }
        }

        [DispId(0x6803000F), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool LockToRandomNumber
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("LockToRandomNumber", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.LockToRandomNumber;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("LockToRandomNumber", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.LockToRandomNumber = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(0x6803000E)]
        public virtual bool LockToMACAddress
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("LockToMACAddress", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.LockToMACAddress;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("LockToMACAddress", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.LockToMACAddress = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(0x6803000D)]
        public virtual bool UseDataLock
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("UseDataLock", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.UseDataLock;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("UseDataLock", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.UseDataLock = value;
            }
        }

        /// <summary>
        /// RegistryHive, RegistryKey and RegistryPath are passed to the control as given, without
        /// parsing on this side.
        /// </summary>
        [DispId(0x6803000C), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string RegistryHive
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("RegistryHive", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.RegistryHive;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("RegistryHive", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.RegistryHive = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(0x6803000B)]
        public virtual string RegistryKey
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("RegistryKey", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.RegistryKey;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("RegistryKey", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.RegistryKey = value;
            }
        }

        [DispId(0x6803000A), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string RegistryPath
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("RegistryPath", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.RegistryPath;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("RegistryPath", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.RegistryPath = value;
            }
        }

        /// <summary>
        /// Read-only and hidden from the property grid: the value can only be obtained from the
        /// control, never set through this wrapper.
        /// </summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(0x68030009)]
        public virtual string SoftwareCode
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("SoftwareCode", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.SoftwareCode;
            }
        }

        /// <summary>
        /// Counter and UsedDays are read-only integers fetched from the control on every access.
        /// </summary>
        [DispId(0x68030008), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
        public virtual int Counter
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("Counter", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Counter;
            }
        }

        [DispId(0x68030007), Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int UsedDays
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("UsedDays", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.UsedDays;
            }
        }

        /// <summary>
        /// No setter is exposed for RegisteredUser, so this wrapper offers no direct way to change
        /// it.
        /// </summary>
        [DispId(0x68030006), Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool RegisteredUser
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("RegisteredUser", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.RegisteredUser;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(0x68030005)]
        public virtual string SoftwareName
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("SoftwareName", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.SoftwareName;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("SoftwareName", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.SoftwareName = value;
            }
        }

        [DispId(0x68030004), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string SoftwarePassword
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("SoftwarePassword", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.SoftwarePassword;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("SoftwarePassword", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.SoftwarePassword = value;
            }
        }

        /// <summary>
        /// Unlike the boolean LockTo... flags, this one carries a string, passed through as given.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(0x68030003)]
        public virtual string LockToCustomString
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("LockToCustomString", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.LockToCustomString;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("LockToCustomString", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.LockToCustomString = value;
            }
        }

        /// <summary>
        /// LiberationKeyLength and SoftwareCodeLength are 16-bit shorts, matching the interop
        /// interface, so a value outside the short range cannot be passed.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(0x68030002)]
        public virtual short LiberationKeyLength
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("LiberationKeyLength", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.LiberationKeyLength;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("LiberationKeyLength", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.LiberationKeyLength = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(0x68030001)]
        public virtual short SoftwareCodeLength
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("SoftwareCodeLength", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.SoftwareCodeLength;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("SoftwareCodeLength", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.SoftwareCodeLength = value;
            }
        }

        /// <summary>
        /// Read-only DateTime; conversion from the COM date form is done by the interop layer, not
        /// by this wrapper.
        /// </summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(0x68030000)]
        public virtual DateTime LastRunDate
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("LastRunDate", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.LastRunDate;
            }
        }

        /// <summary>
        /// The accessors are marked Synchronized, so adds and removes on one instance are
        /// serialized by a lock on that instance. Delegate.Combine and Delegate.Remove build a new
        /// invocation list each time instead of altering the old one.
        /// </summary>
        public event EventHandler InvalidDate
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                // Combining with a null field yields just the new handler, so the first
                // subscription needs no special case.
                this.InvalidDateEvent = (EventHandler) Delegate.Combine(this.InvalidDateEvent, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                // Removing a handler that was never added leaves the list unchanged. Removing the
                // last one sets the field back to null, which the Raise methods treat as no
                // subscribers.
                this.InvalidDateEvent = (EventHandler) Delegate.Remove(this.InvalidDateEvent, value);
            }
        }

        /// <summary>
        /// Transference handlers receive a mutable argument object; whatever they leave in its
        /// fields is written back to the control by the multicaster.
        /// </summary>
        public event __ActiveLock_TransferenceEventHandler Transference
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.TransferenceEvent = (__ActiveLock_TransferenceEventHandler) Delegate.Combine(this.TransferenceEvent, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.TransferenceEvent = (__ActiveLock_TransferenceEventHandler) Delegate.Remove(this.TransferenceEvent, value);
            }
        }

        public event __ActiveLock_RegistrationEventHandler Registration
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.RegistrationEvent = (__ActiveLock_RegistrationEventHandler) Delegate.Combine(this.RegistrationEvent, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.RegistrationEvent = (__ActiveLock_RegistrationEventHandler) Delegate.Remove(this.RegistrationEvent, value);
            }
        }

        /// <summary>
        /// Also the target of the About box delegate set in the constructor.
        /// </summary>
        public virtual void About()
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("About", ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.About();
        }

        /// <summary>
        /// The key is passed by reference, so after the call the caller's variable holds whatever
        /// string the control left in the parameter.
        /// </summary>
        public virtual void Register(ref string liberationKey)
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("Register", ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.Register(ref liberationKey);
        }

        /// <summary>
        /// Same by-reference pattern as Register, applied to the other software code.
        /// </summary>
        public virtual void Transfer(ref string otherSoftwareCode)
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("Transfer", ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.Transfer(ref otherSoftwareCode);
        }

        /// <summary>
        /// Forwarded with no arguments; what gets reset is decided entirely by the control.
        /// </summary>
        public virtual void Reset()
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("Reset", ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.Reset();
        }

        /// <summary>
        /// Builds the sink and connects it to the control's outgoing __ActiveLock interface. It
        /// uses ocx, so it depends on AttachInterfaces having run first. If ocx is null or
        /// connecting fails, the exception is swallowed, cookie stays null and none of the three
        /// events ever fires.
        /// </summary>
        protected override void CreateSink()
        {
            try
            {
                this.eventMulticaster = new AxActiveLockEventMulticaster(this);
                // ConnectionPointCookie finds the connection point for the given source interface
                // type on the control and attaches the sink to it; the returned cookie is what
                // DetachSink needs to undo that.
                this.cookie = new ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(activelock1884.__ActiveLock));
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Disconnects the sink from the control. Any exception is swallowed, including the one
        /// raised when cookie is null because CreateSink did not complete, so tear-down does not
        /// throw from here.
        /// </summary>
        protected override void DetachSink()
        {
            try
            {
                this.cookie.Disconnect();
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Obtains the hosted control object from AxHost and casts it to the typed interface. A
        /// failed cast is swallowed and leaves ocx null, so the failure only surfaces later as
        /// InvalidActiveXStateException from the first member used.
        /// </summary>
        protected override void AttachInterfaces()
        {
            try
            {
                this.ocx = (activelock1884._ActiveLock) this.GetOcx();
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Called by the multicaster when the control raises InvalidDate; the sender passed in is
        /// this host. With no subscribers the call does nothing.
        /// </summary>
        internal void RaiseOnInvalidDate(object sender, EventArgs e)
        {
            if (this.InvalidDateEvent != null)
            {
                this.InvalidDateEvent(sender, e);
            }
        }

        /// <summary>
        /// Handlers run synchronously in subscription order and share one argument object, so a
        /// later handler sees fields set by an earlier one. The multicaster reads the fields only
        /// after the last handler returns.
        /// </summary>
        internal void RaiseOnTransference(object sender, __ActiveLock_TransferenceEvent e)
        {
            if (this.TransferenceEvent != null)
            {
                this.TransferenceEvent(sender, e);
            }
        }

        /// <summary>
        /// Same shared-object pattern as RaiseOnTransference: the wasSuccessful value left after
        /// the last handler is the one sent back to the control.
        /// </summary>
        internal void RaiseOnRegistration(object sender, __ActiveLock_RegistrationEvent e)
        {
            if (this.RegistrationEvent != null)
            {
                this.RegistrationEvent(sender, e);
            }
        }
    }

    /// <summary>
    /// Argument object for Transference. Its fields are public and writable so handlers can change
    /// them, and the multicaster copies them back to the control afterwards.
    /// </summary>
    public class __ActiveLock_TransferenceEvent
    {
        public bool wasSuccessful;
        public string liberationKey;

        /// <summary>
        /// Captures the values the control passed, one field per parameter.
        /// </summary>
        public __ActiveLock_TransferenceEvent(bool wasSuccessful, string liberationKey)
        {
            this.wasSuccessful = wasSuccessful;
            this.liberationKey = liberationKey;
        }
    }

    /// <summary>
    /// Argument object for Registration; wasSuccessful is copied back to the control after the
    /// handlers run.
    /// </summary>
    public class __ActiveLock_RegistrationEvent
    {
        public bool wasSuccessful;

        public __ActiveLock_RegistrationEvent(bool wasSuccessful)
        {
            this.wasSuccessful = wasSuccessful;
        }
    }

    /// <summary>
    /// Implements the control's outgoing event interface so ConnectionPointCookie can attach it as
    /// the sink. Each method wraps the COM arguments, hands them to the owning AxActiveLock, and
    /// writes the handlers' results back into any by-reference arguments.
    /// </summary>
    public class AxActiveLockEventMulticaster : activelock1884.__ActiveLock
    {
        /// <summary>
        /// Owning host. Events are raised through it, and it is passed as sender, so subscribers
        /// see the AxActiveLock rather than this sink.
        /// </summary>
        private AxActiveLock parent;

        public AxActiveLockEventMulticaster(AxActiveLock parent)
        {
            this.parent = parent;
        }

        public virtual void InvalidDate()
        {
            // A fresh EventArgs carries no data, because InvalidDate has no arguments to pass.
            EventArgs e = new EventArgs();
            this.parent.RaiseOnInvalidDate(this.parent, e);
        }

        public virtual void Transference(ref bool wasSuccessful, ref string liberationKey)
        {
            // Copies the by-reference values into an object handlers can modify, since the event's
            // handler delegate takes an argument object rather than ref parameters.
            __ActiveLock_TransferenceEvent e = new __ActiveLock_TransferenceEvent(wasSuccessful, liberationKey);
            this.parent.RaiseOnTransference(this.parent, e);
            // Writes back after all handlers return. For example, the control passes false and
            // "abc"; a handler sets e.wasSuccessful to true and e.liberationKey to "xyz"; on
            // return the control's variables hold true and "xyz". With no subscribers, the
            // original values come back unchanged.
            wasSuccessful = e.wasSuccessful;
            liberationKey = e.liberationKey;
        }

        public virtual void Registration(ref bool wasSuccessful)
        {
            __ActiveLock_RegistrationEvent e = new __ActiveLock_RegistrationEvent(wasSuccessful);
            this.parent.RaiseOnRegistration(this.parent, e);
            // Only wasSuccessful round-trips, so a handler that sets it to false makes the control
            // see false once this call returns.
            wasSuccessful = e.wasSuccessful;
        }
    }

    /// <summary>
    /// Handler signature for Registration; the second argument is the mutable event object whose
    /// wasSuccessful field goes back to the control.
    /// </summary>
    public delegate void __ActiveLock_RegistrationEventHandler(object sender, __ActiveLock_RegistrationEvent e);

    /// <summary>
    /// Handler signature for Transference; both fields of the second argument are copied back to
    /// the control after the handlers run.
    /// </summary>
    public delegate void __ActiveLock_TransferenceEventHandler(object sender, __ActiveLock_TransferenceEvent e);
}
