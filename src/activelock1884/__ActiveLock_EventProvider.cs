/*
 * Turns managed add and remove calls for the Registration, Transference and InvalidDate events
 * into COM connection-point subscriptions on a connection point container. Adding a handler
 * locates the connection point on first use, wraps the handler in a new __ActiveLock_SinkHelper,
 * advises it and keeps it in a list together with its cookie. Removing a handler unadvises the
 * first helper holding an equal delegate for that event. Removing the last helper releases the
 * connection point, so the next add starts over. All of this runs under a lock on the provider
 * instance.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Security;
using System.Threading;
using Microsoft.Win32;
using System.Collections;
using System.Runtime.InteropServices.ComTypes;

namespace activelock1884
{
    internal sealed partial class __ActiveLock_EventProvider : __ActiveLock_Event, IDisposable
    {
        /// <summary>
        /// Set by the constructor, where the cast throws InvalidCastException if the object passed
        /// in does not implement the container interface.
        /// </summary>
        private UCOMIConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Holds one entry per added handler; it is null until the first add and again after the
        /// last remove, which is why the removers test it for null.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null both before the first add and after the last remove; the adders use that null to
        /// decide whether Init must run.
        /// </summary>
        private UCOMIConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Asks the container for the connection point of the outgoing interface identified by the
        /// byte array and starts an empty helper list; it is called only from the adders while the
        /// lock is held.
        /// </summary>
        private void Init()
        {
            UCOMIConnectionPoint ppCP = null;
            Guid riid = new Guid(new byte[16]
            {40, 235, 182, 28, 197, 177, 235, 79, 178, 172, 110, 253, 78, 190, 158, 138});
            this.m_ConnectionPointContainer.FindConnectionPoint(ref riid, out ppCP);
            this.m_ConnectionPoint = ppCP;
            this.m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// Each call creates its own sink helper and Advise cookie, even for a handler already
        /// added, so adding the same delegate twice yields two subscriptions that each need a
        /// remove.
        /// </summary>
        public void add_InvalidDate(__ActiveLock_InvalidDateEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                    this.Init();
                __ActiveLock_SinkHelper activeLockSinkHelper = new __ActiveLock_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(activeLockSinkHelper, out pdwCookie);
                activeLockSinkHelper.m_dwCookie = pdwCookie;
                activeLockSinkHelper.m_InvalidDateDelegate = handler;
                this.m_aEventSinkHelpers.Add(activeLockSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes at most one subscription: the first helper whose InvalidDate delegate equals the
        /// handler. Helpers for other events have a null InvalidDate delegate and are skipped. If
        /// nothing matches, the loop runs off the end of the list and nothing changes.
        /// </summary>
        public void remove_InvalidDate(__ActiveLock_InvalidDateEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                // count is read before any removal, so it still includes the helper about to be
                // removed; a null list gives 0 and an early return.
                int count = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
                int index = 0;
                if (0 >= count)
                    return;
                while (true)
                {
                    __ActiveLock_SinkHelper activeLockSinkHelper = (__ActiveLock_SinkHelper) this.m_aEventSinkHelpers[index];
                    if (activeLockSinkHelper.m_InvalidDateDelegate != null && activeLockSinkHelper.m_InvalidDateDelegate.Equals(handler))
                    {
                        this.m_aEventSinkHelpers.RemoveAt(index);
                        this.m_ConnectionPoint.Unadvise(activeLockSinkHelper.m_dwCookie);
                        // count <= 1 means the list held only this helper and is now empty.
                        // Example: with two handlers added, removing one sees count 2 and keeps
                        // the connection point; removing the second sees count 1, releases it and
                        // clears both fields.
                        if (count <= 1)
                        {
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                        else
                            break;
                    }
                    else if (++index < count)
                        ;
                    else
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Follows the same pattern as add_InvalidDate, but the new helper carries only the
        /// Transference delegate.
        /// </summary>
        public void add_Transference(__ActiveLock_TransferenceEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                    this.Init();
                __ActiveLock_SinkHelper activeLockSinkHelper = new __ActiveLock_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(activeLockSinkHelper, out pdwCookie);
                activeLockSinkHelper.m_dwCookie = pdwCookie;
                activeLockSinkHelper.m_TransferenceDelegate = handler;
                this.m_aEventSinkHelpers.Add(activeLockSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Matches against the Transference delegate of each helper; removing the last helper of
        /// any event type tears down the shared connection point.
        /// </summary>
        public void remove_Transference(__ActiveLock_TransferenceEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                int count = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
                int index = 0;
                if (0 >= count)
                    return;
                while (true)
                {
                    __ActiveLock_SinkHelper activeLockSinkHelper = (__ActiveLock_SinkHelper) this.m_aEventSinkHelpers[index];
                    if (activeLockSinkHelper.m_TransferenceDelegate != null && activeLockSinkHelper.m_TransferenceDelegate.Equals(handler))
                    {
                        this.m_aEventSinkHelpers.RemoveAt(index);
                        this.m_ConnectionPoint.Unadvise(activeLockSinkHelper.m_dwCookie);
                        if (count <= 1)
                        {
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                        else
                            break;
                    }
                    else if (++index < count)
                        ;
                    else
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Registration handlers share one list and one connection point with the other two events,
        /// so the first add of any event type triggers Init.
        /// </summary>
        public void add_Registration(__ActiveLock_RegistrationEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                    this.Init();
                __ActiveLock_SinkHelper activeLockSinkHelper = new __ActiveLock_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(activeLockSinkHelper, out pdwCookie);
                activeLockSinkHelper.m_dwCookie = pdwCookie;
                activeLockSinkHelper.m_RegistrationDelegate = handler;
                this.m_aEventSinkHelpers.Add(activeLockSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Mirrors the other removers but matches on the Registration delegate.
        /// </summary>
        public void remove_Registration(__ActiveLock_RegistrationEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                int count = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
                int index = 0;
                if (0 >= count)
                    return;
                while (true)
                {
                    __ActiveLock_SinkHelper activeLockSinkHelper = (__ActiveLock_SinkHelper) this.m_aEventSinkHelpers[index];
                    if (activeLockSinkHelper.m_RegistrationDelegate != null && activeLockSinkHelper.m_RegistrationDelegate.Equals(handler))
                    {
                        this.m_aEventSinkHelpers.RemoveAt(index);
                        this.m_ConnectionPoint.Unadvise(activeLockSinkHelper.m_dwCookie);
                        if (count <= 1)
                        {
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                        else
                            break;
                    }
                    else if (++index < count)
                        ;
                    else
                        break;
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Only stores the container; no COM call happens until the first handler is added.
        /// </summary>
        public __ActiveLock_EventProvider(object pContainer)
        {
            this.m_ConnectionPointContainer = (UCOMIConnectionPointContainer) pContainer;
        }

        public void Dispose()
        {
            this.Finalize();
            GC.SuppressFinalize(this);
        }
    }
}
