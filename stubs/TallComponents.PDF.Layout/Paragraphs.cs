// A stand-in for TallComponents' PDF layout library, written for this project: the paragraphs,
// fragments, tables and drawings that the callers build.
using System.Collections.Generic;
using TallComponents.PDF.Layout.Actions;
using TallComponents.PDF.Layout.Brushes;
using TallComponents.PDF.Layout.Colors;
using TallComponents.PDF.Layout.Fonts;
using TallComponents.PDF.Layout.Pens;
using TallComponents.PDF.Layout.Shapes;

namespace TallComponents.PDF.Layout
{
    /// <summary>The lines around a table, a cell or a drawing, and the fill behind it.</summary>
    public class Border
    {
        public Pen Left, Top, Right, Bottom;
        public SolidBrush Background;

        public Border() { }
        public Border(SolidBrush background) { Background = background; }

        public Border Clone() { return (Border)MemberwiseClone(); }
    }
}

namespace TallComponents.PDF.Layout.Paragraphs
{
    public enum FitPolicy { Shrink, WidthAndHeight }

    public abstract class Paragraph
    {
        public double SpacingBefore;
        public double SpacingAfter;
        public bool KeepWithNext;
        public bool StartOnNewPage;
        public bool DoNotBreak;
        public Spacing Margin = new Spacing();
        public HorizontalAlignment HorizontalAlignment = HorizontalAlignment.Left;
    }

    public class ParagraphCollection : List<Paragraph> { }

    public class Fragment
    {
        public string Text = "";
        public Font Font = new Font();
        public double FontSize = 12;
        public bool Bold, Italic, Underline, DoubleUnderline, Subscript, Superscript, StrikeOut;
        /// <summary>Whether "#p" and the other fields in the text are filled in when the page is drawn.</summary>
        public bool HasContextFields = true;
        public bool SuppressSpaceBefore;
        public bool PreserveWhiteSpace;
        public bool KeepWithNext;
        public RgbColor TextColor = RgbColor.Black;
        public SolidBrush Background;
        public ActionCollection Actions = new ActionCollection();

        public Fragment() { }
        public Fragment(string text) { Text = text; }

        public Fragment Clone()
        {
            Fragment clone = (Fragment)MemberwiseClone();
            clone.Actions = new ActionCollection();
            clone.Actions.AddRange(Actions);
            return clone;
        }
    }

    /// <summary>Ends the current line.</summary>
    public class LineBreakFragment : Fragment
    {
    }

    public class FragmentCollection : List<Fragment> { }

    public class TabStop
    {
        public double Position;

        public TabStop(double position) { Position = position; }
    }

    public class TabStopCollection : List<TabStop> { }

    public class TextParagraph : Paragraph
    {
        readonly FragmentCollection fragments = new FragmentCollection();
        public FragmentCollection Fragments { get { return fragments; } }
        public TabStopCollection TabStops = new TabStopCollection();
        public double LineSpacing;
        public double LeftIndentation;
        public double FirstLineIndentation;
        public Spacing Padding = new Spacing();
        public ActionCollection Actions = new ActionCollection();
    }

    public class Heading : TextParagraph
    {
        public int Level;
        public string Caption = "";
        public string Bookmark = "";
        public int RestartNumberingAt = -1;

        public Heading() { }
        public Heading(int level) { Level = level; }
    }

    /// <summary>A list item; "#0" in its number fragments shows its number, "#a0" its letter.</summary>
    public class NumberedItem : TextParagraph
    {
        public FragmentCollection NumberFragments = new FragmentCollection();
        public bool RestartNumbering;
        public int RestartNumberingAt = 1;
    }

    public class Image : Paragraph
    {
        public System.Drawing.Bitmap Bitmap;
        public double Width, Height;
        public bool KeepAspectRatio = true;
        public FitPolicy FitPolicy = FitPolicy.Shrink;

        public Image() { }
        public Image(System.Drawing.Bitmap bitmap) { Bitmap = bitmap; }
    }

    /// <summary>A box of shapes; shape coordinates run from its lower left corner.</summary>
    public class Drawing : Paragraph
    {
        public double Width, Height;
        public ShapeCollection Shapes = new ShapeCollection();
        public ActionCollection Actions = new ActionCollection();
        public Border Border;
    }

    public class Cell
    {
        public ParagraphCollection Paragraphs = new ParagraphCollection();
        public double PreferredWidth;
        public bool Fixed;
        public bool FitToContent = true;
        public int ColSpan = 1;
        public Spacing Padding = new Spacing();
        public Border Border;
        public VerticalAlignment VerticalAlignment = VerticalAlignment.Top;

        internal Cell Copy()
        {
            Cell copy = (Cell)MemberwiseClone();
            copy.Paragraphs = new ParagraphCollection();
            copy.Paragraphs.AddRange(Paragraphs);
            copy.Padding = Padding.Clone();
            return copy;
        }
    }

    public class CellCollection : List<Cell>
    {
        public Cell Add() { Cell cell = new Cell(); base.Add(cell); return cell; }
        public new void Add(Cell cell) { base.Add(cell); }
    }

    public class Row
    {
        public CellCollection Cells = new CellCollection();
        public double MinHeight;
        /// <summary>Room above and below the row.</summary>
        public Spacing Margin = new Spacing();
    }

    public class RowCollection : List<Row>
    {
        public Row Add() { Row row = new Row(); base.Add(row); return row; }
        public new void Add(Row row) { base.Add(row); }
    }

    public class Table : Paragraph
    {
        public RowCollection Rows = new RowCollection();
        public double PreferredWidth;
        public bool ForceWidth;
        public Border Border = new Border();

        /// <summary>A copy with its own rows and cells; the paragraphs inside the cells are shared.</summary>
        public Table Clone()
        {
            Table clone = (Table)MemberwiseClone();
            clone.Rows = new RowCollection();
            foreach (Row row in Rows)
            {
                Row newRow = new Row();
                newRow.MinHeight = row.MinHeight;
                newRow.Margin = row.Margin.Clone();
                foreach (Cell cell in row.Cells)
                    newRow.Cells.Add(cell.Copy());
                clone.Rows.Add(newRow);
            }
            return clone;
        }
    }
}
