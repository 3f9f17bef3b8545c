/*
 * Connects the three events of __ActiveLock_Event to the provider. Each explicit accessor forwards
 * to the matching add_ or remove_ method, which takes the lock. Finalize, called by Dispose,
 * unadvises the sinks still listed and releases the connection point under the same lock.
 */
using System;
using System.Runtime.InteropServices;
using System.Threading;

namespace activelock1884
{
    internal sealed partial class __ActiveLock_EventProvider
    {
        event __ActiveLock_RegistrationEventHandler __ActiveLock_Event.Registration
        {
            add { this.add_Registration(value); }
            remove { this.remove_Registration(value); }
        }

        event __ActiveLock_TransferenceEventHandler __ActiveLock_Event.Transference
        {
            add { this.add_Transference(value); }
            remove { this.remove_Transference(value); }
        }

        event __ActiveLock_InvalidDateEventHandler __ActiveLock_Event.InvalidDate
        {
            add { this.add_InvalidDate(value); }
            remove { this.remove_InvalidDate(value); }
        }

        /// <summary>
        /// Unadvises every sink still listed, whatever its event, and releases the connection
        /// point.
        /// </summary>
        public void Finalize()
        {
            Monitor.Enter(this);
            try
            {
                // This is null when no handler was ever added, or when the last remove has already
                // released the point.
                if (this.m_ConnectionPoint == null)
                    return;
                // Any exception from Unadvise or the release is caught by the empty catch below,
                // so Finalize and Dispose do not throw.
                foreach (__ActiveLock_SinkHelper activeLockSinkHelper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(activeLockSinkHelper.m_dwCookie);
                Marshal.ReleaseComObject(this.m_ConnectionPoint);
            }
            catch (Exception)
            {
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
    }
}
