/*
 * HeaderContent supplies the values of a page header from a CStamdata record and from the
 * DocxDocument's current chapter state, and DocxHeader lays those values out as a framed block of
 * paragraphs. Each HeaderContent property builds a new list on every read, so chapter values
 * reflect the document at the moment they are read. DocxHeader reads every value once, inside its
 * constructor, so a header shows the chapter and subchapter that are current when it is built. The
 * layout's Left, Tab1, Tab2 and Tab3 positions place each label, colon and value in columns.
 */
using System;
using System.Collections.Generic;
using Independentsoft.Office.Word;
using Independentsoft.Office.Word.HeaderFooter;

namespace AlvaLor
{
    internal class HeaderContent : HeaderContentBase
    {
        private CStamdata mStamData;
        private DocxDocument mDocument;
        /// <summary>
        /// A value of exactly "Document" selects the "Dokument – " title prefix. Any other value,
        /// including the default "", selects "Arbejdsbeskrivelse – ".
        /// </summary>
        private string mDocType = "";
        public string DocType { get { return mDocType; } }
        public HeaderContent(string doctype, CStamdata stamdata, DocxDocument document)
        {
            mDocType = doctype;
            mStamData = stamdata;
            mDocument = document;
        }
        public override ICollection<IParagraphContent> DeveloperName
        {
            get
            {
                ICollection<IParagraphContent> content = new List<IParagraphContent>();
                content.Add(new Run(mStamData.Brugerstamdata.Bygherre));
                return content;
            }
        }
        public override ICollection<IParagraphContent> BuildingProject
        {
            get
            {
                ICollection<IParagraphContent> content = new List<IParagraphContent>();
                content.Add(new Run(mStamData.Brugerstamdata.Byggesag));

                return content;
            }
        }
        public override ICollection<IParagraphContent> Title
        {
            get
            {
                ICollection<IParagraphContent> content = new List<IParagraphContent>();
                // Example: with mDocType "Document" and Beskrivelsestitel "Tag", the title run
                // reads "Dokument – Tag".
                content.Add(new Run((mDocType == "Document" ? "Dokument – " : "Arbejdsbeskrivelse – ") + mStamData.Beskrivelsestitel));
                return content;
            }
        }
        public override ICollection<IParagraphContent> EnterpriseName
        {
            get
            {
                ICollection<IParagraphContent> content = new List<IParagraphContent>();
                content.Add(new Run(mStamData.Brugerstamdata.Entreprise));

                return content;
            }
        }
        public override ICollection<IParagraphContent> ChapterName
        {
            get
            {
                ICollection<IParagraphContent> content = new List<IParagraphContent>();
                // The name is asked from the document on each read, so it follows whatever chapter
                // the document reports at that moment.
                content.Add(new Run(mDocument.GetCurrentChapterName()));

                return content;
            }
        }
        public override ICollection<IParagraphContent> SubChapterName
        {
            get
            {
                ICollection<IParagraphContent> content = new List<IParagraphContent>();
                content.Add(new Run(mDocument.GetCurrentSubChapterName()));

                return content;
            }
        }
        public override ICollection<IParagraphContent> Date
        {
            get
            {
                ICollection<IParagraphContent> content = new List<IParagraphContent>();
                content.Add(new Run(mStamData.Brugerstamdata.Udgivelsesdato));

                return content;
            }
        }
        public override ICollection<IParagraphContent> RevisionDate
        {
            get
            {
                ICollection<IParagraphContent> content = new List<IParagraphContent>();
                content.Add(new Run(mStamData.Brugerstamdata.Revisionsdato));

                return content;
            }
        }
        public override int ChapterNumber
        {
            get
            {               
                // The value is read live from the document; it is not cached here.
                return mDocument.GetCurrentChapterNumber();               
            }
        }
        public override string NumberOfPages
        {
            get
            {
               // Returns the document's page-number marker string, which DocxHeader uses as the
               // value of a page reference field.
               return mDocument.GetCurrentPageNumberMarker();                
            }
        }
    }

    public class DocxHeader  : Header
    {
        /// <summary>
        /// The same width is used for the double top rule on the second paragraph and the double
        /// bottom rule on the last one, so the block is framed by matching lines.
        /// </summary>
        private int mBorderWidth = 2;
        public DocxHeader(HeaderContentBase content, HeaderLayout layout_, bool showPageNumbers_)
        {
            // The first line holds DeveloperName, then a tab, then BuildingProject; the single
            // right tab at Tab3 pushes the project text to the right edge.
            Paragraph developer = new Paragraph();
            developer.StyleName = DocxStyles.HEADER_STYLE;
            developer.Spacing = new Spacing();
            developer.Spacing.After = 100;
            developer.Spacing.Before = 100;
            developer.Indentation = new Indentation();
            developer.Indentation.Left = layout_.Left;
            developer.Tabs.Add(new Tab(layout_.Tab3, TabType.Right));

            foreach (IParagraphContent item in content.DeveloperName)
            {
                developer.Add(item);
            }
            Run tab = new Run();
            tab.AddTab();
            developer.Add(tab);
            foreach (IParagraphContent item in content.BuildingProject)
            {
                developer.Add(item);
            }

            this.Add(developer);
            // This one Spacing instance is assigned to the next four paragraphs.
            Spacing spacing = new Spacing();
            spacing.Before = 8;
            spacing.After = 0;
            TopBorder tBorder = new TopBorder();
            tBorder.Space = 4;
            tBorder.Style = StandardBorderStyle.Double;
            tBorder.Width = mBorderWidth;
            
            Paragraph logo = new Paragraph();
            logo.TopBorder  = tBorder;
            logo.StyleName = "Normal";
            logo.Spacing = spacing;

            // Tab1 is left-aligned and Tab2 and Tab3 are right-aligned, which gives a label
            // column, a colon column and a value column ending at Tab3.
            logo.Tabs.Add(new Tab(layout_.Tab1, TabType.Left));
            logo.Tabs.Add(new Tab(layout_.Tab2, TabType.Right));
            logo.Tabs.Add(new Tab(layout_.Tab3, TabType.Right));
            logo.Indentation = new Indentation();
            logo.Indentation.Left = layout_.Left;
            // FirstLine equal to Left with Hanging 0 makes the first line start at the same
            // indentation as the following lines.
            logo.Indentation.FirstLine = layout_.Left;
            logo.Indentation.Hanging = 0;
            foreach (IParagraphContent item in content.EnterpriseName)
            {
                logo.Add(item);
            }
            // The sequence tab, "Dato", tab, ":", tab puts the label at Tab1, the colon at Tab2
            // and the date value at Tab3.
            Run d = new Run();
            d.AddTab();
            d.AddText("Dato");
            d.AddTab();
            d.AddText(":");
            d.AddTab();
            logo.Add(d);
            foreach (IParagraphContent item in content.Date)
            {
                logo.Add(item);
            }

            this.Add(logo);

            // Despite its name, this paragraph holds the Title followed by the "Rev.dato" label
            // and the revision date.
            Paragraph date = new Paragraph();
            date.StyleName = "Normal";
            date.Spacing = spacing;

            date.Tabs.Add(new Tab(layout_.Tab1, TabType.Left));
            date.Tabs.Add(new Tab(layout_.Tab2, TabType.Right));
            date.Tabs.Add(new Tab(layout_.Tab3, TabType.Right));
            date.Indentation = new Indentation();
            date.Indentation.Left = layout_.Left;
            date.Indentation.FirstLine = layout_.Left;
            date.Indentation.Hanging = 0;

            foreach (IParagraphContent item in content.Title)
            {
                date.Add(item);
            }
            Run rev = new Run();
            rev.AddTab();
            rev.AddText("Rev.dato");
            rev.AddTab();
            rev.AddText(":");
            rev.AddTab();
            date.Add(rev);
            foreach (IParagraphContent item in content.RevisionDate)
            {
                date.Add(item);
            }

            this.Add(date);



            // This paragraph holds the chapter name and, when page numbers are on, the page label
            // and numbers.
            Paragraph contract = new Paragraph();
            contract.StyleName = "Normal";
            contract.Spacing = spacing;

            contract.Tabs.Add(new Tab(layout_.Tab1, TabType.Left));
            contract.Tabs.Add(new Tab(layout_.Tab2, TabType.Right));
            contract.Tabs.Add(new Tab(layout_.Tab3, TabType.Right));
            contract.Indentation = new Indentation();
            contract.Indentation.Left = layout_.Left;
            contract.Indentation.FirstLine = layout_.Left;
            contract.Indentation.Hanging = 0;

            foreach (IParagraphContent item in content.ChapterName)
            {
                contract.Add(item);
            }

            // The run with the label, page-number block and "/" is added before the field, so the
            // field's text follows the slash on the same line.
            if (showPageNumbers_)
            {
                Run run = new Run();
                run.AddTab();
                run.AddText("Side");
                run.AddTab();
                run.AddText(":");
                run.AddTab();

                Independentsoft.Office.Word.Fields.PageReference p_r = new Independentsoft.Office.Word.Fields.PageReference();
                 // The field's reference value is the marker string taken from NumberOfPages.
                 p_r.Value = content.NumberOfPages;
                 Independentsoft.Office.Word.Fields.SimpleField f = new Independentsoft.Office.Word.Fields.SimpleField(p_r);
                 
                run.AddPageNumberBlock();
                run.AddText("/");
                contract.Add(run);
                contract.Add(f);
            }

            this.Add(contract);

            Paragraph subchapter = new Paragraph();
            BottomBorder bBorder = new BottomBorder();
            bBorder.Space = 4;
            bBorder.Style = StandardBorderStyle.Double;
            bBorder.Width = mBorderWidth;

            subchapter.BottomBorder = bBorder;
            subchapter.StyleName = "Normal";
            subchapter.Spacing = spacing;

            subchapter.Tabs.Add(new Tab(layout_.Tab1, TabType.Left));
            subchapter.Tabs.Add(new Tab(layout_.Tab2, TabType.Right));
            subchapter.Tabs.Add(new Tab(layout_.Tab3, TabType.Right));
            subchapter.Indentation = new Indentation();
            subchapter.Indentation.Left = layout_.Left;
            subchapter.Indentation.FirstLine = layout_.Left;
            subchapter.Indentation.Hanging = 0;


            // When page numbers are off, the subchapter paragraph stays empty, but it is still
            // added with its bottom rule, so the frame always closes.
            if (showPageNumbers_)
            {
                foreach (IParagraphContent item in content.SubChapterName)
                {
                    subchapter.Add(item);
                }
            }

            this.Add(subchapter);

            // A trailing empty paragraph follows the bordered block as the last item of the
            // header.
            Paragraph empty = new Paragraph();
            this.Add(empty);
        }
    }
}
