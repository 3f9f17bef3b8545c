/*
 * Receives the component's Progress callback and forwards the percentage to the single delegate
 * set by __BlowFish_EventProvider, ignoring the call while that delegate is null. m_dwCookie holds
 * the Advise cookie used to unsubscribe it.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Security;
using Microsoft.Win32;
using System.Runtime.InteropServices.ComTypes;

namespace activelock1884
{
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class __BlowFish_SinkHelper : __BlowFish
    {
        public __BlowFish_ProgressEventHandler m_ProgressDelegate;
        public int m_dwCookie;

        public void Progress(ref int Percent)
        {
            if (this.m_ProgressDelegate == null)
                return;
            this.m_ProgressDelegate(ref Percent);
        }

        internal __BlowFish_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_ProgressDelegate = null;
        }
    }
}
