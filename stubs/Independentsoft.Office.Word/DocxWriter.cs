// Stand-in for Independentsoft.Office.Word, written for this project: writes the document model as a
// .docx package through DocumentFormat.OpenXml.
using System;
using System.Collections.Generic;
using System.IO;
using DocumentFormat.OpenXml;
using DocumentFormat.OpenXml.Packaging;
using W = DocumentFormat.OpenXml.Wordprocessing;
using DW = DocumentFormat.OpenXml.Drawing.Wordprocessing;
using A = DocumentFormat.OpenXml.Drawing;
using PIC = DocumentFormat.OpenXml.Drawing.Pictures;
using Independentsoft.Office.Word.Fields;
using Independentsoft.Office.Word.HeaderFooter;
using Independentsoft.Office.Word.Sections;
using Independentsoft.Office.Word.Styles;
using Independentsoft.Office.Word.Tables;

namespace Independentsoft.Office.Word
{
    internal class DocxWriter
    {
        private MainDocumentPart mMain;
        private OpenXmlPart mPart; // the part being written; pictures and links belong to it
        private Dictionary<string, string> mStyleIds = new Dictionary<string, string>();
        private uint mPictureCount;

        internal static void Write(WordDocument document, Stream stream)
        {
            using (WordprocessingDocument package = WordprocessingDocument.Create(stream, WordprocessingDocumentType.Document))
            {
                new DocxWriter().WriteDocument(document, package);
            }
        }

        private void WriteDocument(WordDocument document, WordprocessingDocument package)
        {
            mMain = package.AddMainDocumentPart();
            W.Styles styles = new W.Styles();
            foreach (Style style in document.StyleDefinitions.Styles)
            {
                styles.Append(WriteStyle(style));
            }
            mMain.AddNewPart<StyleDefinitionsPart>().Styles = styles;

            mPart = mMain;
            W.Body body = new W.Body();
            foreach (IBlockElement element in document.Body.Content)
            {
                AppendBlock(body, element);
            }
            body.Append(WriteSection(document.Body.Section));
            mMain.Document = new W.Document(body);
            mMain.Document.Save();
        }

        private string StyleId(string name)
        {
            string id;
            if (!mStyleIds.TryGetValue(name, out id))
            {
                id = "";
                foreach (char c in name)
                {
                    if (char.IsLetterOrDigit(c)) id += c;
                }
                // Names that differ only in spaces or signs get the count added.
                if (id.Length == 0 || mStyleIds.ContainsValue(id)) id += mStyleIds.Count;
                mStyleIds[name] = id;
            }
            return id;
        }

        private W.Style WriteStyle(Style style)
        {
            // Every style is written as a paragraph style, whatever it is applied to; the model's
            // styles carry no type to choose from.
            W.Style s = new W.Style { Type = W.StyleValues.Paragraph, StyleId = StyleId(style.Name) };
            s.Append(new W.StyleName { Val = style.Name });
            if (style.BasedOn != null) s.Append(new W.BasedOn { Val = StyleId(style.BasedOn) });
            W.StyleParagraphProperties pPr = new W.StyleParagraphProperties();
            if (style.ParagraphProperties.Tabs.Count > 0) pPr.Append(WriteTabs(style.ParagraphProperties.Tabs));
            if (style.ParagraphProperties.OutlineLevel.HasValue) pPr.Append(new W.OutlineLevel { Val = style.ParagraphProperties.OutlineLevel.Value });
            s.Append(pPr);
            W.StyleRunProperties rPr = new W.StyleRunProperties();
            if (style.Bold) rPr.Append(new W.Bold());
            if (style.FontSize > 0) rPr.Append(new W.FontSize { Val = ((int)Math.Round(style.FontSize * 2)).ToString() });
            s.Append(rPr);
            return s;
        }

        private void AppendBlock(OpenXmlElement parent, IBlockElement element)
        {
            if (element is Paragraph) parent.Append(WriteParagraph((Paragraph)element));
            else if (element is Table) parent.Append(WriteTable((Table)element));
            else if (element is BookmarkStart || element is BookmarkEnd) parent.Append(WriteInline((IParagraphContent)element));
        }

        private void AppendBlocks(OpenXmlElement parent, BlockContainer container)
        {
            foreach (IBlockElement element in container.Content)
            {
                AppendBlock(parent, element);
            }
            // Cells, headers and footers must end with a paragraph.
            if (!(parent.LastChild is W.Paragraph)) parent.Append(new W.Paragraph());
        }

        private static W.Tabs WriteTabs(List<Tab> tabs)
        {
            W.Tabs result = new W.Tabs();
            foreach (Tab tab in tabs)
            {
                result.Append(new W.TabStop
                {
                    Val = tab.Type == TabType.Right ? W.TabStopValues.Right : tab.Type == TabType.Center ? W.TabStopValues.Center : W.TabStopValues.Left,
                    Position = tab.Position,
                    Leader = tab.Leader == TabLeaderCharacter.Dot ? W.TabStopLeaderCharValues.Dot : tab.Leader == TabLeaderCharacter.Underscore ? W.TabStopLeaderCharValues.Underscore : W.TabStopLeaderCharValues.None
                });
            }
            return result;
        }

        private static T WriteBorder<T>(Border border) where T : W.BorderType, new()
        {
            return new T { Val = border.Style == StandardBorderStyle.Double ? W.BorderValues.Double : border.Style == StandardBorderStyle.Single ? W.BorderValues.Single : W.BorderValues.None, Size = (uint)border.Width, Space = (uint)border.Space };
        }

        private W.Paragraph WriteParagraph(Paragraph paragraph)
        {
            W.ParagraphProperties pPr = new W.ParagraphProperties();
            if (paragraph.StyleName != null) pPr.Append(new W.ParagraphStyleId { Val = StyleId(paragraph.StyleName) });
            if (paragraph.TopBorder != null || paragraph.BottomBorder != null)
            {
                W.ParagraphBorders borders = new W.ParagraphBorders();
                if (paragraph.TopBorder != null) borders.Append(WriteBorder<W.TopBorder>(paragraph.TopBorder));
                if (paragraph.BottomBorder != null) borders.Append(WriteBorder<W.BottomBorder>(paragraph.BottomBorder));
                pPr.Append(borders);
            }
            if (paragraph.Tabs.Count > 0) pPr.Append(WriteTabs(paragraph.Tabs));
            if (paragraph.Spacing != null) pPr.Append(new W.SpacingBetweenLines { Before = paragraph.Spacing.Before.ToString(), After = paragraph.Spacing.After.ToString() });
            if (paragraph.Indentation != null)
            {
                W.Indentation ind = new W.Indentation { Left = paragraph.Indentation.Left.ToString() };
                if (paragraph.Indentation.Hanging > 0) ind.Hanging = paragraph.Indentation.Hanging.ToString();
                else ind.FirstLine = paragraph.Indentation.FirstLine.ToString();
                pPr.Append(ind);
            }
            if (paragraph.HorizontalTextAlignment.HasValue)
            {
                HorizontalAlignmentType a = paragraph.HorizontalTextAlignment.Value;
                pPr.Append(new W.Justification { Val = a == HorizontalAlignmentType.Right ? W.JustificationValues.Right : a == HorizontalAlignmentType.Center ? W.JustificationValues.Center : a == HorizontalAlignmentType.Both ? W.JustificationValues.Both : W.JustificationValues.Left });
            }
            if (paragraph.Section != null) pPr.Append(WriteSection(paragraph.Section));

            W.Paragraph p = new W.Paragraph(pPr);
            foreach (IParagraphContent content in paragraph.Content)
            {
                p.Append(WriteInline(content));
            }
            return p;
        }

        private OpenXmlElement WriteInline(IParagraphContent content)
        {
            if (content is Run) return WriteRun((Run)content);
            if (content is BookmarkStart) return new W.BookmarkStart { Name = ((BookmarkStart)content).Name, Id = ((BookmarkStart)content).ID.ToString() };
            if (content is BookmarkEnd) return new W.BookmarkEnd { Id = ((BookmarkEnd)content).ID.ToString() };
            if (content is SimpleField)
            {
                // The field's shown result is always the fixed text "1", so Word displays "1" for
                // a table of contents or page reference until the fields are updated.
                return new W.SimpleField(new W.Run(new W.Text("1"))) { Instruction = " " + ((SimpleField)content).Field.Code + " " };
            }
            Hyperlink link = (Hyperlink)content;
            W.Hyperlink h = new W.Hyperlink { Id = mPart.AddHyperlinkRelationship(new Uri(link.Target, UriKind.RelativeOrAbsolute), true).Id };
            foreach (Run run in link.Runs)
            {
                h.Append(WriteRun(run));
            }
            return h;
        }

        private W.Run WriteRun(Run run)
        {
            W.RunProperties rPr = new W.RunProperties();
            if (run.FontName != null) rPr.Append(new W.RunFonts { Ascii = run.FontName, HighAnsi = run.FontName, ComplexScript = run.FontName });
            if (run.Bold) rPr.Append(new W.Bold());
            if (run.Italic) rPr.Append(new W.Italic());
            if (run.Strike) rPr.Append(new W.Strike());
            if (run.TextColor != null) rPr.Append(new W.Color { Val = run.TextColor });
            if (run.Underline != UnderlineType.None) rPr.Append(new W.Underline { Val = run.Underline == UnderlineType.Double ? W.UnderlineValues.Double : W.UnderlineValues.Single });
            if (run.BackgroundColor != null) rPr.Append(new W.Shading { Val = W.ShadingPatternValues.Clear, Color = "auto", Fill = run.BackgroundColor });
            if (run.VerticalTextAlignment != VerticalTextAlignment.Baseline) rPr.Append(new W.VerticalTextAlignment { Val = run.VerticalTextAlignment == VerticalTextAlignment.Superscript ? W.VerticalPositionValues.Superscript : W.VerticalPositionValues.Subscript });

            W.Run r = new W.Run();
            if (rPr.HasChildren) r.Append(rPr);
            foreach (object item in run.Items)
            {
                if (item is string) r.Append(new W.Text((string)item) { Space = SpaceProcessingModeValues.Preserve });
                else if (item is Run.TabChar) r.Append(new W.TabChar());
                else if (item is Run.LineBreak) r.Append(((Run.LineBreak)item).Page ? new W.Break { Type = W.BreakValues.Page } : new W.Break());
                else if (item is Run.PositionalTab)
                {
                    Tab tab = ((Run.PositionalTab)item).Tab;
                    r.Append(new W.PositionalTab
                    {
                        Alignment = tab.Type == TabType.Right ? W.AbsolutePositionTabAlignmentValues.Right : tab.Type == TabType.Center ? W.AbsolutePositionTabAlignmentValues.Center : W.AbsolutePositionTabAlignmentValues.Left,
                        RelativeTo = W.AbsolutePositionTabPositioningBaseValues.Margin,
                        Leader = tab.Leader == TabLeaderCharacter.Dot ? W.AbsolutePositionTabLeaderCharValues.Dot : tab.Leader == TabLeaderCharacter.Underscore ? W.AbsolutePositionTabLeaderCharValues.Underscore : W.AbsolutePositionTabLeaderCharValues.None
                    });
                }
                else if (item is Run.PageNumber)
                {
                    r.Append(new W.FieldChar { FieldCharType = W.FieldCharValues.Begin });
                    r.Append(new W.FieldCode(" PAGE ") { Space = SpaceProcessingModeValues.Preserve });
                    r.Append(new W.FieldChar { FieldCharType = W.FieldCharValues.Separate });
                    // The page number result stored in the file is always "1"; Word recomputes
                    // PAGE fields when it lays out the pages.
                    r.Append(new W.Text("1"));
                    r.Append(new W.FieldChar { FieldCharType = W.FieldCharValues.End });
                }
                else if (item is ComplexField)
                {
                    ComplexFieldCharacterType t = ((ComplexField)item).Type;
                    r.Append(new W.FieldChar { FieldCharType = t == ComplexFieldCharacterType.Begin ? W.FieldCharValues.Begin : t == ComplexFieldCharacterType.Separate ? W.FieldCharValues.Separate : W.FieldCharValues.End });
                }
                else if (item is FieldCode) r.Append(new W.FieldCode(" " + ((FieldCode)item).Value + " ") { Space = SpaceProcessingModeValues.Preserve });
                else if (item is Picture) r.Append(WritePicture((Picture)item));
            }
            return r;
        }

        private W.Table WriteTable(Table table)
        {
            W.TableProperties tPr = new W.TableProperties(new W.TableWidth { Type = W.TableWidthUnitValues.Auto, Width = "0" });
            if (table.BorderStyle != StandardBorderStyle.None)
            {
                W.BorderValues v = table.BorderStyle == StandardBorderStyle.Double ? W.BorderValues.Double : W.BorderValues.Single;
                tPr.Append(new W.TableBorders(
                    new W.TopBorder { Val = v, Size = 4 }, new W.LeftBorder { Val = v, Size = 4 },
                    new W.BottomBorder { Val = v, Size = 4 }, new W.RightBorder { Val = v, Size = 4 },
                    new W.InsideHorizontalBorder { Val = v, Size = 4 }, new W.InsideVerticalBorder { Val = v, Size = 4 }));
            }
            W.Table t = new W.Table(tPr);
            W.TableGrid grid = new W.TableGrid();
            if (table.Rows.Count > 0)
            {
                foreach (Cell cell in table.Rows[0].Cells)
                {
                    // The grid takes its widths from the first row only, and a first-row cell with
                    // no width or a width in a unit other than Dxa gives a column of width 0.
                    grid.Append(new W.GridColumn { Width = (cell.Width != null && cell.Width.Unit == TableWidthUnit.Dxa ? cell.Width.Value : 0).ToString() });
                }
            }
            t.Append(grid);
            foreach (Row row in table.Rows)
            {
                W.TableRow tr = new W.TableRow();
                foreach (Cell cell in row.Cells)
                {
                    W.TableCell tc = new W.TableCell();
                    if (cell.Width != null)
                    {
                        tc.Append(new W.TableCellProperties(new W.TableCellWidth
                        {
                            Type = cell.Width.Unit == TableWidthUnit.Dxa ? W.TableWidthUnitValues.Dxa : cell.Width.Unit == TableWidthUnit.Pct ? W.TableWidthUnitValues.Pct : W.TableWidthUnitValues.Auto,
                            Width = cell.Width.Value.ToString()
                        }));
                    }
                    AppendBlocks(tc, cell);
                    tr.Append(tc);
                }
                t.Append(tr);
            }
            return t;
        }

        private W.SectionProperties WriteSection(Section section)
        {
            W.SectionProperties sPr = new W.SectionProperties();
            if (section.Header != null)
            {
                HeaderPart part = mMain.AddNewPart<HeaderPart>();
                OpenXmlPart outer = mPart;
                mPart = part;
                W.Header header = new W.Header();
                AppendBlocks(header, section.Header);
                part.Header = header;
                mPart = outer;
                // Only a default header and footer are written; Section.HeaderReference and the
                // First and Even types are never read.
                sPr.Append(new W.HeaderReference { Type = W.HeaderFooterValues.Default, Id = mMain.GetIdOfPart(part) });
            }
            if (section.Footer != null)
            {
                FooterPart part = mMain.AddNewPart<FooterPart>();
                OpenXmlPart outer = mPart;
                mPart = part;
                W.Footer footer = new W.Footer();
                AppendBlocks(footer, section.Footer);
                part.Footer = footer;
                mPart = outer;
                sPr.Append(new W.FooterReference { Type = W.HeaderFooterValues.Default, Id = mMain.GetIdOfPart(part) });
            }
            if (section.PageSize != null)
            {
                W.PageSize size = new W.PageSize { Width = (uint)section.PageSize.Width, Height = (uint)section.PageSize.Height };
                if (section.PageSize.Orientation == PageOrientation.Landscape) size.Orient = W.PageOrientationValues.Landscape;
                sPr.Append(size);
            }
            if (section.PageMargins != null)
            {
                PageMargins m = section.PageMargins;
                // Gutter is always written as 0, since the model's margins have no gutter.
                sPr.Append(new W.PageMargin { Top = m.Top, Bottom = m.Bottom, Left = (uint)m.Left, Right = (uint)m.Right, Header = (uint)m.Header, Footer = (uint)m.Footer, Gutter = 0 });
            }
            if (section.PageNumberingSettings.FirstPageNumber >= 0) sPr.Append(new W.PageNumberType { Start = section.PageNumberingSettings.FirstPageNumber });
            return sPr;
        }

        private W.Drawing WritePicture(Picture picture)
        {
            byte[] d = picture.Data;
            // Data that matches none of these checks, including data of four bytes or fewer, is
            // stored as a WMF image part.
            ImagePartType type = d.Length > 3 && d[0] == 0x89 && d[1] == 0x50 ? ImagePartType.Png
                : d.Length > 3 && d[0] == 0xFF && d[1] == 0xD8 ? ImagePartType.Jpeg
                : d.Length > 3 && d[0] == 0x47 && d[1] == 0x49 ? ImagePartType.Gif
                : d.Length > 3 && d[0] == 0x42 && d[1] == 0x4D ? ImagePartType.Bmp
                : d.Length > 3 && d[0] == 0x01 && d[1] == 0x00 && d[2] == 0x00 && d[3] == 0x00 ? ImagePartType.Emf
                : ImagePartType.Wmf;
            ImagePart part = mPart is HeaderPart ? ((HeaderPart)mPart).AddImagePart(type)
                : mPart is FooterPart ? ((FooterPart)mPart).AddImagePart(type) : mMain.AddImagePart(type);
            using (MemoryStream ms = new MemoryStream(d))
            {
                part.FeedData(ms);
            }
            uint id = ++mPictureCount;
            long cx = picture.Width * 635L, cy = picture.Height * 635L; // twentieths of a point to EMU
            return new W.Drawing(new DW.Inline(
                new DW.Extent { Cx = cx, Cy = cy },
                new DW.DocProperties { Id = id, Name = "Picture " + id },
                new A.Graphic(new A.GraphicData(
                    new PIC.Picture(
                        new PIC.NonVisualPictureProperties(new PIC.NonVisualDrawingProperties { Id = id, Name = "Picture " + id }, new PIC.NonVisualPictureDrawingProperties()),
                        new PIC.BlipFill(new A.Blip { Embed = mPart.GetIdOfPart(part) }, new A.Stretch(new A.FillRectangle())),
                        new PIC.ShapeProperties(new A.Transform2D(new A.Offset { X = 0, Y = 0 }, new A.Extents { Cx = cx, Cy = cy }), new A.PresetGeometry { Preset = A.ShapeTypeValues.Rectangle })))
                { Uri = "http://schemas.openxmlformats.org/drawingml/2006/picture" }))
            { DistanceFromTop = 0, DistanceFromBottom = 0, DistanceFromLeft = 0, DistanceFromRight = 0 });
        }
    }
}
