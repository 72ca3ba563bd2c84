/*
 * Text and VerticalTable build the XML fragments, and the test wraps them in a bipsdocument with a
 * stamdata block and one afsnit. PdfText writes the parser's output stream to a temporary file,
 * runs the external pdftotext on it and returns what that tool prints. The test then checks that
 * the heading, a paragraph, a brugerstamdata value and a table cell all appear in the extracted
 * text.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Xml;
using Xunit;

namespace CsTests
{
    /// <summary>
    /// Velvotro XML, as XmlWriterVisitor writes it, through PdfXmlParser into a PDF, driven the way
    /// PdfViewStreamTransformer does it, and read back with pdftotext.
    /// </summary>
    public class PdfTests
    {
        /// <summary>
        /// Resolved from the test's base directory, so the template is found only if
        /// Templates/DefaultTemplate.pdft sits beside the test binaries.
        /// </summary>
        private static string Template
        {
            get { return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Templates", "DefaultTemplate.pdft"); }
        }

        /// <summary>
        /// Fixed Verdana 9, black on white, with every style flag false; the text is spliced in
        /// as-is, so it must not contain XML markup characters.
        /// </summary>
        private static string Text(string text)
        {
            return "<tekst fontfamily=\"Verdana\" fontsize=\"9\" fontbackground=\"FFFFFF\" fontforeground=\"000000\" bold=\"false\" italic=\"false\" underline=\"false\" doubleunderline=\"false\" superscript=\"false\" subscript=\"false\" strike=\"false\">" + text + "</tekst>";
        }

        /// <summary>A table for vertical export (landscape) with cells of equal width, each holding its row and column and many lines of text.</summary>
        private static string VerticalTable(int rows, int columns)
        {
            // rowcount carries the row count; every cell has width 100 and about 150 repetitions
            // of one word, so each cell holds many lines. VerticalTable(3, 2) gives six cells,
            // Celle 1.1 to Celle 3.2.
            string table = "<table vertikaleksport=\"true\" rowcount=\"" + rows + "\">";
            for (int row = 1; row <= rows; row++)
            {
                table += "<row>";
                for (int column = 1; column <= columns; column++)
                    table += "<col width=\"100\"><paragraf textIndent=\"0\" marginLeft=\"0\" align=\"left\">" + Text("Celle " + row + "." + column + string.Concat(Enumerable.Repeat(" murværk", 150))) + "</paragraf></col>";
                table += "</row>";
            }
            return table + "</table>";
        }

        private static string PdfText(Stream pdf)
        {
            // pdftotext is given a file path, so the stream is first copied to a temp file; the
            // trailing '-' sends the text to standard output.
            string file = Path.GetTempFileName();
            try
            {
                using (FileStream output = File.Create(file))
                    pdf.CopyTo(output);
                ProcessStartInfo start = new ProcessStartInfo("pdftotext", "\"" + file + "\" -");
                start.UseShellExecute = false;
                start.RedirectStandardOutput = true;
                using (Process process = Process.Start(start))
                {
                    // Reads all output before WaitForExit, so a full output pipe cannot block the
                    // child process while this thread waits.
                    string text = process.StandardOutput.ReadToEnd();
                    process.WaitForExit();
                    // A nonzero exit fails the test even if some text was printed.
                    Assert.Equal(0, process.ExitCode);
                    return text;
                }
            }
            finally
            {
                // Runs on failure too, so the temp file does not outlive the test.
                File.Delete(file);
            }
        }

        [Fact]
        public void BuildingPartIsWrittenAsPdfWithItsHeadingAndText()
        {
            string xml = "<?xml version=\"1.0\"?><bipsdocument><stamdata><beskrivelsestitel>Ny skole</beskrivelsestitel><doctype>BuildingPart</doctype>"
                + "<brugerstamdata><bygherre>Kommunen</bygherre><byggesag>Skolen</byggesag></brugerstamdata></stamdata>"
                + "<afsnit overskrift=\"4.1 Tagdækning\" revisionsid=\"A\" revisionsdato=\"2024-03-01\" bygningsdel=\"true\"><beskrivelser><projekttekst>"
                + "<paragraf textIndent=\"0\" marginLeft=\"0\" align=\"left\">" + Text("Tagpap lægges i to lag.") + "</paragraf>"
                + VerticalTable(3, 2)
                + "</projekttekst></beskrivelser></afsnit></bipsdocument>";

            // As PdfViewStreamTransformer.Create: the parser takes the inverse of chapterizedPageNumbering.
            bool chapterizedPageNumbering = false;
            AlvaLor.PdfXmlParser parser = new AlvaLor.PdfXmlParser(Template, !chapterizedPageNumbering, false, true, false, false);
            XmlDocument document = new XmlDocument();
            // Whitespace-only text nodes are kept instead of being dropped on load.
            document.PreserveWhitespace = true;
            document.Load(new MemoryStream(System.Text.Encoding.UTF8.GetBytes(xml)));

            string text;
            // PdfText reads the whole stream before it is disposed.
            using (Stream pdf = parser.Parse(document, ""))
                text = PdfText(pdf);

            Assert.Contains("Tagdækning", text);
            Assert.Contains("Tagpap lægges i to lag.", text);
            Assert.Contains("Kommunen", text);
            // Celle 2.1 comes from the middle row of the vertical table, so this shows that the
            // table was rendered, not only the paragraph.
            Assert.Contains("Celle 2.1", text);
        }
    }
}
