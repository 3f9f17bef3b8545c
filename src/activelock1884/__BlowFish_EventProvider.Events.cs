/*
 * Connects the interface's Progress event to the provider's add_Progress and remove_Progress, and
 * tears the connection down: Finalize takes the same lock on this, unadvises each listed sink by
 * its cookie and releases the connection point, swallowing any exception.
 */
using System;
using System.Runtime.InteropServices;
using System.Threading;

namespace activelock1884
{
    internal sealed partial class __BlowFish_EventProvider
    {
        event __BlowFish_ProgressEventHandler __BlowFish_Event.Progress
        {
            add { this.add_Progress(value); }
            remove { this.remove_Progress(value); }
        }

        /// <summary>
        /// Unadvises every sink still listed and releases the connection point.
        /// </summary>
        public void Finalize()
        {
            Monitor.Enter(this);
            try
            {
                // Null when no handler was ever added or the last one was removed, so there is
                // nothing to unadvise or release.
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (__BlowFish_SinkHelper blowFishSinkHelper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(blowFishSinkHelper.m_dwCookie);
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
