/*
 * Carries one progress report from PDF generation: the current page, the total page count,
 * progress within the current page, and a writable Cancel flag that a handler can set to request a
 * stop. The class also declares its own Progress event and a stdcall callback delegate type.
 */
using System;
using System.Runtime.InteropServices;

namespace GaldaVan
{
    public class DocumentProgressEventArgs: EventArgs
    {
        public int CurrentPage { get; }
        public int TotalPage { get; }
        public int CurrentPageProgress { get; }
        public bool Cancel { get; set; }

        public DocumentProgressEventArgs(int currentPage, int totalPage, int currentPageProgress)
        {
            CurrentPage = currentPage;
            TotalPage = totalPage;
            CurrentPageProgress = currentPageProgress;
            Cancel = false;  // 默认为不取消
        }

        public event EventHandler<DocumentProgressEventArgs> Progress;

        public void OnProgress(DocumentProgressEventArgs args)
        {
            // With no subscribers this does nothing; handlers get this instance as sender and the
            // given args, so a Cancel set by any handler is visible to the caller afterwards.
            Progress?.Invoke(this, args);
        }

        [UnmanagedFunctionPointer(CallingConvention.StdCall)]
        public delegate int PDFProgressCallbackDelegate(IntPtr documentHandle, int currentPage, int totalPages, int currentPageProgress, IntPtr userData);
    }
}
