/*
 * Declares the entry points of the native PDF library through P/Invoke. mzCreateDocument returns a
 * document handle, and the other document calls take that handle: start and end pages, generate
 * the file with options and a progress callback, then close and delete. Every call returns an int
 * status, and handles stay raw IntPtr values that the caller owns. The declarations also cover
 * license unlocking, a DPI query and link insertion on a device context. The progress delegate is
 * declared cdecl and is given alongside a user-data pointer.
 */
using System;
using System.Runtime.InteropServices;

namespace GaldaVan
{
    public class MzPdfWrapper
    {
        /// <summary>
        /// The DLL is located by the normal native search when one of these imports is first
        /// called; if it cannot be found, the call throws DllNotFoundException.
        /// </summary>
        private const string apiDllName = "mzPDFLib.dll";

        /// <summary>
        /// 创建文档对象
        /// </summary>
        /// <param name="phDocument">返回文档句柄</param>
        /// <returns>参考 mzPDF.h里 MZ_STATUS编号</returns>
        [DllImport(apiDllName, EntryPoint = "mzCreateDocument")]
        public static extern int mzCreateDocument(out IntPtr phDocument);

        /// <summary>
        /// 关闭document对象
        /// </summary>
        /// <param name="phDocument">文档句柄</param>
        [DllImport(apiDllName, EntryPoint = "mzCloseDocument")]
        public static extern int mzCloseDocument(IntPtr phDocument);

        /// <summary>
        /// 结束当前页
        /// </summary>
        /// <param name="phDocument">文档句柄</param>
        [DllImport(apiDllName, EntryPoint = "mzEndCurrentPage")]
        public static extern int mzEndCurrentPage(IntPtr phDocument);

        /// <summary>
        /// 释放文档对象使用的内存
        /// </summary>
        [DllImport(apiDllName, EntryPoint = "mzDeleteDocument")]
        public static extern int mzDeleteDocument(IntPtr phDocument);

        /// <summary>
        /// No calling convention or CharSet is given, so the platform default applies. MZPAGEINFO
        /// is passed by reference, so the caller sees any changes the native side makes to it after
        /// the call.
        /// </summary>
        [DllImport(apiDllName, EntryPoint = "mzStartPage")]
        public static extern int mzStartPage(
            IntPtr hDocument, //文档句柄
            uint uIndex, //页码编号
            double dPageWidth, //字符方式给定的页面宽度，0xff也表示可以为页面指定对齐参考
            double dPageHeight, //字符方式给定的页面高度，为0作为函数调用失败处理，如果为0xff则表示页面高度应为浏览器窗口可视区域高度
            ref MZPAGEINFO pPageInfo, //页面信息
            int nFlags // 0 表示文档中通常的页面，1表示是特殊的插入页面，这种页面在生成文档时会使用与前后页面不一样的Drawing模型
            );

        /// <summary>
        /// 校验使用许可信息
        /// </summary>
        /// <param name="pUserName">和ulocklib.dll的Username参数一样</param>
        /// <param name="pPassword">和ulocklib.dll的PassWord参数一样</param>
        [DllImport(apiDllName, EntryPoint = "mzUnlockKey", CharSet = CharSet.Ansi)]
        public static extern int mzUnlockKey(string pUserName, string pPassword);

        /// <summary>
        /// 获取系统网页显示的DPI
        /// </summary>
        [DllImport(apiDllName, EntryPoint = "mzGetDPI")]
        public static extern int mzGetDPI(ref float pxDPI, ref float pyDPI);

        /// <summary>
        /// Takes a device-context handle rather than a document handle. The URL is marshalled as an
        /// ANSI string, and the link area is passed as a RECT by reference.
        /// </summary>
        [DllImport(apiDllName, EntryPoint = "mzInsertLink", CharSet = CharSet.Ansi)]
        public static extern int mzInsertLink(IntPtr hdc, [MarshalAs(UnmanagedType.LPStr)] string pszUrl, ref RECT pRect, uint dFlags);

        //---------------------------------------------------------------------------
        // MZPDFOPTIONSW functions
        //---------------------------------------------------------------------------
        [DllImport(apiDllName, EntryPoint = "mzGeneratePDFW", CharSet = CharSet.Unicode)]
        public static extern int mzGeneratePDFW(IntPtr hDocument, string pFileName, ref MZPDFOPTIONSW pOptions, PDFProgressCallback pCallback, IntPtr pUserData);

        /// <summary>
        /// 属性页面声明函数指针
        /// （页面索引，总的，文档句柄和数据棒）
        /// </summary>
        [UnmanagedFunctionPointer(CallingConvention.Cdecl)]
        public delegate int PDFProgressCallback(IntPtr phDocument, int currentPage, int totalPage, int currentPageProgress, IntPtr pData);
    }
}
