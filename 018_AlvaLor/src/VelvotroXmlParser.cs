/*
 * Builds Velvotro entities from an XML description and renders its text content as RTF.
 * CreateDocument picks a root entity by document type and copies master data into it. Section
 * handlers then create chapter links under that entity. Column and preface handlers run a fresh
 * RtfWritingVisitor over their subtree and store the resulting RTF in a property of the matching
 * chapter, while the paragraph, list, table and inline handlers write into that shared visitor.
 * PostXmlParse saves the attached work entity, the collected building parts and the root, and
 * DatabaseVisitorClass keeps a stack of open projects and folders and runs one parser per
 * description into the innermost of them.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Xml;
using System.Xml.Xsl;
using System.Drawing;
using System.Drawing.Imaging;
using Privelia.Rtf;
using Velvotro;


namespace AlvaLor
{
    public class VelvotroXmlParser : AlvaLor
    {
        /// <summary>
        /// Signature of ProgressEvent handlers; the args carry a status text and a percentage.
        /// </summary>
        public delegate void ProgressEventDelegate(object sender, ProgressEventArgs e);
        /// <summary>
        /// Raised with the section heading as each section starts, with 0 for preface sections, and
        /// once with 100 before saving; every raise checks for null first, so having no subscriber
        /// is allowed.
        /// </summary>
        public event ProgressEventDelegate ProgressEvent; 

        /// <summary>
        /// Maps the local names of column elements to the chapter property that receives their RTF.
        /// AddToColumn looks names up here, so a column element whose name is missing throws
        /// KeyNotFoundException. The map is shared by all instances and filled once.
        /// </summary>
        private static Dictionary<string, string> mTextMap = new Dictionary<string, string>();
        private CharacterConverter mCharacterConverter;
        /// <summary>
        /// Building parts created by sections whose bygningsdel attribute is true; each is a root
        /// entity of its own and is saved one by one in PostXmlParse.
        /// </summary>
        System.Collections.Generic.ICollection<BuildingPart> mBuildingparts = new System.Collections.Generic.List<BuildingPart>();

        private Project project;
        /// <summary>
        /// Entity that new sections attach to; AddAfsnit swaps it for a building part's work
        /// description while that section is processed and restores it afterwards.
        /// </summary>
        private object document;
        /// <summary>
        /// Work entity that is created only for Tortalin descriptions and is null otherwise, which
        /// is what PostXmlParse checks before saving and linking it.
        /// </summary>
        private object attachedDocument;
        /// <summary>
        /// Visitor that the paragraph, text, list, table and image handlers write into. It is null
        /// until AddToColumn or AddPrefaceSection creates one, so those handlers rely on being
        /// reached from inside a column or a preface section.
        /// </summary>
        private RtfWritingVisitor writingVisitor = null;
        
        
        /// <summary>
        /// Runs once before the class is first used and fills mTextMap with six
        /// element-name-to-property pairs.
        /// </summary>
        static VelvotroXmlParser()
        {
            mTextMap.Add("projekttekst", "PROP_CHAPTERTEXT");
            mTextMap.Add("basistekst", "PROP_CHAPTERBASISTEXT");
            mTextMap.Add("vejledningstekst", "PROP_CHAPTERHELP");
            mTextMap.Add("kstekst", "PROP_QUALITYCOMMENTS");
            mTextMap.Add("kommentarertekst", "PROP_COMMENTS");
            mTextMap.Add("firmaspecifiktekst", "PROP_COMPANYTEXT");
        }

        /// <summary>
        /// Both exclude flags go straight to the base constructor; the project is where
        /// CreateDocument creates the root entity.
        /// </summary>
        public VelvotroXmlParser(Project project, bool excludeEmptySubchapters, bool excludeEmptyBuildingparts, CharacterConverter characterConverter) :
            base(excludeEmptySubchapters, excludeEmptyBuildingparts)
        {
            this.project = project;
            this.mCharacterConverter = characterConverter;
        }

        /// <summary>
        /// Creates the root entity for the given document type in the project, stores it in
        /// document and copies master data into it. A type that matches none of the names leaves
        /// document as it was.
        /// </summary>
        protected override void CreateDocument(string docType)
        {
            if (docType == "TortalinAnvisning")
            {
                document = project.CreateRootEntity("ET_BIPSBA");
            }
            if (docType == "TortalinArbejde")
            {
                document = project.CreateRootEntity("ET_BIPSARB");
            }
            // This test starts a new if/else chain, so it runs even after the two checks above
            // have matched. A TortalinAnvisning or TortalinArbejde document type falls through to none of
            // the later branches, and its entity stays as created.
            if (docType == "TortalinVejlBasis")
            {
                document = project.CreateRootEntity("ET_BIPSVEJLBASIS");
            }
            else if (docType == "TortalinBasisBeskrivelse")
            {
                document = project.CreateRootEntity("ET_BIPSBB");
            }
            else if (docType == "TortalinVejledning")
            {
                document = project.CreateRootEntity("ET_BIPSBV");
            }
            else if (docType == "BuildingPart")
            {
                // For a BuildingPart document, document is replaced by the work description at
                // index 1 of the RL_WORKDESCR sub-nodes, so sections attach there; PostXmlParse
                // later saves it through its parent.
                document = project.CreateRootEntity("ET_BUILDINGPART");
                var children = ((IEntity)document).get_Children("RL_WORKDESCR");
                var subnode = ((NodeLib.INode)children).get_SubNodes("RL_WORKDESCR")[1];
                document = ((Link)subnode).ChildEntity;
            }
            else if (docType == "Document")
            {
                document = project.CreateRootEntity("ET_DOCUMENT");
            }
            else if (docType == "Work")
            {
                document = project.CreateRootEntity("ET_WORK");
            }
            // A Tortalin description also gets a separate work entity. Top-level sections go onto that
            // work entity, and it is linked back through PROP_WORKTYPE when saving.
            if ( document is TortalinDescription )
                attachedDocument = project.CreateRootEntity("ET_WORK");
            ReadFromStamdataXml(stamdata, (IEntity)document);
        }
        /// <summary>
        /// Returns the entity that CreateDocument stored, so the result is null if CreateDocument
        /// has not run yet.
        /// </summary>
        protected override object StartObject()
        {
            return document;
        }

        /// <summary>
        /// Acts only on Tortalin descriptions. Each existing RL_DOCCHAPTER child whose PROP_NAME
        /// equals the element name gets the element rendered to RTF as its chapter text. An element
        /// named Forside never matches, and other documents ignore preface sections.
        /// </summary>
        protected override void AddPrefaceSection(XmlNode genericNode, object current)
        {
            if (document is TortalinDescription)
            {
                var links = ((IEntity)document).get_Children("RL_DOCCHAPTER");
                foreach (Link link in links)
                {
                    if (link.ChildEntity.Properties.get_item("PROP_NAME").ValueText == genericNode.Name && genericNode.Name != "Forside")
                    {
                        if (ProgressEvent != null)
                        {
                            ProgressEvent(this, new ProgressEventArgs("Genererer: " + genericNode.Name, 0));
                        }

                        // A new visitor for each matching chapter keeps each chapter's RTF
                        // separate; the handlers reached by the recursion write into this field.
                        writingVisitor = new RtfWritingVisitor();
                        RecurseToChildren(genericNode, writingVisitor, document, document);
                        link.ChildEntity.Properties.get_item("PROP_CHAPTERTEXT").Value = writingVisitor.Rtf;
                    }
                }
            }
        }




        #region textmapping function overrides
        protected override void AddAfsnit(XmlNode genericNode, object current, object parent, object parentColumn)
        {
            Link link;
            var buildingpartAttributeValue = genericNode.Attributes.GetNamedItem("bygningsdel"); 
            // The attribute must be exactly "true", since the comparison is case-sensitive. Such a
            // section becomes a new building part named from overskrift, and its content goes into
            // that part's work description instead of a chapter.
            if (buildingpartAttributeValue != null && buildingpartAttributeValue.Value == "true" )
            {
                // The outer document is kept and restored around the recursion, so later sibling
                // sections attach to it again. The early return means building-part sections
                // create no chapter link and raise no progress event.
                var oldDocument = document;
                BuildingPart buildingPart = (BuildingPart)project.CreateRootEntity("ET_BUILDINGPART");
                buildingPart.EntityName = genericNode.Attributes.GetNamedItem("overskrift").Value;
                mBuildingparts.Add(buildingPart);
                var children = ((IEntity)buildingPart).get_Children("RL_WORKDESCR");
                var subnode = ((NodeLib.INode)children).get_SubNodes("RL_WORKDESCR")[1];
                document = ((Link)subnode).ChildEntity;
                RecurseToChildren(genericNode, document, document, document);
                document = oldDocument;
                return;
            }
            else
            {
                // Top-level sections of a Tortalin description become chapters of the attached
                // work entity. Elsewhere the link type is RL_CHAPTER when document's exact runtime
                // type is BuildingPart or WorkDescr, and RL_DOCCHAPTER otherwise, including for
                // subclasses of those two.
                if (current is TortalinDescription)
                {
                    link = ((IEntity)(attachedDocument)).CreateChild("RL_DOCCHAPTER");
                }
                else
                    link = ((IEntity)current).CreateChild(
                        document.GetType() == typeof(BuildingPart) || document.GetType() == typeof(WorkDescr) ? "RL_CHAPTER" : "RL_DOCCHAPTER");
            }
            // The overskrift attribute is required; if it is absent, .Value is read on null and
            // throws NullReferenceException.
            link.ChildEntity.Properties.get_item("PROP_NAME").Value = genericNode.Attributes.GetNamedItem("overskrift").Value;
            if ( ProgressEvent != null )
            {
                // The counter is incremented first and integer division is used: for the third of
                // 8 sections, 100 * 3 / 8 gives 37.
                ProgressEvent(this, new ProgressEventArgs("Genererer: " + genericNode.Attributes.GetNamedItem("overskrift").Value, 100 * ++afsnitCount / antalAfsnit));
            }

            // The new link is passed as current, so column elements under this section can cast it
            // to Link in AddToColumn.
            RecurseToChildren(genericNode, link, document, document);
        }

        /// <summary>
        /// Renders a column element with a new visitor and stores the RTF in the property of
        /// current's child entity named by mTextMap; current must be a Link or the cast throws.
        /// </summary>
        protected override void AddToColumn(XmlNode genericNode, object current)
        {
            writingVisitor = new RtfWritingVisitor();
            RecurseToChildren(genericNode, writingVisitor, document, document);
            ((Link)current).ChildEntity.Properties.get_item(mTextMap[genericNode.LocalName]).Value = writingVisitor.Rtf;
        }

        protected override void AddParagraph(XmlNode genericNode, object current, object parent, object parentColumn)
        {
            // Missing attributes default to 0, 0 and left; int.Parse throws FormatException on a
            // value that is not an integer.
            int textIndent = 0;
            int marginLeft = 0;
            Alignment alignment = Alignment.Left;
            if (genericNode.Attributes.GetNamedItem("textIndent") != null)
            {
                textIndent = int.Parse(genericNode.Attributes.GetNamedItem("textIndent").Value);
            }
            if (genericNode.Attributes.GetNamedItem("marginLeft") != null)
            {
                marginLeft = int.Parse(genericNode.Attributes.GetNamedItem("marginLeft").Value);
            }
            if (genericNode.Attributes.GetNamedItem("align") != null)
            {
                string alignmentString = genericNode.Attributes.GetNamedItem("align").Value;

                // Any align value other than left, center or justify, such as "right" or a
                // misspelling, gives Right.
                if (alignmentString == "left")
                {
                    alignment = Alignment.Left;
                }
                else if (alignmentString == "center")
                {
                    alignment = Alignment.Center;
                }
                else if (alignmentString == "justify")
                {
                    alignment = Alignment.Justified;
                }
                else alignment = Alignment.Right;
            }
            // VisitParagraph and LeaveParagraph bracket the children, so each paragraph's content
            // sits between its own open and close calls.
            writingVisitor.VisitParagraph(textIndent, marginLeft, alignment);
            RecurseToChildren(genericNode, writingVisitor, current, parentColumn);
            writingVisitor.LeaveParagraph();

        }

        /// <summary>
        /// Reads the formatting attributes of a text element and writes each child node with that
        /// formatting. Convert.ToBoolean accepts only true or false in any letter case and throws
        /// FormatException on anything else, such as "1".
        /// </summary>
        protected override object AddText(XmlNode genericNode, object current, object parent, object parentColumn)
        {
            bool italic = false; ;
            bool bold = false;
            bool underline = false;
            bool doubleUnderline = false;
            bool subscript = false;
            bool superscript = false;
            bool strike = false;
            string fontfamily = "";
            string fontbackgroundcolor = "";
            string foregroundcolor = "";
            // Font size stays 18 for every fragment, because no attribute changes it.
            int fontsize = 18;
            if (genericNode.Attributes.GetNamedItem("italic") != null)
            {
                italic = Convert.ToBoolean(genericNode.Attributes.GetNamedItem("italic").Value);
            }
            if (genericNode.Attributes.GetNamedItem("bold") != null)
            {
                bold = Convert.ToBoolean(genericNode.Attributes.GetNamedItem("bold").Value);
            }
            if (genericNode.Attributes.GetNamedItem("subscript") != null)
            {
                subscript = Convert.ToBoolean(genericNode.Attributes.GetNamedItem("subscript").Value);
            }
            if (genericNode.Attributes.GetNamedItem("superscript") != null)
            {
                superscript = Convert.ToBoolean(genericNode.Attributes.GetNamedItem("superscript").Value);
            }
            if (genericNode.Attributes.GetNamedItem("underline") != null)
            {
                underline = Convert.ToBoolean(genericNode.Attributes.GetNamedItem("underline").Value);
            }
            if (genericNode.Attributes.GetNamedItem("doubleunderline") != null)
            {
                doubleUnderline = Convert.ToBoolean(genericNode.Attributes.GetNamedItem("doubleunderline").Value);
            }
            if (genericNode.Attributes.GetNamedItem("strike") != null)
            {
                strike = Convert.ToBoolean(genericNode.Attributes.GetNamedItem("strike").Value);
            }
            if (genericNode.Attributes.GetNamedItem("fontbackground") != null)
            {
                var bg = genericNode.Attributes.GetNamedItem("fontbackground").Value;
                // A value containing "ffffff" after lower-casing, such as "#FFFFFF", leaves the
                // colour empty rather than passing it on.
                if (!bg.ToLower().Contains("ffffff")) // Hvid
                    fontbackgroundcolor = genericNode.Attributes.GetNamedItem("fontbackground").Value;
            }
            if (genericNode.Attributes.GetNamedItem("fontforeground") != null)
            {
                var fg = genericNode.Attributes.GetNamedItem("fontforeground").Value;
                if (!fg.ToLower().Contains("ffffff")) // Hvid
                    foregroundcolor = genericNode.Attributes.GetNamedItem("fontforeground").Value;
            }
            if (genericNode.Attributes.GetNamedItem("fontfamily") != null)
            {
                fontfamily = genericNode.Attributes.GetNamedItem("fontfamily").Value;
            }
            // Each child node that is neither a line break, a link nor a non-breaking space writes
            // its own InnerText, so text around line breaks and links is written once and in order.
            foreach (XmlNode node in genericNode.ChildNodes)
            {
                // A nylinje child becomes a line break and writes no text of its own.
                if (node.Name == "nylinje")
                {
                    writingVisitor.AddLineBreak();
                    continue;
                }
                else if( node.Name == "uri" )
                {
                    // A uri child must have both title and ressource attributes, or .Value on null
                    // throws; the title becomes the link text.
                    var title = node.Attributes.GetNamedItem("title").Value;
                    var ressource = node.Attributes.GetNamedItem("ressource").Value;
                    UnderlineType ut = UnderlineType.None;
                    if (underline)
                    {
                        ut = UnderlineType.Single;
                    }
                    // When both underline and doubleunderline are true, double wins because it is
                    // checked last.
                    if (doubleUnderline)
                    {
                        ut = UnderlineType.Double;
                    }

                    
                    writingVisitor.AddURI(title, ressource, fontfamily, fontsize, foregroundcolor, fontbackgroundcolor, bold, italic, ut, subscript, superscript, strike);
                }
                else if (node.Name == "nobreakspace")
                {
                    writingVisitor.AddNonBreakingSpace();
                }
                else
                {
                    UnderlineType ut = UnderlineType.None;
                    if (underline)
                    {
                        ut = UnderlineType.Single;
                    }
                    if (doubleUnderline)
                    {
                        ut = UnderlineType.Double;
                    }
                    
                    // Text nodes and any other element children contribute their InnerText, so
                    // markup nested inside such an element is flattened into one fragment with
                    // this element's formatting.
                    writingVisitor.AddTextFragment(node.InnerText, fontfamily, fontsize, foregroundcolor, fontbackgroundcolor, bold, italic, ut, subscript, superscript, strike);
                }
            }
            // Returns current unchanged.
            return current;
        }
        /// <summary>
        /// Writes a standalone link element. Its InnerText is the link text and ressource is the
        /// target, empty if absent. Formatting is read as in AddText, including the fixed size 18
        /// and the white check.
        /// </summary>
        protected override void AddURI(XmlNode genericNode, object current, object parent, object parentColumn)
        {
            string ressource = "";
            bool italic = false; ;
            bool bold = false;
            bool underline = false;
            bool doubleUnderline = false;
            bool subscript = false;
            bool superscript = false;
            bool strike = false;
            string fontfamily = "";
            string fontbackgroundcolor = "";
            string foregroundcolor = "";
            int fontsize = 18;
            if (genericNode.Attributes.GetNamedItem("ressource") != null)
            {
                ressource = genericNode.Attributes.GetNamedItem("ressource").Value;
            }
            if (genericNode.Attributes.GetNamedItem("italic") != null)
            {
                italic = Convert.ToBoolean(genericNode.Attributes.GetNamedItem("italic").Value);
            }
            if (genericNode.Attributes.GetNamedItem("bold") != null)
            {
                bold = Convert.ToBoolean(genericNode.Attributes.GetNamedItem("bold").Value);
            }
            if (genericNode.Attributes.GetNamedItem("subscript") != null)
            {
                subscript = Convert.ToBoolean(genericNode.Attributes.GetNamedItem("subscript").Value);
            }
            if (genericNode.Attributes.GetNamedItem("superscript") != null)
            {
                superscript = Convert.ToBoolean(genericNode.Attributes.GetNamedItem("superscript").Value);
            }
            if (genericNode.Attributes.GetNamedItem("underline") != null)
            {
                underline = Convert.ToBoolean(genericNode.Attributes.GetNamedItem("underline").Value);
            }
            if (genericNode.Attributes.GetNamedItem("fontbackground") != null)
            {
                var bg = genericNode.Attributes.GetNamedItem("fontbackground").Value;
                if (!bg.ToLower().Contains("ffffff")) // Hvid
                    fontbackgroundcolor = genericNode.Attributes.GetNamedItem("fontbackground").Value;
            }
            if (genericNode.Attributes.GetNamedItem("doubleunderline") != null)
            {
                doubleUnderline = Convert.ToBoolean(genericNode.Attributes.GetNamedItem("doubleunderline").Value);
            }
            if (genericNode.Attributes.GetNamedItem("strike") != null)
            {
                strike = Convert.ToBoolean(genericNode.Attributes.GetNamedItem("strike").Value);
            }
            if (genericNode.Attributes.GetNamedItem("fontfamily") != null)
            {
                fontfamily = genericNode.Attributes.GetNamedItem("fontfamily").Value;
            }
            if (genericNode.Attributes.GetNamedItem("fontforeground") != null)
            {

                var fg = genericNode.Attributes.GetNamedItem("fontforeground").Value;
                if (!fg.ToLower().Contains("ffffff")) // Hvid
                    foregroundcolor = genericNode.Attributes.GetNamedItem("fontforeground").Value;
            }
            UnderlineType ut = UnderlineType.None;
            if (underline)
            {
                ut = UnderlineType.Single;
            }
            if (doubleUnderline)
            {
                ut = UnderlineType.Double;
            }
            writingVisitor.AddURI(genericNode.InnerText, ressource, fontfamily, fontsize, foregroundcolor, fontbackgroundcolor, bold, italic, ut, subscript, superscript, strike);
        }
        protected override void AddList(XmlNode genericNode, object current, object parent, object parentColumn)
        {
            // A type of b, a missing attribute or an unknown value gives Unordered; 1 gives
            // Numeric and a gives Alphabetic.
            XmlNode typeAttribute = genericNode.Attributes.GetNamedItem("type");
            ListType lt = ListType.Unordered;
            if (typeAttribute != null)
            {
                string type = typeAttribute.Value;

                switch (type)
                {
                    case "b":
                        {
                            lt = ListType.Unordered;
                            break;
                        }
                    case "1":
                        {
                            lt = ListType.Numeric;
                            break;
                        }
                    case "a":
                        {
                            lt = ListType.Alphabetic;
                            break;
                        }
                }
            }
            int start = 1;
            var startAttribute = genericNode.Attributes.GetNamedItem("start");
            // A missing or empty start gives 1; otherwise int.Parse applies and throws on a
            // non-integer.
            if (startAttribute != null && startAttribute.Value.Length > 0) start = int.Parse(startAttribute.Value);

            // VisitList and LeaveList bracket the items, and the items are visited by the
            // recursion in between.
            writingVisitor.VisitList(lt, start);
            RecurseToChildren(genericNode, writingVisitor, current, parentColumn);
            writingVisitor.LeaveList();
            
            return;
        }

        protected override void AddListItem(XmlNode genericNode, object current, object parent, object parentColumn)
        {
            // Each item is bracketed the same way, so nested lists inside an item stay within it.
            writingVisitor.VisitListItem();
            RecurseToChildren(genericNode, writingVisitor, current, parentColumn);
            writingVisitor.LeaveListItem();
        }
        protected override void AddPageBreak(XmlNode genericNode, object current, object parent, object parentColumn)
        {
            writingVisitor.AddPageBreak();
        }
        /// <summary>
        /// vertikaleksport is read with bool.Parse. The visitor gets the row count from the table's
        /// child nodes and the column count from its first child's child nodes, so a table element
        /// without children throws NullReferenceException on FirstChild.
        /// </summary>
        protected override void AddTable(XmlNode genericNode, object current, object parent, object parentColumn)
        {
            bool vertikaleksport = false;
            XmlNode typeAttribute = genericNode.Attributes.GetNamedItem("vertikaleksport");
            if (typeAttribute != null)
            {
                vertikaleksport = bool.Parse(typeAttribute.Value);
            }
            writingVisitor.VisitTable(vertikaleksport, genericNode.ChildNodes.Count, genericNode.FirstChild.ChildNodes.Count); 

                
            RecurseToChildren(genericNode, writingVisitor, current, parentColumn);
            writingVisitor.LeaveTable();
        }
        protected override void AddRow(XmlNode genericNode, object current, object parent, object parentColumn)
        {
            writingVisitor.VisitRow();
            RecurseToChildren(genericNode, writingVisitor, current, parentColumn);
            writingVisitor.LeaveRow();
        }
        protected override void AddCell(XmlNode genericNode, object current, object parent, object parentColumn)
        {
            // The width is multiplied by 20 before it reaches the visitor: a width of 75 becomes
            // 1500. With no attribute the width is 0.
            XmlNode widthAttribute = genericNode.Attributes.GetNamedItem("width");
            int width = 0;
            if (widthAttribute != null)
            {
                width = int.Parse(widthAttribute.Value) * 20;
            }
            writingVisitor.VisitCell(width);
            RecurseToChildren(genericNode, writingVisitor, current, parentColumn);
            writingVisitor.LeaveCell();

        }

        /// <summary>
        /// Decodes bs as an image with System.Drawing and re-encodes it as JPEG, so the RTF always
        /// receives JPEG data. All four size attributes are required, and a missing one throws
        /// NullReferenceException. The method returns null.
        /// </summary>
        protected override object AddImage(XmlNode genericNode, object current, object parentObject, byte[] bs)
        {
            Bitmap image = new Bitmap(new MemoryStream(bs));
            MemoryStream jpegMemory = new MemoryStream();

            image.Save(jpegMemory, ImageFormat.Jpeg);
            int picwgoal = Convert.ToInt32(genericNode.Attributes.GetNamedItem("picwgoal").Value);
            int pichgoal = Convert.ToInt32(genericNode.Attributes.GetNamedItem("pichgoal").Value);
            int scaleheight = Convert.ToInt32(genericNode.Attributes.GetNamedItem("scaleheight").Value);
            int scalewidth = Convert.ToInt32(genericNode.Attributes.GetNamedItem("scalewidth").Value);
            RtfPictureProperties pp = new RtfPictureProperties(RtfPictureType.Jpeg, null, scalewidth, scaleheight, picwgoal, pichgoal, null, null, null);
            writingVisitor.AddImage(jpegMemory.ToArray(), pp);


            return null;
        }

        #endregion

        protected override void PreXmlParse()
        {            
        }

        /// <summary>
        /// Runs after the XML has been processed. The attached work is saved first and then set as
        /// PROP_WORKTYPE of the root, and the root is saved last, which stores that link. The
        /// method returns null.
        /// </summary>
        protected override Stream PostXmlParse()
        {
            if (ProgressEvent != null)
            {
                ProgressEvent(this, new ProgressEventArgs("Gemmer dokumenter. Det kan tage nogle sekunder.", 100));
            }

            if (attachedDocument != null)
            {
                ((IEntity)attachedDocument).Save();
                ((IEntity)document).Properties.get_item("PROP_WORKTYPE").Value = attachedDocument;
            }
            // Building parts are saved separately because they are root entities and not children
            // of document.
            foreach (IEntity ent in mBuildingparts)
            {
                ent.Save();
            }

            // A WorkDescr root, which comes from the BuildingPart document type, is saved through
            // the parent of its base entity rather than by itself; the comparison is on the exact
            // type.
            if (document.GetType() == typeof(WorkDescr))
            {
                ((IEntity)document).BaseEntity().GetParent().Save();
            }
            else
                ((IEntity)document).Save();
            return null;
        }
        

        #region Stamdata

        /// <summary>
        /// Copies master data onto refEntity. Each property is written only when Properties[name]
        /// yields true; otherwise the property is left untouched.
        /// </summary>
        public void ReadFromStamdataXml(CStamdata stamdata, IEntity refEntity)
        {
            #region generel stamdata

            refEntity.EntityName = stamdata.Arbejde;
            refEntity.EntityName = stamdata.Beskrivelsestitel;

            #endregion

            #region Tortalin specifik stamdata

            // Tortalin descriptions get the publication fields, and other entities get the user
            // fields. The #region lines between this if and its else are preprocessor directives
            // only, so the else still belongs to this if.
            if (refEntity is TortalinDescription)
            {
                if (refEntity.Properties["PROP_PUBLIKATIONSMAANED"])
                {
                    refEntity.Properties.get_item("PROP_PUBLIKATIONSMAANED").Value
                        = stamdata.Bipsstamdata.Publikationsmaaned;
                }
                if (refEntity.Properties["PROP_PUBLIKATIONSDAG"])
                {
                    refEntity.Properties.get_item("PROP_PUBLIKATIONSDAG").Value
                        = stamdata.Bipsstamdata.Publikationsdag;
                }

                if (refEntity.Properties["PROP_BTALPREFIX"])
                {
                    refEntity.Properties.get_item("PROP_BTALPREFIX").Value
                        = stamdata.Bipsstamdata.Publikationsnummer;
                }
                if (refEntity.Properties["PROP_ISBN_NO"])
                {
                    refEntity.Properties.get_item("PROP_ISBN_NO").Value = stamdata.Bipsstamdata.Isbn;
                }
            }

            #endregion

            #region Brugerdefineret stamdata
            else
            {
                // Building case, customer name and project date go onto the owning project, while
                // the remaining user fields go onto the entity itself.
                if( refEntity.Project.Properties["PROP_BUILDINGCASE"])
                {
                    refEntity.Project.Properties.get_item("PROP_BUILDINGCASE").Value
                        = stamdata.Brugerstamdata.Byggesag;

                }
                if (refEntity.Project.Properties["PROP_CUSTOMERNAME"])
                {
                    refEntity.Project.Properties.get_item("PROP_CUSTOMERNAME").Value
                        = stamdata.Brugerstamdata.Bygherre;
                }
                if (refEntity.Properties["PROP_ENTERPRISE"])
                {
                    refEntity.Properties.get_item("PROP_ENTERPRISE").Value
                        = stamdata.Brugerstamdata.Entreprise;
                }
                if (refEntity.Properties["PROP_GODKENDT"])
                {
                    refEntity.Properties.get_item("PROP_GODKENDT").Value
                        = stamdata.Brugerstamdata.Godkendt;
                }
                if (refEntity.Properties["PROP_KONTROLERET"])
                {
                    refEntity.Properties.get_item("PROP_KONTROLERET").Value
                        = stamdata.Brugerstamdata.Kontrol;
                }
                if (refEntity.Properties["PROP_REVISIONDATE"])
                {
                    refEntity.Properties.get_item("PROP_REVISIONDATE").Value
                        = stamdata.Brugerstamdata.Revisionsdato;
                }
                if (refEntity.Properties["PROP_REVISIONNO"])
                {
                    refEntity.Properties.get_item("PROP_REVISIONNO").Value
                        = stamdata.Brugerstamdata.Revisionsid;
                }
                if (refEntity.Properties["PROP_UDARBEJDET"])
                {
                    refEntity.Properties.get_item("PROP_UDARBEJDET").Value
                        = stamdata.Brugerstamdata.Udarbejdet;
                }
                if (refEntity.Project.Properties["PROP_PROJECTDATE"])
                {
                    refEntity.Project.Properties.get_item("PROP_PROJECTDATE").Value
                        = stamdata.Brugerstamdata.Udgivelsesdato;
                }

            }
            #endregion

        }


        #endregion

    }
    /// <summary>
    /// Carries the status text and the percentage for ProgressEvent: 0 for preface sections, the
    /// section share from AddAfsnit, and 100 before saving.
    /// </summary>
    public class ProgressEventArgs
    {
        public int progressPercent;
        public string tagName = "";
        public ProgressEventArgs(string tagName, int progressPercent)
        {
            this.tagName = tagName;
            this.progressPercent = progressPercent;

        }
    }

}
namespace VelvotroXmlParser
{
    /// <summary>
    /// Creates projects, folders and descriptions while a database export is walked. mProjectStack
    /// holds the projects and folders that are currently open; each Visit call pushes and its Leave
    /// call pops, so calls must come in matching pairs, and Peek on an empty stack throws
    /// InvalidOperationException.
    /// </summary>
    public class DatabaseVisitorClass : AlvaLor.DatabaseXmlVisitor
    {
        private Velvotro.Database mDatabase;
        private Stack<Velvotro.Project> mProjectStack;

        public DatabaseVisitorClass(Velvotro.Database database)
        {
            
            mDatabase = database;
            mProjectStack = new Stack<Velvotro.Project>();
        }

        /// <summary>
        /// Creates a top-level project in the database, names it, pushes it and saves it at once,
        /// before any contents are added.
        /// </summary>
        public void VisitProject(string name, Enums.enmProjectType type)
        {
            var project = mDatabase.CreateProject(type);
            project.EntityName = name;
            mProjectStack.Push(project);
            ((IEntity)mProjectStack.Peek()).Save();

        }

        /// <summary>
        /// Saves again before popping, so changes made while the project was open are stored.
        /// </summary>
        public void LeaveProject()
        {
            ((IEntity)mProjectStack.Peek()).Save();
            mProjectStack.Pop();
        }

        public void VisitFolder(string name)
        {
            // A folder is a project inside the innermost open project; it is pushed so that its
            // descriptions and subfolders go into it, and LeaveFolder saves and pops it.
            var folder = (Velvotro.Project)mProjectStack.Peek().CreateRootEntity("ET_FOLDER");
            folder.EntityName = name;
            mProjectStack.Push(folder);
            ((IEntity)mProjectStack.Peek()).Save();
        }

        public void LeaveFolder()
        {
            ((IEntity)mProjectStack.Peek()).Save();
            mProjectStack.Pop();
        }

        /// <summary>
        /// Parses one description into the innermost open project or folder with a new parser that
        /// excludes nothing and has no character converter. The XElement is loaded into an
        /// XmlDocument through its reader, and the XSD path comes from the desktop settings.
        /// </summary>
        public void AddDescription(System.Xml.Linq.XElement description)
        {
            AlvaLor.VelvotroXmlParser parser = new AlvaLor.VelvotroXmlParser(mProjectStack.Peek(), false, false, null);
            XmlDocument doc= new XmlDocument();
            doc.Load(description.CreateReader());
            parser.Parse(doc, Velvotro.Desktop.DefaultInstance.Settings.XSDPath);
        }
    }//class
}

namespace AlvaLor
{
    #region CharacterConverter
    /// <summary>
    /// Turns one string into another; an implementation can be passed to the VelvotroXmlParser
    /// constructor, and DatabaseVisitorClass passes null.
    /// </summary>
    public interface CharacterConverter
    {
        string Convert(string text);
    }
    #endregion
}
