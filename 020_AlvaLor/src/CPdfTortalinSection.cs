/*
 * Sets up the page format, margins, background areas, headers and footers of one section of a PDF
 * built with the TallComponents layout library. The constructor calls SetSectionLayout, which
 * branches first on the concrete subclass and then on the section Name. The front and back
 * sections get three full-width background bands: the front carries a logo, title text and a
 * picture, the back only an ISBN line. The kolofon gets a logo paragraph, preface pages get an A4
 * header with mirrored odd/even footers, and body sections get either an A4 layout or a page twice
 * the A4 width with a doubled header and a three-cell footer. Where a branch builds a header or
 * footer, it first assigns PageSize and Margin, because those widths are computed from them;
 * margins, font sizes, colours and heading texts come from the PdfTortalinDocLayout in
 * pdfDocument.layout.Document and from pdfDocument.parser.stamdata.
 */
using System;
using TallComponents.PDF.Layout;
using TallComponents.PDF.Layout.Paragraphs;
using TallComponents.PDF.Layout.Shapes;
using TallComponents.PDF.Layout.Brushes;
using TallComponents.PDF.Layout.Colors;
using TallComponents.PDF.Layout.Fonts;
using TallComponents.PDF.Layout.Pens;
using AlvaLor;

namespace AlvaLor
{
    /// <summary>
    /// Base for the tortalin section kinds. The constructor picks the page size, margins, background
    /// areas, header and footer for a section. It decides by the concrete subclass and by the
    /// section Name.
    /// </summary>
    internal abstract class CPdfTortalinSection : CPdfSection
    {
        /// <summary>
        /// Runs the layout setup from inside this constructor, so subclass constructor bodies have
        /// not run yet when SetSectionLayout executes, while the `this is` checks already see the
        /// concrete subclass. Any value SetSectionLayout reads, such as Name, FirstSection or the
        /// building-part flags, has to be available once the CPdfSection constructor has finished.
        /// </summary>
        internal CPdfTortalinSection(string name, CPdfDocument pdfDocument)
            : base(name, pdfDocument)
        {
            // Every section except the first begins on a fresh page; the first keeps its current
            // StartOnNewPage value.
            if (!FirstSection)
                StartOnNewPage = true;
            // In every branch this replaces PageSize and Margin and, depending on the branch, sets
            // headers, footers, background areas or paragraphs, so any layout the base constructor
            // applied is overwritten here.
            SetSectionLayout();
        }
        /// <summary>
        /// Builds the front cover as A4 with the cover margins and three background areas that
        /// carry all of its visible content. The top area holds a light grey band with the logo and
        /// four bold lines of text. The middle area holds a band in the configured cover colour
        /// with the title and the publication number. The bottom area holds a grey band covered by
        /// the front picture, with the publication date on top. Nothing is added to Paragraphs, so
        /// the cover content lives only in BackgroundAreas.
        /// </summary>
        private void GenerateFront()
        {
            // The area and shape coordinates below are literal millimetre values that are not
            // derived from PageSize, so changing the format here does not move them.
            PageSize = PageSize.A4;

            // set the margins
            Margin.Left = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Cover.Margin.Left_mm;
            Margin.Right = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Cover.Margin.Right_mm;
            Margin.Top = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Cover.Margin.Top_mm;
            Margin.Bottom = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Cover.Margin.Bottom_mm;

            // top grey
            Area backgroundArea = new Area(0, (Unit)297.0.Millimeter(), (Unit)210.0.Millimeter(), (Unit)130.0.Millimeter());
            // Clearing Middle and Last keeps this area off the section's middle and last pages, so
            // the band is drawn only where the section starts.
            backgroundArea.Middle = backgroundArea.Last = false;
            BackgroundAreas.Add(backgroundArea);

            // The drawing has the same 210 by 130 mm size as its area; the band colour comes from
            // the Border built on a solid RGB brush, and the logo and text shapes are placed
            // inside this drawing.
            Drawing backgroundRect = new Drawing();
            backgroundRect.Width = (Unit)210.0.Millimeter();
            backgroundRect.Height = (Unit)130.0.Millimeter();
            backgroundRect.Border = new Border(new SolidBrush(new RgbColor(227, 228, 229)));

            // sampa
            TallComponents.PDF.Layout.Shapes.ImageShape sampaImage = new TallComponents.PDF.Layout.Shapes.ImageShape();
            // The logo is sized and placed in millimetres at X 160, Y 80 inside the 210 by 130 mm
            // drawing; its size is fixed here and not taken from the image file.
            sampaImage.Height = (Unit)28.79.Millimeter();
            sampaImage.Width = (Unit)28.87.Millimeter();
            sampaImage.X = (Unit)160.0.Millimeter();
            sampaImage.Y = (Unit)80.0.Millimeter();
            // The same logoPath is used again for the kolofon logo in GenerateKolofon.
            sampaImage.Path = pdfDocument.parser.logoPath;
            backgroundRect.Shapes.Add(sampaImage);

            // tekst
            MultilineTextShape sampaText = new MultilineTextShape();
            // The text block shares the logo's X of 160 mm and its 28.87 mm width, and sits at Y
            // 70 mm against the logo's 80 mm.
            sampaText.Height = (Unit)30.0.Millimeter();
            sampaText.Width = (Unit)28.87.Millimeter();
            sampaText.X = (Unit)160.0.Millimeter();
            sampaText.Y = (Unit)70.0.Millimeter();
            sampaText.HorizontalAlignment = HorizontalAlignment.Left;
            // The 2 mm LineSpacing applies between the four lines that the LineBreakFragments
            // below create.
            sampaText.LineSpacing = (Unit)2.0.Millimeter();
            // Each of the four lines is a bold black Fragment in the document's default font at
            // the cover text size; the four blocks differ only in Text, so a style change has to
            // be made in all four.
            Fragment sampaTextByggeri = new Fragment();
            sampaTextByggeri.Text = "byggeri";
            sampaTextByggeri.Bold = true;
            sampaTextByggeri.TextColor = RgbColor.Black;
            sampaTextByggeri.Font = pdfDocument.layout.Document.DefaultFont;
            sampaTextByggeri.FontSize = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Cover.TextFontSize_points;
            sampaText.Fragments.Add(sampaTextByggeri);

            // Line breaks are separate fragments; without them the four words would run on as one
            // text and wrap only where the 28.87 mm width forces it.
            LineBreakFragment sampaTextLineBreak1 = new LineBreakFragment();
            sampaText.Fragments.Add(sampaTextLineBreak1);

            Fragment sampaTextInformationsteknologi = new Fragment();
            sampaTextInformationsteknologi.Text = "informationsteknologi";
            sampaTextInformationsteknologi.Bold = true;
            sampaTextInformationsteknologi.TextColor = RgbColor.Black;
            sampaTextInformationsteknologi.Font = pdfDocument.layout.Document.DefaultFont;
            sampaTextInformationsteknologi.FontSize = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Cover.TextFontSize_points;
            sampaText.Fragments.Add(sampaTextInformationsteknologi);

            LineBreakFragment sampaTextLineBreak2 = new LineBreakFragment();
            sampaText.Fragments.Add(sampaTextLineBreak2);

            Fragment sampaTextProduktivitet = new Fragment();
            sampaTextProduktivitet.Text = "produktivitet";
            sampaTextProduktivitet.Bold = true;
            sampaTextProduktivitet.TextColor = RgbColor.Black;
            sampaTextProduktivitet.Font = pdfDocument.layout.Document.DefaultFont;
            sampaTextProduktivitet.FontSize = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Cover.TextFontSize_points;
            sampaText.Fragments.Add(sampaTextProduktivitet);

            LineBreakFragment sampaTextLineBreak3 = new LineBreakFragment();
            sampaText.Fragments.Add(sampaTextLineBreak3);

            Fragment sampaTextSamarbejde = new Fragment();
            sampaTextSamarbejde.Text = "samarbejde";
            sampaTextSamarbejde.Bold = true;
            sampaTextSamarbejde.TextColor = RgbColor.Black;
            sampaTextSamarbejde.Font = pdfDocument.layout.Document.DefaultFont;
            sampaTextSamarbejde.FontSize = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Cover.TextFontSize_points;
            sampaText.Fragments.Add(sampaTextSamarbejde);

            // The finished text shape joins the logo in the drawing, and the drawing then becomes
            // the area's single paragraph.
            backgroundRect.Shapes.Add(sampaText);
            backgroundArea.Paragraphs.Add(backgroundRect);

            // middle grey
            Area backgroundArea2 = new Area(0, (Unit)167.0.Millimeter(), (Unit)211.0.Millimeter(), (Unit)31.0.Millimeter());
            // This band's top of 167 mm is the first band's 297 mm minus its 130 mm height, and
            // 167 − 30 = 137 is where the picture band below begins, so the three bands follow one
            // another; the area measures 211 by 31 mm while its drawing is 210 by 30 mm.
            backgroundArea2.Middle = backgroundArea2.Last = false;
            BackgroundAreas.Add(backgroundArea2);

            Drawing backgroundRect2 = new Drawing();
            backgroundRect2.Width = (Unit)210.0.Millimeter();
            backgroundRect2.Height = (Unit)30.0.Millimeter();
            // Unlike the two grey bands, this fill colour is not a fixed RGB value but
            // Preface.Cover.Color from the layout.
            backgroundRect2.Border = new Border(new SolidBrush(((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Cover.Color));

            // title
            if (pdfDocument.layout.Document.DocInfo.IncludeDocTypeInTitle)
            {
                // With IncludeDocTypeInTitle the title is two white lines, DocTypeTitle and then a
                // dashed, lowercased Beskrivelsestitel, both right-aligned in a 146 mm box that
                // starts at X 0, so the text ends at 146 mm.
                MultilineTextShape titleText = new MultilineTextShape();
                titleText.Height = (Unit)25.0.Millimeter();
                titleText.Width = (Unit)146.0.Millimeter();
                titleText.X = (Unit)0.0.Millimeter();
                // Y is 26.5 mm plus TitleVerticalOffSet converted to millimetres; the one-line
                // variant below uses 21 mm, 5.5 mm less, and the same offset shifts both variants
                // alike. With an offset of 2 the two-line title sits at 28.5 mm.
                titleText.Y = (Unit)26.5.Millimeter() + (Unit)((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Cover.TitleVerticalOffSet.Millimeter();
                titleText.HorizontalAlignment = HorizontalAlignment.Right;
                Fragment titleTextType = new Fragment();
                titleTextType.Text = pdfDocument.layout.Document.DocInfo.DocTypeTitle;
                titleTextType.Bold = true;
                titleTextType.TextColor = RgbColor.White;
                titleTextType.Font = pdfDocument.layout.Document.DefaultFont;
                titleTextType.FontSize = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Cover.TitleFontSize_points;
                titleText.Fragments.Add(titleTextType);

                LineBreakFragment titleTextLineBreak = new LineBreakFragment();
                titleText.Fragments.Add(titleTextLineBreak);

                Fragment titleTextBeskrivelsestitel = new Fragment();
                // Convert.ToChar turns the numeric code into the char stored in dash, which then
                // opens the second title line followed by a space.
                char dash = Convert.ToChar(8211);
                // ToLower uses the current culture, and Beskrivelsestitel must not be null here
                // because ToLower is called on it directly. A title "Tag" becomes dash, a space
                // and "tag".
                titleTextBeskrivelsestitel.Text = dash.ToString() + " " + pdfDocument.parser.stamdata.Beskrivelsestitel.ToLower();
                titleTextBeskrivelsestitel.Bold = true;
                titleTextBeskrivelsestitel.TextColor = RgbColor.White;
                titleTextBeskrivelsestitel.Font = pdfDocument.layout.Document.DefaultFont;
                titleTextBeskrivelsestitel.FontSize = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Cover.TitleFontSize_points;
                titleText.Fragments.Add(titleTextBeskrivelsestitel);

                backgroundRect2.Shapes.Add(titleText);
            }
            else
            {
                // Without the doc type only Beskrivelsestitel is shown, with its case unchanged
                // and no dash, in the same right-aligned 146 mm box.
                MultilineTextShape titleText = new MultilineTextShape();
                titleText.Height = (Unit)25.0.Millimeter();
                titleText.Width = (Unit)146.0.Millimeter();
                titleText.X = (Unit)0.0.Millimeter();
                titleText.Y = (Unit)21.0.Millimeter() + (Unit)((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Cover.TitleVerticalOffSet.Millimeter();
                titleText.HorizontalAlignment = HorizontalAlignment.Right;
                Fragment titleTextBeskrivelsestitel = new Fragment();
                // No ToLower call is made on this path, so the title is handed to the Fragment
                // exactly as the parser holds it.
                titleTextBeskrivelsestitel.Text = pdfDocument.parser.stamdata.Beskrivelsestitel;
                titleTextBeskrivelsestitel.Bold = true;
                titleTextBeskrivelsestitel.TextColor = RgbColor.White;
                titleTextBeskrivelsestitel.Font = pdfDocument.layout.Document.DefaultFont;
                titleTextBeskrivelsestitel.FontSize = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Cover.TitleFontSize_points;
                titleText.Fragments.Add(titleTextBeskrivelsestitel);

                backgroundRect2.Shapes.Add(titleText);
            }

            // b-tal
            MultilineTextShape bTalText = new MultilineTextShape();
            // The publication-number box starts at X 158.5 mm, 12.5 mm to the right of where the
            // 146 mm title box ends, and its 50 mm width takes it to 208.5 mm inside the 210 mm
            // band.
            bTalText.Width = (Unit)50.0.Millimeter();
            bTalText.Height = (Unit)15.0.Millimeter();
            bTalText.X = (Unit)158.5.Millimeter();
            // Its Y is 24 mm plus BTalVerticalOffSet, an offset separate from the title's, so
            // number and title can be moved independently.
            bTalText.Y = (Unit)24.0.Millimeter() + (Unit)((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Cover.BTalVerticalOffSet.Millimeter();
            bTalText.HorizontalAlignment = HorizontalAlignment.Left;
            Fragment bTalTextNo = new Fragment();
            // Publikationsnummer comes from Bipsstamdata; the same value also appears in every
            // footer text built in this class.
            bTalTextNo.Text = pdfDocument.parser.stamdata.Bipsstamdata.Publikationsnummer;
            bTalTextNo.Bold = true;
            bTalTextNo.TextColor = RgbColor.White;
            bTalTextNo.Font = pdfDocument.layout.Document.DefaultFont;
            bTalTextNo.FontSize = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Cover.BTalFontSize_points;
            bTalText.Fragments.Add(bTalTextNo);
            backgroundRect2.Shapes.Add(bTalText);

            // The drawing with title and number becomes the middle area's single paragraph.
            backgroundArea2.Paragraphs.Add(backgroundRect2);

            // forsidebillede
            Area backgroundArea3 = new Area(0, (Unit)137.0.Millimeter(), (Unit)210.0.Millimeter(), (Unit)137.0.Millimeter());
            // The picture band is 210 by 137 mm with its top at 137 mm and, like the other bands,
            // is kept off the section's middle and last pages.
            backgroundArea3.Middle = backgroundArea3.Last = false;
            BackgroundAreas.Add(backgroundArea3);

            // The grey fill lies under the picture; the image shape below has the same 210 by 137
            // mm size at X 0, Y 0, so the grey shows only where the image itself leaves it
            // visible.
            Drawing backgroundRect3 = new Drawing();
            backgroundRect3.Width = (Unit)210.0.Millimeter();
            backgroundRect3.Height = (Unit)137.0.Millimeter();
            backgroundRect3.Border = new Border(new SolidBrush(new RgbColor(184, 185, 188)));

            TallComponents.PDF.Layout.Shapes.ImageShape backGround = new TallComponents.PDF.Layout.Shapes.ImageShape();
            backGround.Height = (Unit)137.0.Millimeter();
            backGround.Width = (Unit)210.0.Millimeter();
            backGround.X = (Unit)0.0.Millimeter();
            backGround.Y = (Unit)0.0.Millimeter();
            // frontBackgroundPath is a second image path read from the parser; within this class
            // only the cover uses it.
            backGround.Path = pdfDocument.parser.frontBackgroundPath;
            backgroundRect3.Shapes.Add(backGround);

            backgroundArea3.Paragraphs.Add(backgroundRect3);

            // The date box is 30 by 10 mm at X 160, Y 25 mm in white, and it is added to
            // backgroundRect3 after the picture so that it lies over it.
            MultilineTextShape udgtetText = new MultilineTextShape();
            udgtetText.Height = (Unit)10.0.Millimeter();
            udgtetText.Width = (Unit)30.0.Millimeter();
            udgtetText.X = (Unit)160.0.Millimeter();
            udgtetText.Y = (Unit)25.0.Millimeter();
            udgtetText.HorizontalAlignment = HorizontalAlignment.Left;
            udgtetText.LineSpacing = (Unit)1.0.Millimeter();
            // A leading line break comes before the date, so the date prints on the second line of
            // the box; with 1 mm LineSpacing the 10 mm box height has to hold both lines at the
            // cover text size.
            LineBreakFragment udgivetisbnLineBreak = new LineBreakFragment();
            udgtetText.Fragments.Add(udgivetisbnLineBreak);

            Fragment udgtetTextLabel = new Fragment();
            // PublikationsDato is used as plain text; the same string also ends every footer line
            // after " / ".
            udgtetTextLabel.Text = pdfDocument.parser.stamdata.PublikationsDato;
            udgtetTextLabel.TextColor = RgbColor.White;
            udgtetTextLabel.Font = pdfDocument.layout.Document.DefaultFont;
            udgtetTextLabel.FontSize = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Cover.TextFontSize_points;
            udgtetText.Fragments.Add(udgtetTextLabel);

            backgroundRect3.Shapes.Add(udgtetText);
        }
        /// <summary>
        /// Builds the back cover with the same three bands as the front but without logo, title,
        /// number or picture. The top and middle bands are plain fills, and the bottom band carries
        /// only an ISBN line in white at the position the front uses for the date. Cover margins
        /// and the cover colour are reused from Preface.Cover.
        /// </summary>
        private void GenerateBack()
        {
            PageSize = PageSize.A4;

            // set the margins
            Margin.Left = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Cover.Margin.Left_mm;
            Margin.Right = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Cover.Margin.Right_mm;
            Margin.Top = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Cover.Margin.Top_mm;
            Margin.Bottom = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Cover.Margin.Bottom_mm;

            // top grey
            Area backgroundArea = new Area(0, (Unit)297.0.Millimeter(), (Unit)210.0.Millimeter(), (Unit)130.0.Millimeter());
            backgroundArea.Middle = backgroundArea.Last = false;
            BackgroundAreas.Add(backgroundArea);

            Drawing backgroundRect = new Drawing();
            backgroundRect.Width = (Unit)210.0.Millimeter();
            backgroundRect.Height = (Unit)130.0.Millimeter();
            backgroundRect.Border = new Border(new SolidBrush(new RgbColor(227, 228, 229)));
            // The top band drawing is attached at once; it has no shapes, so only its grey fill is
            // drawn.
            backgroundArea.Paragraphs.Add(backgroundRect);

            // middle grey
            Area backgroundArea2 = new Area(0, (Unit)167.0.Millimeter(), (Unit)211.0.Millimeter(), (Unit)31.0.Millimeter());
            backgroundArea2.Middle = backgroundArea2.Last = false;
            BackgroundAreas.Add(backgroundArea2);

            Drawing backgroundRect2 = new Drawing();
            backgroundRect2.Width = (Unit)210.0.Millimeter();
            backgroundRect2.Height = (Unit)30.0.Millimeter();
            backgroundRect2.Border = new Border(new SolidBrush(((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Cover.Color));
            // The middle band keeps the cover colour and gets no text.
            backgroundArea2.Paragraphs.Add(backgroundRect2);

            // forsidebillede
            Area backgroundArea3 = new Area(0, (Unit)137.0.Millimeter(), (Unit)210.0.Millimeter(), (Unit)137.0.Millimeter());
            // backgroundArea3 is filled first and only added to BackgroundAreas at the end of the
            // method, so here the bottom band is the last of the three Add calls, unlike in
            // GenerateFront.
            backgroundArea3.Middle = backgroundArea3.Last = false;

            // No image shape is added here, so the grey fill shows over the whole band.
            Drawing backgroundRect3 = new Drawing();
            backgroundRect3.Width = (Unit)210.0.Millimeter();
            backgroundRect3.Height = (Unit)137.0.Millimeter();
            backgroundRect3.Border = new Border(new SolidBrush(new RgbColor(184, 185, 188)));

            backgroundArea3.Paragraphs.Add(backgroundRect3);

            // Same box as the front's date, 30 by 10 mm at X 160, Y 25 mm; no leading line break
            // is added, so the ISBN sits on the first line rather than the second.
            MultilineTextShape udgtetText = new MultilineTextShape();
            udgtetText.Height = (Unit)10.0.Millimeter();
            udgtetText.Width = (Unit)30.0.Millimeter();
            udgtetText.X = (Unit)160.0.Millimeter();
            udgtetText.Y = (Unit)25.0.Millimeter();
            udgtetText.HorizontalAlignment = HorizontalAlignment.Left;
            udgtetText.LineSpacing = (Unit)1.0.Millimeter();
            Fragment udgtetTextLabel = new Fragment();
            // The text is "ISBN " followed by Bipsstamdata.Isbn; string concatenation turns a null
            // Isbn into an empty string, which leaves just "ISBN ".
            udgtetTextLabel.Text = "ISBN " + pdfDocument.parser.stamdata.Bipsstamdata.Isbn;
            udgtetTextLabel.TextColor = RgbColor.White;
            udgtetTextLabel.Font = pdfDocument.layout.Document.DefaultFont;
            udgtetTextLabel.FontSize = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Cover.TextFontSize_points;
            udgtetText.Fragments.Add(udgtetTextLabel);

            backgroundRect3.Shapes.Add(udgtetText);
            // The bottom band is registered last, once its drawing and the ISBN text are in place.
            BackgroundAreas.Add(backgroundArea3);
        }
        /// <summary>
        /// Sets A4 with the kolofon margins and adds a single 170 by 30 mm drawing holding the logo
        /// to the section's flowing Paragraphs rather than to a background area. No header or
        /// footer is assigned here, so the section keeps whatever it already has.
        /// </summary>
        private void GenerateKolofon()
        {
            PageSize = PageSize.A4;

            // set the margins
            Margin.Left = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Kolofon.Margin.Left_mm;
            Margin.Right = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Kolofon.Margin.Right_mm;
            Margin.Top = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Kolofon.Margin.Top_mm;
            Margin.Bottom = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Kolofon.Margin.Bottom_mm;

            // logo
            Drawing kolofonLogo = new Drawing();
            // The logo image spans Y 5 to 30 mm of the 30 mm drawing height, which leaves the
            // first 5 mm empty, and it takes 25 of the drawing's 170 mm width starting at X 0.
            kolofonLogo.Width = (Unit)170.0.Millimeter();
            kolofonLogo.Height = (Unit)30.0.Millimeter();

            TallComponents.PDF.Layout.Shapes.ImageShape kolofonImage = new TallComponents.PDF.Layout.Shapes.ImageShape();
            kolofonImage.Height = (Unit)25.0.Millimeter();
            kolofonImage.Width = (Unit)25.0.Millimeter();
            kolofonImage.X = (Unit)0.0.Millimeter();
            kolofonImage.Y = (Unit)5.0.Millimeter();
            kolofonImage.Path = pdfDocument.parser.logoPath;
            kolofonLogo.Shapes.Add(kolofonImage);

            // Because the logo goes into Paragraphs, it flows within the kolofon margins as the
            // section's first content, unlike the cover bands, which are placed by fixed area
            // coordinates.
            Paragraphs.Add(kolofonLogo);
        }
        /// <summary>
        /// Lays out the preface table of contents: A4 with preface margins, a header with the
        /// section name on the left and Beskrivelsestitel on the right above a full-width rule, and
        /// odd/even footers with the page number on opposite sides. Compared with the generic
        /// preface branch in SetSectionLayout, the header cells get no Fixed setting, the name uses
        /// the document-wide heading size, and both footers are 120 mm wide instead of spanning the
        /// margins.
        /// </summary>
        private void GeneratePrefaceIndholdsfortegnelse()
        {
            // page format
            PageSize = PageSize.A4;

            // Margins come from Preface.Margin and have to be set before the header is built,
            // because CPdfTortalinHeader computes its width from them.
            Margin.Top = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Margin.Top_mm;
            Margin.Left = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Margin.Left_mm;
            Margin.Right = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Margin.Right_mm;
            Margin.Bottom = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Margin.Bottom_mm;

            // header
            CPdfTortalinHeader header = new CPdfTortalinHeader(PageSize, Margin, pdfDocument.layout);

            // The table is forced to the header width, so the two cell widths below, which are
            // fractions of that width, add up to it exactly.
            TallComponents.PDF.Layout.Paragraphs.Table table = new TallComponents.PDF.Layout.Paragraphs.Table();
            table.PreferredWidth = header.Width;
            table.ForceWidth = true;

            // weightSum normalises the two configured weights. With LeftTextWeight 1,
            // RightTextWeight 2 and a header width of 180, the left cell gets 180 × 1/3 = 60 and
            // the right 120. If both weights are 0, 0/0 gives NaN widths.
            double weightSum = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Header.LeftTextWeight + ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Header.RightTextWeight;

            Row row = new Row();
            Cell leftTopTableCell = new Cell();
            leftTopTableCell.PreferredWidth = header.Width * (((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Header.LeftTextWeight / weightSum);
            TextParagraph leftTopTextParagraph = new TextParagraph();
            leftTopTextParagraph.HorizontalAlignment = HorizontalAlignment.Left;
            Fragment chapterLabelFragment = new Fragment();
            chapterLabelFragment.Bold = true;
            // The section name takes the document-wide Header.HeadingFontSize, while the title on
            // the right takes Preface.Header.HeadingFontSize; the two are separate settings.
            chapterLabelFragment.FontSize = pdfDocument.layout.Document.Header.HeadingFontSize;
            chapterLabelFragment.Font = pdfDocument.layout.Document.DefaultBoldFont;
            chapterLabelFragment.Text = Name;
            leftTopTextParagraph.Fragments.Add(chapterLabelFragment);
            leftTopTableCell.Paragraphs.Add(leftTopTextParagraph);
            row.Cells.Add(leftTopTableCell);

            Cell rightTopTableCell = new Cell();
            rightTopTableCell.PreferredWidth = header.Width * (((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Header.RightTextWeight / weightSum);
            TextParagraph rightTopTextParagraph = new TextParagraph();
            rightTopTextParagraph.HorizontalAlignment = HorizontalAlignment.Right;
            Fragment programNameFragment = new Fragment();
            programNameFragment.Bold = true;
            programNameFragment.FontSize = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Header.HeadingFontSize;
            programNameFragment.Font = pdfDocument.layout.Document.DefaultBoldFont;
            programNameFragment.Text = pdfDocument.parser.stamdata.Beskrivelsestitel;
            rightTopTextParagraph.Fragments.Add(programNameFragment);
            rightTopTableCell.Paragraphs.Add(rightTopTextParagraph);
            row.Cells.Add(rightTopTableCell);
            table.Rows.Add(row);

            // A second row carries the rule under the header texts; ColSpan 2 makes it span both
            // cells of the first row.
            Row bottomLineRow = new Row();
            Cell bottomLineCell = new Cell();
            bottomLineCell.ColSpan = 2;
            Drawing bottomLineDraw = new Drawing();
            bottomLineDraw.Width = header.Width;
            // The drawing height is set to Preface.Header.LineWidth and the pen then reuses
            // bottomLineDraw.Height, so rule thickness and drawing height are one value; the
            // height has to be assigned before the pen is created.
            bottomLineDraw.Height = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Header.LineWidth;
            // The line runs from X 0 to header.Width at Y 0 of the drawing, across the whole
            // header.
            LineShape bottomLine = new LineShape(0.0.Millimeter(), 0.0.Millimeter(), header.Width, 0.0.Millimeter());
            bottomLine.Pen = new Pen(RgbColor.Black, bottomLineDraw.Height);

            bottomLineDraw.Shapes.Add(bottomLine);

            bottomLineCell.Paragraphs.Add(bottomLineDraw);
            bottomLineRow.Cells.Add(bottomLineCell);
            table.Rows.Add(bottomLineRow);

            // The italic column-heading row is added only when Name is none of
            // Indholdsfortegnelse, Forord and Introduktion.
            if (Name != "Indholdsfortegnelse" && Name != "Forord" && Name != "Introduktion")
            {
                Row rowExt = new Row();
                Cell bottomCell = new Cell();
                bottomCell.ColSpan = 2;

                TextParagraph bottomLeftTextPara = new TextParagraph();
                // 5 mm of space separates the italic heading from the rule above it.
                bottomLeftTextPara.SpacingBefore = 5.0.Millimeter(); 
                bottomLeftTextPara.HorizontalAlignment = HorizontalAlignment.Left;
                Fragment rightTableText = new Fragment();
                // Vejledning sections show ColumnHeading1, all others ColumnHeading2.
                if (this is CPdfTortalinVejledningSection)
                    rightTableText.Text = ((PdfTortalinDocLayout)pdfDocument.layout.Document).ColumnHeading1;
                else
                    rightTableText.Text = ((PdfTortalinDocLayout)pdfDocument.layout.Document).ColumnHeading2;
                rightTableText.Italic = true;
                rightTableText.FontSize = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Header.TextFontSize;
                rightTableText.Font = pdfDocument.layout.Document.DefaultFont;
                bottomLeftTextPara.Fragments.Add(rightTableText);
                bottomCell.Paragraphs.Add(bottomLeftTextPara);
                rowExt.Cells.Add(bottomCell);
                table.Rows.Add(rowExt);
            }

            // The three-row table is the header's single paragraph.
            header.Paragraphs.Add(table);

            // Set header:
            OddHeader = header;
            // One header object serves odd and even pages; only the footers differ by page parity.
            EvenHeader = header;

            // footer
            Footer footer = new Footer();
            // Both footers in this method are a fixed 120 mm wide, while every other footer in
            // this class takes the page width minus the left and right margins.
            footer.Width = (Unit)120.0.Millimeter();
            // Height, spacing and font size come from the document-wide Footer settings, not from
            // Preface.Footer as in the generic preface branch.
            footer.Height = pdfDocument.layout.Document.Footer.Height_mm;
            TextParagraph footerTextPara = new TextParagraph();
            footerTextPara.HorizontalAlignment = HorizontalAlignment.Right;
            footerTextPara.SpacingBefore = pdfDocument.layout.Document.Footer.SpacingBefore_mm;

            // The footer text is "tortalin", the publication number, " / " and the date. The whole
            // footer is right-aligned on odd pages, so the page number stands at the outer edge.
            Fragment footerFileName = new Fragment("tortalin " + pdfDocument.parser.stamdata.Bipsstamdata.Publikationsnummer
                + " / " + pdfDocument.parser.stamdata.PublikationsDato);
            footerFileName.FontSize = pdfDocument.layout.Document.Footer.FontSize_points;
            footerFileName.Font = pdfDocument.layout.Document.DefaultFont;
            footerFileName.Bold = false;
            footerTextPara.Fragments.Add(footerFileName);

            // With HasContextFields set, "#p" is replaced by the page number when the page is laid
            // out, and PreserveWhiteSpace keeps the two leading spaces that separate it from the
            // publication text. On page 7 the odd footer reads the publication text, two spaces
            // and a bold 7.
            footerFileName = new Fragment("  #p");
            footerFileName.HasContextFields = true;
            footerFileName.PreserveWhiteSpace = true;
            footerFileName.FontSize = pdfDocument.layout.Document.Footer.FontSize_points;
            footerFileName.Font = pdfDocument.layout.Document.DefaultBoldFont;
            footerFileName.Bold = true;

            footerTextPara.Fragments.Add(footerFileName);
            footer.Paragraphs.Add(footerTextPara);
            // Odd pages get the right-aligned footer with the number last.
            OddFooter = footer;

            // Set footer for even pages
            Footer footerEven = new Footer();
            footerEven.Width = (Unit)120.0.Millimeter();
            footerEven.Height = pdfDocument.layout.Document.Footer.Height_mm;
            TextParagraph footerTextParaEven = new TextParagraph();
            // The even footer gets a literal 10.0 for SpacingBefore instead of
            // Footer.SpacingBefore_mm as on odd pages, so changing that setting moves only the odd
            // footer text.
            footerTextParaEven.SpacingBefore = 10.0;
            footerTextParaEven.HorizontalAlignment = HorizontalAlignment.Left;

            // Even pages reverse the order: "#p " with a trailing space comes first, then the
            // publication text, left-aligned, so the number stands at the opposite edge from the
            // odd footer.
            footerFileName = new Fragment("#p ");
            footerFileName.HasContextFields = true;
            footerFileName.PreserveWhiteSpace = true;
            footerFileName.FontSize = pdfDocument.layout.Document.Footer.FontSize_points;
            footerFileName.Font = pdfDocument.layout.Document.DefaultBoldFont;
            footerFileName.Bold = true;

            footerTextParaEven.Fragments.Add(footerFileName);

            footerFileName = new Fragment("tortalin " + pdfDocument.parser.stamdata.Bipsstamdata.Publikationsnummer
                + " / " + pdfDocument.parser.stamdata.PublikationsDato);
            footerFileName.FontSize = pdfDocument.layout.Document.Footer.FontSize_points;
            footerFileName.Font = pdfDocument.layout.Document.DefaultFont;
            footerFileName.Bold = false;
            footerTextParaEven.Fragments.Add(footerFileName);

            footerEven.Paragraphs.Add(footerTextParaEven);
            EvenFooter = footerEven;
        }

        /// <summary>
        /// Picks the layout by concrete type first and by Name second. Preface sections split on
        /// Forside, Kolofon, Indholdsfortegnelse or any other name; back sections always get
        /// GenerateBack; the remaining types get either a double-width page
        /// (CPdfTortalinAnvisningSection, CPdfTortalinArbejdeSection, CPdfTortalinVejlBasisSection)
        /// or plain A4. The type checks run in this order, so a section that matches an earlier
        /// branch never reaches a later one. Name comparisons are exact and case-sensitive, so
        /// "forside" falls into the generic preface branch.
        /// </summary>
        internal void SetSectionLayout()
        {

            if (this is CPdfTortalinPrefaceSection)
            {
                if (Name == "Forside")
                {
                    GenerateFront();
                }
                else if (Name == "Kolofon")
                {
                    GenerateKolofon();
                }
                else if (Name == "Indholdsfortegnelse")
                {
                    GeneratePrefaceIndholdsfortegnelse();
                }
                else
                {
                    // Generic preface page: the same header shape as the table of contents, but
                    // with Fixed cells, Preface.Header font sizes for both texts, and footers that
                    // span the margins and use the Preface.Footer settings.
                    PageSize = PageSize.A4;

                    // set the margins
                    Margin.Left = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Margin.Left_mm;
                    Margin.Right = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Margin.Right_mm;
                    Margin.Top = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Margin.Top_mm;
                    Margin.Bottom = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Margin.Bottom_mm;

                    // header
                    CPdfTortalinHeader header = new CPdfTortalinHeader(PageSize, Margin, pdfDocument.layout);

                    TallComponents.PDF.Layout.Paragraphs.Table table = new TallComponents.PDF.Layout.Paragraphs.Table();
                    table.PreferredWidth = header.Width;
                    table.ForceWidth = true;

                    // Same weight normalisation as in GeneratePrefaceIndholdsfortegnelse: each
                    // cell gets its weight's share of header.Width, so weights 3 and 1 give 75 %
                    // and 25 %.
                    double weightSum = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Header.LeftTextWeight + ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Header.RightTextWeight;

                    Row row = new Row();
                    Cell leftTopTableCell = new Cell();
                    leftTopTableCell.PreferredWidth = header.Width * (((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Header.LeftTextWeight / weightSum);
                    leftTopTableCell.Fixed = true;
                    TextParagraph leftTopTextParagraph = new TextParagraph();
                    leftTopTextParagraph.HorizontalAlignment = HorizontalAlignment.Left;
                    Fragment chapterLabelFragment = new Fragment();
                    chapterLabelFragment.Bold = true;
                    chapterLabelFragment.FontSize = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Header.HeadingFontSize;
                    chapterLabelFragment.Font = pdfDocument.layout.Document.DefaultBoldFont;
                    chapterLabelFragment.Text = Name;
                    leftTopTextParagraph.Fragments.Add(chapterLabelFragment);
                    leftTopTableCell.Paragraphs.Add(leftTopTextParagraph);
                    row.Cells.Add(leftTopTableCell);

                    Cell rightTopTableCell = new Cell();
                    rightTopTableCell.PreferredWidth = header.Width * (((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Header.RightTextWeight / weightSum);
                    rightTopTableCell.Fixed = true;
                    TextParagraph rightTopTextParagraph = new TextParagraph();
                    rightTopTextParagraph.HorizontalAlignment = HorizontalAlignment.Right;
                    Fragment programNameFragment = new Fragment();
                    programNameFragment.Bold = true;
                    programNameFragment.FontSize = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Header.HeadingFontSize;
                    programNameFragment.Font = pdfDocument.layout.Document.DefaultBoldFont;
                    programNameFragment.Text = pdfDocument.parser.stamdata.Beskrivelsestitel;
                    rightTopTextParagraph.Fragments.Add(programNameFragment);
                    rightTopTableCell.Paragraphs.Add(rightTopTextParagraph);
                    row.Cells.Add(rightTopTableCell);
                    table.Rows.Add(row);

                    // The rule cell gets the full header width and spans both columns.
                    Row bottomLineRow = new Row();
                    Cell bottomLineCell = new Cell();
                    bottomLineCell.PreferredWidth = header.Width;
                    bottomLineCell.Fixed = true;
                    bottomLineCell.ColSpan = 2;
                    Drawing bottomLineDraw = new Drawing();
                    bottomLineDraw.Width = header.Width;
                    bottomLineDraw.Height = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Header.LineWidth;
                    LineShape bottomLine = new LineShape(0.0.Millimeter(), 0.0.Millimeter(), header.Width, 0.0.Millimeter());
                    // This pen reads LineWidth again instead of the drawing height; both hold the
                    // same value here.
                    bottomLine.Pen = new Pen(RgbColor.Black, ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Header.LineWidth);
                    bottomLineDraw.Shapes.Add(bottomLine);
                    bottomLineCell.Paragraphs.Add(bottomLineDraw);
                    bottomLineRow.Cells.Add(bottomLineCell);
                    table.Rows.Add(bottomLineRow);

                    header.Paragraphs.Add(table);

                    // Set header:
                    OddHeader = header;
                    EvenHeader = header;

                    // footer
                    Footer footer = new Footer();
                    // Footer width is the page width minus the left and right margins, the same
                    // formula CPdfTortalinHeader uses, so footer and header line up; a width of
                    // 600 with margins of 50 and 40 leaves 510.
                    footer.Width = PageSize.Width - Margin.Left - Margin.Right;
                    footer.Height = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Footer.Height_mm;
                    TextParagraph footerTextPara = new TextParagraph();
                    footerTextPara.HorizontalAlignment = HorizontalAlignment.Right;
                    footerTextPara.SpacingBefore = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Footer.SpacingBefore_mm;

                    // Odd footer: publication text, then the bold page number, right-aligned.
                    Fragment footerFileName = new Fragment("tortalin " + pdfDocument.parser.stamdata.Bipsstamdata.Publikationsnummer
                        + " / " + pdfDocument.parser.stamdata.PublikationsDato);
                    footerFileName.FontSize = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Footer.FontSize_points;
                    footerFileName.Font = pdfDocument.layout.Document.DefaultFont;
                    footerFileName.Bold = false;
                    footerTextPara.Fragments.Add(footerFileName);

                    footerFileName = new Fragment("  #p");
                    footerFileName.HasContextFields = true;
                    footerFileName.PreserveWhiteSpace = true;
                    footerFileName.FontSize = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Footer.FontSize_points;
                    footerFileName.Font = pdfDocument.layout.Document.DefaultBoldFont;
                    footerFileName.Bold = true;

                    footerTextPara.Fragments.Add(footerFileName);
                    footer.Paragraphs.Add(footerTextPara);
                    OddFooter = footer;

                    // Set footer for even pages
                    Footer footerEven = new Footer();
                    footerEven.Width = PageSize.Width - Margin.Left - Margin.Right;
                    footerEven.Height = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Footer.Height_mm;
                    TextParagraph footerTextParaEven = new TextParagraph();
                    // Unlike the table-of-contents footer, the even footer here uses the
                    // configured SpacingBefore_mm, matching the odd one.
                    footerTextParaEven.SpacingBefore = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Footer.SpacingBefore_mm;
                    footerTextParaEven.HorizontalAlignment = HorizontalAlignment.Left;

                    footerFileName = new Fragment("#p ");
                    footerFileName.HasContextFields = true;
                    footerFileName.PreserveWhiteSpace = true;
                    footerFileName.FontSize = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Footer.FontSize_points;
                    footerFileName.Font = pdfDocument.layout.Document.DefaultBoldFont;
                    footerFileName.Bold = true;

                    footerTextParaEven.Fragments.Add(footerFileName);

                    footerFileName = new Fragment("tortalin " + pdfDocument.parser.stamdata.Bipsstamdata.Publikationsnummer
                        + " / " + pdfDocument.parser.stamdata.PublikationsDato);
                    footerFileName.FontSize = ((PdfTortalinDocLayout)pdfDocument.layout.Document).Preface.Footer.FontSize_points;
                    footerFileName.Font = pdfDocument.layout.Document.DefaultFont;
                    footerFileName.Bold = false;
                    footerTextParaEven.Fragments.Add(footerFileName);

                    footerEven.Paragraphs.Add(footerTextParaEven);
                    EvenFooter = footerEven;
                }
            }
            else if (this is CPdfTortalinBackSection)
            {
                // Back sections ignore Name; every one of them gets the back-cover bands.
                GenerateBack();
            }
            else
            {
                // These three types get a page twice the A4 width at A4 height, and their header
                // and footer repeat their content in a left and a right half.
                if (this is CPdfTortalinAnvisningSection || this is CPdfTortalinArbejdeSection || this is CPdfTortalinVejlBasisSection)
                {
                    // Width and Height are set one by one on the section's PageSize; everything
                    // below that reads PageSize.Width, such as the header and footer widths, sees
                    // the doubled value.
                    PageSize.Width = 2 * PageSize.A4.Width;
                    PageSize.Height = PageSize.A4.Height;

                    // Body sections use the document-wide Margin, not the preface margins.
                    Margin.Top = pdfDocument.layout.Document.Margin.Top_mm;
                    Margin.Left = pdfDocument.layout.Document.Margin.Left_mm;
                    Margin.Right = pdfDocument.layout.Document.Margin.Right_mm;
                    Margin.Bottom = pdfDocument.layout.Document.Margin.Bottom_mm;

                    // header
                    CPdfTortalinHeader header = new CPdfTortalinHeader(PageSize, Margin, pdfDocument.layout);

                    // weightSum2 splits each half's text between section name and title by the
                    // document-wide header weights.
                    double weightSum2 = pdfDocument.layout.Document.Header.LeftTextWeight + pdfDocument.layout.Document.Header.RightTextWeight;
                    double col1Width;
                    double col2Width;
                    double middleSpaceWidth;
                    double col3Width;
                    double col4Width;
                    // Two ways of dividing the header width into left block, middle gap and right
                    // block: fractions 0.3243, 0.3514 and 0.3243 in the first, 0.3243, 0.2568 and
                    // 0.4189 in the second. Each set adds up to 1, so the five cells fill
                    // header.Width. The table of contents, building parts, Arbejde and VejlBasis
                    // take the first; an Anvisning section that is neither a building part nor
                    // named Indholdsfortegnelse takes the second.
                    if (Name == "Indholdsfortegnelse" || IsBuildingPart || this is CPdfTortalinArbejdeSection || this is CPdfTortalinVejlBasisSection)
                    {
                        // With equal weights and a header width of 100: col1 = col2 = 0.5 × 0.3243
                        // × 100 ≈ 16.2, the gap ≈ 35.1, col3 = col4 ≈ 16.2, and 16.2 + 16.2 + 35.1
                        // + 16.2 + 16.2 ≈ 100.
                        col1Width = (pdfDocument.layout.Document.Header.LeftTextWeight / weightSum2) * 0.32432432432432434d * header.Width;
                        col2Width = (pdfDocument.layout.Document.Header.RightTextWeight / weightSum2) * 0.32432432432432434d * header.Width;
                        middleSpaceWidth = 0.35135135135135137d * header.Width;
                        col3Width = (pdfDocument.layout.Document.Header.LeftTextWeight / weightSum2) * 0.32432432432432434d * header.Width;
                        col4Width = (pdfDocument.layout.Document.Header.RightTextWeight / weightSum2) * 0.32432432432432434d * header.Width;
                    }
                    else
                    {
                        col1Width = (pdfDocument.layout.Document.Header.LeftTextWeight / weightSum2) * 0.32432432432432434d * header.Width;
                        col2Width = (pdfDocument.layout.Document.Header.RightTextWeight / weightSum2) * 0.32432432432432434d * header.Width;
                        // Here the gap shrinks to about 25.7 % and the right block grows to about
                        // 41.9 %; with equal weights and a width of 100, col3 = col4 ≈ 20.9.
                        middleSpaceWidth = 0.25675675675675674d * header.Width;
                        col3Width = (pdfDocument.layout.Document.Header.LeftTextWeight / weightSum2) * 0.4189189189189189 * header.Width;
                        col4Width = (pdfDocument.layout.Document.Header.RightTextWeight / weightSum2) * 0.4189189189189189 * header.Width;
                    }

                    TallComponents.PDF.Layout.Paragraphs.Table table = new TallComponents.PDF.Layout.Paragraphs.Table();
                    table.PreferredWidth = header.Width;
                    table.ForceWidth = true;

                    // Row one has five cells: name and title for the left half, an empty gap cell,
                    // then name and title again for the right half.
                    Row row = new Row();
                    Cell leftTopTableCell = new Cell();
                    leftTopTableCell.PreferredWidth = col1Width;
                    leftTopTableCell.ColSpan = 1;
                    leftTopTableCell.Fixed = true;
                    TextParagraph leftTopTextParagraph = new TextParagraph();
                    leftTopTextParagraph.HorizontalAlignment = HorizontalAlignment.Left;
                    Fragment chapterLabelFragment = new Fragment();
                    chapterLabelFragment.Bold = true;
                    chapterLabelFragment.FontSize = pdfDocument.layout.Document.Header.HeadingFontSize;
                    chapterLabelFragment.Font = pdfDocument.layout.Document.DefaultBoldFont;
                    chapterLabelFragment.Text = Name;
                    leftTopTextParagraph.Fragments.Add(chapterLabelFragment);
                    leftTopTableCell.Paragraphs.Add(leftTopTextParagraph);
                    row.Cells.Add(leftTopTableCell);

                    Cell rightTopTableCell = new Cell();
                    rightTopTableCell.ColSpan = 1;
                    rightTopTableCell.Fixed = true;
                    rightTopTableCell.PreferredWidth = col2Width;
                    TextParagraph rightTopTextParagraph = new TextParagraph();
                    rightTopTextParagraph.HorizontalAlignment = HorizontalAlignment.Right;
                    Fragment programNameFragment = new Fragment();
                    programNameFragment.Bold = true;
                    programNameFragment.FontSize = pdfDocument.layout.Document.Header.HeadingFontSize;
                    programNameFragment.Font = pdfDocument.layout.Document.DefaultBoldFont;
                    programNameFragment.Text = pdfDocument.parser.stamdata.Beskrivelsestitel;
                    rightTopTextParagraph.Fragments.Add(programNameFragment);
                    rightTopTableCell.Paragraphs.Add(rightTopTextParagraph);
                    row.Cells.Add(rightTopTableCell);

                    // The gap cell holds no paragraph; it only reserves middleSpaceWidth.
                    Cell rightSpaceTableCell = new Cell();
                    rightSpaceTableCell.Fixed = true;
                    rightSpaceTableCell.ColSpan = 1;
                    rightSpaceTableCell.PreferredWidth = middleSpaceWidth;
                    row.Cells.Add(rightSpaceTableCell);

                    // The right half repeats the left half's fragments with the same fonts; only
                    // its widths, col3Width and col4Width, differ.
                    Cell leftTwoTableCell = new Cell();
                    leftTwoTableCell.Fixed = true;
                    leftTwoTableCell.ColSpan = 1;
                    leftTwoTableCell.PreferredWidth = col3Width;
                    TextParagraph leftTwoTextParagraph = new TextParagraph();
                    leftTwoTextParagraph.HorizontalAlignment = HorizontalAlignment.Left;
                    Fragment chapterLabelFragment2 = new Fragment();
                    chapterLabelFragment2.Bold = true;
                    chapterLabelFragment2.FontSize = pdfDocument.layout.Document.Header.HeadingFontSize;
                    chapterLabelFragment2.Font = pdfDocument.layout.Document.DefaultBoldFont;
                    chapterLabelFragment2.Text = Name;
                    leftTwoTextParagraph.Fragments.Add(chapterLabelFragment2);
                    leftTwoTableCell.Paragraphs.Add(leftTwoTextParagraph);
                    row.Cells.Add(leftTwoTableCell);

                    Cell rightTwoTableCell = new Cell();
                    rightTwoTableCell.Fixed = true;
                    rightTwoTableCell.ColSpan = 1;
                    rightTwoTableCell.PreferredWidth = col4Width;
                    TextParagraph rightTwoTextParagraph = new TextParagraph();
                    rightTwoTextParagraph.HorizontalAlignment = HorizontalAlignment.Right;
                    Fragment programNameFragment2 = new Fragment();
                    programNameFragment2.Bold = true;
                    programNameFragment2.FontSize = pdfDocument.layout.Document.Header.HeadingFontSize;
                    programNameFragment2.Font = pdfDocument.layout.Document.DefaultBoldFont;
                    programNameFragment2.Text = pdfDocument.parser.stamdata.Beskrivelsestitel;
                    rightTwoTextParagraph.Fragments.Add(programNameFragment2);
                    rightTwoTableCell.Paragraphs.Add(rightTwoTextParagraph);
                    row.Cells.Add(rightTwoTableCell);

                    table.Rows.Add(row);

                    // Row two draws a rule under each half: a cell spanning col1 and col2, an
                    // empty gap cell, and a cell spanning col3 and col4, giving 2 + 1 + 2 = 5
                    // columns to match row one.
                    Row row2 = new Row();
                    Cell bottomLineCell = new Cell();
                    // Each rule is as wide as the two columns it spans, so it stops at the gap.
                    bottomLineCell.PreferredWidth = col1Width + col2Width;
                    bottomLineCell.ColSpan = 2;
                    Drawing bottomLineDraw = new Drawing();
                    bottomLineDraw.Width = col1Width + col2Width;
                    bottomLineDraw.Height = pdfDocument.layout.Document.Header.LineWidth;
                    LineShape bottomLine = new LineShape(0.0.Millimeter(), 0.0.Millimeter(), col1Width + col2Width, 0.0.Millimeter());
                    bottomLine.Pen = new Pen(RgbColor.Black, pdfDocument.layout.Document.Header.LineWidth);
                    bottomLineDraw.Shapes.Add(bottomLine);
                    bottomLineCell.Paragraphs.Add(bottomLineDraw);
                    row2.Cells.Add(bottomLineCell);

                    // This cell gets no content; it keeps the two rules apart by middleSpaceWidth.
                    Cell middleLineCell = new Cell();
                    middleLineCell.PreferredWidth = middleSpaceWidth;
                    middleLineCell.Fixed = true;

                    row2.Cells.Add(middleLineCell);

                    Cell bottomLineCell2 = new Cell();
                    bottomLineCell2.PreferredWidth = col3Width + col4Width;
                    bottomLineCell2.ColSpan = 2;
                    Drawing bottomLineDraw2 = new Drawing();
                    bottomLineDraw2.Width = col3Width + col4Width;
                    bottomLineDraw2.Height = pdfDocument.layout.Document.Header.LineWidth;
                    LineShape bottomLine2 = new LineShape(0.0.Millimeter(), 0.0.Millimeter(), col3Width + col4Width, 0.0.Millimeter());
                    bottomLine2.Pen = new Pen(RgbColor.Black, pdfDocument.layout.Document.Header.LineWidth);
                    bottomLineDraw2.Shapes.Add(bottomLine2);
                    bottomLineCell2.Paragraphs.Add(bottomLineDraw2);
                    row2.Cells.Add(bottomLineCell2);

                    table.Rows.Add(row2);

                    // The column headings go into a separate table whose cells use fixed
                    // millimetre widths instead of fractions. In each of the three cases below the
                    // cells add up to 370 mm: 120 + 130 + 120 for building parts and Arbejde, 120
                    // + 95 + 155 for Bilag, and 120 + 95 + 80 + 75 otherwise.
                    TallComponents.PDF.Layout.Paragraphs.Table table2 = new TallComponents.PDF.Layout.Paragraphs.Table();
                    table2.PreferredWidth = header.Width;
                    table2.ForceWidth = true;

                    Row rowExt = new Row();
                    Cell bottomLeftCell = new Cell();
                    // The first heading cell is 120 mm in every case.
                    bottomLeftCell.PreferredWidth = (Unit)120.0.Millimeter();
                    bottomLeftCell.ColSpan = 1;
                    bottomLeftCell.Fixed = true;
                    TextParagraph bottomLeftTextPara = new TextParagraph();
                    bottomLeftTextPara.SpacingBefore = (Unit)5.0.Millimeter();
                    bottomLeftTextPara.HorizontalAlignment = HorizontalAlignment.Left;
                    Fragment bottomLeftTableText = new Fragment();
                    // Only the first building part shows ColumnHeading1; parts with BuildingPartNo
                    // above 1 get an empty string, so the cell stays blank.
                    if (IsBuildingPart && BuildingPartNo > 1)
                        bottomLeftTableText.Text = "";
                    else
                        bottomLeftTableText.Text = ((PdfTortalinDocLayout)pdfDocument.layout.Document).ColumnHeading1;
                    bottomLeftTableText.Italic = true;
                    bottomLeftTableText.FontSize = pdfDocument.layout.Document.Header.TextFontSize;
                    bottomLeftTableText.Font = pdfDocument.layout.Document.DefaultFont;
                    bottomLeftTextPara.Fragments.Add(bottomLeftTableText);
                    bottomLeftCell.Paragraphs.Add(bottomLeftTextPara);
                    rowExt.Cells.Add(bottomLeftCell);

                    // This cell holds no text; it is a spacer whose width positions the next
                    // heading, and the Bilag case and the final case both give it 95 mm.
                    Cell bottomRightCell = new Cell();
                    bottomRightCell.Fixed = true;
                    bottomRightCell.ColSpan = 1;
                    if (IsBuildingPart || this is CPdfTortalinArbejdeSection)
                        bottomRightCell.PreferredWidth = (Unit)130.0.Millimeter();
                    else if (IsBilag)
                        bottomRightCell.PreferredWidth = (Unit)95.0.Millimeter();
                    else
                        bottomRightCell.PreferredWidth = (Unit)95.0.Millimeter();
                    rowExt.Cells.Add(bottomRightCell);

                    // Width of the second heading cell: 120 mm for building parts and Arbejde, 155
                    // mm for Bilag, 80 mm otherwise.
                    Cell bottomRightTextCell = new Cell();
                    bottomRightTextCell.Fixed = true;
                    bottomRightTextCell.ColSpan = 1;
                    if (IsBuildingPart || this is CPdfTortalinArbejdeSection)
                        bottomRightTextCell.PreferredWidth = (Unit)120.0.Millimeter();
                    else if (IsBilag)
                        bottomRightTextCell.PreferredWidth = (Unit)155.0.Millimeter();
                    else
                        bottomRightTextCell.PreferredWidth = (Unit)80.0.Millimeter();
                    // For Indholdsfortegnelse the cell is added without any paragraph.
                    if (Name != "Indholdsfortegnelse")
                    {
                        TextParagraph bottomRightTextPara = new TextParagraph();
                        bottomRightTextPara.SpacingBefore = (Unit)5.0.Millimeter();
                        bottomRightTextPara.HorizontalAlignment = HorizontalAlignment.Left;
                        Fragment bottomRightTableText = new Fragment();
                        // Building parts, Bilag and Arbejde show ColumnHeading3 here, the others
                        // ColumnHeading2.
                        if (IsBuildingPart || IsBilag || this is CPdfTortalinArbejdeSection)
                            bottomRightTableText.Text = ((PdfTortalinDocLayout)pdfDocument.layout.Document).ColumnHeading3;
                        else
                            bottomRightTableText.Text = ((PdfTortalinDocLayout)pdfDocument.layout.Document).ColumnHeading2;
                        bottomRightTableText.Italic = true;
                        bottomRightTableText.FontSize = pdfDocument.layout.Document.Header.TextFontSize;
                        bottomRightTableText.Font = pdfDocument.layout.Document.DefaultFont;
                        bottomRightTextPara.Fragments.Add(bottomRightTableText);
                        bottomRightTextCell.Paragraphs.Add(bottomRightTextPara);
                    }
                    rowExt.Cells.Add(bottomRightTextCell);

                    // A fourth, 75 mm cell is added only when the section is neither a building
                    // part nor Bilag nor Arbejde.
                    if (!IsBuildingPart && !IsBilag && !(this is CPdfTortalinArbejdeSection))
                    {
                        Cell bottomRightSpaceCell = new Cell();
                        bottomRightSpaceCell.Fixed = true;
                        bottomRightSpaceCell.ColSpan = 1;
                        bottomRightSpaceCell.PreferredWidth = (Unit)75.0.Millimeter();
                        TextParagraph bottomRightSpaceTextPara = new TextParagraph();
                        bottomRightSpaceTextPara.SpacingBefore = (Unit)5.0.Millimeter();
                        bottomRightSpaceTextPara.HorizontalAlignment = HorizontalAlignment.Left;
                        Fragment bottomRightSpaceTableText = new Fragment();
                        // Inside this block building part, Bilag and Arbejde are already ruled
                        // out, so only Indholdsfortegnelse or a VejlBasis section leaves this cell
                        // empty, and the rest show ColumnHeading3.
                        if (Name == "Indholdsfortegnelse" || IsBuildingPart || IsBilag
                            || this is CPdfTortalinArbejdeSection || this is CPdfTortalinVejlBasisSection)
                            bottomRightSpaceTableText.Text = "";
                        else
                            bottomRightSpaceTableText.Text = ((PdfTortalinDocLayout)pdfDocument.layout.Document).ColumnHeading3;
                        bottomRightSpaceTableText.Italic = true;
                        bottomRightSpaceTableText.FontSize = pdfDocument.layout.Document.Header.TextFontSize;
                        bottomRightSpaceTableText.Font = pdfDocument.layout.Document.DefaultFont;
                        bottomRightSpaceTextPara.Fragments.Add(bottomRightSpaceTableText);
                        bottomRightSpaceCell.Paragraphs.Add(bottomRightSpaceTextPara);
                        rowExt.Cells.Add(bottomRightSpaceCell);
                    }
                    table2.Rows.Add(rowExt);

                    // The header's paragraphs come in this order: the name/title table with its
                    // rules first, then the headings table.
                    header.Paragraphs.Add(table);
                    header.Paragraphs.Add(table2);

                    // Set header:
                    OddHeader = header;
                    // One header object serves both odd and even pages.
                    EvenHeader = header;

                    Footer footer = new Footer();
                    // The footer spans the doubled page between the margins, using the same
                    // formula as CPdfTortalinHeader, so footer.Width equals header.Width.
                    footer.Width = PageSize.Width - Margin.Left - Margin.Right;
                    footer.Height = pdfDocument.layout.Document.Footer.Height_mm;

                    // The three-cell footer table uses the same 0.3243 / 0.3514 / 0.3243 fractions
                    // as the first header variant, so its halves line up with those header blocks.
                    TallComponents.PDF.Layout.Paragraphs.Table footerTable = new TallComponents.PDF.Layout.Paragraphs.Table();
                    footerTable.PreferredWidth = footer.Width;
                    footerTable.ForceWidth = true;

                    Row footerRow = new Row();
                    Cell footerLeftCell = new Cell();
                    footerLeftCell.Fixed = true;
                    footerLeftCell.PreferredWidth = (Unit)0.32432432432432434d * footer.Width;
                    footerLeftCell.ColSpan = 1;
                    TextParagraph footerTextPara = new TextParagraph();
                    footerTextPara.HorizontalAlignment = HorizontalAlignment.Left;
                    footerTextPara.SpacingBefore = pdfDocument.layout.Document.Footer.SpacingBefore_mm;

                    // Left half: page number first, then the publication text, left-aligned.
                    Fragment footerFileName = new Fragment("#p ");
                    footerFileName.HasContextFields = true;
                    footerFileName.PreserveWhiteSpace = true;
                    footerFileName.FontSize = pdfDocument.layout.Document.Footer.FontSize_points;
                    footerFileName.Font = pdfDocument.layout.Document.DefaultBoldFont;
                    footerFileName.Bold = true;
                    footerTextPara.Fragments.Add(footerFileName);

                    footerFileName = new Fragment("tortalin " + pdfDocument.parser.stamdata.Bipsstamdata.Publikationsnummer
                        + " / " + pdfDocument.parser.stamdata.PublikationsDato);
                    footerFileName.FontSize = pdfDocument.layout.Document.Footer.FontSize_points;
                    footerFileName.Font = pdfDocument.layout.Document.DefaultFont;
                    footerFileName.Bold = false;
                    footerTextPara.Fragments.Add(footerFileName);

                    footerLeftCell.Paragraphs.Add(footerTextPara);
                    footerRow.Cells.Add(footerLeftCell);

                    // Empty middle cell taking about 35.1 % of the footer width.
                    Cell footerLeftTwoCell = new Cell();
                    footerLeftTwoCell.Fixed = true;
                    footerLeftTwoCell.ColSpan = 1;
                    footerLeftTwoCell.PreferredWidth = (Unit)0.35135135135135137d * footer.Width;

                    footerRow.Cells.Add(footerLeftTwoCell);

                    // Right half: publication text, then two spaces and the page number,
                    // right-aligned, so each page shows its number at both outer edges.
                    Cell footerRightCell = new Cell();
                    footerRightCell.Fixed = true;
                    footerRightCell.ColSpan = 1;
                    footerRightCell.PreferredWidth = (Unit)0.32432432432432434d * footer.Width;
                    TextParagraph footerTextPara2 = new TextParagraph();
                    footerTextPara2.HorizontalAlignment = HorizontalAlignment.Right;
                    footerTextPara2.SpacingBefore = pdfDocument.layout.Document.Footer.SpacingBefore_mm;

                    Fragment footerFileName2 = new Fragment("tortalin " + pdfDocument.parser.stamdata.Bipsstamdata.Publikationsnummer
                        + " / " + pdfDocument.parser.stamdata.PublikationsDato);
                    footerFileName2.FontSize = pdfDocument.layout.Document.Footer.FontSize_points;
                    footerFileName2.Font = pdfDocument.layout.Document.DefaultFont;
                    footerFileName2.Bold = false;
                    footerTextPara2.Fragments.Add(footerFileName2);

                    footerFileName2 = new Fragment("  #p");
                    footerFileName2.HasContextFields = true;
                    footerFileName2.PreserveWhiteSpace = true;
                    footerFileName2.FontSize = pdfDocument.layout.Document.Footer.FontSize_points;
                    footerFileName2.Font = pdfDocument.layout.Document.DefaultBoldFont;
                    footerFileName2.Bold = true;
                    footerTextPara2.Fragments.Add(footerFileName2);

                    footerRightCell.Paragraphs.Add(footerTextPara2);
                    footerRow.Cells.Add(footerRightCell);
                    footerTable.Rows.Add(footerRow);

                    footer.Paragraphs.Add(footerTable);

                    // The same footer serves odd and even pages, since each page already carries
                    // both halves.
                    OddFooter = footer;
                    EvenFooter = footer;
                }
                else
                {
                    // Remaining body sections: plain A4 with document margins, a two-column header
                    // over a full-width rule with one heading row, and mirrored odd/even footers.
                    PageSize = PageSize.A4;

                    Margin.Top = pdfDocument.layout.Document.Margin.Top_mm;
                    Margin.Left = pdfDocument.layout.Document.Margin.Left_mm;
                    Margin.Right = pdfDocument.layout.Document.Margin.Right_mm;
                    Margin.Bottom = pdfDocument.layout.Document.Margin.Bottom_mm;

                    // header
                    CPdfTortalinHeader header = new CPdfTortalinHeader(PageSize, Margin, pdfDocument.layout);

                    TallComponents.PDF.Layout.Paragraphs.Table table = new TallComponents.PDF.Layout.Paragraphs.Table();
                    table.PreferredWidth = header.Width;
                    table.ForceWidth = true;

                    // Same weighted split as in the preface header, but with the document-wide
                    // Header weights.
                    double weightSum = pdfDocument.layout.Document.Header.LeftTextWeight + pdfDocument.layout.Document.Header.RightTextWeight;

                    Row row = new Row();
                    Cell leftTopTableCell = new Cell();
                    leftTopTableCell.PreferredWidth = header.Width * (pdfDocument.layout.Document.Header.LeftTextWeight / weightSum);
                    leftTopTableCell.Fixed = true;
                    TextParagraph leftTopTextParagraph = new TextParagraph();
                    leftTopTextParagraph.HorizontalAlignment = HorizontalAlignment.Left;
                    Fragment chapterLabelFragment = new Fragment();
                    chapterLabelFragment.Bold = true;
                    chapterLabelFragment.FontSize = pdfDocument.layout.Document.Header.HeadingFontSize;
                    chapterLabelFragment.Font = pdfDocument.layout.Document.DefaultBoldFont;
                    chapterLabelFragment.Text = Name;
                    leftTopTextParagraph.Fragments.Add(chapterLabelFragment);
                    leftTopTableCell.Paragraphs.Add(leftTopTextParagraph);
                    row.Cells.Add(leftTopTableCell);

                    Cell rightTopTableCell = new Cell();
                    rightTopTableCell.PreferredWidth = header.Width * (pdfDocument.layout.Document.Header.RightTextWeight / weightSum);
                    rightTopTableCell.Fixed = true;
                    TextParagraph rightTopTextParagraph = new TextParagraph();
                    rightTopTextParagraph.HorizontalAlignment = HorizontalAlignment.Right;
                    Fragment programNameFragment = new Fragment();
                    programNameFragment.Bold = true;
                    programNameFragment.FontSize = pdfDocument.layout.Document.Header.HeadingFontSize;
                    programNameFragment.Font = pdfDocument.layout.Document.DefaultBoldFont;
                    programNameFragment.Text = pdfDocument.parser.stamdata.Beskrivelsestitel;
                    rightTopTextParagraph.Fragments.Add(programNameFragment);
                    rightTopTableCell.Paragraphs.Add(rightTopTextParagraph);
                    row.Cells.Add(rightTopTableCell);
                    table.Rows.Add(row);

                    Row bottomLineRow = new Row();
                    Cell bottomLineCell = new Cell();
                    bottomLineCell.PreferredWidth = header.Width;
                    bottomLineCell.Fixed = true;
                    bottomLineCell.ColSpan = 2;
                    Drawing bottomLineDraw = new Drawing();
                    bottomLineDraw.Width = header.Width;
                    bottomLineDraw.Height = pdfDocument.layout.Document.Header.LineWidth;
                    LineShape bottomLine = new LineShape(0.0.Millimeter(), 0.0.Millimeter(), header.Width, 0.0.Millimeter());
                    // Pen thickness reuses the drawing height, which was set to Header.LineWidth
                    // just above.
                    bottomLine.Pen = new Pen(RgbColor.Black, bottomLineDraw.Height);
                    bottomLineDraw.Shapes.Add(bottomLine);
                    bottomLineCell.Paragraphs.Add(bottomLineDraw);
                    bottomLineRow.Cells.Add(bottomLineCell);
                    table.Rows.Add(bottomLineRow);

                    // One full-width heading row whose text depends on the section type and name.
                    Row rowExt = new Row();
                    Cell bottomCell = new Cell();
                    bottomCell.PreferredWidth = header.Width;
                    bottomCell.Fixed = true;
                    bottomCell.ColSpan = 2;
                    TextParagraph bottomLeftTextPara = new TextParagraph();
                    bottomLeftTextPara.SpacingBefore = (Unit)5.0.Millimeter();
                    bottomLeftTextPara.HorizontalAlignment = HorizontalAlignment.Left;
                    Fragment bottomLeftTableText = new Fragment();
                    // Vejledning gets ColumnHeading1, other sections ColumnHeading2, except
                    // Indholdsfortegnelse, whose fragment gets no Text assignment at all.
                    if (this is CPdfTortalinVejledningSection)
                        bottomLeftTableText.Text = ((PdfTortalinDocLayout)pdfDocument.layout.Document).ColumnHeading1;
                    else if (Name != "Indholdsfortegnelse")
                        bottomLeftTableText.Text = ((PdfTortalinDocLayout)pdfDocument.layout.Document).ColumnHeading2;
                    bottomLeftTableText.Italic = true;
                    bottomLeftTableText.FontSize = pdfDocument.layout.Document.Header.TextFontSize;
                    bottomLeftTableText.Font = pdfDocument.layout.Document.DefaultFont;
                    bottomLeftTextPara.Fragments.Add(bottomLeftTableText);
                    bottomCell.Paragraphs.Add(bottomLeftTextPara);
                    rowExt.Cells.Add(bottomCell);
                    table.Rows.Add(rowExt);

                    header.Paragraphs.Add(table);

                    // Set header:
                    OddHeader = header;
                    EvenHeader = header;

                    // footer
                    Footer footer = new Footer();
                    // Same width formula as the header: A4 width minus both document margins.
                    footer.Width = PageSize.Width - Margin.Left - Margin.Right;
                    footer.Height = pdfDocument.layout.Document.Footer.Height_mm;
                    TextParagraph footerTextPara = new TextParagraph();
                    footerTextPara.HorizontalAlignment = HorizontalAlignment.Right;
                    footerTextPara.SpacingBefore = pdfDocument.layout.Document.Footer.SpacingBefore_mm;

                    Fragment footerFileName = new Fragment("tortalin " + pdfDocument.parser.stamdata.Bipsstamdata.Publikationsnummer
                        + " / " + pdfDocument.parser.stamdata.PublikationsDato);
                    footerFileName.FontSize = pdfDocument.layout.Document.Footer.FontSize_points;
                    footerFileName.Font = pdfDocument.layout.Document.DefaultFont;
                    footerFileName.Bold = false;
                    footerTextPara.Fragments.Add(footerFileName);

                    // Odd pages put the number after the text on the right; the even footer below
                    // mirrors this.
                    footerFileName = new Fragment("  #p");
                    footerFileName.HasContextFields = true;
                    footerFileName.PreserveWhiteSpace = true;
                    footerFileName.FontSize = pdfDocument.layout.Document.Footer.FontSize_points;
                    footerFileName.Font = pdfDocument.layout.Document.DefaultBoldFont;
                    footerFileName.Bold = true;

                    footerTextPara.Fragments.Add(footerFileName);
                    footer.Paragraphs.Add(footerTextPara);
                    OddFooter = footer;

                    // Set footer for even pages
                    Footer footerEven = new Footer();
                    footerEven.Width = PageSize.Width - Margin.Left - Margin.Right;
                    footerEven.Height = pdfDocument.layout.Document.Footer.Height_mm;
                    TextParagraph footerTextParaEven = new TextParagraph();
                    // Both footers in this branch use Footer.SpacingBefore_mm.
                    footerTextParaEven.SpacingBefore = pdfDocument.layout.Document.Footer.SpacingBefore_mm;
                    footerTextParaEven.HorizontalAlignment = HorizontalAlignment.Left;

                    footerFileName = new Fragment("#p ");
                    footerFileName.HasContextFields = true;
                    footerFileName.PreserveWhiteSpace = true;
                    footerFileName.FontSize = pdfDocument.layout.Document.Footer.FontSize_points;
                    footerFileName.Font = pdfDocument.layout.Document.DefaultBoldFont;
                    footerFileName.Bold = true;

                    footerTextParaEven.Fragments.Add(footerFileName);

                    footerFileName = new Fragment("tortalin " + pdfDocument.parser.stamdata.Bipsstamdata.Publikationsnummer
                        + " / " + pdfDocument.parser.stamdata.PublikationsDato);
                    footerFileName.FontSize = pdfDocument.layout.Document.Footer.FontSize_points;
                    footerFileName.Font = pdfDocument.layout.Document.DefaultFont;
                    footerFileName.Bold = false;
                    footerTextParaEven.Fragments.Add(footerFileName);

                    footerEven.Paragraphs.Add(footerTextParaEven);
                    EvenFooter = footerEven;
                }
            }
        }

        /// <summary>
        /// Header whose size is fixed from the page and margins handed to its constructor: Width is
        /// the space between the side margins, while Height and TopMargin come from the document's
        /// Header settings. The width is computed once in the constructor, so later changes to
        /// PageSize or Margin do not resize a header already built.
        /// </summary>
        internal class CPdfTortalinHeader : TallComponents.PDF.Layout.Header
        {
            internal CPdfTortalinHeader(PageSize pageSize, Spacing margin, PdfLayout layout)
            {
                // A page width of 600 with margins of 50 and 40 gives a header width of 510.
                Width = pageSize.Width - margin.Left - margin.Right;
                // Height and TopMargin always come from layout.Document.Header, the document-wide
                // settings, even for preface sections whose other header values come from
                // Preface.Header.
                Height = layout.Document.Header.Height;
                TopMargin = layout.Document.Header.TopMargin;
            }
        }

    }
}
