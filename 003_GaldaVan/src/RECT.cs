/*
 * Holds four ints in left, top, right, bottom order, packed with no padding, for page bounds and
 * link areas.
 */
using System.Runtime.InteropServices;

namespace GaldaVan
{
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public struct RECT
    {
        public int left;
        public int top;
        public int right;
        public int bottom;
    };
}
