using System.Runtime.InteropServices;

namespace activelock1884
{
    /// <summary>
    /// The .NET event of the __BlowFish source interface, connected by the event provider.
    /// </summary>
    [ComEventInterface(typeof(__BlowFish), typeof(__BlowFish_EventProvider)), ComVisible(false), TypeLibType((short) 16)]
    public interface __BlowFish_Event
    {
        event __BlowFish_ProgressEventHandler Progress;
    }
}
