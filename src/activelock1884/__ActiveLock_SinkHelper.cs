/*
 * Implements the __ActiveLock callback interface so the COM component can call into managed code.
 * Each callback forwards its arguments to the matching delegate field, or does nothing while that
 * field is null. The event provider creates one helper per added handler and sets only one
 * delegate on it, so a given helper reacts to just one of the three callbacks.
 */
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Security;
using Microsoft.Win32;
using System.Runtime.InteropServices.ComTypes;

namespace activelock1884
{
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class __ActiveLock_SinkHelper : __ActiveLock
    {
        public __ActiveLock_InvalidDateEventHandler m_InvalidDateDelegate;
        public __ActiveLock_TransferenceEventHandler m_TransferenceDelegate;
        public __ActiveLock_RegistrationEventHandler m_RegistrationDelegate;
        /// <summary>
        /// Holds the cookie that Advise returned for this helper, which the provider needs to
        /// Unadvise it.
        /// </summary>
        public int m_dwCookie;

        public void InvalidDate()
        {
            if (this.m_InvalidDateDelegate == null)
                return;
            this.m_InvalidDateDelegate();
        }

        public void Transference(ref bool WasSuccessful, ref string LiberationKey)
        {
            if (this.m_TransferenceDelegate == null)
                return;
            this.m_TransferenceDelegate(ref WasSuccessful, ref LiberationKey);
        }

        public void Registration(ref bool WasSuccessful)
        {
            if (this.m_RegistrationDelegate == null)
                return;
            this.m_RegistrationDelegate(ref WasSuccessful);
        }

        internal __ActiveLock_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_InvalidDateDelegate = null;
            this.m_TransferenceDelegate = null;
            this.m_RegistrationDelegate = null;
        }
    }
}
