/*
 * Maps the managed Progress event onto a COM connection point. The first added handler makes Init
 * find the connection point for the interface identified by the byte array, and every added
 * handler gets its own __BlowFish_SinkHelper, Advise cookie and list entry. Removing a handler
 * unadvises the first helper with an equal delegate. Once the list is empty, it releases the
 * connection point and clears the list, so a later add calls Init again. Adds and removes are
 * serialized by locking the provider instance.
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
    internal sealed partial class __BlowFish_EventProvider : __BlowFish_Event, IDisposable
    {
        private UCOMIConnectionPointContainer m_ConnectionPointContainer;
        private ArrayList m_aEventSinkHelpers;
        private UCOMIConnectionPoint m_ConnectionPoint;

        private void Init()
        {
            UCOMIConnectionPoint ppCP = null;
            Guid riid = new Guid(new byte[16]
            {159, 191, 135, 246, byte.MaxValue, 103, 113, 68, 137, 124, 7, 63, 128, 52, 30, 41});
            this.m_ConnectionPointContainer.FindConnectionPoint(ref riid, out ppCP);
            this.m_ConnectionPoint = ppCP;
            this.m_aEventSinkHelpers = new ArrayList();
        }

        public void add_Progress(__BlowFish_ProgressEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                    this.Init();
                __BlowFish_SinkHelper blowFishSinkHelper = new __BlowFish_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(blowFishSinkHelper, out pdwCookie);
                blowFishSinkHelper.m_dwCookie = pdwCookie;
                blowFishSinkHelper.m_ProgressDelegate = handler;
                this.m_aEventSinkHelpers.Add(blowFishSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes only one subscription per call, so a handler added twice needs two removes; a
        /// handler that matches nothing leaves everything unchanged.
        /// </summary>
        public void remove_Progress(__BlowFish_ProgressEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                // A null list means there are no live subscriptions, so the method returns at once
                // without touching the connection point.
                int count = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
                int index = 0;
                if (0 >= count)
                    return;
                while (true)
                {
                    __BlowFish_SinkHelper blowFishSinkHelper = (__BlowFish_SinkHelper) this.m_aEventSinkHelpers[index];
                    if (blowFishSinkHelper.m_ProgressDelegate != null && blowFishSinkHelper.m_ProgressDelegate.Equals(handler))
                    {
                        this.m_aEventSinkHelpers.RemoveAt(index);
                        this.m_ConnectionPoint.Unadvise(blowFishSinkHelper.m_dwCookie);
                        // count was read before RemoveAt, so a value of 1 means the removed helper
                        // was the only one and the connection point is no longer needed.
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

        public __BlowFish_EventProvider(object pContainer)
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
