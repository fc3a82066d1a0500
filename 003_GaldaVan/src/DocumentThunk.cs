/*
 * Routes native progress callbacks back to a managed Document. A GCHandle to the thunk is passed
 * as the native user-data pointer, and the static callback recovers the thunk from it, raises the
 * receiver's progress notification and turns the handler's Cancel choice into a return code.
 */
using System;
using System.Runtime.InteropServices;

namespace GaldaVan
{
    public class DocumentThunk
    {
        private readonly Document _receiver;

        public DocumentThunk(Document receiver) => _receiver = receiver ?? throw new ArgumentNullException(nameof(receiver));

        public static int PDFProgressCallBack(IntPtr phDocument, int nCurrentPage, int nTotalPage, int nCurrentPageProgress, IntPtr pData)
        {
            var dt = (DocumentThunk)GCHandle.FromIntPtr(pData).Target;
            var e = new DocumentProgressEventArgs(nCurrentPage, nTotalPage, nCurrentPageProgress);
            dt._receiver.OnProgress(e);

            // For example, a handler that sets Cancel = true makes this return 1; otherwise it
            // returns 0.
            return e.Cancel ? 1 : 0;
        }

        /// <summary>
        /// Each call allocates a new normal handle that keeps this thunk alive until
        /// FreeThunkHandle is called with the returned pointer.
        /// </summary>
        public IntPtr GetThunkHandle() => GCHandle.ToIntPtr(GCHandle.Alloc(this));

        public static void FreeThunkHandle(IntPtr pData)
        {
            var handle = GCHandle.FromIntPtr(pData);
            if (handle.IsAllocated)
            {
                handle.Free();
            }
        }
    }
}
