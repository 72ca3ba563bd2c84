/*
 * Turns a bipsdocument XML tree into an output stream through an abstract converter whose
 * subclasses supply every rendering step. Parse optionally validates against an XSD and strips the
 * root's default namespace by reloading. It then calls PreXmlParse, records the element names
 * under beskrivelser as ColumnNames, prunes empty children according to the two flags, merges
 * adjacent tables with equal row counts, and walks the root's children. Each element is dispatched
 * by local name to an abstract Add* hook, and PostXmlParse's stream is returned. Metadata from the
 * stamdata element is gathered into the shared CStamdata field before CreateDocument is called
 * with its doctype.
 */
using System;
using System.IO;
using System.Collections;
using System.Collections.Generic;
using System.Xml;

namespace AlvaLor
{
    /// <summary>
    /// Holds metadata strings copied from a stamdata node; every field starts as "", so an absent
    /// element leaves "" rather than null.
    /// </summary>
    public class CStamdata
    {
        public string Arbejde = "";
        public string Beskrivelsestitel = "";
        public string Timestamp = "";
        public string Doctype = "";
        public Bipsstamdata Bipsstamdata = new Bipsstamdata();
        public Brugerstamdata Brugerstamdata = new Brugerstamdata(); 
        /// <summary>
        /// Index 0 is "" so month numbers 1 to 12 map directly to names, and a month string with no
        /// dash (month 0) yields "".
        /// </summary>
        private string[] months = { "", "januar", "februar", "marts", "april", "maj", "juni", "juli", "august", "september", "oktober", "november", "december" };

        /// <summary>
        /// Splits Publikationsmaaned on '-', e.g. "2015-03" gives sa[1] "03", then 3, then "marts";
        /// with no dash it returns "". Non-numeric text makes Convert.ToInt32 throw, and a number
        /// above 12 indexes past the array.
        /// </summary>
        private string publikationsmåned
        {
            get
            {
                string[] sa = Bipsstamdata.Publikationsmaaned.Split('-');
                int month = sa.Length > 1 ? Convert.ToInt32(sa[1]) : 0;
                return months[month];
            }
        }
        /// <summary>
        /// Text before the first dash, or the whole string when there is none.
        /// </summary>
        private string publikationsår
        {
            get
            {
                string[] sa = Bipsstamdata.Publikationsmaaned.Split('-');
                return sa[0];
            }
        }

        /// <summary>
        /// With a day set, month "2015-03" and day "07" give "2015-03-07"; with no day they give
        /// "marts 2015", and an empty month gives " ". A day paired with a month lacking a dash
        /// throws, because sa[1] does not exist.
        /// </summary>
        public string PublikationsDato
        {
            get
            {
                string publikationsdato = "";
                if(Bipsstamdata.Publikationsdag.Length > 0)
                {
                    string[] sa = Bipsstamdata.Publikationsmaaned.Split('-');
                    publikationsdato = sa[0]+"-"+sa[1]+"-"+Bipsstamdata.Publikationsdag;
                }
                else
                {
                    publikationsdato = publikationsmåned + " " + publikationsår;
                }
                return publikationsdato;
            }
        }

        /// <summary>
        /// Matches on LocalName only, so prefixes are ignored; unknown names are skipped and a
        /// repeated element overwrites the earlier value. The continue statements keep the two
        /// grouping elements from also reaching the top-level checks below.
        /// </summary>
        public void Initialise(XmlNodeList nodes)
        {
            foreach (XmlNode node in nodes)
            {
                if (node.LocalName == "bipsstamdata")
                {
                    foreach (XmlNode child in node.ChildNodes)
                    {
                        if (child.LocalName == "publikationsnummer")
                        {
                            // Stored upper-cased, unlike every other value.
                            Bipsstamdata.Publikationsnummer = child.InnerText.ToUpper();
                        }
                        if (child.LocalName == "publikationsmaaned")
                        {
                            Bipsstamdata.Publikationsmaaned = child.InnerText;
                        }
                        if (child.LocalName == "publikationsdag")
                        {
                            Bipsstamdata.Publikationsdag = child.InnerText;
                        }
                        if (child.LocalName == "isbn")
                        {
                            Bipsstamdata.Isbn = child.InnerText;
                        }
                    }
                    continue;
                }
                if (node.LocalName == "brugerstamdata")
                {
                    foreach (XmlNode child in node.ChildNodes)
                    {
                        if (child.LocalName == "entreprise")
                        {
                            Brugerstamdata.Entreprise = child.InnerText;
                        }
                        if (child.LocalName == "byggesag")
                        {
                            Brugerstamdata.Byggesag = child.InnerText;
                        }
                        if (child.LocalName == "bygherre")
                        {
                            Brugerstamdata.Bygherre = child.InnerText;
                        }
                        if (child.LocalName == "godkendt")
                        {
                            Brugerstamdata.Godkendt = child.InnerText;
                        }
                        if (child.LocalName == "udarbejdet")
                        {
                            Brugerstamdata.Udarbejdet = child.InnerText;
                        }
                        if (child.LocalName == "kontrol")
                        {
                            Brugerstamdata.Kontrol = child.InnerText;
                        }
                        if (child.LocalName == "firma")
                        {
                            Brugerstamdata.Firma = child.InnerText;
                        }
                        if (child.LocalName == "revisionsdato")
                        {
                            Brugerstamdata.Revisionsdato = child.InnerText;
                        }
                        if (child.LocalName == "revisionsid")
                        {
                            Brugerstamdata.Revisionsid = child.InnerText;
                        }
                        if (child.LocalName == "udgivelsesdato")
                        {
                            Brugerstamdata.Udgivelsesdato = child.InnerText;
                        }
                    }
                    continue;
                }
                if (node.LocalName == "doctype")
                {
                    Doctype = node.InnerText;
                }
                if (node.LocalName == "arbejde")
                {
                    Arbejde = node.InnerText;
                }
                if (node.LocalName == "timestamp")
                {
                    Timestamp = node.InnerText;
                }
                if (node.LocalName == "beskrivelsestitel")
                {
                    Beskrivelsestitel = node.InnerText;
                }
            }
        }
    }

    /// <summary>
    /// Publikationsnummer keeps "Bxxx" when the document has no publikationsnummer element.
    /// </summary>
    public class Bipsstamdata
    {
        public string Publikationsnummer = "Bxxx";
        public string Publikationsmaaned = "";
        public string Publikationsdag = "";
        public string Isbn = "";
    }

    public class Brugerstamdata
    {
        public string Entreprise = "";
        public string Revisionsid = "";
        public string Revisionsdato = "";
        public string Udgivelsesdato = "";
        public string Firma = "";
        public string Bygherre = "";
        public string Byggesag = "";
        public string Udarbejdet = "";
        public string Kontrol = "";
        public string Godkendt = "";
    }

    /// <summary>
    /// Subclasses create the output objects; the tree walk passes them back as untyped current,
    /// parent and parentColumn values.
    /// </summary>
    public abstract class AlvaLor
    {
        /// <summary>
        /// Only excludeEmptySubChapters governs pruning outside the building-part section, and only
        /// excludeEmptyBuildingparts governs it inside.
        /// </summary>
        protected bool excludeEmptySubChapters;
        protected bool excludeEmptyBuildingparts;
        /// <summary>
        /// Filled by Parse before pruning, so a column that is later removed as empty is still
        /// listed.
        /// </summary>
        protected List<string> ColumnNames;

        public CStamdata stamdata = new CStamdata();

        /// <summary>
        /// Set by TranslateGenericXML after pruning and table merging, so it counts only the afsnit
        /// elements that survive.
        /// </summary>
        protected int antalAfsnit;
        protected int afsnitCount;
        /// <summary>
        /// mItemtype and mItemNewStart are reset to "" and true each time a liste element is
        /// translated, just before AddList.
        /// </summary>
        protected string mItemtype = "";
        protected bool mItemNewStart = true;
        protected int mItemNewStartAt = 1;

        public AlvaLor(bool excludeEmptySubChapters, bool excludeEmptyBuildingparts)
        {
            this.excludeEmptySubChapters = excludeEmptySubChapters;
            this.excludeEmptyBuildingparts = excludeEmptyBuildingparts;
        }

        /// <summary>
        /// Depth-first pass. Once a node's overskrift attribute contains "4.
        /// Bygningsdelsbeskrivelser", that node and all its descendants are treated as building
        /// part. Children are processed before their parent judges them, so a node emptied by the
        /// recursion can itself be removed. Removals are collected and applied after the loop,
        /// because removing from the live ChildNodes list while enumerating it would disturb the
        /// walk.
        /// </summary>
        private void RemoveEmptyChildren(XmlNode genericNode, bool isBuildingpart)
        {
            if (!isBuildingpart && genericNode.Attributes != null)
            {
                var node = genericNode.Attributes.GetNamedItem("overskrift");
                if (node != null && node.Value.Contains("4. Bygningsdelsbeskrivelser"))
                {
                    isBuildingpart = true;
                }
            }
            if (genericNode.HasChildNodes)
            {
                List<XmlNode> removeNodes = new List<XmlNode>();
                foreach (XmlNode child in genericNode.ChildNodes)
                {
                    RemoveEmptyChildren(child, isBuildingpart);

                    if (ShouldRemoveChild(child, isBuildingpart))
                    {
                        removeNodes.Add(child);
                    }
                }
                foreach (XmlNode removeNode in removeNodes)
                {
                    genericNode.RemoveChild(removeNode);
                }
            }
        }

        /// <summary>
        /// The guard returns false unless the flag matching the region is on. For example, with
        /// excludeEmptySubChapters true, excludeEmptyBuildingparts false and isBuildingpart true,
        /// the outer test passes, the inner test passes, and nothing is removed.
        /// </summary>
        private bool ShouldRemoveChild(XmlNode childNode, bool isBuildingpart)
        {
            if (!excludeEmptySubChapters || isBuildingpart)
            {
                if (!excludeEmptyBuildingparts || !isBuildingpart)
                {
                    return false;
                }
            }

            // A direct child of beskrivelser with no child nodes at all is removed.
            if (childNode.ParentNode.Name == "beskrivelser" && !childNode.HasChildNodes)
            {
                return true;
            }
            // An afsnit not directly under the root is removed when its single child has no
            // children of its own.
            if (childNode.Name == "afsnit" && childNode.ParentNode.Name != "bipsdocument")
            {
                if (childNode.ChildNodes.Count == 1 && !childNode.FirstChild.HasChildNodes)
                {
                    return true;
                }
            }

            if (childNode.Name == "paragraf") {
                foreach (XmlNode paragraphChild in childNode.ChildNodes) {
                    if (paragraphChild.InnerText.Trim().Length > 0)
                        return false;
                }
                return false;
            }

            return false;
        }

        /// <summary>
        /// Post-order pass that merges a table into the nearest earlier sibling table with the same
        /// rowcount string. For tables A, B and C all with rowcount "3", B's children are cloned
        /// onto the end of A and B is marked FJERN. C then walks back past the marked B and also
        /// merges into A. Rows are compared as strings, so "3" and "03" do not merge. A missing
        /// rowcount attribute makes the .Value access throw. Marked tables are removed by the
        /// caller only after the whole walk, so later tables can still see past them.
        /// </summary>
        private void CollapseSequentialTables(XmlNode genericNode, ArrayList removeList)
        {
            if (genericNode.HasChildNodes)
            {
                foreach (XmlNode child in genericNode.ChildNodes)
                {
                    CollapseSequentialTables(child, removeList);
                }
            }
            if (genericNode.Name == "table" && genericNode.PreviousSibling != null && genericNode.PreviousSibling.Name == "table")
            {
                XmlNode previousTable = genericNode.PreviousSibling;
                while (previousTable.Attributes.GetNamedItem("FJERN") != null)
                {
                    previousTable = previousTable.PreviousSibling;
                }
                string previousTableRowCount = previousTable.Attributes.GetNamedItem("rowcount").Value;
                string currentTableRowCount = genericNode.Attributes.GetNamedItem("rowcount").Value;

                if (previousTableRowCount != currentTableRowCount)
                {
                    return;
                }

                foreach (XmlNode child in genericNode.ChildNodes)
                {
                    previousTable.InsertAfter(child.Clone(), previousTable.LastChild);
                }
                removeList.Add(genericNode);
                XmlAttribute deletedAttribute = genericNode.OwnerDocument.CreateAttribute("FJERN");
                genericNode.Attributes.Append(deletedAttribute);
            }
        }

        /// <summary>
        /// Each root child is translated with a fresh StartObject() result as current and null
        /// parent and column. A document without a bipsdocument element makes root null and the
        /// loop throw.
        /// </summary>
        private void TranslateGenericXML(XmlDocument genericXMLDoc)
        {
            antalAfsnit = genericXMLDoc.SelectNodes("//afsnit").Count;
            XmlNode root = genericXMLDoc.SelectSingleNode("//bipsdocument");
            {
                for (int i = 0; i < root.ChildNodes.Count; i++)
                {
                    XmlNode node = root.ChildNodes[i];
                    if (node != null)
                    {
                        TranslateNode(node, StartObject(), null, null);
                    }
                }
            }
        }

        /// <summary>
        /// Non-element nodes such as text, whitespace and comments are silently skipped here. Any
        /// element name not listed below throws, so a new tag needs a case.
        /// </summary>
        private void TranslateNode(XmlNode genericNode, object current, object parent, object parentColumn)
        {
            if (genericNode.NodeType != XmlNodeType.Element)
                return;
            switch (genericNode.LocalName)
            {
                case "kolofon":
                case "forord":
                case "introduktion":
                    AddPrefaceSection(genericNode, current);
                    break;
                case "stamdata":
                    // Metadata is filled before CreateDocument so the subclass receives the
                    // doctype, and can read stamdata, when it builds the document.
                    stamdata.Initialise(genericNode.ChildNodes);
                    CreateDocument(stamdata.Doctype);
                    break;
                case "beskrivelser":
                    // Every element child of beskrivelser goes to AddToColumn with the same
                    // current object.
                    foreach (XmlNode node in genericNode.ChildNodes)
                    {
                        if (node.NodeType == XmlNodeType.Element)
                            AddToColumn(node, current);
                    }
                    break;
                case "paragraf":
                    AddParagraph(genericNode, current, parent, parentColumn);
                    break;
                case "tekst":
                    AddText(genericNode, current, parent, parentColumn);
                    break;
                case "uri":
                    AddURI(genericNode, current, parent, parentColumn);
                    break;
                case "liste":
                    mItemtype = "";
                    mItemNewStart = true;
                    AddList(genericNode, current, parent, parentColumn);
                    break;
                case "listepunkt":
                    AddListItem(genericNode, current, parent, parentColumn);
                    break;
                case "afsnit":
                    AddAfsnit(genericNode, current, parent, parentColumn);
                    break;
                case "table":
                    AddTable(genericNode, current, parent, parentColumn);
                    break;
                case "row":
                    AddRow(genericNode, current, parent, parentColumn);
                    break;
                case "col":
                    AddCell(genericNode, current, parent, parentColumn);
                    break;
                case "billede":
                    // The data attribute is hex text read two characters per byte, e.g. "FF0A"
                    // gives {0xFF, 0x0A}. An odd final character is dropped, and non-hex text
                    // makes Convert.ToByte throw.
                    string data = genericNode.Attributes.GetNamedItem("data").Value;
                    byte[] bs = new byte[data.Length / 2];
                    for (int i = 0; i < data.Length / 2; i++)
                    {
                        bs[i] = Convert.ToByte(data.Substring(i * 2, 2), 16);
                    }
                    object addedObject = AddImage(genericNode, current, parent, bs);
                    // Children of the image are translated only when AddImage returns an object,
                    // with that object as current and the old current as parent.
                    if (addedObject != null)
                    {
                        RecurseToChildren(genericNode, addedObject, current, parentColumn);
                    }
                    break;
                case "nyside":
                    AddPageBreak(genericNode, current, parent, parentColumn);
                    break;
                default:
                    throw new Exception(genericNode.LocalName + " Tag matches no implementation.");
            }
        }

        /// <summary>
        /// Translates every child with addedObject as current; a null addedObject translates
        /// nothing.
        /// </summary>
        public void RecurseToChildren(XmlNode genericNode, object addedObject, object parentObject, object parentColumn)
        {
            for (int i = 0; i < genericNode.ChildNodes.Count; i++)
            {
                XmlNode child = genericNode.ChildNodes[i];
                if (child != null && addedObject != null)
                {
                    TranslateNode(child, addedObject, parentObject, parentColumn);
                }
            }
        }

        /// <summary>
        /// Called once for each child of the root element.
        /// </summary>
        protected abstract object StartObject();
        protected abstract void CreateDocument(string docType);
        protected abstract void AddPrefaceSection(XmlNode genericNode, object current);
        protected abstract void AddAfsnit(XmlNode genericNode, object current, object parent, object parentColumn);
        protected abstract void AddToColumn(XmlNode genericNode, object current);
        protected abstract void AddParagraph(XmlNode genericNode, object current, object parent, object parentColumn);
        protected abstract void AddURI(XmlNode genericNode, object current, object parent, object parentColumn);
        /// <summary>
        /// TranslateNode ignores the returned object.
        /// </summary>
        protected abstract object AddText(XmlNode genericNode, object current, object parent, object parentColumn);
        protected abstract void AddList(XmlNode genericNode, object current, object parent, object parentColumn);
        protected abstract void AddListItem(XmlNode genericNode, object current, object parent, object parentColumn);
        protected abstract void AddPageBreak(XmlNode genericNode, object current, object parent, object parentColumn);
        protected abstract void AddTable(XmlNode genericNode, object current, object parent, object parentColumn);
        protected abstract void AddRow(XmlNode genericNode, object current, object parent, object parentColumn);
        protected abstract void AddCell(XmlNode genericNode, object current, object parent, object parentColumn);
        protected abstract object AddImage(XmlNode genericNode, object current, object parentObject, byte[] bs);

        /// <summary>
        /// Called after namespace stripping and before ColumnNames, pruning and translation.
        /// </summary>
        protected abstract void PreXmlParse();

        /// <summary>
        /// Its stream becomes the return value of Parse.
        /// </summary>
        protected abstract Stream PostXmlParse();

        /// <summary>
        /// Steps run in a fixed order: validate, reload without namespace, PreXmlParse, column
        /// names, prune, merge tables, translate, PostXmlParse. An empty xsdPath skips validation.
        /// When no reload happens, pruning and merging modify the caller's document itself.
        /// </summary>
        public Stream Parse(XmlDocument genericXMLDoc, string xsdPath)
        {
            if (xsdPath != "")
                BipXmlValidator.Validate(genericXMLDoc, xsdPath);

            //Remove namespace link (since namespace in the xml is buggy)
            if (genericXMLDoc.DocumentElement.NamespaceURI.Length > 0)
            {
                // The caller's document keeps this changed attribute, while all later steps work
                // on the reloaded copy.
                genericXMLDoc.DocumentElement.SetAttribute("xmlns", "");
                XmlDocument cleanDoc = new XmlDocument();
                // A null resolver keeps the reload from fetching external resources.
                cleanDoc.XmlResolver = null;
                cleanDoc.LoadXml(genericXMLDoc.OuterXml);
                genericXMLDoc = cleanDoc;
            }

            PreXmlParse();

            genericXMLDoc.PreserveWhitespace = true;

            XmlNode beskrivelser = genericXMLDoc.SelectSingleNode("//beskrivelser");
            ColumnNames = new List<string>();
            if (beskrivelser != null)
            {
                foreach (XmlNode node in beskrivelser.ChildNodes)
                {
                    if (node.NodeType == XmlNodeType.Element)
                        ColumnNames.Add(node.LocalName);
                }
            }

            RemoveEmptyChildren(genericXMLDoc.SelectSingleNode("//bipsdocument"), false);
            {
                ArrayList removeList = new ArrayList();
                // Marked tables are removed only after the walk, once the FJERN markers are no
                // longer needed.
                CollapseSequentialTables(genericXMLDoc.SelectSingleNode("//bipsdocument"), removeList);
                foreach (XmlNode node in removeList)
                {
                    node.ParentNode.RemoveChild(node);
                }

                TranslateGenericXML(genericXMLDoc);

                return PostXmlParse();
            }
        }
    }

    /// <summary>
    /// Validates by serializing the document and reading it through a schema-validating XmlReader.
    /// </summary>
    public class BipXmlValidator
    {
        public static void Validate(XmlDocument xmldoc, string xsdPath)
        {
            XmlReaderSettings settings = new XmlReaderSettings();
            // The schema is registered for the empty target namespace.
            settings.Schemas.Add("", xsdPath);
            settings.ValidationType = ValidationType.Schema;

            XmlReader reader = XmlReader.Create(new StringReader(xmldoc.OuterXml), settings);

            // The empty read loop exists only to drive validation; with no ValidationEventHandler
            // set, the first schema error is thrown as an exception.
            if (reader != null)
            {
                while (reader.Read()) ;
                reader.Close();
            }
        }
    }
}
