/*
 * Base for table-of-contents renderers: subclasses render each entry and the contents section,
 * using shared helpers. CreateText builds a one-line clickable drawing; CreateTextAndDash wraps
 * the text to the cell width, stacks the lines and adds a dashed line after the last one, also
 * jumping to the given paragraph. ExtractSectionCaption uses ExtractSectionNumber to strip a
 * leading section number.
 */
using System;
using System.Collections.Generic;
using TallComponents.PDF.Layout.Shapes;
using TallComponents.PDF.Layout;
using TallComponents.PDF.Layout.Paragraphs;
using TallComponents.PDF.Layout.Pens;
using TallComponents.PDF.Layout.Colors;
using TallComponents.PDF.Layout.Actions;
using System.Text.RegularExpressions;


namespace AlvaLor
{
    abstract class CPdfToc
    {
        /// <summary>
        /// Its layout's Document supplies the default and bold fonts for every text shape built
        /// here.
        /// </summary>
        protected CPdfDocument pdfDocument;
        protected bool bygHeader;
        protected bool pageNoAtBottom;
        protected string kapitel = "";

        internal abstract void renderTocEntry(CrossreferenceSection crossRef, ComposeEntryEventArgs args);
        internal abstract void renderTocDefinition(Section crossRef);

        internal CPdfToc(CPdfDocument pdfDocument)
        {
            this.pdfDocument = pdfDocument;
        }

        /// <summary>
        /// Builds one text shape at the origin; cellWidth only sets the drawing width and the
        /// height follows the text, so this method does not split long text.
        /// </summary>
        protected Drawing CreateText(Paragraph par, string entryText, double cellWidth, int fontSize, bool bold)
        {
            Drawing drawing = new Drawing();
            drawing.Actions.Add(new GoToAction(par));
            drawing.Width = cellWidth;
            TextShape entryTextShape = new TextShape(0, 0, entryText, bold ? pdfDocument.layout.Document.DefaultBoldFont :
                    pdfDocument.layout.Document.DefaultFont, fontSize);
            entryTextShape.Bold = bold;
            entryTextShape.Y = 0;
            drawing.Shapes.Add(entryTextShape);
            drawing.Height = entryTextShape.Height;
            return drawing;
        }

        /// <summary>
        /// The ref flag hides the field of the same name; this method only ever sets it to true,
        /// never back to false.
        /// </summary>
        protected Drawing CreateTextAndDash(Paragraph par, string entryText, double cellWidth, int fontSize, bool bold, ref bool pageNoAtBottom)
        {
            Drawing drawing = new Drawing();
            drawing.Width = cellWidth;
            string hyphenatedText = CPdfHyphenation.HyphenateText(entryText, bold ? pdfDocument.layout.Document.DefaultBoldFont :
                    pdfDocument.layout.Document.DefaultFont, fontSize, bold, cellWidth, true, 0, 0);
            if (hyphenatedText.Contains("\r"))
            {
                string[] lines = hyphenatedText.Split(new char[] { '\r' });
                // Every piece except the last becomes a shape here; the last piece replaces
                // entryText, so the dash line is measured against it.
                for (int count = 0; count < lines.Length - 1; count++)
                {
                    TextShape lineTextShape;
                    if (bold)
                        lineTextShape = new TextShape(0, 0, lines[count], pdfDocument.layout.Document.DefaultBoldFont, fontSize);
                    else
                        lineTextShape = new TextShape(0, 0, lines[count], pdfDocument.layout.Document.DefaultFont, fontSize);
                    lineTextShape.Bold = bold;
                    drawing.Shapes.Add(lineTextShape);
                }
                entryText = lines[lines.Length - 1];
            }
            TextShape entryTextShape;
            if (bold)
                entryTextShape = new TextShape(0, 0, entryText, pdfDocument.layout.Document.DefaultBoldFont, fontSize);
            else
                entryTextShape = new TextShape(0, 0, entryText, pdfDocument.layout.Document.DefaultFont, fontSize);
            entryTextShape.Bold = bold;
            entryTextShape.Y = 0;
            drawing.Shapes.Add(entryTextShape);

            int countAllTextShapes = drawing.Shapes.Count;
            // This loop runs before the dash line is added, because every shape is cast to
            // TextShape; the first line gets Y = height × (n − 1) and the last gets Y = 0,
            // stacking the lines in split order.
            foreach (TextShape shape in drawing.Shapes)
            {
                if (countAllTextShapes == drawing.Shapes.Count)
                    shape.LeftMargin = 0;
                shape.Y = shape.Height * (countAllTextShapes - 1);
                drawing.Height += shape.Height;
                countAllTextShapes--;
            }

            Pen numberPen = new Pen(RgbColor.Black, 1, new DashPattern(2, new double[] { 1, 2 }));
            double numberY = entryTextShape.Height * 33.0 / 135.0 + numberPen.Width / 2;
            // With width 100 and last-line width 41.5, ceil gives 59, and subtracting 59 % 3 = 2
            // leaves 57, so the line runs from x = 46 to 97, a span divisible by three that ends 3
            // short of the edge.
            int dashWidth = (int)Math.Ceiling(drawing.Width - entryTextShape.Width);
            dashWidth -=
                (int)Math.Ceiling(drawing.Width - entryTextShape.Width) % 3;
            LineShape lineShape = new LineShape(drawing.Width + 3 - dashWidth,
                numberY,
                drawing.Width - 3,
                numberY);
            lineShape.Pen = numberPen;
            drawing.HorizontalAlignment = HorizontalAlignment.Right;
            drawing.Shapes.Add(lineShape);
            drawing.Actions.Add(new GoToAction(par));

            // A single line yields two shapes, the text and the dash line, so the flag is raised
            // only when the text wrapped.
            if (drawing.Shapes.Count > 2)
                pageNoAtBottom = true;

            return drawing;
        }

        internal static string ExtractSectionNumber(string sectionHeading)
        {
            // Matches a leading number such as "3.1.2 " that must begin with digits and a dot and
            // end in a space; the match has to start at index 0.
            Regex header = new Regex("\\d+[.]([\\d.]|[\\d\\d.])*([\\d]|[\\d\\d])* ");
            // For "3.1 Scope" the match is "3.1 " at index 0, and dropping its trailing space
            // returns "3.1"; "3 Scope" has no dot and yields an empty string.
            if (header.IsMatch(sectionHeading) && header.Match(sectionHeading).Index == 0)
                return sectionHeading.Substring(0, header.Match(sectionHeading).Length - 1);
            return "";
        }

        internal static string ExtractSectionCaption(string sectionHeading)
        {
            // Leading spaces are trimmed first so a number can match at index 0; for example "
            // 3.1 Scope" loses "3.1" and then the space, giving "Scope".
            sectionHeading = sectionHeading.TrimStart(new char[] { ' ' });
            string numberPart = ExtractSectionNumber(sectionHeading);
            sectionHeading = sectionHeading.Remove(0, numberPart.Length);
            return sectionHeading.TrimStart(new char[] { ' ' });
        }
    }
}
