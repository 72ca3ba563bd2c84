// A stand-in for TallComponents' PDF layout library, written for this project: the shapes that
// the callers place in drawings. Coordinates run up from the drawing's lower left corner.
using System.Collections.Generic;
using TallComponents.PDF.Layout.Fonts;
using TallComponents.PDF.Layout.Paragraphs;
using TallComponents.PDF.Layout.Pens;

namespace TallComponents.PDF.Layout.Shapes
{
    public abstract class Shape
    {
        public double X, Y;
    }

    public class ShapeCollection : List<Shape> { }

    /// <summary>One line of text; its box is as wide as the text and one line high.</summary>
    public class TextShape : Shape
    {
        public string Text = "";
        public Font Font = new Font();
        public double FontSize = 12;
        public bool Bold;
        public double LeftMargin;

        public TextShape(double x, double y, string text, Font font, double fontSize) { X = x; Y = y; Text = text; Font = font; FontSize = fontSize; }

        public double Width { get { return LeftMargin + Font.CalculateLength(Text) * FontSize; } }
        public double Height { get { return Font.Height * FontSize; } }
    }

    /// <summary>Fragments wrapped to the shape's width.</summary>
    public class MultilineTextShape : Shape
    {
        readonly FragmentCollection fragments = new FragmentCollection();
        public FragmentCollection Fragments { get { return fragments; } }
        public double Width, Height;
        public double LineSpacing;
        public double LeftMargin;
        public double FirstLineIndentation;
        public double Rotation;
        public HorizontalAlignment HorizontalAlignment = HorizontalAlignment.Left;

        /// <summary>The height its fragments take at its width.</summary>
        public double MeasuredHeight
        {
            get { return TextLayout.Lines(Fragments, null, Width - LeftMargin, FirstLineIndentation, LineSpacing).Height; }
        }
    }

    public class LineShape : Shape
    {
        public double X1, Y1, X2, Y2;
        public Pen Pen = new Pen(Colors.RgbColor.Black, 1);

        public LineShape(double x1, double y1, double x2, double y2) { X1 = x1; Y1 = y1; X2 = x2; Y2 = y2; }
    }

    public class ImageShape : Shape
    {
        public string Path = "";
        public double Width, Height;
    }
}
