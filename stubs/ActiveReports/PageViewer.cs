// Stand-in for DataDynamics ActiveReports: a control that shows one page of a report document, fitted to its size.
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace DataDynamics.ActiveReports.Document
{
    public class PageViewer : Control
    {
        private Document document;
        private int pageIndex;

        public PageViewer()
        {
            DoubleBuffered = true;
            ResizeRedraw = true;
            BackColor = Color.DimGray;
        }

        // Showing a document starts at its first page.
        public Document Document
        {
            get { return document; }
            set { document = value; pageIndex = 0; Invalidate(); }
        }

        public int PageCount => document == null ? 0 : document.Pages.Count;

        // Zero-based; kept within the document's pages.
        public int PageIndex
        {
            get { return pageIndex; }
            set { pageIndex = Math.Max(0, Math.Min(value, PageCount - 1)); Invalidate(); }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (PageCount == 0) return;
            var page = document.Pages[pageIndex];
            var scale = Math.Min((ClientSize.Width - 16) / page.Width, (ClientSize.Height - 16) / page.Height);
            if (scale <= 0) return;
            var g = e.Graphics;
            g.SmoothingMode = SmoothingMode.AntiAlias;
            g.TranslateTransform((ClientSize.Width - page.Width * scale) / 2, (ClientSize.Height - page.Height * scale) / 2);
            g.ScaleTransform(scale, scale);
            g.FillRectangle(Brushes.White, 0, 0, page.Width, page.Height);
            page.Draw(g);
        }
    }
}
