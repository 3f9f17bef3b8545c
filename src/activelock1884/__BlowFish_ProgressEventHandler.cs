/*
 * Gives the signature of managed Progress handlers; the percentage is passed ByRef from the
 * component's callback.
 */
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Security;
using Microsoft.Win32;

namespace activelock1884
{
    [ComVisible(false)]
    public delegate void __BlowFish_ProgressEventHandler([In, Out] ref int Percent);
}
