using System.Runtime.InteropServices;

namespace activelock1884
{
    /// <summary>
    /// The coclass interface of the cipher: its interface and its events, created as a
    /// BlowFishClass.
    /// </summary>
    [ComImport, Guid("D28EC304-E893-4C56-A76A-2856614DCE92"), CoClass(typeof(BlowFishClass))]
    public interface BlowFish : _BlowFish, __BlowFish_Event
    {
    }
}
