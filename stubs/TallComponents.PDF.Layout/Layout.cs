// A stand-in for TallComponents' PDF layout library, written for this project: a plain layout
// that sets the paragraphs of each section top-down on pages (text wrapped to its width, tables
// row by row, rows split across pages) and writes them as PDF through PdfSharpCore.
using System;
using System.Collections.Generic;
using System.IO;
using System.Text.RegularExpressions;
using PdfSharpCore.Drawing;
using PdfSharpCore.Pdf;
using TallComponents.PDF.Layout.Actions;
using TallComponents.PDF.Layout.Colors;
using TallComponents.PDF.Layout.Paragraphs;
using TallComponents.PDF.Layout.Pens;
using TallComponents.PDF.Layout.Shapes;

namespace TallComponents.PDF.Layout
{
    /// <summary>
    /// Lays the document out into pages and writes them with PdfSharpCore. PageLayoutEngine first
    /// runs each CrossreferenceSection's compose events, then for every page of a section raises
    /// QueryPageSettings and StartPage and lets a SeqBlock place what fits between the margins,
    /// resuming on the next page while a block is not Done. Blocks queue Op delegates into the list
    /// LayoutContext targets rather than drawing, so page fields in text resolve only when pages
    /// are written and all numbers and placements are known. A table row buffers its cells' ops and
    /// emits them after its borders, or drops them when nothing of the row fits.
    /// </summary>
    internal delegate void Op(XGraphics gfx, PageRecord page);

    internal class PageRecord
    {
        public double Width, Height;
        public int Number;
        public int SectionIndex;
        public bool IsFirst, IsLast;
        public List<Op> Ops = new List<Op>();
        public List<KeyValuePair<Area, List<Op>>> Areas = new List<KeyValuePair<Area, List<Op>>>();
    }

    /// <summary>One text run of a line: text of one fragment, placed at X from the line start.</summary>
    internal class Run
    {
        public Fragment Fragment;
        public string Text;
        public double X, Width;
        public XFont Font;
    }

    internal class Line
    {
        public List<Run> Runs = new List<Run>();
        public double Indent, Width, Height, Ascent;
    }

    internal class TextLines
    {
        public List<Line> Lines = new List<Line>();
        public double Height;
    }

    /// <summary>Breaks fragments into lines of a given width.</summary>
    internal static class TextLayout
    {
        static readonly Regex tokens = new Regex("\n|\t| +|[^ \t\n]+");

        internal static XFont FontOf(Fragment f)
        {
            return f.Font.GetXFont(f.FontSize, f.Bold, f.Italic, f.Underline || f.DoubleUnderline, f.StrikeOut);
        }

        internal static double Ascent(XFont font)
        {
            return font.Size * font.Metrics.Ascent / font.Metrics.UnitsPerEm;
        }

        internal static TextLines Lines(FragmentCollection fragments, TabStopCollection tabs, double width, double firstIndent, double lineSpacing)
        {
            TextLines result = new TextLines();
            Line line = new Line { Indent = firstIndent };
            Fragment last = null;
            foreach (Fragment f in fragments)
            {
                if (f is LineBreakFragment)
                {
                    Finish(result, line, last ?? f, lineSpacing);
                    line = new Line();
                    continue;
                }
                last = f;
                XFont font = FontOf(f);
                string text = (f.Text ?? "").Replace("\r\n", "\n").Replace('\r', '\n');
                foreach (Match m in tokens.Matches(text))
                {
                    string token = m.Value;
                    if (token == "\n")
                    {
                        Finish(result, line, f, lineSpacing);
                        line = new Line();
                    }
                    else if (token == "\t")
                    {
                        double next = NextTab(tabs, line.Indent + line.Width) - line.Indent;
                        line.Runs.Add(new Run { Fragment = f, Text = "", X = next, Width = 0, Font = font });
                        line.Width = next;
                    }
                    else
                    {
                        bool space = token[0] == ' ';
                        if (space && line.Runs.Count == 0 && !f.PreserveWhiteSpace) continue;
                        double w = Fonts.Font.Measure.MeasureString(token, font).Width;
                        if (!space && line.Runs.Count > 0 && line.Indent + line.Width + w > width)
                        {
                            Finish(result, line, f, lineSpacing);
                            line = new Line();
                        }
                        Run previous = line.Runs.Count > 0 ? line.Runs[line.Runs.Count - 1] : null;
                        if (previous != null && previous.Fragment == f && previous.Text.Length > 0)
                        {
                            previous.Text += token;
                            previous.Width += w;
                        }
                        else
                            line.Runs.Add(new Run { Fragment = f, Text = token, X = line.Width, Width = w, Font = font });
                        line.Width += w;
                    }
                }
            }
            if (line.Runs.Count > 0 || result.Lines.Count == 0 && last != null)
                Finish(result, line, last, lineSpacing);
            return result;
        }

        static double NextTab(TabStopCollection tabs, double x)
        {
            double next = double.MaxValue;
            if (tabs != null)
                foreach (TabStop tab in tabs)
                    if (tab.Position > x + 0.01 && tab.Position < next) next = tab.Position;
            return next == double.MaxValue ? (Math.Floor(x / 36.0) + 1) * 36.0 : next;
        }

        static void Finish(TextLines result, Line line, Fragment f, double lineSpacing)
        {
            // Trailing spaces take no room at the end of a line.
            while (line.Runs.Count > 0)
            {
                Run run = line.Runs[line.Runs.Count - 1];
                string trimmed = run.Text.TrimEnd(' ');
                if (trimmed.Length == run.Text.Length || run.Fragment.PreserveWhiteSpace) break;
                run.Width = trimmed.Length == 0 ? 0 : Fonts.Font.Measure.MeasureString(trimmed, run.Font).Width;
                run.Text = trimmed;
                line.Width = run.X + run.Width;
                if (trimmed.Length > 0) break;
                line.Runs.RemoveAt(line.Runs.Count - 1);
            }
            if (line.Runs.Count == 0 && f != null)
            {
                XFont font = FontOf(f);
                line.Height = font.GetHeight();
                line.Ascent = Ascent(font);
            }
            foreach (Run run in line.Runs)
            {
                line.Height = Math.Max(line.Height, run.Font.GetHeight());
                line.Ascent = Math.Max(line.Ascent, Ascent(run.Font));
            }
            line.Height += lineSpacing;
            result.Lines.Add(line);
            result.Height += line.Height;
        }

        /// <summary>Draws a line with its top at y, its start at x.</summary>
        internal static void Draw(LayoutContext c, Line line, double x, double y)
        {
            foreach (Run run in line.Runs)
            {
                Run r = run;
                double baseline = y + line.Ascent;
                c.Emit((g, page) =>
                {
                    string text = c.ResolveFields(r.Text, r.Fragment, page);
                    if (r.Fragment.Background != null)
                        g.DrawRectangle(Brush(r.Fragment.Background.Color), x + r.X, y, r.Width, line.Height);
                    if (text.Length > 0)
                        g.DrawString(text, r.Font, Brush(r.Fragment.TextColor), x + r.X, baseline);
                });
            }
        }

        internal static XSolidBrush Brush(RgbColor color)
        {
            return new XSolidBrush(color == null ? XColors.Black : XColor.FromArgb(color.Red, color.Green, color.Blue));
        }

        internal static XPen Pen(Pen pen)
        {
            XPen xpen = new XPen(pen.Color == null ? XColors.Black : XColor.FromArgb(pen.Color.Red, pen.Color.Green, pen.Color.Blue), pen.Width);
            if (pen.DashPattern != null && pen.DashPattern.Pattern != null && pen.DashPattern.Pattern.Length > 0)
            {
                double[] pattern = new double[pen.DashPattern.Pattern.Length];
                for (int i = 0; i < pattern.Length; i++) pattern[i] = pen.DashPattern.Pattern[i] / Math.Max(pen.Width, 0.1);
                xpen.DashPattern = pattern;
            }
            return xpen;
        }
    }

    /// <summary>Something that takes vertical room: it places what fits and says whether it is done.</summary>
    internal abstract class Block
    {
        public bool Done;

        /// <summary>Places what fits from where it stopped, at (x, y) in a width w with avail points of
        /// height left; atTop says nothing stands above it in this box, so it must place something.</summary>
        public abstract double Place(LayoutContext c, double x, double y, double w, double avail, bool atTop);

        internal static Block For(Paragraph p)
        {
            if (p is TextParagraph) return new TextBlock((TextParagraph)p);
            if (p is Table) return new TableBlock((Table)p);
            return new AtomBlock(p);
        }
    }

    /// <summary>Paragraphs one after another.</summary>
    internal class SeqBlock : Block
    {
        readonly ParagraphCollection paragraphs;
        readonly bool pageBreaks;
        int index;
        Block current;

        public SeqBlock(ParagraphCollection paragraphs, bool pageBreaks) { this.paragraphs = paragraphs; this.pageBreaks = pageBreaks; }

        public override double Place(LayoutContext c, double x, double y, double w, double avail, bool atTop)
        {
            double used = 0;
            // The list is read as it stands, so paragraphs added by page events are laid out too.
            while (paragraphs != null && index < paragraphs.Count)
            {
                Paragraph p = paragraphs[index];
                if (current == null)
                {
                    if (pageBreaks && p.StartOnNewPage && !(atTop && used == 0)) return used;
                    current = For(p);
                }
                double h = current.Place(c, x, y + used, w, avail - used, atTop && used == 0);
                if ((h > 0 || current.Done) && !c.Placed.ContainsKey(p)) c.Placed[p] = c.Page;
                used += h;
                if (!current.Done) return used;
                index++;
                current = null;
            }
            Done = true;
            return used;
        }
    }

    internal class TextBlock : Block
    {
        readonly TextParagraph p;
        TextLines lines;
        int index;
        double textX;

        public TextBlock(TextParagraph p) { this.p = p; }

        public override double Place(LayoutContext c, double x, double y, double w, double avail, bool atTop)
        {
            double used = 0;
            if (lines == null)
            {
                textX = p.LeftIndentation;
                lines = TextLayout.Lines(p.Fragments, p.TabStops, w - p.LeftIndentation, p.FirstLineIndentation, p.LineSpacing);
                used = Math.Min(p.SpacingBefore, Math.Max(avail, 0));
            }
            bool placedAny = false;
            while (index < lines.Lines.Count)
            {
                Line line = lines.Lines[index];
                if (used + line.Height > avail && !(atTop && !placedAny)) return used;
                double free = w - p.LeftIndentation - line.Indent - line.Width;
                double shift = p.HorizontalAlignment == HorizontalAlignment.Center ? free / 2 : p.HorizontalAlignment == HorizontalAlignment.Right ? free : 0;
                TextLayout.Draw(c, line, x + textX + line.Indent + Math.Max(shift, 0), y + used);
                if (index == 0 && p is NumberedItem) DrawNumber(c, (NumberedItem)p, line, x, y + used);
                used += line.Height;
                placedAny = true;
                index++;
            }
            Done = true;
            return used + Math.Max(0, Math.Min(p.SpacingAfter, avail - used));
        }

        /// <summary>The item's number hangs left of its text; "#0" is its number, "#a0" its letter.</summary>
        static void DrawNumber(LayoutContext c, NumberedItem item, Line first, double x, double y)
        {
            c.ListNumber = item.RestartNumbering ? item.RestartNumberingAt : c.ListNumber + 1;
            FragmentCollection number = new FragmentCollection();
            foreach (Fragment f in item.NumberFragments)
            {
                Fragment copy = f.Clone();
                copy.Text = (f.Text ?? "").Replace("#a0", ((char)('a' + (c.ListNumber - 1) % 26)).ToString()).Replace("#0", c.ListNumber.ToString());
                copy.HasContextFields = false;
                number.Add(copy);
            }
            TextLines lines = TextLayout.Lines(number, null, double.MaxValue, 0, 0);
            if (lines.Lines.Count == 0) return;
            Line line = lines.Lines[0];
            double left = Math.Max(0, item.LeftIndentation - line.Width - 3);
            TextLayout.Draw(c, line, x + left, y + first.Ascent - line.Ascent);
        }
    }

    /// <summary>A drawing or an image: it goes whole onto one page.</summary>
    internal class AtomBlock : Block
    {
        readonly Paragraph p;

        public AtomBlock(Paragraph p) { this.p = p; }

        public override double Place(LayoutContext c, double x, double y, double w, double avail, bool atTop)
        {
            double width, height;
            Paragraphs.Image image = p as Paragraphs.Image;
            Drawing drawing = p as Drawing;
            if (drawing != null) { width = drawing.Width; height = drawing.Height; }
            else if (image != null) ImageSize(image, w, out width, out height);
            else { Done = true; return 0; }
            double total = p.SpacingBefore + height + p.SpacingAfter;
            if (total > avail && !atTop) return 0;
            double shift = p.HorizontalAlignment == HorizontalAlignment.Center ? (w - width) / 2 : p.HorizontalAlignment == HorizontalAlignment.Right ? w - width : 0;
            double left = x + Math.Max(shift, 0), top = y + p.SpacingBefore;
            if (drawing != null) DrawDrawing(c, drawing, left, top);
            else c.Emit((g, page) => { XImage xi = LayoutContext.LoadImage(image.Bitmap, null); if (xi != null) g.DrawImage(xi, left, top, width, height); });
            Done = true;
            return total;
        }

        static void ImageSize(Paragraphs.Image image, double w, out double width, out double height)
        {
            width = image.Width; height = image.Height;
            if ((width <= 0 || height <= 0) && image.Bitmap != null)
            {
                double pw = image.Bitmap.Width * 72.0 / Math.Max(image.Bitmap.HorizontalResolution, 1);
                double ph = image.Bitmap.Height * 72.0 / Math.Max(image.Bitmap.VerticalResolution, 1);
                if (width > 0) { height = ph * width / pw; }
                else if (height > 0) { width = pw * height / ph; }
                else { width = pw; height = ph; }
            }
            if (width > w && w > 0) { height = height * w / width; width = w; }
        }

        /// <summary>Shapes are placed up from the drawing's lower left corner.</summary>
        static void DrawDrawing(LayoutContext c, Drawing d, double left, double top)
        {
            double bottom = top + d.Height;
            if (d.Border != null && d.Border.Background != null)
                c.Emit((g, page) => g.DrawRectangle(TextLayout.Brush(d.Border.Background.Color), left, top, d.Width, d.Height));
            foreach (Shape shape in d.Shapes)
            {
                if (shape is TextShape)
                {
                    TextShape t = (TextShape)shape;
                    Fragment f = new Fragment(t.Text) { Font = t.Font, FontSize = t.FontSize, Bold = t.Bold, PreserveWhiteSpace = true };
                    FragmentCollection fc = new FragmentCollection();
                    fc.Add(f);
                    TextLines lines = TextLayout.Lines(fc, null, double.MaxValue, 0, 0);
                    if (lines.Lines.Count > 0)
                        TextLayout.Draw(c, lines.Lines[0], left + t.X + t.LeftMargin, bottom - t.Y - t.Height);
                }
                else if (shape is MultilineTextShape)
                {
                    MultilineTextShape m = (MultilineTextShape)shape;
                    TextLines lines = TextLayout.Lines(m.Fragments, null, m.Width - m.LeftMargin, m.FirstLineIndentation, m.LineSpacing);
                    double boxHeight = m.Height > 0 ? m.Height : lines.Height;
                    double boxLeft = left + m.X, boxTop = bottom - m.Y - boxHeight;
                    if (m.Rotation != 0)
                    {
                        // A turned box: drawn about the drawing's corner, turned the other way round
                        // on a page whose y runs down.
                        double angle = -m.Rotation;
                        c.Emit((g, page) => { g.Save(); g.TranslateTransform(left + (angle > 0 ? d.Width : 0), angle > 0 ? top : bottom); g.RotateTransform(angle); });
                        boxLeft = 0; boxTop = 0;
                    }
                    double lineTop = boxTop;
                    foreach (Line line in lines.Lines)
                    {
                        double free = m.Width - m.LeftMargin - line.Indent - line.Width;
                        double shift = m.HorizontalAlignment == HorizontalAlignment.Center ? free / 2 : m.HorizontalAlignment == HorizontalAlignment.Right ? free : 0;
                        TextLayout.Draw(c, line, boxLeft + m.LeftMargin + line.Indent + Math.Max(shift, 0), lineTop);
                        lineTop += line.Height;
                    }
                    if (m.Rotation != 0) c.Emit((g, page) => g.Restore());
                }
                else if (shape is LineShape)
                {
                    LineShape l = (LineShape)shape;
                    if (l.Pen != null && l.Pen.Width > 0)
                        c.Emit((g, page) => g.DrawLine(TextLayout.Pen(l.Pen), left + l.X1, bottom - l.Y1, left + l.X2, bottom - l.Y2));
                }
                else if (shape is ImageShape)
                {
                    ImageShape i = (ImageShape)shape;
                    c.Emit((g, page) => { XImage xi = LayoutContext.LoadImage(null, i.Path); if (xi != null) g.DrawImage(xi, left + i.X, bottom - i.Y - i.Height, i.Width, i.Height); });
                }
            }
        }
    }

    /// <summary>Rows top-down; the cells of a row side by side, each a column of paragraphs. A row
    /// that does not fit goes on over the next page.</summary>
    internal class TableBlock : Block
    {
        readonly Table t;
        int rowIndex;
        SeqBlock[] cells;
        bool started;

        public TableBlock(Table t) { this.t = t; }

        public override double Place(LayoutContext c, double x, double y, double w, double avail, bool atTop)
        {
            double used = 0;
            if (!started)
            {
                used = Math.Min(t.SpacingBefore, Math.Max(avail, 0));
                started = true;
            }
            double tableWidth = t.PreferredWidth > 0 ? t.PreferredWidth : w;
            double segmentTop = y + used;
            while (rowIndex < t.Rows.Count)
            {
                Row row = t.Rows[rowIndex];
                double[] widths = CellWidths(row, tableWidth);
                if (cells == null)
                {
                    used += Math.Min(row.Margin.Top, Math.Max(avail - used, 0));
                    cells = new SeqBlock[row.Cells.Count];
                    for (int i = 0; i < cells.Length; i++) cells[i] = new SeqBlock(row.Cells[i].Paragraphs, false);
                }
                bool rowAtTop = atTop && used == 0;
                List<Op> content = c.BeginBuffer();
                double rowHeight = 0, cellX = x;
                bool allDone = true, placed = false;
                for (int i = 0; i < cells.Length; i++)
                {
                    Cell cell = row.Cells[i];
                    if (!cells[i].Done)
                    {
                        double h = cells[i].Place(c, cellX + cell.Padding.Left, y + used + cell.Padding.Top,
                            widths[i] - cell.Padding.Left - cell.Padding.Right, avail - used - cell.Padding.Top - cell.Padding.Bottom, rowAtTop);
                        placed |= h > 0;
                        rowHeight = Math.Max(rowHeight, h + cell.Padding.Top + cell.Padding.Bottom);
                    }
                    allDone &= cells[i].Done;
                    cellX += widths[i];
                }
                c.EndBuffer();
                if (!placed && !allDone && !rowAtTop) return used;
                if (allDone) rowHeight = Math.Max(rowHeight, row.MinHeight);
                DrawCells(c, row, widths, x, y + used, rowHeight);
                foreach (Op op in content) c.Emit(op);
                used += rowHeight;
                if (!allDone)
                {
                    DrawTableBorder(c, x, segmentTop, tableWidth, y + used, false);
                    return used;
                }
                used += Math.Max(0, Math.Min(row.Margin.Bottom, avail - used));
                rowIndex++;
                cells = null;
            }
            DrawTableBorder(c, x, segmentTop, tableWidth, y + used, true);
            Done = true;
            return used + Math.Max(0, Math.Min(t.SpacingAfter, avail - used));
        }

        /// <summary>Cells take their preferred widths; cells without one share what is left.</summary>
        static double[] CellWidths(Row row, double tableWidth)
        {
            double[] widths = new double[row.Cells.Count];
            double given = 0;
            int open = 0;
            for (int i = 0; i < widths.Length; i++)
            {
                widths[i] = row.Cells[i].PreferredWidth;
                if (widths[i] > 0) given += widths[i]; else open++;
            }
            for (int i = 0; i < widths.Length; i++)
                if (widths[i] <= 0) widths[i] = open > 0 ? Math.Max(0, tableWidth - given) / open : 0;
            return widths;
        }

        static void DrawCells(LayoutContext c, Row row, double[] widths, double x, double top, double height)
        {
            double left = x;
            for (int i = 0; i < widths.Length; i++)
            {
                Cell cell = row.Cells[i];
                double l = left, w = widths[i];
                if (cell.Border != null)
                {
                    Line(c, cell.Border.Left, l, top, l, top + height);
                    Line(c, cell.Border.Right, l + w, top, l + w, top + height);
                    Line(c, cell.Border.Top, l, top, l + w, top);
                    Line(c, cell.Border.Bottom, l, top + height, l + w, top + height);
                }
                left += w;
            }
        }

        void DrawTableBorder(LayoutContext c, double x, double top, double width, double bottom, bool end)
        {
            if (t.Border == null) return;
            Line(c, t.Border.Left, x, top, x, bottom);
            Line(c, t.Border.Right, x + width, top, x + width, bottom);
            if (rowIndex == 0 || top == bottom) Line(c, t.Border.Top, x, top, x + width, top);
            if (end) Line(c, t.Border.Bottom, x, bottom, x + width, bottom);
        }

        static void Line(LayoutContext c, Pen pen, double x1, double y1, double x2, double y2)
        {
            if (pen != null && pen.Width > 0)
                c.Emit((g, page) => g.DrawLine(TextLayout.Pen(pen), x1, y1, x2, y2));
        }
    }

    /// <summary>The state of one layout run: the pages made so far and where each paragraph went.</summary>
    internal class LayoutContext
    {
        public List<PageRecord> Pages = new List<PageRecord>();
        public PageRecord Page;
        public Dictionary<Paragraph, PageRecord> Placed = new Dictionary<Paragraph, PageRecord>();
        public int ListNumber;
        public Dictionary<Fragment, Paragraph> Entries = new Dictionary<Fragment, Paragraph>();
        List<Op> target;
        readonly Stack<List<Op>> saved = new Stack<List<Op>>();

        public void Target(List<Op> ops) { target = ops; }
        public void Emit(Op op) { target.Add(op); }

        public List<Op> BeginBuffer() { saved.Push(target); target = new List<Op>(); return target; }
        public void EndBuffer() { target = saved.Pop(); }

        /// <summary>Fields of a fragment that has them: #p the page number (of the linked paragraph where
        /// the fragment links to one or stands for a table of contents entry), #P the pages of the
        /// document, #Q the pages of the section, #0 the number of the section.</summary>
        public string ResolveFields(string text, Fragment f, PageRecord page)
        {
            if (!f.HasContextFields || text.IndexOf('#') < 0) return text;
            PageRecord target = page;
            Paragraph entry;
            if (Entries.TryGetValue(f, out entry) && Placed.ContainsKey(entry)) target = Placed[entry];
            foreach (Actions.Action a in f.Actions)
            {
                GoToAction go = a as GoToAction;
                PageRecord linked;
                if (go != null && go.Destination != null && Placed.TryGetValue(go.Destination, out linked)) target = linked;
            }
            int sectionPages = Pages.FindAll(p => p.SectionIndex == page.SectionIndex).Count;
            return text.Replace("#p", target.Number.ToString()).Replace("#P", Pages.Count.ToString())
                       .Replace("#Q", sectionPages.ToString()).Replace("#0", page.SectionIndex.ToString());
        }

        static readonly Dictionary<string, XImage> images = new Dictionary<string, XImage>();

        /// <summary>An image from a bitmap or a file; a file that is not there draws nothing.</summary>
        internal static XImage LoadImage(System.Drawing.Bitmap bitmap, string path)
        {
            byte[] bytes;
            if (bitmap != null)
            {
                using (MemoryStream ms = new MemoryStream())
                {
                    bitmap.Save(ms, System.Drawing.Imaging.ImageFormat.Png);
                    bytes = ms.ToArray();
                }
                return XImage.FromStream(() => new MemoryStream(bytes));
            }
            path = (path ?? "").Replace('\\', Path.DirectorySeparatorChar);
            if (!File.Exists(path)) return null;
            XImage image;
            if (!images.TryGetValue(path, out image))
            {
                bytes = File.ReadAllBytes(path);
                images[path] = image = XImage.FromStream(() => new MemoryStream(bytes));
            }
            return image;
        }
    }

    internal class PageLayoutEngine
    {
        readonly Document document;
        readonly LayoutContext c = new LayoutContext();
        int pageNumber;

        public PageLayoutEngine(Document document) { this.document = document; c.Entries = document.EntryParagraphs; }

        internal static IEnumerable<Paragraph> AllParagraphs(ParagraphCollection paragraphs)
        {
            foreach (Paragraph p in paragraphs)
            {
                yield return p;
                Table t = p as Table;
                if (t != null)
                    foreach (Row row in t.Rows)
                        foreach (Cell cell in row.Cells)
                            foreach (Paragraph inner in AllParagraphs(cell.Paragraphs))
                                yield return inner;
            }
        }

        public void Write(Stream stream)
        {
            foreach (Section section in document.Sections.ToArray())
                if (section is CrossreferenceSection) ((CrossreferenceSection)section).Compose(document);

            for (int s = 0; s < document.Sections.Count; s++)
                LayoutSection(document.Sections[s], s);

            PdfDocument pdf = new PdfDocument();
            if (document.ViewerPreferences != null && document.ViewerPreferences.PageLayout == Navigation.PageLayout.TwoColumnLeft)
                pdf.PageLayout = PdfPageLayout.TwoColumnLeft;
            foreach (PageRecord record in c.Pages)
            {
                PdfPage page = pdf.AddPage();
                page.Width = XUnit.FromPoint(record.Width);
                page.Height = XUnit.FromPoint(record.Height);
                using (XGraphics g = XGraphics.FromPdfPage(page))
                {
                    foreach (KeyValuePair<Area, List<Op>> area in record.Areas)
                        if (record.IsFirst ? area.Key.First || record.IsLast && area.Key.Last : record.IsLast ? area.Key.Last : area.Key.Middle)
                            foreach (Op op in area.Value) op(g, record);
                    foreach (Op op in record.Ops) op(g, record);
                }
            }
            if (pdf.PageCount == 0) pdf.AddPage();
            pdf.Save(stream, false);
        }

        void LayoutSection(Section section, int index)
        {
            SeqBlock flow = new SeqBlock(section.Paragraphs, true);
            if (section.RestartPageNumber > 0) pageNumber = section.RestartPageNumber - 1;
            bool first = true;
            while (!flow.Done)
            {
                QueryPageSettingsEventArgs q = new QueryPageSettingsEventArgs
                {
                    FirstPage = first,
                    PageSize = new PageSize(section.PageSize.Width, section.PageSize.Height),
                    Margin = section.Margin.Clone()
                };
                section.OnQueryPageSettings(q);
                StartPageEventArgs e = new StartPageEventArgs { PageNumber = pageNumber + 1 };
                section.OnStartPage(e);
                pageNumber = e.PageNumber;

                PageRecord page = new PageRecord { Width = q.PageSize.Width, Height = q.PageSize.Height, Number = e.PageNumber, SectionIndex = index, IsFirst = first };
                c.Pages.Add(page);
                c.Page = page;
                Spacing m = q.Margin;
                double contentWidth = page.Width - m.Left - m.Right;

                // Background areas, header and footer are set now, as the page events left them.
                foreach (Area area in section.BackgroundAreas)
                {
                    List<Op> ops = new List<Op>();
                    page.Areas.Add(new KeyValuePair<Area, List<Op>>(area, ops));
                    Fixed(area.Paragraphs, ops, area.X, page.Height - area.Y, area.Width);
                }
                Header header = e.PageNumber % 2 == 1 ? section.OddHeader : section.EvenHeader;
                if (header != null)
                    Fixed(header.Paragraphs, page.Ops, m.Left, header.TopMargin, header.Width > 0 ? header.Width : contentWidth);
                Footer footer = e.PageNumber % 2 == 1 ? section.OddFooter : section.EvenFooter;
                if (footer != null)
                    Fixed(footer.Paragraphs, page.Ops, m.Left, page.Height - m.Bottom + Math.Max(0, (m.Bottom - footer.Height) / 2), footer.Width > 0 ? footer.Width : contentWidth);

                c.Target(page.Ops);
                flow.Place(c, m.Left, m.Top, contentWidth, page.Height - m.Top - m.Bottom, true);
                first = false;
            }
            if (c.Pages.Count > 0 && c.Pages[c.Pages.Count - 1].SectionIndex == index) c.Pages[c.Pages.Count - 1].IsLast = true;
        }

        void Fixed(ParagraphCollection paragraphs, List<Op> ops, double x, double y, double width)
        {
            c.Target(ops);
            new SeqBlock(paragraphs, false).Place(c, x, y, width, double.MaxValue / 4, true);
        }
    }
}
