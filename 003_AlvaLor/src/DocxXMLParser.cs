/*
 * Turns an XML document tree into a Word document through a template-configured parser that
 * handles events from the AlvaLor base class. The constructor reads a template file that can
 * overwrite heading style names in DocxStyles and supplies tab layouts and per-document-type
 * header widths. CreateDocument then chooses the DocxDocument subclass for the document type and
 * gives it factories for headers, footers and tab layouts. After that, each Add* override forwards
 * its node to that document, and PostXmlParse returns the finished stream. CreateDocument must
 * therefore run before any Add* call or PostXmlParse.
 */
using System;
using System.Collections.Generic;
using System.Xml;
using System.Xml.XPath;
using System.Drawing.Imaging;
using System.IO;
using System.IO.Compression;

using Independentsoft.Office.Word.Sections;
using Independentsoft.Office.Word;

namespace AlvaLor
{
    /// <summary>
    /// Style names used when building the Word output. The constructor looks up the static
    /// non-const fields here by their exact field name and can overwrite them from the template's
    /// headings section.
    /// </summary>
    internal static class DocxStyles
    {
        /// <summary>
        /// Compile-time constants, so every use is fixed when compiled.
        /// </summary>
        public const string NORMAL_STYLE = "Normal";
        public const string TEXT_STYLE = "brødtekst - tortalin";
        public const string BULLETS_STYLE = "punktopstilling - tortalin";
        public static string HEADER_STYLE = "Header";
        public static string HEADING1_STYLE = "Heading 1";
        public static string HEADING2_STYLE = "Heading 2";
        public static string HEADING3_STYLE = "Heading 3";
        public static string HEADING4_STYLE = "Heading 4";
        public static string HEADING5_STYLE = "Heading 5";
        public static string HEADING6_STYLE = "Heading 6";
        public static string HEADING7_STYLE = "Heading 7";
        public static string HEADING8_STYLE = "Heading_8";
        public static string HEADING_APP_STYLE = "Appendix";
        public static string PAGE_NUMBER_STYLE = "PageNumber";
        public static string TOC1_STYLE = "TOC 1";
        public static string TOC2_STYLE = "TOC 2";
        public static string TOC3_STYLE = "TOC 3";
        public static string TOC4_STYLE = "TOC 4";
        public static string TOC5_STYLE = "TOC 5";
        public static string TOC6_STYLE = "TOC 6";
        public static string TOC10_STYLE = "TOC";
    }
    public class DocxXMLParser : AlvaLor
    {
        #region MemberVariables

        /// <summary>
        /// Backing delegate for mLogEvent. It is static, so every parser instance shares the same
        /// subscribers.
        /// </summary>
        private static LogDelegate d;

        private Dictionary<string,HeaderLayout> mHeaderLayouts;
        private bool mTortalinParadigm;
        private UKGLayout mUKGLayout;
        private UKGLayout mUKGAppendixLayout;
        internal DocxDocument mDocument;
        private bool mRestartPageNumber;
        private bool mUseHighLightComments;
        private bool mSkipUnnumberedHeadingsInToc;
        #endregion


        /// <summary>
        /// The ontolog event
        /// </summary>
        public static event LogDelegate mLogEvent
        {
            // Synchronized on a static accessor locks on the type, which keeps concurrent += and
            // -= on the shared delegate from losing a subscriber.
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add
            {
                d += value;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove
            {
                d -= value;
            }
        }

        /// <summary>
        /// Sends the message to every subscriber, and does nothing when none are attached.
        /// </summary>
        public static void OnLog(string message)
        {
            if (d != null)
            {
                d(message);
            }
        }

        /// <summary>
        /// Loads the template file and fills the style names, tab layouts and header layouts that
        /// later calls read. An exception from a missing file, a missing attribute or a non-numeric
        /// value still propagates. The finally block only adds a log line.
        /// </summary>
        public DocxXMLParser(bool restartPagenumber, string templateFileName, bool useHighLightComments, bool skipUnnumberedHeadingsInToc, bool tortalinParadigm, bool excludeEmptySubChapters, bool excludeEmptyBuildingparts)
            : base(excludeEmptySubChapters, excludeEmptyBuildingparts)
        {

            mTortalinParadigm = tortalinParadigm;
            mUseHighLightComments = useHighLightComments;
            bool success = false;
            try
            {
                using (XmlTextReader reader = new XmlTextReader(templateFileName))
                {
                    // With no resolver, the reader does not fetch external resources referenced
                    // from the template.
                    reader.XmlResolver = null;
                    XmlDocument doc = new XmlDocument();
                    doc.Load(reader);
                    // Get some secifics regarding the headings
                    XmlNodeList data = doc.SelectNodes("//headings");
                    foreach (XmlNode node in data)
                    {
                        if (node.Name.Equals("headings"))
                        {
                            XmlNodeList children = node.ChildNodes;
                            // Each child must carry "name" and "text" attributes, and name must be
                            // a DocxStyles field name. For example, name="HEADING1_STYLE"
                            // text="Overskrift 1" makes every later use of HEADING1_STYLE see the
                            // new text.
                            foreach (XmlNode child in children)
                            {
                                // Dynamically override the values in DocxStyles
                                typeof(DocxStyles).GetField(child.Attributes["name"].Value).SetValue(null, child.Attributes["text"].Value);
                            }
                        }
                    }

                    data = doc.SelectNodes("//body/UKG/layout");
                    foreach (XmlNode node in data)
                    {
                        // Only layout nodes whose name attribute is "tabs" build a layout. If
                        // several match, the last one overwrites mUKGLayout.
                        if (node.Attributes.Count > 0)
                        {
                            if (node.Attributes["name"].Value.Equals("tabs"))
                            {
                                // Slot 0 is the left indent and slots 1 and 2 are the two tab
                                // stops. For example, left="0" tab1="567" tab2="1134" gives {0,
                                // 567, 1134}.
                                int[] tabArray = new int[3];
                                tabArray[0] = int.Parse(node.Attributes["left"].Value);
                                tabArray[1] = int.Parse(node.Attributes["tab1"].Value);
                                tabArray[2] = int.Parse(node.Attributes["tab2"].Value);
                                mUKGLayout = new UKGLayout(tabArray, node.Attributes["tab1type"].Value, node.Attributes["tab2type"].Value);
                            }
                        }
                    }

                    // Same parsing as above, but it feeds the appendix layout that
                    // UKGLayoutFactory receives alongside the main one.
                    data = doc.SelectNodes("//body/UKGAppendix/layout");
                    foreach (XmlNode node in data)
                    {
                        if (node.Attributes.Count > 0)
                        {
                            if (node.Attributes["name"].Value.Equals("tabs"))
                            {
                                int[] tabArrayForAppendix = new int[3];
                                tabArrayForAppendix[0] = int.Parse(node.Attributes["left"].Value);
                                tabArrayForAppendix[1] = int.Parse(node.Attributes["tab1"].Value);
                                tabArrayForAppendix[2] = int.Parse(node.Attributes["tab2"].Value);
                                mUKGAppendixLayout = new UKGLayout(tabArrayForAppendix, node.Attributes["tab1type"].Value, node.Attributes["tab2type"].Value);
                            }
                        }
                    }

                    data = doc.SelectNodes("//header");
                    foreach (XmlNode node in data)
                    {
                        if (node.Name.Equals("header"))
                        {
                            // The dictionary is recreated for each header element, so if the
                            // template has more than one, only the entries from the last one
                            // survive.
                            mHeaderLayouts = new Dictionary<string, HeaderLayout>();
                            XmlNodeList children = node.ChildNodes;
                            foreach (XmlNode child in children)
                            {
                                // The dictionary key is the element name of the child, not of the
                                // grandchild. A child with two grandchildren makes Add throw
                                // ArgumentException for the duplicate key.
                                XmlNodeList widths = child.ChildNodes;
                                foreach (XmlNode width in widths)
                                {
                                    // A grandchild whose name attribute is not "width" still adds
                                    // a HeaderLayout, left with its default values.
                                    HeaderLayout hLayout = new HeaderLayout();
                                    if (width.Attributes["name"].Value.Equals("width"))
                                    {
                                        // Any orientation text other than exactly "Portrait" is
                                        // treated as landscape.
                                        hLayout.Orientation = width.Attributes["orientation"].Value.Equals("Portrait") ? PageOrientation.Portrait : PageOrientation.Landscape;
                                        hLayout.Left = int.Parse(width.Attributes["left"].Value);
                                        hLayout.Tab1 = int.Parse(width.Attributes["tab1"].Value);
                                        hLayout.Tab2 = int.Parse(width.Attributes["tab2"].Value);
                                        hLayout.Tab3 = int.Parse(width.Attributes["tab3"].Value);

                                    }

                                    mHeaderLayouts.Add(child.Name, hLayout);
                                }
                            }
                        }
                    }
                    // These two flags are set only once the whole template has parsed.
                    mRestartPageNumber = restartPagenumber;
                    mSkipUnnumberedHeadingsInToc = skipUnnumberedHeadingsInToc;
                    success = true;
                }
            }
            finally
            {
                if (!success)
                {
                    OnLog("Failed to parse template");
                }
            }

        }

        /// <summary>
        /// Returns null as the starting current object. The document objects track their own
        /// position.
        /// </summary>
        protected override object StartObject()
        {
            OnLog("Call to StartObject()");
            return null;

        }

        /// <summary>
        /// Builds the header and footer delegates and the layout factory, then creates the document
        /// class for docType and starts it. An unknown docType throws before any document is
        /// created.
        /// </summary>
        protected override void CreateDocument(string docType)
        {
            OnLog("Call to CreateDocument()");
            // The delegates capture docType and look up mHeaderLayouts only when invoked. A
            // docType with no header entry in the template therefore fails with
            // KeyNotFoundException at that point, not here.
            HeaderFooterFactory.CreateFooterDelegate Fd = delegate()
            {
                return new DocxFooter(docType,mHeaderLayouts[docType]);
            };
            // The lambdas read the mDocument field when they run, not when they are built, so they
            // see the document assigned further down in this method. headersCreated is passed
            // through to the Tortalin wrappers.
            HeaderFooterFactory.CreateHeaderDelegate Hd = delegate(bool showPageNumbers, int headersCreated)
            {
                HeaderContentBase hContent;
                if (!mTortalinParadigm)
                {
                    hContent = new HeaderContent(docType, stamdata, mDocument);
                }
                else
                {
                    // In the Tortalin mode, restarting page numbers chooses the Layout1 header
                    // content. Both variants wrap the plain HeaderContent together with the
                    // running header count.
                    if (!mRestartPageNumber)
                    {
                        hContent = new TortalinHeaderContent(new HeaderContent(docType, stamdata, mDocument), headersCreated);
                    }
                    else
                    {
                        hContent = new TortalinLayout1HeaderContent(new HeaderContent(docType, stamdata, mDocument), headersCreated);
                    }
                }
                return new DocxHeader(hContent, mHeaderLayouts[docType], showPageNumbers);
            };
            // Builds the same content as Hd, but always takes its widths from the "Demandscontrol"
            // header entry, whatever docType is. The template must define that entry for the call
            // to succeed.
            HeaderFooterFactory.CreateHeaderDelegate AppHd = delegate(bool showPageNumbers, int headersCreated)
            {
                HeaderContentBase hContent;
                if (!mTortalinParadigm)
                {
                    hContent = new HeaderContent(docType, stamdata, mDocument);
                }
                else
                {
                    if (!mRestartPageNumber)
                    {
                        hContent = new TortalinHeaderContent(new HeaderContent(docType, stamdata, mDocument), headersCreated);
                    }
                    else
                    {
                        hContent = new TortalinLayout1HeaderContent(new HeaderContent(docType, stamdata, mDocument), headersCreated);
                    }
                }
                return new DocxHeader(hContent, mHeaderLayouts["Demandscontrol"], showPageNumbers);
            };
            HeaderFooterFactory factory = new HeaderFooterFactory(Hd, AppHd, Fd);
            UKGLayoutFactory UKGFactory = new UKGLayoutFactory(mUKGLayout, mUKGAppendixLayout);
            // For "Work", mRestartPageNumber chooses between the restart-numbering subclass and
            // the plain one. Every document class receives this parser, so it can use ItemNewStart
            // and ItemNewStartAt.
            switch (docType)
            {
                case ("Work"):

                    mDocument = mRestartPageNumber ? new DocxWorkdescriptionRestartPageNumbers(this, mUseHighLightComments, mSkipUnnumberedHeadingsInToc, mTortalinParadigm, factory, UKGFactory) : new DocxWorkdescription(this, mUseHighLightComments, mSkipUnnumberedHeadingsInToc, mTortalinParadigm, factory, UKGFactory);

                    break;
                case ("BuildingPart"):
                    mDocument = new DocxBuildingpart(this, mUseHighLightComments, mSkipUnnumberedHeadingsInToc, mTortalinParadigm, factory, UKGFactory);
                    break;

                case ("Document"):
                    mDocument = new DocXVelvotroDocument(this, mUseHighLightComments, mSkipUnnumberedHeadingsInToc, mTortalinParadigm, factory, UKGFactory);
                    break;
                default:
                    throw new Exception("Unknown documenttype" + docType + " for word eporter ");
            }
            // Started only after mDocument is assigned, because the header delegates read that
            // field.
            mDocument.CreateDocument(docType, mRestartPageNumber);


 
        }

        /// <summary>
        /// Only logs. Preface nodes are not forwarded to the document.
        /// </summary>
        protected override void AddPrefaceSection(XmlNode genericNode, object current)
        {
            OnLog("Call to AddPrefaceSection()");
        }

        /// <summary>
        /// This and the following Add* overrides pass their arguments unchanged to mDocument.
        /// mDocument is assigned only in CreateDocument, so calling any of them earlier throws
        /// NullReferenceException.
        /// </summary>
        protected override void AddAfsnit(XmlNode genericNode, object current, object parent, object parentColumn)
        {
            OnLog("Call to AddAfsnit()");
            mDocument.AddAfsnit(genericNode, current, parent, parentColumn);
        }

        protected override void AddToColumn(XmlNode genericNode, object current)
        {
            OnLog("Call to AddToColumn()");
            mDocument.AddToColumn(genericNode, current);
        }
        protected override void AddParagraph(XmlNode genericNode, object current, object parent, object parentColumn)
        {
            OnLog("Call to AddParagraph()");
            mDocument.AddParagraph(genericNode, current, parent, parentColumn);
        }

        /// <summary>
        /// Forwards without writing a log line.
        /// </summary>
        protected override void AddURI(XmlNode genericNode, object current, object parent, object parentColumn)
        {
            mDocument.AddURI(genericNode, current, parent, parentColumn);

        }
        /// <summary>
        /// Passes back the document's return value, so the base class receives whatever object that
        /// method returns.
        /// </summary>
        protected override object AddText(XmlNode genericNode, object current, object parent, object parentColumn)
        {

            return mDocument.AddText(genericNode, current, parent, parentColumn);
        }

        protected override void AddList(XmlNode genericNode, object current, object parent, object parentColumn)
        {
            OnLog("Call to AddList()");
            mDocument.AddList(genericNode, current, parent, parentColumn);
        }

        protected override void AddListItem(XmlNode genericNode, object current, object parent, object parentColumn)
        {
            OnLog("Call to AddListItem()");
            mDocument.AddListItem(genericNode, current, parent, parentColumn);
        }
        protected override void AddPageBreak(XmlNode genericNode, object current, object parent, object parentColumn)
        {
            OnLog("Call to AddPageBreak()");
            mDocument.AddPageBreak(genericNode, current, parent, parentColumn);
        }
        protected override void AddTable(XmlNode genericNode, object current, object parent, object parentColumn)
        {
            OnLog("Call to AddTable()");
            mDocument.AddTable(genericNode, current, parent, parentColumn);
        }
        protected override void AddRow(XmlNode genericNode, object current, object parent, object parentColumn)
        {
            OnLog("Call to AddRow()");
            mDocument.AddRow(genericNode, current, parent, parentColumn);
        }

        protected override void AddCell(XmlNode genericNode, object current, object parent, object parentColumn)
        {
            OnLog("Call to AddCell()");
            mDocument.AddCell(genericNode, current, parent, parentColumn);
        }
        /// <summary>
        /// The image bytes are passed through unchanged, and the document's result is returned to
        /// the base class.
        /// </summary>
        protected override object AddImage(XmlNode genericNode, object current, object parentObject, byte[] bs)
        {
            OnLog("Call to AddImage()");
            return mDocument.AddImage(genericNode, current, parentObject, bs);
        }
        /// <summary>
        /// Only logs. All document setup happens in CreateDocument.
        /// </summary>
        protected override void PreXmlParse()
        {
            OnLog("PreXmlParse()");
        }

        /// <summary>
        /// The stream comes from the document, so this must run after CreateDocument and after all
        /// content has been added.
        /// </summary>
        protected override Stream PostXmlParse()
        {
            OnLog("PostXmlParse()");
            return mDocument.PostXmlParse();
        }

        /// <summary>
        /// Gives the document classes, which receive this parser, read and write access to the
        /// inherited list-restart value.
        /// </summary>
        internal int ItemNewStartAt
        {
            get { return mItemNewStartAt; }
            set { mItemNewStartAt = value; }
        }

        /// <summary>
        /// Companion flag to ItemNewStartAt, exposed within the assembly in the same way.
        /// </summary>
        internal bool ItemNewStart
        {
            get { return mItemNewStart; }
            set { mItemNewStart = value; }
        }





    }
}
