using System.Drawing;

namespace GaldaVan
{
    /// <summary>
    /// What Document.StartPage tells of the page it opened: the Graphics to draw on, its
    /// resolution and its rectangle in pixels.
    /// </summary>
    public class PageInfo
    {
        private Graphics _pageGraphics;
        private double _xDPI;
        private double _yDPI;
        private Rectangle _pageRectangle;

        public Graphics PageGraphics { get { return this._pageGraphics; } }
        public double xDPI { get { return this._xDPI; } }
        public double yDPI { get { return this._yDPI; } }
        public Rectangle PageRectangle { get { return this._pageRectangle; } }

        internal Graphics SetPageGraphics { set { this._pageGraphics = value; } }
        internal double SetxDPI { set { this._xDPI = value; } }
        internal double SetyDPI { set { this._yDPI = value; } }
        internal Rectangle SetPageRectangle { set { this._pageRectangle = value; } }
    }
}
