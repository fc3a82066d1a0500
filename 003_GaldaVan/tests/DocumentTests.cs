/*
 * Drives Document through its required order of calls (CreateDocument, StartPage and
 * EndCurrentPage for each page, CloseDocument, then GeneratePDF and optionally DeleteDocument) and
 * checks the written PDFs. Some checks use the pdfinfo, pdftoppm and qpdf tools, which must be on
 * the PATH; others search the raw file text for exact dictionary fragments. Each test gets its own
 * temporary folder, made in the constructor and removed with all its files in Dispose. The last
 * test calls the native functions directly, where 1 means success.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;
using GaldaVan;
using Xunit;

namespace GaldaVan.Tests
{
    public class DocumentTests : IDisposable
    {
        /// <summary>
        /// A fresh GUID per test instance keeps parallel or repeated runs from sharing files.
        /// </summary>
        private readonly string _dir = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"));

        public DocumentTests() { Directory.CreateDirectory(_dir); }

        public void Dispose() { Directory.Delete(_dir, true); }

        private string FilePath(string name) { return Path.Combine(_dir, name); }

        /// A closed document whose pages are given as width and height in inches, each with a black
        /// square in its top left inch.
        private static Document ClosedDocument(params double[] sizes)
        {
            Document doc = new Document();
            doc.CreateDocument();
            // Sizes come as width and height pairs, so an odd count would index past the end; no
            // sizes at all gives a closed document with no pages.
            for (int i = 0; i < sizes.Length; i += 2)
            {
                PageInfo pageInfo = new PageInfo();
                Assert.True(doc.StartPage(Document.LastPage, sizes[i], sizes[i + 1], pageInfo, 0));
                // A square xDPI wide and yDPI high is one inch whatever resolution the page
                // reports.
                pageInfo.PageGraphics.FillRectangle(Brushes.Black, 0, 0, (float)pageInfo.xDPI, (float)pageInfo.yDPI);
                doc.EndCurrentPage();
            }
            doc.CloseDocument();
            return doc;
        }

        private static string Run(string program, string arguments)
        {
            ProcessStartInfo start = new ProcessStartInfo(program, arguments) { UseShellExecute = false, RedirectStandardOutput = true };
            using (Process process = Process.Start(start))
            {
                // Reading all output before WaitForExit keeps a full pipe buffer from blocking the
                // child.
                string output = process.StandardOutput.ReadToEnd();
                process.WaitForExit();
                // A nonzero exit, such as qpdf finding a damaged file, fails the test.
                Assert.Equal(0, process.ExitCode);
                return output;
            }
        }

        /// <summary>
        /// ISO-8859-1 maps each byte to one character, so binary streams don't disturb searching
        /// for the ASCII dictionary text.
        /// </summary>
        private static string Text(string file) { return Encoding.GetEncoding("ISO-8859-1").GetString(File.ReadAllBytes(file)); }

        [Fact]
        public void DocumentOfTwoPagesIsWrittenAndReadsBack()
        {
            string file = FilePath("two.pdf");
            using (Document doc = ClosedDocument(8.5, 11, 4, 6))
            {
                doc.GeneratePDF(file, new PdfOptions { Version = PdfVersion.OneDotFour, Jpgcompress = false, Title = "Two pages" });
                doc.DeleteDocument();
            }
            string info = Run("pdfinfo", "-f 1 -l 2 " + file);
            Assert.Contains("Pages:           2", info);
            // Points are 72 per inch: 8.5 by 11 inches gives 612 by 792, and 4 by 6 gives 288 by
            // 432.
            Assert.Contains("Page    1 size:  612 x 792 pts", info);
            Assert.Contains("Page    2 size:  288 x 432 pts", info);
            Assert.Contains("PDF version:     1.4", info);
            Assert.Contains("Title:           Two pages", info);

            // What was drawn on the page is on the PDF page: black at the top left, white below.
            Run("pdftoppm", "-png -r 96 -f 1 -l 1 -singlefile " + file + " " + FilePath("page"));
            using (Bitmap page = new Bitmap(FilePath("page.png")))
            {
                // At 96 dpi a page 8.5 inches wide renders as 8.5 × 96 = 816 pixels.
                Assert.Equal(816, page.Width);
                // (40, 40) lies inside the black 96 by 96 pixel inch; (40, 400) lies well below
                // it.
                Assert.Equal(Color.Black.ToArgb(), page.GetPixel(40, 40).ToArgb());
                Assert.Equal(Color.White.ToArgb(), page.GetPixel(40, 400).ToArgb());
            }
        }

        [Fact]
        public void StartPageInsertsAtItsIndexAndLastPageAppends()
        {
            string file = FilePath("order.pdf");
            using (Document doc = new Document())
            {
                doc.CreateDocument();
                doc.StartPage(Document.LastPage, 2, 2, new PageInfo(), 0);
                doc.StartPage(Document.LastPage, 3, 3, new PageInfo(), 0);
                // Index 1 puts the one-inch page before the two already added. None of these pages
                // is ended with EndCurrentPage, yet closing and generating still succeed.
                doc.StartPage(1, 1, 1, new PageInfo(), 0);
                doc.CloseDocument();
                doc.GeneratePDF(file, null);
            }
            string text = Text(file);
            // Page boxes in points: 1 inch is 72, 2 is 144, 3 is 216, so increasing positions in
            // the file mean page order 1, 2, 3.
            int first = text.IndexOf("[0 0 72 72]"), second = text.IndexOf("[0 0 144 144]"), third = text.IndexOf("[0 0 216 216]");
            Assert.True(first > 0 && first < second && second < third);
        }

        [Fact]
        public void OptionsReachTheCatalogAndViewerPreferences()
        {
            string file = FilePath("options.pdf");
            PdfOptions options = new PdfOptions
            {
                Version = PdfVersion.OneDotsix, Jpgcompress = false, Title = "T", Subject = "S", Author = "A", Keywords = "K",
                PageMode = PdfPageMode.Thumbs, PageLayout = PdfPageLayout.TwoLColumn, PageNo = 2,
                Magnification = PdfMagnification.Custom, CustomMag = 150, PdfShowToolbar = false, PdfShowMenuBar = true, PdfShowWindowUI = false
            };
            using (Document doc = ClosedDocument(1, 1, 1, 1))
            {
                doc.GeneratePDF(file, options);
            }
            string text = Text(file);
            Assert.StartsWith("%PDF-1.6", text);
            // CustomMag 150 becomes the zoom 1.5 in the destination of the opening page.
            Assert.Contains("/PageMode /UseThumbs /PageLayout /TwoColumnLeft /OpenAction [7 0 R /XYZ null null 1.5]", text);
            // The Show flags are written inverted: PdfShowMenuBar true gives HideMenubar false.
            Assert.Contains("/HideToolbar true /HideMenubar false /HideWindowUI true", text);
            // Info strings are written as UTF-16BE hex behind the FEFF byte order mark; "T" is
            // 0054.
            Assert.Contains("/Title <FEFF0054> /Subject <FEFF0053> /Author <FEFF0041> /Keywords <FEFF004B>", text);
            // With Jpgcompress off, images are stored Flate-compressed at 8 bits per component.
            Assert.Contains("/BitsPerComponent 8 /Filter /FlateDecode", text);
            Run("qpdf", "--check " + file);
        }

        [Fact]
        public void NoOptionsGiveTheDefaultsOfPdfOptions()
        {
            string file = FilePath("defaults.pdf");
            using (Document doc = ClosedDocument(1, 1))
            {
                doc.GeneratePDF(file, null);
            }
            string text = Text(file);
            // With null options the file is version 1.3, every Hide flag is true, images are JPEG
            // (DCTDecode) and an empty title writes no /Title entry.
            Assert.StartsWith("%PDF-1.3", text);
            Assert.Contains("/PageMode /UseNone /PageLayout /SinglePage /OpenAction [4 0 R /XYZ null null null]", text);
            Assert.Contains("/HideToolbar true /HideMenubar true /HideWindowUI true", text);
            Assert.Contains("/Filter /DCTDecode", text);
            Assert.DoesNotContain("/Title", text);
        }

        [Fact]
        public void ProgressReportsEachPageOfTheTotal()
        {
            List<string> reports = new List<string>();
            using (Document doc = ClosedDocument(1, 1, 1, 1))
            {
                doc.Progress += (sender, e) => reports.Add(e.CurrentPage + "/" + e.TotalPage + " " + e.CurrentPageProgress);
                doc.GeneratePDF(FilePath("progress.pdf"), null);
            }
            // One report per page, each at 100 for that page, with the total of 2.
            Assert.Equal(new[] { "1/2 100", "2/2 100" }, reports);
        }

        [Fact]
        public void CancelInProgressAbortsAndLeavesNoFile()
        {
            string file = FilePath("cancel.pdf");
            int reports = 0;
            using (Document doc = ClosedDocument(1, 1, 1, 1))
            {
                // Cancel is set at the first report; the count checked below shows no second
                // report is raised.
                doc.Progress += (sender, e) => { reports++; e.Cancel = true; };
                DocumentException error = Assert.Throws<DocumentException>(() => doc.GeneratePDF(file, null));
                Assert.Equal(Errors.UserAbort, error.Error);
                Assert.Equal("User abort", error.Descreption);
            }
            Assert.Equal(1, reports);
            // The partly written file is removed after the abort.
            Assert.False(File.Exists(file));
        }

        [Fact]
        public void FailingCallsBecomeDocumentExceptions()
        {
            using (Document doc = new Document())
            {
                doc.CreateDocument();
                // No page is open, so there is nothing to end.
                DocumentException error = Assert.Throws<DocumentException>(() => doc.EndCurrentPage());
                Assert.Equal(Errors.PageAlreadyClosed, error.Error);
                Assert.Equal("Page already close", error.Descreption);
                doc.StartPage(Document.LastPage, 1, 1, new PageInfo(), 0);
                // A page is still open, so the document cannot be generated yet.
                Assert.Equal(Errors.DocumentNotClosed, Assert.Throws<DocumentException>(() => doc.GeneratePDF(FilePath("open.pdf"), null)).Error);
                // A width of zero is refused.
                Assert.Equal(Errors.InvalidParameter, Assert.Throws<DocumentException>(() => doc.StartPage(Document.LastPage, 0, 1, new PageInfo(), 0)).Error);
                doc.CloseDocument();
                // A missing folder fails at opening the file.
                Assert.Equal(Errors.FileOpen, Assert.Throws<DocumentException>(() => doc.GeneratePDF(FilePath("no/such/folder.pdf"), null)).Error);
                // Once closed, the document takes no more pages.
                DocumentException closed = Assert.Throws<DocumentException>(() => doc.StartPage(Document.LastPage, 1, 1, new PageInfo(), 0));
                Assert.Equal(Errors.DocumentClosed, closed.Error);
                Assert.Equal("Document closed", closed.Descreption);
            }
            using (Document empty = ClosedDocument())
            {
                Assert.Equal(Errors.DocumentEmpty, Assert.Throws<DocumentException>(() => empty.GeneratePDF(FilePath("empty.pdf"), null)).Error);
            }
        }

        [Fact]
        public void UnlockKeyIsRefused()
        {
            // The key is refused whatever its value.
            DocumentException error = Assert.Throws<DocumentException>(() => Document.UnlockKey("reportdemo", "any key"));
            Assert.Equal(Errors.PasswordLock, error.Error);
        }

        [Fact]
        public void DisposeClosesAndDeletesWithoutThrowing()
        {
            Document doc = new Document();
            doc.CreateDocument();
            doc.StartPage(Document.LastPage, 1, 1, new PageInfo(), 0);
            doc.Dispose();
            // A second Dispose must not throw.
            doc.Dispose();
            // Deleted: the handle is gone, so the next call is refused.
            Assert.Equal(Errors.InvalidParameter, Assert.Throws<DocumentException>(() => doc.CloseDocument()).Error);
        }

        [Fact]
        public void NativeSurfaceGivesDpiAndInsertsLinks()
        {
            float x = 0, y = 0;
            // Both axes report 96 dpi here.
            Assert.Equal(1, MzPdfWrapper.mzGetDPI(ref x, ref y));
            Assert.Equal(96f, x);
            Assert.Equal(96f, y);

            IntPtr doc;
            Assert.Equal(1, MzPdfWrapper.mzCreateDocument(out doc));
            // The size field is set to the marshalled size of the struct before the call.
            MZPAGEINFO pageInfo = new MZPAGEINFO { uStructSize = (uint)Marshal.SizeOf(typeof(MZPAGEINFO)) };
            Assert.Equal(1, MzPdfWrapper.mzStartPage(doc, Document.LastPage, 1, 1, ref pageInfo, 0));
            RECT rect = new RECT { left = 0, top = 0, right = 48, bottom = 24 };
            Assert.Equal(1, MzPdfWrapper.mzInsertLink(pageInfo.hPageDC, "http://localhost/a(b)", ref rect, 0));
            // A handle that is not a page's device context gives -2 instead of 1.
            Assert.Equal(-2, MzPdfWrapper.mzInsertLink(new IntPtr(1), "http://localhost/", ref rect, 0));
            Assert.Equal(1, MzPdfWrapper.mzCloseDocument(doc));
            MZPDFOPTIONSW options = new MZPDFOPTIONSW { StructSize = (uint)Marshal.SizeOf(typeof(MZPDFOPTIONSW)), Page = 1 };
            string file = FilePath("link.pdf");
            Assert.Equal(1, MzPdfWrapper.mzGeneratePDFW(doc, file, ref options, null, IntPtr.Zero));
            Assert.Equal(1, MzPdfWrapper.mzDeleteDocument(doc));
            // 48 by 24 pixels at 96 dpi is 36 by 18 points. PDF y runs up from the bottom of the
            // 72-point page, so the top edge 0 becomes 72 and the bottom edge becomes 72 − 18 =
            // 54. The URL's parentheses are escaped with backslashes inside the PDF literal
            // string.
            Assert.Contains("/Subtype /Link /Rect [0 54 36 72] /Border [0 0 0] /A << /S /URI /URI (http://localhost/a\\(b\\)) >>", Text(file));
        }
    }
}
