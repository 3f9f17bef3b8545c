/*
 * Declares the dispatch-only outgoing interface with a single Progress callback, whose ByRef
 * integer percentage __BlowFish_SinkHelper forwards to managed handlers.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Security;
using Microsoft.Win32;

namespace activelock1884
{
    [ComImport, Guid("F687BF9F-67FF-4471-897C-073F80341E29"), TypeLibType((short) 4240), InterfaceType((short) 2)]
    public interface __BlowFish
    {
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
        void Progress([In, Out] ref int Percent);
    }
}
