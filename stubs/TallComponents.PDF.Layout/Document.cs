// A stand-in for TallComponents' PDF layout library, written for this project: the document,
// its sections, headers, footers and background areas, and the events raised while it is laid out.
using System.Collections.Generic;
using System.IO;
using TallComponents.PDF.Layout.Navigation;
using TallComponents.PDF.Layout.Paragraphs;

namespace TallComponents.PDF.Layout
{
    public delegate void StartPageEventHandler(Section sender, StartPageEventArgs e);
    public delegate void QueryPageSettingsEventHandler(Section sender, QueryPageSettingsEventArgs e);
    public delegate void ComposeEntryEventHandler(CrossreferenceSection sender, ComposeEntryEventArgs e);
    public delegate void ComposeSectionEventHandler(Section sender);

    public class StartPageEventArgs : System.EventArgs
    {
        /// <summary>The number the page shows; a handler may change it, and the pages after it count on from it.</summary>
        public int PageNumber;
    }

    public class QueryPageSettingsEventArgs : System.EventArgs
    {
        public bool FirstPage;
        public PageSize PageSize;
        public Spacing Margin;
    }

    public class ComposeEntryEventArgs : System.EventArgs
    {
        public Paragraph CurrentParagraph;
    }

    /// <summary>A box on the page: X from the left edge, Y the top of the box from the bottom edge.</summary>
    public class Area
    {
        public double X, Y, Width, Height;
        public bool First = true, Middle = true, Last = true;
        public ParagraphCollection Paragraphs = new ParagraphCollection();

        public Area() { }
        public Area(double x, double y, double width, double height) { X = x; Y = y; Width = width; Height = height; }
    }

    public class AreaCollection : List<Area> { }

    /// <summary>Drawn in the top margin, TopMargin below the page's top edge.</summary>
    public class Header : Area
    {
        public double TopMargin;
    }

    /// <summary>Drawn at the foot of the page, inside the bottom margin.</summary>
    public class Footer : Area
    {
    }

    public class Section
    {
        public ParagraphCollection Paragraphs = new ParagraphCollection();
        public PageSize PageSize = PageSize.A4;
        public Spacing Margin = new Spacing(72, 72, 72, 72);
        public bool StartOnNewPage = true;
        public Header OddHeader, EvenHeader;
        public Footer OddFooter, EvenFooter;
        public AreaCollection BackgroundAreas = new AreaCollection();
        /// <summary>Where above 0, the number of the section's first page; else the numbers go on from the section before.</summary>
        public int RestartPageNumber;

        public event StartPageEventHandler StartPage;
        public event QueryPageSettingsEventHandler QueryPageSettings;

        internal void OnQueryPageSettings(QueryPageSettingsEventArgs e) { if (QueryPageSettings != null) QueryPageSettings(this, e); }
        internal void OnStartPage(StartPageEventArgs e) { if (StartPage != null) StartPage(this, e); }
    }

    /// <summary>A section that is composed from the rest of the document, such as a table of contents:
    /// StartCompose is raised once, then ComposeEntry for every paragraph of the other sections.</summary>
    public class CrossreferenceSection : Section
    {
        public event ComposeSectionEventHandler StartCompose;
        public event ComposeEntryEventHandler ComposeEntry;

        internal void Compose(Document document)
        {
            if (StartCompose != null) StartCompose(this);
            if (ComposeEntry == null) return;
            // Fragments that a handler adds for an entry show the entry's page in their "#p".
            HashSet<Fragment> known = new HashSet<Fragment>(Fragments());
            foreach (Section section in document.Sections.ToArray())
                if (section != this)
                    foreach (Paragraph paragraph in PageLayoutEngine.AllParagraphs(section.Paragraphs))
                    {
                        ComposeEntry(this, new ComposeEntryEventArgs { CurrentParagraph = paragraph });
                        foreach (Fragment fragment in Fragments())
                            if (known.Add(fragment)) document.EntryParagraphs[fragment] = paragraph;
                    }
        }

        IEnumerable<Fragment> Fragments()
        {
            foreach (Paragraph paragraph in PageLayoutEngine.AllParagraphs(Paragraphs))
                if (paragraph is TextParagraph)
                    foreach (Fragment fragment in ((TextParagraph)paragraph).Fragments)
                        yield return fragment;
        }
    }

    public class SectionCollection : List<Section> { }

    public class Document
    {
        public SectionCollection Sections = new SectionCollection();
        public ViewerPreferences ViewerPreferences = new ViewerPreferences();
        internal Dictionary<Fragment, Paragraph> EntryParagraphs = new Dictionary<Fragment, Paragraph>();

        /// <summary>Lays the sections out page by page and writes them to the stream as PDF.</summary>
        public void Write(Stream stream)
        {
            new PageLayoutEngine(this).Write(stream);
        }
    }
}
