using System;
using System.Runtime.InteropServices;
using System.Drawing;

namespace GaldaVan
{
    /// <summary>
    /// Native calls return 1 for success and zero or a negative number for failure. CheckError maps
    /// these codes to exceptions.
    /// </summary>
    public enum Errors
    {
        //
        // Summary:
        //     File write error
        FileWrite = -17,
        //
        // Summary:
        //     File open error.
        FileOpen = -16,

        //
        // Summary:
        //     Invalid data.
        InvalidData = -15,

        //
        // Summary:
        //     Invalid font table.
        InvalidFontTable = -14,

        //
        // Summary:
        //     Not supported yet.
        NotSupported = -13,

        //
        // Summary:
        //     Internal error.
        InternalError = -12,

        //
        // Summary:
        //     Password lock error,In your client,this task can't be done
        PasswordLock = -11,

        //
        // Summary:
        //     Username lock error,Rendering could not complete with this username
        UserNameLock = -10,

        //
        // Summary:
        //     Operating system error,can't create new page
        CantCreatePage = -9,

        //
        // Summary:
        //     Rendering was cancelled by user
        UserAbort = -8,

        //
        // Summary:
        //     Structure's size is not right
        InvalidStructureSize = -7,

        //
        // Summary:
        //     Document is empty
        DocumentEmpty = -6,

        //
        // Summary:
        //     Document is closed
        DocumentClosed = -5,

        //
        // Summary:
        //     Document not closed when loading other a document
        DocumentNotClosed = -4,

        //
        // Summary:
        //     Page already closed
        PageAlreadyClosed = -3,

        //
        // Summary:
        //     Invalid parameter error
        InvalidParameter = -2,

        //
        // Summary:
        //     Memory is not enough.
        NoMemory = -1,

        //
        // Summary:
        //     Unknown Internal error
        Failure = 0,
        //
        // Summary:
        //     Success
        Success = 1,
        //
        // Summary:
        //     Unknown error
        Unknown = -100
    }

    /// <summary>
    /// Wraps one native document handle. Pages are opened with StartPage and closed with
    /// EndCurrentPage, and the document is finished with CloseDocument before DeleteDocument frees
    /// the handle.
    /// </summary>
    public class Document : IDisposable
    {
        //
        // Summary:
        //     To Rendering last page,please Set to this value before call BeginDoc
        public static uint LastPage;
        //
        // Summary:
        //     while Call Document.StartPage whether to generate pdp images.Since pdp images are always needed to be generated,normally you should set these value to 1.
        //     Otherwise if set to 0,you need to generate pdp images manually using Document.SetDocumentPdp.
        public static int GeneratePdpImages;

        //
        // Summary:
        //     Notify the progress of generating pdf
        public event EventHandler<DocumentProgressEventArgs> Progress;

        /// <summary>
        /// Null until the native side supplies a handle. DeleteDocument resets it to null.
        /// </summary>
        private IntPtr _galdaVanHandle;

        //
        // Summary:
        //     A virtual function,you can overwrite it and get progress
        public virtual void OnProgress(DocumentProgressEventArgs e)
        {
            // Handler exceptions propagate to the caller of OnProgress.
            this.raise_Progress(this, e);
        }

        //
        // Summary:
        //     Check errors
        //
        // Parameters:
        //   ret:
        //     error code
        //
        // Exceptions:
        //   T:GaldaVan.DocumentException:
        private static void CheckError(int ret)
        {
            // Only called with negative codes by the methods here. Each known code becomes a
            // DocumentException carrying that code.
            switch (ret)
            {
                case (int)Errors.FileWrite:
                    throw new DocumentException(Errors.FileWrite, "File write Error");
                case (int)Errors.FileOpen:
                    throw new DocumentException(Errors.FileOpen, "File open Error");
                case (int)Errors.InvalidData:
                    throw new DocumentException(Errors.InvalidData, "Invaled data");
                case (int)Errors.InvalidFontTable:
                    throw new DocumentException(Errors.InvalidFontTable , "Invaled font table");
                case (int)Errors.NotSupported:
                    throw new DocumentException(Errors.NotSupported, "Not Supported");
                case (int)Errors.InternalError:
                    throw new DocumentException(Errors.InternalError, "Internal Error");
                case (int)Errors.PasswordLock:
                    throw new DocumentException(Errors.PasswordLock, "Password lock Error");
                case (int)Errors.UserNameLock:
                    throw new DocumentException(Errors.UserNameLock, "Username lock Error");
                case (int)Errors.CantCreatePage:
                    throw new DocumentException(Errors.CantCreatePage, "Can't create page");
                case (int)Errors.UserAbort:
                    throw new DocumentException(Errors.UserAbort, "User abort");
                case (int)Errors.DocumentEmpty:
                    throw new DocumentException(Errors.DocumentEmpty, "Document empty");
                case (int)Errors.DocumentClosed:
                    throw new DocumentException(Errors.DocumentClosed, "Document closed");
                case (int)Errors.DocumentNotClosed:
                    throw new DocumentException(Errors.DocumentNotClosed, "Document not closed");
                case (int)Errors.PageAlreadyClosed:
                    throw new DocumentException(Errors.PageAlreadyClosed, "Page already close");
                case (int)Errors.InvalidParameter:
                    throw new DocumentException(Errors.InvalidParameter, "Invalid parameter");
                case (int)Errors.NoMemory:
                    throw new DocumentException(Errors.NoMemory, "No memory");
                case (int)Errors.Failure:
                    throw new DocumentException(Errors.Failure, "Faliure");
                default:
                    // Success returns quietly. Any code without a case above is reported as
                    // Unknown.
                    if (ret != 1)
                    {
                        throw new DocumentException(Errors.Unknown, "UnKnown");
                    }
                    break;
            }
        }

        //
        // Summary:
        //     Fill PdfOption parameter
        //
        // Parameters:
        //   pPdfOption:
        //     Pdf option parameter pointer
        //
        //   options:
        //     Document.PdfOptions object
        private void FillPdfOption(ref MZPDFOPTIONSW pPdfOption, PdfOptions options)
        {
            pPdfOption.StructSize = (uint)Marshal.SizeOf(typeof(MZPDFOPTIONSW));
            pPdfOption.Version = options.Version;
            pPdfOption.PDFCompress = options.Pdfcompress;
            pPdfOption.JPGCompress = options.Jpgcompress;
            pPdfOption.Title = options.Title;
            pPdfOption.Subject = options.Subject;
            pPdfOption.Author = options.Author;
            pPdfOption.Keywords = options.Keywords;
            pPdfOption.PageMode = options.PageMode;
            pPdfOption.PageLayout = options.PageLayout;
            pPdfOption.Page = options.PageNo;
            pPdfOption.Magnification = options.Magnification;
            pPdfOption.CustomMagnification = options.CustomMag;
            pPdfOption.JPGQuality = options.JpgQuality;
            // Content bit mask: image is 1, text is 2 and graphics is 4. For example, enabling
            // image and text gives 3, and enabling all three gives 7.
            pPdfOption.Flags = (options.PdfGenerateGraphics ? MzGenerateOptions.MZ_GENERATE_GRAPHICS : 0) | (options.PdfGenerateImage ? MzGenerateOptions.MZ_GENERATE_IMAGES : 0) | (options.PdfGenerateText ? MzGenerateOptions.MZ_GENERATE_TEXT : 0);
            // Inverted mask: a bit is set when the item is hidden. Toolbar is 1, menu bar is 2 and
            // window UI is 4, so the default all-false options give 7 and showing everything gives
            // 0.
            pPdfOption.Interface = (options.PdfShowMenuBar ? 0u : 2) | (options.PdfShowToolbar ? 0u : 1) | (options.PdfShowWindowUI ? 0u : 4);
        }

        //
        // Summary:
        //     Initializes a new instance of the GaldaVan.Document class.
        public Document()
        {
            // No native document exists yet; every native call receives this null handle until one
            // is assigned.
            _galdaVanHandle = IntPtr.Zero;
        }

        /// <summary>
        /// Close runs before Delete because Delete clears the handle, and Delete runs even when
        /// Close fails. Errors are swallowed so that Dispose never throws.
        /// </summary>
        private void DisposeAndNoThrow()
        {
            try
            {
                try
                {
                    this.CloseDocument();
                }
                finally
                {
                    this.DeleteDocument();
                }
            }
            catch (Exception)
            {
            }
        }

        //
        // Summary:
        //     Create the native document
        //
        // Exceptions:
        //   T:GaldaVan.DocumentException:
        public void CreateDocument()
        {
            IntPtr handle;
            int ret = MzPdfWrapper.mzCreateDocument(out handle);
            if (ret < 0)
            {
                CheckError(ret);
            }
            _galdaVanHandle = handle;
        }

        //
        // Summary:
        //     Start render a page with default information
        //
        // Parameters:
        //   uIndex:
        //     page number,begin from 1
        //
        //   dPageWidth:
        //     page width,default is point=1/72=0.353mm
        //
        //   dPageHeight:
        //     page height,default is point=1/72=0.353mm
        //
        //   pageInfo:
        //     Document.PageInfo object
        //
        //   nFlags:
        //     anti-anliasing text
        //
        // Returns:
        //     true when the page opened
        //
        // Exceptions:
        //   T:System.OutOfMemoryException:
        //
        //   T:GaldaVan.DocumentException:
        public bool StartPage(uint uIndex,double dPageWidth,double dPageHeight,PageInfo pageInfo,int nFlags)
        {
            MZPAGEINFO nativePageInfo = new MZPAGEINFO();
            nativePageInfo.uStructSize = (uint)Marshal.SizeOf(typeof(MZPAGEINFO));
            // The size goes in the first field so the native side can verify the structure it
            // receives.
            int ret = MzPdfWrapper.mzStartPage(_galdaVanHandle, uIndex, dPageWidth, dPageHeight, ref nativePageInfo, nFlags);
            if (ret < 0)
            {
                CheckError(ret);
            }
            // Page details are read only on an exact Success. Any other non-negative result leaves
            // pageInfo unchanged.
            if (ret == (int)Errors.Success)
            {
                // The native side provides a device context, which GDI+ wraps for drawing on the
                // page.
                pageInfo.SetPageGraphics = Graphics.FromHdc(nativePageInfo.hPageDC);
                pageInfo.SetxDPI = nativePageInfo.xDPI;
                pageInfo.SetyDPI = nativePageInfo.yDPI;
                // The native structure stores left, top, right and bottom. For example, 10, 20,
                // 610 and 820 give a 600 by 800 rectangle at (10, 20).
                RECT rcPagePx = nativePageInfo.rcPagePx;
                pageInfo.SetPageRectangle = Rectangle.FromLTRB(rcPagePx.left, rcPagePx.top, rcPagePx.right, rcPagePx.bottom);
            }
            return ret == (int)Errors.Success;
        }

        //
        // Summary:
        //     End current page
        //
        // Exceptions:
        //   T:GaldaVan.DocumentException:
        public void EndCurrentPage()
        {
            int ret = MzPdfWrapper.mzEndCurrentPage(_galdaVanHandle);
            if (ret < 0)
            {
                CheckError(ret);
            }
        }

        //
        // Summary:
        //     Finish Rendering and close document
        //
        // Exceptions:
        //   T:GaldaVan.DocumentException:
        public void CloseDocument()
        {
            int ret = MzPdfWrapper.mzCloseDocument(_galdaVanHandle);
            if (ret < 0)
            {
                CheckError(ret);
            }
        }

        //
        // Summary:
        //     Generate the pdf file of the closed document
        //
        // Parameters:
        //   fileName:
        //     pdf file name
        //
        //   options:
        //     Document.PdfOptions object, null for the defaults
        //
        // Exceptions:
        //   T:GaldaVan.DocumentException:
        public void GeneratePDF(string fileName, PdfOptions options)
        {
            MZPDFOPTIONSW pdfOption = new MZPDFOPTIONSW();
            FillPdfOption(ref pdfOption, options ?? new PdfOptions());
            // The delegate and the thunk handle stay alive until the native call returns.
            MzPdfWrapper.PDFProgressCallback callback = DocumentThunk.PDFProgressCallBack;
            IntPtr pData = new DocumentThunk(this).GetThunkHandle();
            int ret;
            try
            {
                ret = MzPdfWrapper.mzGeneratePDFW(_galdaVanHandle, fileName, ref pdfOption, callback, pData);
            }
            finally
            {
                GC.KeepAlive(callback);
                DocumentThunk.FreeThunkHandle(pData);
            }
            if (ret < 0)
            {
                CheckError(ret);
            }
        }

        //
        // Summary:
        //     Close document and release resource
        //
        // Exceptions:
        //   T:GaldaVan.DocumentException:
        public void DeleteDocument()
        {
            int ret = MzPdfWrapper.mzDeleteDocument(_galdaVanHandle);
            // The handle is cleared before the error check, so a throw still leaves the object
            // without a stale handle.
            _galdaVanHandle = IntPtr.Zero;
            if (ret < 0)
            {
                CheckError(ret);
            }
        }

        //
        // Summary:
        //     Unlock key
        //
        // Parameters:
        //   UserName:
        //     User name
        //
        //   Password:
        //     Pass word
        //
        // Exceptions:
        //   T:System.OutOfMemoryException:
        //
        //   T:GaldaVan.DocumentException:
        public unsafe static void UnlockKey(string UserName, string Password)
        {
            // The wrapper passes ANSI copies to the native call. The user name and password are
            // never stored.
            int num = MzPdfWrapper.mzUnlockKey(UserName, Password);
            if (num < 0)
            {
                CheckError(num);
            }
        }


        protected void raise_Progress(object value0, DocumentProgressEventArgs value1)
        {
            // The handler is copied to a local first, so an unsubscribe between the null check and
            // the call cannot cause a null invocation.
            EventHandler<DocumentProgressEventArgs> eventHandler = Progress;
            if (eventHandler != null)
            {
                eventHandler(value0, value1);
            }
        }

        //
        // Summary:
        //     Call Dispose
        //
        // Parameters:
        //   disposing:
        protected virtual void Dispose(bool disposing)
        {
            // There is no finalizer, so the native document is released only through an explicit
            // Dispose.
            if (disposing)
            {
                this.DisposeAndNoThrow();
            }
        }

        //
        // Summary:
        //     Releases all resources used by the GaldaVan.Document.
        public void Dispose()
        {
            this.Dispose(disposing: true);
            GC.SuppressFinalize(this);
        }

        static Document()
        {
            // 1 makes StartPage generate pdp images automatically, which is the setting the
            // field's summary recommends.
            Document.GeneratePdpImages = 1;
            // uint.MaxValue is the sentinel meaning "last page" and cannot be a real page index.
            Document.LastPage = uint.MaxValue;
        }
    }
}
