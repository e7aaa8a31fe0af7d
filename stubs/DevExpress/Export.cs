// Stand-in for DevExpress's export and print layout (DevExpress.Internal here): the rows of a
// grid as text, laid out in pages for the print preview and the PDF, and written to Excel through
// NPOI, to PDF through PDFsharp and to RTF by a short writer of its own.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using NPOI.HSSF.UserModel;
using NPOI.SS.UserModel;
using NPOI.XSSF.UserModel;
using PdfSharp.Drawing;
using PdfSharp.Fonts;
using PdfSharp.Pdf;

namespace DevExpress.Internal
{
    /// <summary>A grid's rows as text: a header per public property, a row per listed object.</summary>
    public class TableData
    {
        public string[] Headers { get; private set; }
        public List<string[]> Rows { get; private set; }

        public static TableData From(object dataSource)
        {
            // A data source that is not an IList, such as a DataTable, gives a table with no
            // columns and no rows here. A DevExpress grid exports whatever source it is bound to.
            var list = dataSource as IList ?? new object[0];
            // Columns here are every browsable property of the listed objects, under their display
            // names, rather than the columns a DevExpress view shows. Each value becomes text in
            // the current culture.
            var props = ListBindingHelper.GetListItemProperties(list).Cast<PropertyDescriptor>().Where(p => p.IsBrowsable).ToArray();
            return new TableData
            {
                Headers = props.Select(p => p.DisplayName).ToArray(),
                Rows = list.Cast<object>().Select(o => props.Select(p => Convert.ToString(p.GetValue(o), CultureInfo.CurrentCulture) ?? "").ToArray()).ToList(),
            };
        }
    }

    /// <summary>A cell placed on a page: its box (points) and its wrapped lines.</summary>
    public class PlacedCell
    {
        public float X, Y, Width, Height;
        public string[] Lines;
        public bool Header;
    }

    /// <summary>Lays a table out on landscape A4 pages (points): columns by their text, capped, wrapped.</summary>
    public static class TableLayout
    {
        public const float PageWidth = 842, PageHeight = 595, Margin = 28, Pad = 2;

        public static List<List<PlacedCell>> Pages(TableData table, Func<string, bool, float> measure, float lineHeight)
        {
            var pages = new List<List<PlacedCell>>();
            int n = table.Headers.Length;
            if (n == 0) return pages;
            float usable = PageWidth - 2 * Margin, cap = Math.Max(usable / 4, usable / n);
            var widths = new float[n];
            for (int c = 0; c < n; c++)
            {
                float w = measure(table.Headers[c], true);
                foreach (var row in table.Rows) w = Math.Max(w, Math.Min(cap, measure(row[c], false)));
                widths[c] = Math.Min(cap, w) + 2 * Pad;
            }
            float scale = Math.Min(1, usable / widths.Sum());
            for (int c = 0; c < n; c++) widths[c] *= scale;

            var headerLines = table.Headers.Select((t, c) => Wrap(t, widths[c] - 2 * Pad, s => measure(s, true))).ToArray();
            float headerHeight = headerLines.Max(l => l.Length) * lineHeight + 2 * Pad, y = 0;
            List<PlacedCell> page = null;
            foreach (var row in table.Rows.DefaultIfEmpty(null))
            {
                var lines = row?.Select((t, c) => Wrap(t, widths[c] - 2 * Pad, s => measure(s, false))).ToArray();
                float height = lines == null ? 0 : lines.Max(l => l.Length) * lineHeight + 2 * Pad;
                if (page == null || (y + height > PageHeight - Margin && y > Margin + headerHeight))
                {
                    page = new List<PlacedCell>();
                    pages.Add(page);
                    y = Place(page, headerLines, widths, Margin, lineHeight, true);
                }
                if (lines != null) y = Place(page, lines, widths, y, lineHeight, false);
            }
            return pages;
        }

        private static float Place(List<PlacedCell> page, string[][] lines, float[] widths, float y, float lineHeight, bool header)
        {
            float x = Margin, height = lines.Max(l => l.Length) * lineHeight + 2 * Pad;
            for (int c = 0; c < widths.Length; c++)
            {
                page.Add(new PlacedCell { X = x, Y = y, Width = widths[c], Height = height, Lines = lines[c], Header = header });
                x += widths[c];
            }
            return y + height;
        }

        /// <summary>Breaks text into lines no wider than width, at spaces where it can.</summary>
        public static string[] Wrap(string text, float width, Func<string, float> measure)
        {
            var lines = new List<string>();
            foreach (var paragraph in (text ?? "").Replace("\r", "").Split('\n'))
            {
                string rest = paragraph;
                do
                {
                    if (measure(rest) <= width) { lines.Add(rest); break; }
                    int lo = 1, hi = rest.Length;
                    while (lo < hi)
                    {
                        int mid = (lo + hi + 1) / 2;
                        if (measure(rest.Substring(0, mid)) <= width) lo = mid; else hi = mid - 1;
                    }
                    int cut = rest.LastIndexOf(' ', lo - 1, lo);
                    if (cut <= 0 || lo == rest.Length) cut = lo;
                    lines.Add(rest.Substring(0, cut).TrimEnd());
                    rest = rest.Substring(cut).TrimStart();
                } while (rest.Length > 0);
            }
            return lines.ToArray();
        }
    }

    public static class TableExport
    {
        public static void ToExcel(TableData table, string path, bool xlsx)
        {
            IWorkbook book = xlsx ? (IWorkbook)new XSSFWorkbook() : new HSSFWorkbook();
            var sheet = book.CreateSheet("Sheet1");
            var bold = book.CreateCellStyle();
            var font = book.CreateFont();
            font.IsBold = true;
            bold.SetFont(font);
            var all = new[] { table.Headers }.Concat(table.Rows).ToList();
            for (int r = 0; r < all.Count; r++)
            {
                var row = sheet.CreateRow(r);
                for (int c = 0; c < all[r].Length; c++)
                {
                    var cell = row.CreateCell(c);
                    // Every cell is written as a string, so numbers and dates reach the workbook
                    // as text; DevExpress's data-aware export keeps their types.
                    cell.SetCellValue(all[r][c]);
                    if (r == 0) cell.CellStyle = bold;
                }
            }
            for (int c = 0; c < table.Headers.Length; c++)
                sheet.SetColumnWidth(c, 256 * Math.Min(80, all.Max(row => row[c].Length) + 2));
            using (var file = File.Create(path)) book.Write(file);
        }

        public static void ToPdf(TableData table, string path)
        {
            FontFiles.Install();
            // The PDF always uses one 7-point face found on the machine and a fixed landscape A4
            // page, not the grid's appearance and page settings as DevExpress's export does.
            var regular = new XFont(FontFiles.Family, 7);
            var bold = new XFont(FontFiles.Family, 7, XFontStyleEx.Bold);
            var document = new PdfDocument();
            var measurer = XGraphics.CreateMeasureContext(new XSize(TableLayout.PageWidth, TableLayout.PageHeight), XGraphicsUnit.Point, XPageDirection.Downwards);
            float lineHeight = (float)regular.GetHeight();
            var pages = TableLayout.Pages(table, (s, b) => (float)measurer.MeasureString(s, b ? bold : regular).Width, lineHeight);
            foreach (var cells in pages)
            {
                var page = document.AddPage();
                page.Width = XUnit.FromPoint(TableLayout.PageWidth);
                page.Height = XUnit.FromPoint(TableLayout.PageHeight);
                using (var g = XGraphics.FromPdfPage(page))
                {
                    foreach (var cell in cells)
                    {
                        if (cell.Header) g.DrawRectangle(XBrushes.LightGray, cell.X, cell.Y, cell.Width, cell.Height);
                        g.DrawRectangle(XPens.Gray, cell.X, cell.Y, cell.Width, cell.Height);
                        for (int i = 0; i < cell.Lines.Length; i++)
                            g.DrawString(cell.Lines[i], cell.Header ? bold : regular, XBrushes.Black,
                                new XRect(cell.X + TableLayout.Pad, cell.Y + TableLayout.Pad + i * lineHeight, cell.Width, lineHeight), XStringFormats.TopLeft);
                    }
                }
            }
            if (document.PageCount == 0) document.AddPage();
            document.Save(path);
        }

        /// <summary>An RTF document holding one table (landscape A4), bold header row.</summary>
        public static void ToRtf(TableData table, string path)
        {
            var rtf = new StringBuilder(@"{\rtf1\ansi\deff0{\fonttbl{\f0 Arial;}}\paperw16838\paperh11906\landscape\margl567\margr567\margt567\margb567\fs16" + "\n");
            int n = Math.Max(1, table.Headers.Length), usable = 16838 - 2 * 567;
            var all = new[] { table.Headers }.Concat(table.Rows).ToList();
            var lengths = Enumerable.Range(0, table.Headers.Length).Select(c => Math.Min(40, all.Max(row => row[c].Length)) + 2).ToArray();
            for (int r = 0; r < all.Count; r++)
            {
                rtf.Append(@"\trowd\trgaph57" + (r == 0 ? @"\trhdr" : ""));
                int x = 0;
                foreach (var length in lengths)
                {
                    x += usable * length / lengths.Sum();
                    rtf.Append(@"\clbrdrt\brdrs\clbrdrl\brdrs\clbrdrb\brdrs\clbrdrr\brdrs\cellx" + x);
                }
                rtf.Append(r == 0 ? @"\b " : @"\b0 ");
                foreach (var text in all[r]) rtf.Append(@"\pard\intbl ").Append(Escape(text)).Append(@"\cell ");
                rtf.Append("\\row\n");
            }
            rtf.Append(@"\pard\b0\par}");
            File.WriteAllText(path, rtf.ToString(), Encoding.ASCII);
        }

        private static string Escape(string text)
        {
            var s = new StringBuilder();
            foreach (char ch in text)
            {
                if (ch == '\\' || ch == '{' || ch == '}') s.Append('\\').Append(ch);
                else if (ch == '\n') s.Append(@"\line ");
                else if (ch == '\r') continue;
                else if (ch > 127) s.Append(@"\u").Append((short)ch).Append('?');
                else s.Append(ch);
            }
            return s.ToString();
        }
    }

    /// <summary>Gives PDFsharp a TrueType font from the machine (it has none of its own off Windows).</summary>
    internal class FontFiles : IFontResolver
    {
        public const string Family = "StandInSans";
        private static readonly object gate = new object();
        private static string regularPath, boldPath;

        public static void Install()
        {
            lock (gate)
            {
                if (GlobalFontSettings.FontResolver is FontFiles) return;
                regularPath = Find("DejaVuSans.ttf", "arial.ttf", "LiberationSans-Regular.ttf");
                boldPath = Find("DejaVuSans-Bold.ttf", "arialbd.ttf", "LiberationSans-Bold.ttf") ?? regularPath;
                if (regularPath == null) throw new FileNotFoundException("No TrueType font (DejaVuSans.ttf, arial.ttf) was found for the PDF.");
                GlobalFontSettings.FontResolver = new FontFiles();
            }
        }

        private static string Find(params string[] names)
        {
            var dirs = new[] { "/usr/share/fonts", "/usr/local/share/fonts", Environment.GetFolderPath(Environment.SpecialFolder.Fonts) }
                .Where(d => !string.IsNullOrEmpty(d) && Directory.Exists(d)).ToList();
            foreach (var name in names)
                foreach (var dir in dirs)
                {
                    var found = Directory.EnumerateFiles(dir, name, SearchOption.AllDirectories).FirstOrDefault();
                    if (found != null) return found;
                }
            return null;
        }

        public FontResolverInfo ResolveTypeface(string familyName, bool isBold, bool isItalic)
        {
            return new FontResolverInfo(isBold ? "bold" : "regular");
        }

        public byte[] GetFont(string faceName)
        {
            return File.ReadAllBytes(faceName == "bold" ? boldPath : regularPath);
        }
    }
}
