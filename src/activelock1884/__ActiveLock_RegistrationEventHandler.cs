/*
 * Gives the signature of Registration handlers, whose ByRef flag lets a handler change the
 * reported success.
 */
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Security;
using Microsoft.Win32;

namespace activelock1884
{
    [ComVisible(false)]
    public delegate void __ActiveLock_RegistrationEventHandler([In, Out] ref bool WasSuccessful);
}
