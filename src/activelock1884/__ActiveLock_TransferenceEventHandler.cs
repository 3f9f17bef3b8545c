/*
 * Gives the signature of Transference handlers; the success flag and the BSTR key are both ByRef,
 * so a handler can pass back values.
 */
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Security;
using Microsoft.Win32;

namespace activelock1884
{
    [ComVisible(false)]
    public delegate void __ActiveLock_TransferenceEventHandler([In, Out] ref bool WasSuccessful, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string LiberationKey);
}
