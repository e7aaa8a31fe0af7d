// Stand-in for DevExpress printing (XtraPrinting): a link builds a document of a grid's rows in a
// printing system, and a print control shows its pages as a plain preview.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Internal;
using DevExpress.XtraGrid;

namespace DevExpress.XtraPrinting
{
    /// <summary>Holds the document that a link created.</summary>
    public class PrintingSystem : Component
    {
        private TableData document;

        /// <summary>The rows of the document (null until a link creates it).</summary>
        public TableData Document
        {
            get { return document; }
            internal set { document = value; DocumentChanged?.Invoke(this, EventArgs.Empty); }
        }

        public event EventHandler DocumentChanged;
    }

    /// <summary>Makes a document of its Component (a GridControl's rows) in its printing system.</summary>
    public class PrintableComponentLink : Component
    {
        public PrintableComponentLink() { }
        public PrintableComponentLink(PrintingSystem printingSystem) { PrintingSystem = printingSystem; }

        public PrintingSystem PrintingSystem { get; set; }
        public IComponent Component { get; set; }

        public void CreateDocument()
        {
            // Only a GridControl yields rows here; any other Component, or none, gives an empty
            // document. DevExpress prints any component that implements its IPrintable interface.
            var grid = Component as GridControl;
            PrintingSystem.Document = TableData.From(grid?.DataSource);
        }
    }
}

namespace DevExpress.XtraPrinting.Control
{
    /// <summary>A scrollable preview of its printing system's document: the pages one below another.</summary>
    public class PrintControl : Panel
    {
        private PrintingSystem printingSystem;
        private readonly List<Bitmap> pages = new List<Bitmap>();

        public PrintControl()
        {
            AutoScroll = true;
            BackColor = Color.DarkGray;
            DoubleBuffered = true;
        }

        public PrintingSystem PrintingSystem
        {
            get { return printingSystem; }
            set
            {
                if (printingSystem != null) printingSystem.DocumentChanged -= Render;
                printingSystem = value;
                if (value != null) value.DocumentChanged += Render;
                Render(this, EventArgs.Empty);
            }
        }

        /// <summary>The pages of the preview.</summary>
        public int PageCount { get { return pages.Count; } }

        private void Render(object sender, EventArgs e)
        {
            foreach (var page in pages) page.Dispose();
            pages.Clear();
            var table = printingSystem?.Document;
            if (table != null)
            {
                const float scale = 96f / 72; // pixels of a 96 dpi page per point
                using (var regular = new Font(FontFamily.GenericSansSerif, 7))
                using (var bold = new Font(regular, FontStyle.Bold))
                using (var probe = new Bitmap(1, 1))
                using (var measurer = Graphics.FromImage(probe))
                {
                    var format = StringFormat.GenericTypographic;
                    float lineHeight = regular.GetHeight(measurer) / scale;
                    foreach (var cells in TableLayout.Pages(table, (s, b) => measurer.MeasureString(s, b ? bold : regular, int.MaxValue, format).Width / scale, lineHeight))
                    {
                        var bitmap = new Bitmap((int)(TableLayout.PageWidth * scale), (int)(TableLayout.PageHeight * scale));
                        using (var g = Graphics.FromImage(bitmap))
                        {
                            g.Clear(Color.White);
                            foreach (var cell in cells)
                            {
                                var box = new RectangleF(cell.X * scale, cell.Y * scale, cell.Width * scale, cell.Height * scale);
                                if (cell.Header) g.FillRectangle(Brushes.LightGray, box);
                                g.DrawRectangle(Pens.Gray, box.X, box.Y, box.Width, box.Height);
                                for (int i = 0; i < cell.Lines.Length; i++)
                                    g.DrawString(cell.Lines[i], cell.Header ? bold : regular, Brushes.Black,
                                        (cell.X + TableLayout.Pad) * scale, (cell.Y + TableLayout.Pad + i * lineHeight) * scale, format);
                            }
                        }
                        pages.Add(bitmap);
                    }
                }
            }
            AutoScrollMinSize = new Size(pages.Count == 0 ? 0 : pages[0].Width + 20, pages.Count * ((pages.Count == 0 ? 0 : pages[0].Height) + 10) + 10);
            Invalidate();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            int y = 10 + AutoScrollPosition.Y;
            foreach (var page in pages)
            {
                e.Graphics.DrawImage(page, 10 + AutoScrollPosition.X, y, page.Width, page.Height);
                y += page.Height + 10;
            }
        }
    }
}
