/*
 * Page description passed by reference to mzStartPage. Pack = 1 lays out the size field, device
 * context handle, horizontal and vertical DPI and page rectangle back to back.
 */
using System;
using System.Runtime.InteropServices;

namespace GaldaVan
{
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public struct MZPAGEINFO
    {
        public uint uStructSize;
        //设备句柄，用于生成PDF
        public IntPtr hPageDC;

        public double xDPI;
        public double yDPI;
        //页面大小，坐标值为PD单位
        public RECT rcPagePx;
    }
}
