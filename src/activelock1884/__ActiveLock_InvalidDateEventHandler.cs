/*
 * Gives the signature of managed handlers for the parameterless InvalidDate callback.
 */
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Security;
using Microsoft.Win32;

namespace activelock1884
{
    [ComVisible(false)]
    public delegate void __ActiveLock_InvalidDateEventHandler();
}
