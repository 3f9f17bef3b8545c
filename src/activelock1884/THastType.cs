/*
 * Enumerates six hash-type choices as COM-visible integer values 0 through 5, named by SHA1 or MD5
 * variant.
 */
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;

namespace activelock1884
{
    [GuidAttribute("6C1AFDF7-5CA1-43A4-BE5C-1A4A5917D336")]
    public enum THastType : int
    {
        htSHA1AA1 = 0,
        htSHA1AA2 = 1,
        htMD5AA1 = 2,
        htMD5AA2 = 3,
        htMD5AB1 = 4,
        htMD5AB2 = 5,
    }
}
