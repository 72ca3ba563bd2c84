// Stand-in for Independentsoft.Office.Word, written for this project: the document model its callers
// build (document, body, paragraphs, runs, bookmarks, fields, tab stops, borders). Save writes it as
// a real .docx through DocumentFormat.OpenXml (see DocxWriter.cs).
using System.Collections.Generic;
using System.IO;
using Independentsoft.Office.Word.Sections;
using Independentsoft.Office.Word.Styles;

namespace Independentsoft.Office.Word
{
    /// <summary>Something that can stand inside a paragraph.</summary>
    public interface IParagraphContent { }

    /// <summary>Something that can stand in a body, cell, header or footer.</summary>
    public interface IBlockElement { }

    public abstract class BlockContainer
    {
        public List<IBlockElement> Content = new List<IBlockElement>();
        public void Add(IBlockElement element) { Content.Add(element); }
    }

    public class WordDocument
    {
        public Body Body = new Body();
        public StyleDefinitions StyleDefinitions = new StyleDefinitions();

        /// <summary>Writes the document as a .docx package to the stream.</summary>
        public void Save(Stream stream)
        {
            DocxWriter.Write(this, stream);
        }
    }

    public class Body : BlockContainer
    {
        /// <summary>The properties of the last section, the one that ends with the body.</summary>
        public Section Section = new Section();
    }

    public class StyleDefinitions
    {
        public List<Style> Styles = new List<Style>();
    }

    public enum HorizontalAlignmentType { Left, Center, Right, Both }
    public enum TabType { Left, Center, Right }
    public enum TabLeaderCharacter { None, Dot, Underscore }
    public enum StandardBorderStyle { None, Single, Double }
    public enum UnderlineType { None, Single, Double }
    public enum VerticalTextAlignment { Baseline, Superscript, Subscript }
    public enum ComplexFieldCharacterType { Begin, Separate, End }

    public class Paragraph : IBlockElement
    {
        public List<IParagraphContent> Content = new List<IParagraphContent>();
        public string StyleName;
        public Indentation Indentation;
        public Spacing Spacing;
        public List<Tab> Tabs = new List<Tab>();
        public HorizontalAlignmentType? HorizontalTextAlignment;
        public TopBorder TopBorder;
        public BottomBorder BottomBorder;
        /// <summary>When set, a section ends with this paragraph and takes these properties.</summary>
        public Section Section;

        public void Add(IParagraphContent content) { Content.Add(content); }
    }

    /// <summary>A run: text, tabs, breaks and field parts sharing one set of character properties.</summary>
    public class Run : IParagraphContent
    {
        internal List<object> Items = new List<object>();
        public bool Bold, Italic, Strike;
        public UnderlineType Underline;
        public VerticalTextAlignment VerticalTextAlignment;
        public string FontName;
        /// <summary>Text and highlight colours as six hex digits, e.g. "FF0000".</summary>
        public string TextColor, BackgroundColor;

        public Run() { }
        public Run(string text) { AddText(text); }

        public void AddText(string text) { Items.Add(text); }
        public void AddTab() { Items.Add(new TabChar()); }
        /// <summary>A tab placed relative to the margin (the position is not used), with its leader.</summary>
        public void AddTab(int position, TabType type, TabLeaderCharacter leader) { Items.Add(new PositionalTab(new Tab(position, type, leader))); }
        /// <summary>The current page number, as a PAGE field.</summary>
        public void AddPageNumberBlock() { Items.Add(new PageNumber()); }
        public void AddLineBreak() { Items.Add(new LineBreak(false)); }
        public void AddPageBreak() { Items.Add(new LineBreak(true)); }
        public void Add(ComplexField field) { Items.Add(field); }
        public void Add(Fields.FieldCode code) { Items.Add(code); }
        public void Add(Picture picture) { Items.Add(picture); }

        internal class PositionalTab { internal Tab Tab; internal PositionalTab(Tab tab) { Tab = tab; } }
        internal class TabChar { }
        internal class PageNumber { }
        internal class LineBreak { internal bool Page; internal LineBreak(bool page) { Page = page; } }
    }

    /// <summary>An inline picture; width and height in twentieths of a point.</summary>
    public class Picture
    {
        public byte[] Data;
        public int Width, Height;
        public Picture(byte[] data, int width, int height) { Data = data; Width = width; Height = height; }
    }

    /// <summary>A link to an outside address, holding the runs that show it.</summary>
    public class Hyperlink : IParagraphContent
    {
        public string Target;
        public List<Run> Runs = new List<Run>();
        public Hyperlink(string target) { Target = target; }
        public void Add(Run run) { Runs.Add(run); }
    }

    public class BookmarkStart : IParagraphContent, IBlockElement
    {
        public string Name;
        public int ID;
    }

    public class BookmarkEnd : IParagraphContent, IBlockElement
    {
        public int ID;
    }

    public class ComplexField
    {
        public ComplexFieldCharacterType Type;
        public ComplexField(ComplexFieldCharacterType type) { Type = type; }
    }

    public class Tab
    {
        public int Position;
        public TabType Type;
        public TabLeaderCharacter Leader;
        public Tab(int position, TabType type) : this(position, type, TabLeaderCharacter.None) { }
        public Tab(int position, TabType type, TabLeaderCharacter leader) { Position = position; Type = type; Leader = leader; }
    }

    /// <summary>Indents in twentieths of a point.</summary>
    public class Indentation
    {
        public int Left, FirstLine, Hanging;
    }

    /// <summary>Space before and after a paragraph, in twentieths of a point.</summary>
    public class Spacing
    {
        public int Before, After;
    }

    public abstract class Border
    {
        public int Space;
        public StandardBorderStyle Style;
        /// <summary>Line width in eighths of a point.</summary>
        public int Width;
    }

    public class TopBorder : Border { }
    public class BottomBorder : Border { }
}
