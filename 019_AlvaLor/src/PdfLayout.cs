/*
 * Reads and writes a PDF layout template as XML by reflection. Each class deriving from
 * PdfLayoutParser maps to an element named after its runtime type. Its non-public instance fields
 * of simple types map to attributes named after the fields, fields holding other parsers map to
 * nested elements, and a PdfImage field maps to the element's Base64 text. PdfLayout is the entry
 * point: ImportXml loads a stream and hands the root element to Document, which finds its own
 * child element and recurses, and ExportXml builds the same tree from the current field values.
 * Field initialisers are the defaults, kept when a value is missing or fails to parse, and a
 * warning dialog is shown when an element or attribute is missing or a value does not parse.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

#region TallComponents
using TallComponents.PDF.Layout;
using TallComponents.PDF.Layout.Colors;
using TallComponents.PDF.Layout.Fonts;
using TallComponents.PDF.Layout.Paragraphs;
#endregion

#region Xml
using System.Xml;
using System.Reflection;
using System.IO;
using System.Globalization;
#endregion



namespace AlvaLor
{
	public class PdfLayout
	{
        /// <summary>
        /// PdfTortalinLayout replaces this with a derived type. Import and export name the element
        /// after the runtime type, so the document's element is PdfDocLayout or
        /// PdfTortalinDocLayout.
        /// </summary>
        public PdfDocLayout Document = new PdfDocLayout();

        public void ImportXml(Stream layoutTemplateFileStream)
        {
            XmlDocument layoutTemplateDoc = new XmlDocument();
            // With no resolver, the loader does not fetch external DTDs or entities that the
            // template refers to, so loading depends on the stream alone.
            layoutTemplateDoc.XmlResolver = null;
            try
            {
                layoutTemplateDoc.Load(layoutTemplateFileStream);
            }
            catch (Exception)
            {
                // Any load failure is rethrown as a plain Exception with a Danish message, and the
                // original exception is not passed on as the inner exception.
                throw new Exception("Layouttemplaten kunne ikke loades. Muligvis indeholder filen ikke velformet XML.");
            }
            // The root element's own name is not checked. Document searches the root's children
            // for an element named after its runtime type.
            Document.ImportXML(layoutTemplateDoc.DocumentElement);

        }


        public System.Xml.XmlDocument ExportXml()
        {
            XmlDocument exportDoc = new XmlDocument();
            // The root is always PdfLayout, and the document appends its own element beneath it,
            // e.g. PdfLayout > PdfTortalinDocLayout > PdfDocInfo.
            XmlNode pdfLayoutNode = exportDoc.CreateElement("PdfLayout");
            exportDoc.AppendChild(pdfLayoutNode);
     
            Document.ExportXml(pdfLayoutNode, exportDoc);

            return exportDoc;
        }
    }

    /// <summary>
    /// Templates used with this layout need a PdfTortalinDocLayout element directly under the root.
    /// </summary>
    public class PdfTortalinLayout : PdfLayout
    {
        public PdfTortalinLayout()
        {
            // The base initialiser has already created a PdfDocLayout. It is replaced here so that
            // the Tortalin-specific section and fields are imported and exported.
            Document = new PdfTortalinDocLayout();
        }
    }


    /// <summary>
    /// Base for every layout section. It declares no fields itself. Subclasses declare private or
    /// protected fields with initial values, and the reflection in ImportXML and ExportXml finds
    /// them, so a new non-public field in a section becomes part of the template format without
    /// further code.
    /// </summary>
    public class PdfLayoutParser
    {
        public void ImportXML(XmlNode genericLayoutNode)
        {
            XmlNode layoutNode = null;
            // GetType gives the runtime type, so the same code serves every subclass; for a
            // PdfHeaderLayout instance the element looked for is PdfHeaderLayout.
            Type callerType = GetType();

            // Only direct children are searched, and the first match wins. Matching is by type
            // name, not field name, so two fields of one parser type in the same parent would both
            // read the same element.
            foreach (XmlNode node in genericLayoutNode.ChildNodes)
            {
                if (node.Name == callerType.Name)
                {
                    layoutNode = node;
                    break;
                }
            }
            // With no element, every field of this section, nested sections included, keeps its
            // initialiser value.
            if (layoutNode == null)
            {
                MessageBox.Show("Layout variablen: " + GetType().Name + " blev ikke fundet i skabelonen!", "Advarsel!", MessageBoxButtons.OK);
                return;
            }

            //Find fields for current tpye and for any parent-types that derive from PdfLayoutParser.
            FindFields(callerType, layoutNode);

            // Only the direct base type gets a second pass, and only when that base itself derives
            // from PdfLayoutParser. For PdfTortalinDocLayout the base PdfDocLayout qualifies, so
            // its private fields such as margin and fontFileName are loaded. A third level of
            // inheritance would have its private fields skipped.
            if (callerType.BaseType.IsSubclassOf(typeof(PdfLayoutParser)))
            {
                FindFields(callerType.BaseType, layoutNode);
            }
        }

        /// <summary>
        /// Handles one type's non-public instance fields. GetFields returns that type's private
        /// fields and its inherited non-private ones, but not inherited private ones, which is why
        /// ImportXML runs a base-type pass. Public fields are never read. FlattenHierarchy only
        /// affects static members, so it adds nothing here.
        /// </summary>
        private void FindFields(Type parentType, XmlNode layoutNode)
        { 
            List<FieldInfo> fields = new List<FieldInfo>();
            fields.AddRange(parentType.GetFields(BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.FlattenHierarchy));

            foreach (FieldInfo field in fields)
            {
                string fieldName = field.Name;
                Type fieldType = field.FieldType;
     

                // A nested section: the instance created by the field initialiser is fetched and
                // imports itself from this element's children, so it is filled in place and the
                // field is never reassigned.
                if (fieldType.IsSubclassOf(typeof(PdfLayoutParser)))
                {
                    PdfLayoutParser fieldLayout = (PdfLayoutParser)parentType.InvokeMember(fieldName,
                                                            BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.FlattenHierarchy | BindingFlags.GetField,
                                                            null,
                                                            this,
                                                            null);
                    fieldLayout.ImportXML(layoutNode);
                }
                else if (fieldType == typeof(PdfImage))
                {
                    // Empty text leaves the PdfImage without bytes, so its Image stays null.
                    // InnerText joins the text of all descendants, and invalid Base64 throws a
                    // FormatException that is not caught here and leaves ImportXML.
                    if (layoutNode.InnerText.Length > 0)
                    {
                        byte[] bytes = Convert.FromBase64String(layoutNode.InnerText);
                        PdfImage image = (PdfImage)parentType.InvokeMember(fieldName,
                                                         BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.FlattenHierarchy | BindingFlags.GetField,
                                                        null,
                                                        this,
                                                        null);
                        image.SetBytes(bytes);
                    }
                }
                else
                {//It must be a normal XmlVariable.
                    // Simple fields are attributes named exactly like the field, e.g.
                    // height_mm="40" on the PdfHeaderLayout element.
                    XmlNode fieldNode = layoutNode.Attributes.GetNamedItem(fieldName);
                    if (fieldNode != null)
                    {//Found a matching value.
                        
                        //Get the value as text and convert to proper type.
                        object fieldValue = null;
                        // The starting instance is only the target argument for InvokeMember.
                        // String has no parameterless constructor, so it gets an empty string
                        // instead.
                        if (fieldType == typeof(string))
                            fieldValue = "";
                        else
                            fieldValue = Activator.CreateInstance(fieldType);
                        // Parse is looked up in two shapes, the more specific first. A type
                        // offering neither, such as string, takes the attribute text unchanged.
                        try
                        {
                            //Test if convertable from string.
                            if (fieldType.GetMethod("Parse", new Type[] { typeof(string), typeof(NumberStyles), typeof(NumberFormatInfo) }) != null)
                            {
                                // A new NumberFormatInfo does not follow the machine's culture.
                                // With "." as the decimal separator and NumberStyles.Float, "0.5"
                                // parses as 0.5 on any machine, matching how ExportXml writes
                                // doubles.
                                NumberFormatInfo numberFormat = new NumberFormatInfo();
                                numberFormat.NumberDecimalSeparator = ".";
                                fieldValue = fieldType.InvokeMember("Parse", BindingFlags.InvokeMethod, null, fieldValue, new object[] { fieldNode.Value, NumberStyles.Float, numberFormat });
                            }
                            else if (fieldType.GetMethod("Parse", new Type[] { typeof(string) }) != null)
                            {
                                // Types with only Parse(string), such as bool, arrive here, and
                                // "True" or "false" both parse.
                                fieldValue = fieldType.InvokeMember("Parse", BindingFlags.InvokeMethod, null, fieldValue, new object[] { fieldNode.Value });
                            }
                            else
                                fieldValue = fieldNode.Value;
                        }
                        catch (Exception e)
                        {
                            string er = e.Message;
                            // On a parse failure the dialog names the type and field, and the
                            // assignment is skipped, so the field keeps its default. For example
                            // lineWidth_points="thin" leaves 0.5.
                            MessageBox.Show("Layout variablen: " + parentType.Name + "." + fieldName + " har en forkert type!", "Advarsel!", MessageBoxButtons.OK);
                            continue;
                        }

                        // The field is set through parentType rather than GetType(), so during the
                        // base-type pass the base class's private fields can still be set on this
                        // instance.
                        parentType.InvokeMember(fieldName,
                                                BindingFlags.SetField | BindingFlags.FlattenHierarchy | BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance,
                                                null,
                                                this,
                                                new object[] { fieldValue }
                                                );
                    }
                    else 
                    {//Nope didn't find a matching name in the layoutTemplate -> Default value will apply...
                        // A missing attribute is not an error. The field keeps its initialiser
                        // value, and each missing field shows its own dialog, so a template
                        // lacking several fields produces several dialogs in a row.
                        MessageBox.Show(  "Velvotro forventede at finde layoutvariablen: " + Environment.NewLine
                                          + Environment.NewLine 
                                          + parentType.Name + "." + fieldName + ", " + Environment.NewLine
                                          + Environment.NewLine 
                                          + "men fandt den ikke i den anvendte skabelon." + Environment.NewLine
                                          + "En default-værdi anvendes i stedet.", 
                                          "Advarsel!", MessageBoxButtons.OK);
                    }
                }
            } //Foreach field for the current type...
        }
        /// <summary>
        /// Mirrors ImportXML so the output reads back: the same element and attribute names, the
        /// same field set including the base-type pass, and Base64 text for images.
        /// </summary>
        public void ExportXml(XmlNode exportNode, XmlDocument exportDoc)
        {
            Type layoutType = this.GetType();
            XmlNode parentExportNode = exportDoc.CreateElement(layoutType.Name);
            exportNode.AppendChild(parentExportNode);
            // From here on, exportNode is this section's element, and nested sections append their
            // elements under it.
            exportNode = parentExportNode;

            // The same NonPublic-only filter as the import is used, so export and import cover the
            // same set of fields. Like the import, a separate pass adds the direct base type's
            // private fields.
            List<FieldInfo> fieldList = new List<FieldInfo>(layoutType.GetFields(BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.FlattenHierarchy));
            if (layoutType.BaseType.IsSubclassOf(typeof(PdfLayoutParser)))
                fieldList.AddRange(layoutType.BaseType.GetFields(BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.FlattenHierarchy));
            FieldInfo[] fields = fieldList.ToArray();
            for (int i = 0; i < fields.Length; i++)
            {
                string fieldName = fields[i].Name;
                Type fieldType = fields[i].FieldType;
                // Each field is read through the type that declares it, so base-class private
                // fields from the second list resolve. From this point layoutType no longer holds
                // the element's type.
                layoutType = fields[i].DeclaringType;
                if (fieldType.IsSubclassOf(typeof(PdfLayoutParser)))
                {
                    PdfLayoutParser fieldValue = (PdfLayoutParser)layoutType.InvokeMember(fieldName,
                                                            BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.FlattenHierarchy | BindingFlags.GetField,
                                                            null,
                                                            this,
                                                            null);
                    fieldValue.ExportXml(exportNode, exportDoc);
                }
                else if (fieldType == typeof(PdfImage))
                {
                    PdfImage fieldValue = (PdfImage)layoutType.InvokeMember(fieldName,
                                                            BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.FlattenHierarchy | BindingFlags.GetField,
                                                            null,
                                                            this,
                                                            null);

                    // An empty image writes no text, which on import leaves the image unset.
                    if (fieldValue.Bytes.Length > 0)
                    {
                        // InnerXml replaces the element's child nodes but keeps its attributes, so
                        // an image shares its element only with attributes. Base64 output contains
                        // no characters that need XML escaping.
                        exportNode.InnerXml = Convert.ToBase64String(fieldValue.Bytes);
                    }
                }
                else
                {
                    if (fieldType == typeof(double))
                    {
                        // Doubles are written with "." so the Float parse on import reads them
                        // back on any culture: 0.5 becomes "0.5", never "0,5".
                        NumberFormatInfo n = new NumberFormatInfo();
                        n.NumberDecimalSeparator = ".";
                        XmlAttribute newAttr = exportDoc.CreateAttribute(fieldName);
                        newAttr.Value = ((double)layoutType.InvokeMember(fieldName,
                                                        BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.FlattenHierarchy | BindingFlags.GetField,
                                                        null,
                                                        this,
                                                        null)).ToString(n);
                        exportNode.Attributes.Append(newAttr);
                    }
                    else
                    {
                        // Other values use ToString(): strings as they are, bools as "True" or
                        // "False" (which bool.Parse accepts), and integers as digits.
                        XmlAttribute newAttr = exportDoc.CreateAttribute(fieldName);
                        newAttr.Value = layoutType.InvokeMember(fieldName,
                                                        BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.FlattenHierarchy | BindingFlags.GetField,
                                                        null,
                                                        this,
                                                        null).ToString();
                        exportNode.Attributes.Append(newAttr);
                    }
                }
            }
        }
    }

    /// <summary>
    /// All three private fields are read from attributes of a PdfDocInfo element.
    /// </summary>
    public class PdfDocInfo : PdfLayoutParser
    {
        private string docType = "user";
        private string docTypeTitle = "";
        private bool includeDocTypeInTitle = true;


        public string DocType { get { return docType; } }
        public string DocTypeTitle { get { return docTypeTitle; } }
        public bool IncludeDocTypeInTitle { get { return includeDocTypeInTitle; } }
    }

    /// <summary>
    /// The _points and _mm suffixes give the unit of each template attribute, and that unit is
    /// passed to TallComponents wherever a Unit is built.
    /// </summary>
    public class PdfHeaderLayout : PdfLayoutParser
    {
        private double lineWidth_points = 0.5;
        private int headingFontSize_points = 9;
        private int textFontSize_points = 9;
        private double height_mm = 40;
        private double topMargin_mm = 15;
        private double leftTextWeight = 9;
        private double rightTextWeight = 7;


        /// <summary>
        /// Unit converts implicitly to the double returned here, while HeadingFontSize and
        /// TextFontSize return the stored point sizes unchanged.
        /// </summary>
        public double LineWidth { get { return new Unit(lineWidth_points, UnitType.Point); } }
        public int HeadingFontSize { get { return headingFontSize_points; } }
        public int TextFontSize { get { return textFontSize_points; } }
        public double Height { get { return new Unit(height_mm, UnitType.Millimetre); } }
        public double TopMargin { get { return new Unit(topMargin_mm, UnitType.Millimetre); } }
        public double LeftTextWeight { get { return leftTextWeight; } }
        public double RightTextWeight { get { return rightTextWeight; } }
    }

    /// <summary>
    /// Holds raw image bytes for the template round trip, together with the TallComponents image
    /// built from them. It is not a parser itself; parsers recognise fields of exactly this type
    /// and store them as Base64 element text.
    /// </summary>
    public class PdfImage
    {
        private byte[] bytes = new byte[0];
        /// <summary>
        /// Created empty by the constructor and replaced on each non-empty SetBytes. The Image
        /// property hides it while there are no bytes.
        /// </summary>
        private TallComponents.PDF.Layout.Paragraphs.Image image;

        public PdfImage()
        {
            image = new TallComponents.PDF.Layout.Paragraphs.Image();
        }

        /// <summary>
        /// Keeps the array as given and, when it is not empty, decodes it through a GDI+ Bitmap,
        /// which throws ArgumentException for data it cannot read as an image. An empty array
        /// clears Bytes but keeps the earlier image object, which Image then no longer returns.
        /// </summary>
        public void SetBytes(byte[] bytes)
        {
            this.bytes = bytes;
            if (bytes.Length > 0)
            {
                System.IO.MemoryStream mem = new System.IO.MemoryStream(bytes, 0, bytes.Length);
                image = new TallComponents.PDF.Layout.Paragraphs.Image(new Bitmap(mem));
                image.KeepAspectRatio = true;
                image.FitPolicy = TallComponents.PDF.Layout.Paragraphs.FitPolicy.WidthAndHeight;
            }
        }

        public byte[] Bytes { get { return bytes; } }
        /// <summary>
        /// Null until non-empty bytes are set, so callers test for a logo with a null check.
        /// </summary>
        public TallComponents.PDF.Layout.Paragraphs.Image Image { get { if(bytes.Length > 0) return image; return null; } }
    }

    /// <summary>
    /// placering is imported as an attribute and companyLogo as the Base64 text of the
    /// PdfCompanyLogo element inside PdfFooterLayout.
    /// </summary>
    public class PdfCompanyLogo : PdfLayoutParser
    {
        private string placering = "";
        private PdfImage companyLogo = new PdfImage();

        public TallComponents.PDF.Layout.Paragraphs.Image CompanyLogo
        {
            get
            {
                if (companyLogo.Image != null)
                {
                    // Alignment is applied on every read, so a placement set later still takes
                    // effect. The comparison is exact and case-sensitive: "Højre" gives right,
                    // "Venstre" left, and anything else, including the empty default, centre.
                    if (placering == "Højre")
                        companyLogo.Image.HorizontalAlignment = TallComponents.PDF.Layout.HorizontalAlignment.Right;
                    else if (placering == "Venstre")
                        companyLogo.Image.HorizontalAlignment= TallComponents.PDF.Layout.HorizontalAlignment.Left;
                    else 
                        companyLogo.Image.HorizontalAlignment = TallComponents.PDF.Layout.HorizontalAlignment.Center;
                }
               return companyLogo.Image;
            }
        }

        /// <summary>
        /// These setters let code override the template's logo and placement after import.
        /// </summary>
        public byte[] CompanyLogoBytes { set { companyLogo.SetBytes(value); } }
        public string CompanyLogoPlacering { set { placering = value; } }
    }

    public class PdfFooterLayout : PdfLayoutParser
    {
        private int fontSize_points = 8;
        private double height_mm = 10;
        private double spacingBefore_mm = 11;
        private PdfCompanyLogo companyLogo = new PdfCompanyLogo();

        public int FontSize_points { get { return fontSize_points; } }
        /// <summary>
        /// Despite the _mm names, these return the converted Unit value, not the stored
        /// millimetres.
        /// </summary>
        public double Height_mm { get { return new Unit(height_mm, UnitType.Millimetre); } }
        public double SpacingBefore_mm { get { return new Unit(spacingBefore_mm, UnitType.Millimetre); } }
        public TallComponents.PDF.Layout.Paragraphs.Image CompanyLogo { get { return companyLogo.CompanyLogo; } }

        /// <summary>
        /// Forwards to the private nested logo section.
        /// </summary>
        public void SetCompanyLogoBytes(byte[] bytes)
        {
            companyLogo.CompanyLogoBytes = bytes;
        }
        public void SetCompanyLogoPlacering(string placering)
        {
            companyLogo.CompanyLogoPlacering = placering;
        }
    }

    /// <summary>
    /// Protected fields are still non-public, so they are imported and exported as attributes
    /// top_mm, left_mm, right_mm and bottom_mm.
    /// </summary>
    public class PdfMargin : PdfLayoutParser
    {
        protected int top_mm = 45;
        protected int left_mm = 25;
        protected int right_mm = 25;
        protected int bottom_mm = 25;

        /// <summary>
        /// Values passed here are only defaults, overwritten when the PdfMargin element read for
        /// this instance supplies the attributes.
        /// </summary>
        public PdfMargin(int top, int left, int right, int bottom)
        {
            top_mm = top;
            left_mm = left;
            right_mm = right;
            bottom_mm = bottom;
        }

        /// <summary>
        /// Keeps the initialiser defaults: 45 mm top and 25 mm on the other sides.
        /// </summary>
        public PdfMargin()
        {
        }

        public double Top_mm { get { return new Unit(top_mm, UnitType.Millimetre); } }
        public double Left_mm { get { return new Unit(left_mm, UnitType.Millimetre); } }
        public double Right_mm { get { return new Unit(right_mm, UnitType.Millimetre); } }
        public double Bottom_mm { get { return new Unit(bottom_mm, UnitType.Millimetre); } }
    }

    public class PdfTOCLayout : PdfLayoutParser
    {
        private int chapterFontSize_points = 9;
        private int subChapterFontSize_points = 9;

        public int ChapterFontSize_points { get { return chapterFontSize_points; } }
        public int SubChapterFontSize_points { get { return subChapterFontSize_points; } }
    }

    /// <summary>
    /// Holds only nested sections, so its element has no attributes, just PdfTable and PdfList
    /// children.
    /// </summary>
    public class PdfParagraphLayout : PdfLayoutParser
    {
        private PdfTable table = new PdfTable();
        private PdfList list = new PdfList();

        public PdfTable Table { get { return table; } }
        public PdfList List { get { return list; } }
    }

    public class PdfList : PdfLayoutParser
    {
        private int itemizedIndent_mm = 5;
        public double ItemizedIndent_mm { get { return new Unit(itemizedIndent_mm, UnitType.Millimetre); } }
    }

    public class PdfTable : PdfLayoutParser
    {
        /// <summary>
        /// Its PdfMargin element is looked up under PdfTable, so it is separate from the page
        /// margin element under the document element.
        /// </summary>
        private PdfMargin cellMargin = new PdfMargin(1, 1, 1, 1);
        private int fontSize_points = 8;

        public double FontSize_points { get { return fontSize_points; } }
        public PdfMargin CellMargin { get { return cellMargin; } }
    }


    /// <summary>
    /// The top-level section: its element holds document-wide attributes and one child element per
    /// nested section. When it is the base of PdfTortalinDocLayout, its private fields are covered
    /// by the base-type passes and live on the derived type's element.
    /// </summary>
    public class PdfDocLayout : PdfLayoutParser
    {
        private PdfDocInfo docInfo = new PdfDocInfo();
        private PdfMargin margin = new PdfMargin();
        private PdfHeaderLayout header = new PdfHeaderLayout();
        private PdfFooterLayout footer = new PdfFooterLayout();
        private PdfTOCLayout toc = new PdfTOCLayout();
        private PdfParagraphLayout paragraph = new PdfParagraphLayout();
        /// <summary>
        /// File names without extension; DefaultFont and DefaultBoldFont add .TTF and look in the
        /// fonts folder beside the system folder.
        /// </summary>
        private string fontFileName = "Verdana";
        private string boldFontFileName = "Verdanab";
        private int fontSize_points = 9;
        /// <summary>
        /// Kept as text, e.g. #FFFFFF, and exported unchanged.
        /// </summary>
        private string fontBackground = "#FFFFFF";
        private int headingFontSize_points = 11;
        private bool landScapePage = false;
        private int lineSpacing_points = 2;
        private int sectionSpacing_points = 11;
        private int tabSize_mm = 17;

        public TallComponents.PDF.Layout.Fonts.Font DefaultFont
        {
            get
            {
               // With a system folder of C:\Windows\System32 and the default Verdana, the path is
               // C:\Windows\System32\..\fonts\Verdana.TTF. A new Font is built on every read.
               string systemPath = Environment.GetFolderPath(Environment.SpecialFolder.System);
               TallComponents.PDF.Layout.Fonts.Font font = new TallComponents.PDF.Layout.Fonts.Font();
               font.Path = systemPath + "\\..\\fonts\\" + fontFileName + ".TTF";

               return font;
            }
        }

        public TallComponents.PDF.Layout.Fonts.Font DefaultBoldFont
        {
            get
            {
                string systemPath = Environment.GetFolderPath(Environment.SpecialFolder.System);
                TallComponents.PDF.Layout.Fonts.Font font = new TallComponents.PDF.Layout.Fonts.Font();
                font.Path = systemPath + "\\..\\fonts\\" + boldFontFileName + ".TTF";

                return font;
            }
        }
        public string FontFileName { get { return fontFileName; }  }
        public string BoldFontFileName{ get { return boldFontFileName; } }

        public int FontSize_points { get { return fontSize_points; } }
        public int HeadingFontSize_points { get { return headingFontSize_points; } }
        public int LineSpacing_points { get { return lineSpacing_points; } }
        public int SectionSpacing_points { get { return sectionSpacing_points; } }
        public double TabSize_mm { get { return new Unit(tabSize_mm, UnitType.Millimetre); } }

        public PdfDocInfo DocInfo { get { return docInfo; } }
        public PdfMargin Margin { get { return margin; } }
        public PdfHeaderLayout Header { get { return header; } }
        public PdfFooterLayout Footer { get { return footer; } }
        public PdfTOCLayout Toc { get { return toc; } }
        public PdfParagraphLayout Paragraph { get { return paragraph; } }
        public PageSize PageSize
        { 
            get
            {
                PageSize pSize = PageSize.A4;
                // For landscape, width is set from A4's height and height from A4's width.
                if(landScapePage)
                {
                    pSize.Width = PageSize.A4.Height;
                    pSize.Height = PageSize.A4.Width;
                }
                return pSize;
            }
        }
        public string FontBackground { get { return fontBackground; } }
    }

    /// <summary>
    /// Components come from red, green and blue attributes and parse as bytes. A value outside
    /// 0–255 fails, shows a warning, and leaves that component at its default of 0.
    /// </summary>
    public class PdfColor : PdfLayoutParser
    {
        byte red;
        byte green;
        byte blue;

        public RgbColor ColorRGB {  get { return new RgbColor(red, green, blue); } }
    }

    /// <summary>
    /// Fields without an access modifier are private, so they are imported as usual. margin and
    /// color come from nested PdfMargin and PdfColor elements.
    /// </summary>
    public class PdfCoverLayout : PdfLayoutParser
    {
        PdfMargin margin = new PdfMargin();
        PdfColor color = new PdfColor();
        int titleFontSize_points = 26;
        int bTalFontSize_points = 39;
        int textFontSize_points = 7;
        double titleVerticalOffSet_mm = 0;
        double bTalVerticalOffSet_mm = 0;

        public PdfMargin Margin { get { return margin; } }
        public RgbColor Color { get { return color.ColorRGB; } }
        public int TitleFontSize_points { get { return titleFontSize_points; } }
        public int BTalFontSize_points { get { return bTalFontSize_points; } }
        public int TextFontSize_points { get { return textFontSize_points; } }
        /// <summary>
        /// The offsets return the stored millimetre numbers unchanged, without the Unit conversion
        /// used for other _mm values.
        /// </summary>
        public double TitleVerticalOffSet { get { return titleVerticalOffSet_mm; } }
        public double BTalVerticalOffSet { get { return bTalVerticalOffSet_mm; } }

    }

    public class PdfKolofonLayout : PdfLayoutParser
    {
        PdfMargin margin = new PdfMargin();
        int fontSize_points = 8;
        public PdfMargin Margin { get { return margin; } }
        public int FontSize_points { get { return fontSize_points; } }
    }

    /// <summary>
    /// These sections are separate from the document-level header, footer, margin and TOC, because
    /// they are read from the children of the PdfTortalinPreface element.
    /// </summary>
    public class PdfTortalinPreface : PdfLayoutParser
    {
        PdfMargin margin = new PdfMargin();
        PdfHeaderLayout header = new PdfHeaderLayout();
        PdfFooterLayout footer = new PdfFooterLayout();
        PdfCoverLayout cover = new PdfCoverLayout();
        PdfKolofonLayout kolofon = new PdfKolofonLayout();
        PdfTOCLayout toc = new PdfTOCLayout();

        public PdfMargin Margin { get { return margin; } }
        public PdfHeaderLayout Header { get { return header; } }
        public PdfFooterLayout Footer { get { return footer; } }
        public PdfKolofonLayout Kolofon { get { return kolofon; } }
        public PdfCoverLayout Cover { get { return cover; } }
        public PdfTOCLayout Toc { get { return toc; } }
    }

    /// <summary>
    /// Its own fields come from the normal pass and PdfDocLayout's private fields from the
    /// base-type pass, both from the one PdfTortalinDocLayout element.
    /// </summary>
    public class PdfTortalinDocLayout : PdfDocLayout
    {
        PdfTortalinPreface preface = new PdfTortalinPreface();

        /// <summary>
        /// Default column headings, overridden by the columnHeading1 to columnHeading3 attributes
        /// when the template has them.
        /// </summary>
        string columnHeading1 = "Vejledning";
        string columnHeading2 = "Basisbeskrivelse";
        string columnHeading3 = "Paradigme for projektspecifikke beskrivelser";

        public string ColumnHeading1 { get { return columnHeading1; } }
        public string ColumnHeading2 { get { return columnHeading2; } }
        public string ColumnHeading3 { get { return columnHeading3; } }

        public PdfTortalinPreface Preface { get { return preface; } }
    }
}
