// Stand-in for Independentsoft.Office.Word, written for this project: fields, tables, styles,
// headers, footers and sections of the document model, written out by DocxWriter.
using System.Collections.Generic;

namespace Independentsoft.Office.Word.Fields
{
    public abstract class Field
    {
        /// <summary>The field instruction, e.g. "PAGEREF Chapter1 \h".</summary>
        public abstract string Code { get; }
    }

    /// <summary>A table of contents over the heading levels 1 to 6, with entries linked to their headings.</summary>
    public class TableOfContents : Field
    {
        public override string Code { get { return "TOC \\o \"1-6\" \\h"; } }
    }

    /// <summary>The page number of the bookmark named in Value.</summary>
    public class PageReference : Field
    {
        public string Value;
        public override string Code { get { return "PAGEREF " + Value + " \\h"; } }
    }

    /// <summary>The instruction part of a complex field.</summary>
    public class FieldCode
    {
        public string Value;
        public FieldCode(Field field) { Value = field.Code; }
    }

    /// <summary>A field written whole in one element.</summary>
    public class SimpleField : IParagraphContent
    {
        public Field Field;
        public SimpleField(Field field) { Field = field; }
    }
}

namespace Independentsoft.Office.Word.Tables
{
    public enum TableWidthUnit { Auto, Dxa, Pct }

    public class Width
    {
        public TableWidthUnit Unit;
        public int Value;
        public Width(TableWidthUnit unit, int value) { Unit = unit; Value = value; }
    }

    public class Table : IBlockElement
    {
        public List<Row> Rows = new List<Row>();
        /// <summary>The style of the outer and inner grid lines; None draws none.</summary>
        public StandardBorderStyle BorderStyle = StandardBorderStyle.None;
        public void Add(Row row) { Rows.Add(row); }
    }

    public class Row
    {
        public List<Cell> Cells = new List<Cell>();
        public void Add(Cell cell) { Cells.Add(cell); }
    }

    public class Cell : BlockContainer
    {
        public Width Width;
    }
}

namespace Independentsoft.Office.Word.Styles
{
    public class ParagraphProperties
    {
        public List<Tab> Tabs = new List<Tab>();
        /// <summary>0 for a level 1 heading; null for body text.</summary>
        public int? OutlineLevel;
    }

    /// <summary>A paragraph style; Name is what paragraphs give as StyleName.</summary>
    public class Style
    {
        public string Name;
        public string BasedOn;
        public bool Bold;
        /// <summary>Font size in points; 0 keeps the inherited size.</summary>
        public double FontSize;
        public ParagraphProperties ParagraphProperties = new ParagraphProperties();
        public Style(string name) { Name = name; }
    }
}

namespace Independentsoft.Office.Word.HeaderFooter
{
    public enum HeaderFooterType { Default, First, Even }

    public class Header : BlockContainer { }
    public class Footer : BlockContainer { }

    /// <summary>A reference to a header kept under the given id.</summary>
    public class HeaderReference
    {
        public string ID;
        public HeaderFooterType Type;
        public HeaderReference(string id, HeaderFooterType type) { ID = id; Type = type; }
    }
}

namespace Independentsoft.Office.Word.Sections
{
    using Independentsoft.Office.Word.HeaderFooter;

    public enum PageOrientation { Portrait, Landscape }

    /// <summary>Page size in twentieths of a point.</summary>
    public class PageSize
    {
        public int Width, Height;
        public PageOrientation Orientation;
        public PageSize(int width, int height) { Width = width; Height = height; }
    }

    /// <summary>Margins in twentieths of a point.</summary>
    public class PageMargins
    {
        public int Top = 1440, Bottom = 1440, Left = 1440, Right = 1440, Header = 708, Footer = 708;
    }

    public class PageNumberingSettings
    {
        /// <summary>The number of the section's first page; -1 continues from the section before.</summary>
        public int FirstPageNumber = -1;
    }

    public class Section
    {
        public PageSize PageSize;
        public PageMargins PageMargins;
        public PageNumberingSettings PageNumberingSettings = new PageNumberingSettings();
        /// <summary>Kept with the section; the file gets the headers set through Header and Footer.</summary>
        public HeaderReference HeaderReference;
        public Header Header;
        public Footer Footer;
    }
}
