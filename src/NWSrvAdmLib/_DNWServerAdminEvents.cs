/*
 * Declares the server admin control's hidden event interface and the event interface that links it
 * to _DNWServerAdminEvents_EventProvider, and adds that provider's teardown. Finalize locks the
 * provider, unadvises each stored sink cookie on the connection point, then releases the
 * connection point and sets it to null. Dispose calls Finalize.
 */
namespace NWSrvAdmLib {
    
    
    /// <summary>
    ///_DNWServerAdminEvents
    /// </summary>
    [System.Runtime.InteropServices.ComImport]
    [System.Runtime.InteropServices.GuidAttribute("EC747AF3-8EF6-11D0-B375-0000E20315E2")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface _DNWServerAdminEvents {
    }
    
    /// <summary>
    ///_DNWServerAdminEvents_Event
    /// </summary>
    [System.Runtime.InteropServices.ComEventInterfaceAttribute(typeof(_DNWServerAdminEvents), typeof(_DNWServerAdminEvents_EventProvider))]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public interface _DNWServerAdminEvents_Event {
    }
    
    internal sealed partial class _DNWServerAdminEvents_EventProvider {
        
        /// <summary>
        /// Disconnects every sink still advised and releases the connection point. Nothing was
        /// advised while Init has not run.
        /// </summary>
        public void Finalize() {
            // Locks on the provider itself, so teardown does not overlap other code that locks the
            // same instance.
            System.Threading.Monitor.Enter(this);
            try {
                // Null if Init never ran or teardown already ran. In either case the loop and
                // release are skipped.
                if (m_ConnectionPoint != null) {
                    foreach (_DNWServerAdminEvents_SinkHelper sink in m_aEventSinkHelpers) {
                        m_ConnectionPoint.Unadvise(sink.m_dwCookie);
                    }
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                    // Set to null so a later call finds nothing left to release.
                    m_ConnectionPoint = null;
                }
            }
            finally {
                // Runs in finally, so the lock is released even if Unadvise or ReleaseComObject
                // throws.
                System.Threading.Monitor.Exit(this);
            }
        }
    }
}
