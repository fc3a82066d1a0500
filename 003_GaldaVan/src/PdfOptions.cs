using System;

namespace GaldaVan
{
    /// <summary>
    /// Each value is passed to the native renderer as a plain int, so these numbers must keep
    /// matching what the renderer expects.
    /// </summary>
    public enum PdfMagnification
    {
        //
        // Summary:
        //     Custom magnification.
        Custom = 4,
        //
        // Summary:
        //     Fit the page in the current window.
        Fitinwindow = 3,
        //
        // Summary:
        //     Page width fit in the current window.
        Fitwidth = 2,
        //
        // Summary:
        //     Visible page width fit in the current window.
        Fitvisible = 1,
        //
        // Summary:
        //     Default magnification.
        Default = 0
    }
    /// <summary>
    /// Passed to the native renderer as an int; changing a value changes the layout the renderer
    /// writes.
    /// </summary>
    public enum PdfPageLayout
    {
        //
        // Summary:
        //     2 columns, right column is the first
        TwoRColumn = 3,
        //
        // Summary:
        //     2 columns, left column is the first
        TwoLColumn = 2,
        //
        // Summary:
        //     Single column
        OneColumn = 1,
        //
        // Summary:
        //     Single page
        Single = 0
    }
    /// <summary>
    /// Passed to the native renderer as an int; the numbers, not the names, are what count.
    /// </summary>
    public enum PdfPageMode
    {
        //
        // Summary:
        //     Fullscreen mode (no menu and status bar)
        Fullscreen = 3,
        //
        // Summary:
        //     Show thumbnails
        Thumbs = 2,
        //
        // Summary:
        //     Show bookmarks
        Outlines = 1,
        //
        // Summary:
        //     Do not show
        None = 0
    }
    /// <summary>
    /// Passed as an int; the default in PdfOptions is OneDotThree, the lowest value.
    /// </summary>
    public enum PdfVersion
    {
        //
        // Summary:
        //     PDF 1.6
        OneDotsix = 3,
        //
        // Summary:
        //     PDF 1.5
        OneDotFive = 2,
        //
        // Summary:
        //     PDF 1.4
        OneDotFour = 1,
        //
        // Summary:
        //     PDF 1.3
        OneDotThree = 0
    }
    //
    // Summary:
    //     The structure that represents pdf document option.
    public class PdfOptions
    {
        //
        // Summary:
        //     Initializes a new instance of the GaldaVan.PdfOptions class.
        public PdfOptions()
        {
            // These defaults reach the renderer unchanged unless the caller overrides them.
            _version = PdfVersion.OneDotThree;
            _pdfcompress = true;
            _jpgcompress = true;
            // Null text fields reach the native side as null strings when the options are filled
            // in.
            _title = null;
            _subject = null;
            _author = null;
            _keywords = null;
            _pageMode = PdfPageMode.None;
            _pageLayout = PdfPageLayout.Single;
            // Pages are numbered from 1, so the document opens on the first page by default.
            _pageno = 1u;
            _magnification = PdfMagnification.Default;
            // CustomMag is taken as a percentage, so 100 means actual size. It is only meaningful
            // with PdfMagnification.Custom.
            _customMag = 100u;
            // Quality 100 is the highest JPEG setting. It applies when Jpgcompress is true.
            _JpgQuality = 100u;
        }

        private PdfVersion _version;
        private bool _pdfcompress;
        private bool _jpgcompress;
        private string _title;
        private string _subject;
        private string _author;
        private string _keywords;
        private PdfPageMode _pageMode;
        private PdfPageLayout _pageLayout;
        /// <summary>
        /// The generate and show flags are not set in the constructor, so they start false. That
        /// turns off all content generation flags and hides the menu bar, toolbar and window UI.
        /// </summary>
        private bool _pdfgenerateimage;
        private bool _pdfgeneratetext;
        private bool _pdfgenerateGraphics;
        private bool _pdfshowmenubar;
        private bool _pdfshowwindowui;
        private bool _pdfshowtoolbar;
        /// <summary>
        /// Unsigned, but later cast to int for the native structure, so values above int.MaxValue
        /// wrap to negative.
        /// </summary>
        private uint _pageno;
        private PdfMagnification _magnification;
        private uint _customMag;
        private uint _JpgQuality;

        //
        // Summary:
        //     Version of generated pdf
        public PdfVersion Version { get { return this._version; } set { this._version = value; } }
        //
        // Summary:
        //     Whether to use compressed PDF.Default is true
        public bool Pdfcompress { get { return this._pdfcompress; } set { this._pdfcompress = value; } }
        //
        // Summary:
        //     Whether to use compressed image in PDF.Default is true
        public bool Jpgcompress { get { return this._jpgcompress; } set { this._jpgcompress = value; } }
        //
        // Summary:
        //     PDF title
        public string Title { get { return this._title; } set { this._title = value; } }
        //
        // Summary:
        //     PDF subject
        public string Subject { get { return this._subject; } set { this._subject = value; } }
        //
        // Summary:
        //     PDF author
        public string Author { get { return this._author; } set { this._author = value; } }
        //
        // Summary:
        //     Keywords of PDF
        public string Keywords { get { return this._keywords; } set { this._keywords = value; } }
        //
        // Summary:
        //     PDF page mode: normal,Outline,Thumbnails,FullScreen
        public PdfPageMode PageMode { get { return this._pageMode; } set { this._pageMode = value; } }
        //
        // Summary:
        //     PDF page layout
        public PdfPageLayout PageLayout { get { return this._pageLayout; } set { this._pageLayout = value; } }
        //
        // Summary:
        //     PDF start on which page
        public uint PageNo { get { return this._pageno; } set { this._pageno = value; } }
        //
        // Summary:
        //     PDF magnification
        public PdfMagnification Magnification { get { return this._magnification; } set { this._magnification = value; } }

        //
        // Summary:
        //     Custom magnification
        public uint CustomMag { get { return this._customMag; } set { this._customMag = value; } }
        //
        // Summary:
        //     JPG quality
        public uint JpgQuality { get { return this._JpgQuality; } set { this._JpgQuality = value; } }

        //
        // Summary:
        //     generate image in PDF
        public bool PdfGenerateImage { get { return this._pdfgenerateimage; } set { this._pdfgenerateimage = value; } }
        //
        // Summary:
        //     generate graphics in PDF
        public bool PdfGenerateGraphics { get { return this._pdfgenerateGraphics; } set { this._pdfgenerateGraphics = value; } }
        //
        // Summary:
        //     generate text in PDF
        public bool PdfGenerateText { get { return this._pdfgeneratetext; } set { this._pdfgeneratetext = value; } }
        //
        // Summary:
        //     Pdf ShowMenuBar option
        public bool PdfShowMenuBar { get { return this._pdfshowmenubar; } set { this._pdfshowmenubar = value; } }
        //
        // Summary:
        //     Pdf ShowWindowUI option
        public bool PdfShowWindowUI { get { return this._pdfshowwindowui; } set { this._pdfshowwindowui = value; } }
        //
        // Summary:
        //     Pdf ShowToolbar option
        public bool PdfShowToolbar { get { return this._pdfshowtoolbar; } set { this._pdfshowtoolbar = value; } }
    }
}
