// A stand-in for TallComponents' PDF layout library, written for this project: units, sizes,
// colours, pens, brushes, fonts and actions as the callers use them.
using System;
using System.Collections.Generic;

namespace TallComponents.PDF.Layout
{
    public enum UnitType { Point, Points, Millimeter, Millimetre, Mm }

    /// <summary>A length; it converts to points.</summary>
    public struct Unit
    {
        private readonly double points;

        public Unit(double value, UnitType unitType)
        {
            points = unitType == UnitType.Point || unitType == UnitType.Points ? value : value * 72.0 / 25.4;
        }

        public static implicit operator double(Unit unit) { return unit.points; }
        public static explicit operator Unit(double points) { return new Unit(points, UnitType.Point); }
    }

    public static class UnitExtensions
    {
        /// <summary>The number taken as millimetres, as a length in points.</summary>
        public static Unit Millimeter(this double value) { return new Unit(value, UnitType.Millimeter); }
    }

    public enum HorizontalAlignment { Left, Center, Right }
    public enum VerticalAlignment { Top, Bottom }

    /// <summary>A page size in points. A4 gives a new instance each time, so callers may change it.</summary>
    public class PageSize
    {
        public double Width;
        public double Height;

        public PageSize(double width, double height) { Width = width; Height = height; }

        public static PageSize A4 { get { return new PageSize(595.2756, 841.8898); } }
    }

    /// <summary>Space on the four sides, in points.</summary>
    public class Spacing
    {
        public double Left, Top, Right, Bottom;

        public Spacing() { }
        public Spacing(double left, double top, double right, double bottom) { Left = left; Top = top; Right = right; Bottom = bottom; }
        internal Spacing Clone() { return (Spacing)MemberwiseClone(); }
    }
}

namespace TallComponents.PDF.Layout.Colors
{
    public class RgbColor
    {
        public byte Red, Green, Blue;

        public RgbColor(byte red, byte green, byte blue) { Red = red; Green = green; Blue = blue; }

        public static RgbColor Black { get { return new RgbColor(0, 0, 0); } }
        public static RgbColor White { get { return new RgbColor(255, 255, 255); } }
    }
}

namespace TallComponents.PDF.Layout.Pens
{
    using TallComponents.PDF.Layout.Colors;

    public class DashPattern
    {
        public double Phase;
        public double[] Pattern;

        public DashPattern(double phase, double[] pattern) { Phase = phase; Pattern = pattern; }
    }

    public class Pen
    {
        public RgbColor Color;
        public double Width;
        public DashPattern DashPattern;

        public Pen(RgbColor color, double width) { Color = color; Width = width; }
        public Pen(RgbColor color, double width, DashPattern dashPattern) : this(color, width) { DashPattern = dashPattern; }
    }
}

namespace TallComponents.PDF.Layout.Brushes
{
    using TallComponents.PDF.Layout.Colors;

    public class SolidBrush
    {
        public RgbColor Color;

        public SolidBrush(RgbColor color) { Color = color; }
    }
}

namespace TallComponents.PDF.Layout.Actions
{
    using TallComponents.PDF.Layout.Paragraphs;

    public abstract class Action { }

    /// <summary>A link to a paragraph of the document; a "#p" field beside it shows that paragraph's page.</summary>
    public class GoToAction : Action
    {
        public Paragraph Destination;

        public GoToAction(Paragraph destination) { Destination = destination; }
    }

    public class UriAction : Action
    {
        public string Uri;

        public UriAction(string uri) { Uri = uri; }
    }

    public class ActionCollection : List<Action> { }
}

namespace TallComponents.PDF.Layout.Navigation
{
    public enum PageLayout { SinglePage, TwoColumnLeft }

    public class ViewerPreferences
    {
        public PageLayout PageLayout = PageLayout.SinglePage;
    }
}
