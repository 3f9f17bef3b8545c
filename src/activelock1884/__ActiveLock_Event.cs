using System.Runtime.InteropServices;

namespace activelock1884
{
    /// <summary>
    /// The .NET events of the __ActiveLock source interface; the event provider connects each
    /// handler to the component's connection point.
    /// </summary>
    [ComEventInterface(typeof(__ActiveLock), typeof(__ActiveLock_EventProvider)), ComVisible(false), TypeLibType((short) 16)]
    public interface __ActiveLock_Event
    {
        event __ActiveLock_RegistrationEventHandler Registration;
        event __ActiveLock_TransferenceEventHandler Transference;
        event __ActiveLock_InvalidDateEventHandler InvalidDate;
    }
}
