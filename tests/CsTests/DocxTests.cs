/*
 * Builds small Velvotro XML documents from string pieces, turns them into a .docx through the
 * parser with the Default.docxt template, and checks the result through the Open XML SDK. Text
 * gives a run of text with every formatting attribute set, Section puts one such paragraph under a
 * heading, and Document wraps the sections after a stamdata block carrying the given doctype.
 * Export loads that XML, has the parser write the package, and reopens it read-only for the
 * assertions. Each test checks the body text, and the header or the section and field markup, and
 * requires that the Open XML validator reports no errors.
 */
using System;
using System.IO;
using System.Linq;
using System.Text;
using System.Xml;
using DocumentFormat.OpenXml.Packaging;
using DocumentFormat.OpenXml.Validation;
using W = DocumentFormat.OpenXml.Wordprocessing;
using Xunit;

namespace CsTests
{
    /// <summary>
    /// Velvotro XML, as XmlWriterVisitor writes it, through DocxXMLParser into a .docx, driven the way
    /// DocxViewStreamTransformer does it.
    /// </summary>
    public class DocxTests
    {
        private static string Template
        {
            // Resolved against the test assembly's base directory rather than the working
            // directory, so Templates/Default.docxt has to be copied to the test output folder.
            get { return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Templates", "Default.docxt"); }
        }

        private static string Text(string text)
        {
            // The text is spliced in as it stands, so it must not hold < or &, or loading the XML
            // in Export fails.
            return "<tekst fontfamily=\"Arial\" fontsize=\"10\" fontbackground=\"FFFFFF\" fontforeground=\"000000\" bold=\"false\" italic=\"false\" underline=\"false\" doubleunderline=\"false\" superscript=\"false\" subscript=\"false\" strike=\"false\">" + text + "</tekst>";
        }

        private static string Section(string heading, string text)
        {
            // The heading goes into an attribute as it stands, so it must not contain a double
            // quote.
            return "<afsnit overskrift=\"" + heading + "\" revisionsid=\"\" revisionsdato=\"\" bygningsdel=\"false\"><beskrivelser><projekttekst>"
                + "<paragraf textIndent=\"0\" marginLeft=\"0\" align=\"left\">" + Text(text) + "</paragraf>"
                + "</projekttekst></beskrivelser></afsnit>";
        }

        private static string Document(string docType, string sections)
        {
            // Sections follow stamdata directly inside the bipsdocument root, and the docType
            // value selects which kind of document the parser builds.
            return "<?xml version=\"1.0\"?><bipsdocument><stamdata><arbejde>Skolen</arbejde><beskrivelsestitel>Skolen</beskrivelsestitel>"
                + "<timestamp>2024-03-01T10:00:00+01:00</timestamp><doctype>" + docType + "</doctype>"
                + "<brugerstamdata><entreprise>Murer</entreprise><bygherre>Kommunen</bygherre><byggesag>Ny skole</byggesag></brugerstamdata></stamdata>"
                + sections + "</bipsdocument>";
        }

        private static WordprocessingDocument Export(string xml, bool chapterizedPageNumbering)
        {
            global::AlvaLor.DocxXMLParser parser = new global::AlvaLor.DocxXMLParser(chapterizedPageNumbering, Template, false, false, false, false, false);
            XmlDocument doc = new XmlDocument();
            doc.PreserveWhitespace = false;
            // The string is encoded as UTF-8 to match the XML declaration, so the Danish letters
            // in the test text load correctly.
            doc.Load(new MemoryStream(Encoding.UTF8.GetBytes(xml)));
            Stream docx = parser.Parse(doc, "");
            // The parser's stream is copied into a MemoryStream, and the package is opened from
            // that copy with isEditable false, so the assertions only read it.
            MemoryStream copy = new MemoryStream();
            docx.CopyTo(copy);
            return WordprocessingDocument.Open(copy, false);
        }

        [Fact]
        public void BuildingPartBecomesDocxWithHeadingAndText()
        {
            // A heading of a number alone has no name after it.
            string xml = Document("BuildingPart", Section("21 Ydervægge", "Murværket udføres i blank mur.") + Section("22", "Fuger udkradses."));
            // Numbering is not chapterized here, so the header and body are checked without any
            // per-chapter sections.
            using (WordprocessingDocument word = Export(xml, false))
            {
                string body = word.MainDocumentPart.Document.Body.InnerText;
                Assert.Contains("21 Ydervægge", body);
                Assert.Contains("Murværket udføres i blank mur.", body);
                Assert.Contains("Fuger udkradses.", body);
                // Single requires exactly one header part, and the bygherre value from stamdata
                // has to appear in it.
                Assert.Contains("Kommunen", word.MainDocumentPart.HeaderParts.Single().Header.InnerText);
                Assert.Empty(new OpenXmlValidator().Validate(word));
            }
        }

        [Fact]
        public void WorkDescriptionWithRestartedNumberingStartsEachChapterAtPageOne()
        {
            string xml = Document("Work", Section("Indholdsfortegnelse", "")
                + Section("1. Orientering", "Arbejdet omfatter murværk.")
                + Section("2. Omfang", "Hele bygningen."));
            // With chapterized numbering switched on, each chapter after the table of contents
            // gets its own section.
            using (WordprocessingDocument word = Export(xml, true))
            {
                W.Body body = word.MainDocumentPart.Document.Body;
                // The empty Indholdsfortegnelse section has to produce a field whose code contains
                // TOC.
                Assert.Contains(body.Descendants<W.FieldCode>(), c => c.Text.Contains("TOC"));
                // Sections end at the two later chapters and at the end of the document.
                W.SectionProperties[] sections = body.Descendants<W.SectionProperties>().ToArray();
                Assert.Equal(3, sections.Length);
                // Every section has to restart its page numbers at 1; a section with no pgNumType
                // gives null here and fails the test with an exception.
                Assert.All(sections, s => Assert.Equal(1, s.GetFirstChild<W.PageNumberType>().Start.Value));
                // The last chapter's heading has to come through even though it ends the final
                // section.
                Assert.Contains("2. Omfang", body.InnerText);
                Assert.Empty(new OpenXmlValidator().Validate(word));
            }
        }
    }
}
