using System.Runtime.InteropServices;

namespace activelock1884
{
    /// <summary>
    /// The coclass interface: it joins the licence object's interface and its events, and
    /// CoClass lets callers write New ActiveLock for an ActiveLockClass.
    /// </summary>
    [ComImport, Guid("5C72A993-C5C0-4D07-A882-F9D86C163D0B"), CoClass(typeof(ActiveLockClass))]
    public interface ActiveLock : _ActiveLock, __ActiveLock_Event
    {
    }
}
