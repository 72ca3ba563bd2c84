/*
 * Converts the main body of a parsed RTF stream into calls on an IRtfDocumentProcessor, tracking
 * when paragraphs, text blocks, lists, list items, tables, rows and cells are entered and left.
 * The constructor fills two lookup tables: control words that add characters straight to a text
 * buffer, and control words or destination names mapped to handlers that change formatting state
 * or emit structure. Text coming from that buffer is scanned for inline tags that set a table flag
 * or force a page break, then passed on in fragments. Initialize must come before HandleStart, and
 * HandleEnd closes whatever is still open before dropping the processor.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using Privelia.Rtf.Utils;

namespace Privelia.Rtf.Core
{
    /// <summary>
    /// Holds one document's parsing state; the flags and helpers are set again by HandleStart, so
    /// an instance can be reused after Initialize is called once more.
    /// </summary>
    internal sealed class DestinationDocument : IRtfDestination
    {
        /// <summary>
        /// The dictionaries and documentStateMan must be assigned before the Add* calls below,
        /// because OnControlWord, DestinationProvider and the WriteState method groups read them
        /// when each handler is registered.
        /// </summary>
        public DestinationDocument()
        {
            controlToTextDictionary         = ControlToTextHandlers();
            //
            char8BitInput                   = new byte[1];
            char8BitOutput                  = new char[1];
            //
            encoderReplacementQ = new System.Text.EncoderReplacementFallback("?");
            decoderReplacementQ = new System.Text.DecoderReplacementFallback("?");

            controlWordDictionary = new ControlWordDictionary();
            destinationDictionary = new DestinationDictionary();
            tableHelper = new TableHelper();

            documentStateMan = new DocumentStateMan();

            // Text Params
            AddTextParamsHandlers();

            // Character Formatting
            AddCharacterFormattingHandlers();

            // Paragraph Formatting
            OnControlWord["par"] = OnParagraphEnd;
            OnControlWord["pard"] = OnParagraphReset;
            AddParagraphFormattingHandlers();

            // Tables
            AddTableHandlers();
            
            // Text constructs
            OnControlWord["line"] = OnLineBreak;
            OnControlWord["~"] = OnNonBreakingSpace;

            // Breaks
            OnControlWord["page"] = OnPageBreak;

            // Additional Destinations
            AddStandartNullProviders();
            AddInfoGroupProviders();
            // The colortbl and fonttbl callbacks swap in the finished table, so \cf or \f seen
            // before that group uses the defaults set up in HandleStart.
            DestinationProvider["colortbl"] = () => DestinationBase.Instance(ref destinationColorTable, () => colorHelper = new ColorHelper(destinationColorTable.ColorTable));
            DestinationProvider["fonttbl"] = () => DestinationBase.Instance(ref destinationFontTable, () => fontTable = destinationFontTable.FontTable);
            AddPictureProviders();
            AddListProviders();
            DestinationProvider["field"] = () => DestinationBase.Instance(ref destinationField, OnDestinationFieldResult);
            
            // Names registered with a null provider are left to
            // DestinationDictionary.HandleDestination to deal with, so their contents never reach
            // the handlers here.
            DestinationProvider["stylesheet"] = null;
        }

        /// <summary>
        /// True while textTokenMerger holds characters that have not yet been taken through Text
        /// and cleared by ResetText.
        /// </summary>
        public bool TextPending => !(textTokenMerger.Length == 0);

        public string Text => textTokenMerger.ToString();

        delegate void ControlWordToTextFunc(int? param);

        public bool PreviewTextControlWord( string controlWord, int? param )
        {
            if (charsToDismiss > 0)
            {
                charsToDismiss--;
                return true;
            }
            else if (controlToTextDictionary.TryGetValue(controlWord, out ControlWordToTextFunc func))
            {
                func(param);
                return controlWord != "cell";
            }   
            return false;
        }

        public void OnTextToken( string text )
        {
            if (charsToDismiss == 0)
            {
                textTokenMerger.Append(text);
            }
            else if (text.Length > charsToDismiss)
            {
                textTokenMerger.Append(text, charsToDismiss, text.Length - charsToDismiss);
                charsToDismiss = 0;
            }
            else
            {
                charsToDismiss -= text.Length;
            }
        }

        public void ResetText() => textTokenMerger.Length = 0;
                
        /// <summary>
        /// Maps each character-producing control word to a handler that writes into
        /// textTokenMerger.
        /// </summary>
        readonly ReadOnlyDictionary<string, ControlWordToTextFunc> controlToTextDictionary;

        /// <summary>
        /// One-byte input and one-char output buffers reused for each \' character that is decoded.
        /// </summary>
        readonly byte[] char8BitInput;
        readonly char[] char8BitOutput;
        /// <summary>
        /// Replacement fallbacks that make any unmappable byte come out as "?" and never throw.
        /// </summary>
        readonly EncoderReplacementFallback encoderReplacementQ;
        readonly DecoderReplacementFallback decoderReplacementQ;

        int charsToDismiss;
        /// <summary>
        /// Cache for the document's ANSI code page, kept apart from currentEncoding so that
        /// switching between it and another code page does not reload both.
        /// </summary>
        Encoding documentEncoding;
        Encoding currentEncoding;

        private ReadOnlyDictionary<string, ControlWordToTextFunc> ControlToTextHandlers()
        {
            Dictionary<string, ControlWordToTextFunc> dict = new Dictionary<string, ControlWordToTextFunc>();
            dict["tab"]                                 = (param) => textTokenMerger.Append(SpecialChars.Tab);
            dict["emdash"]                              = (param) => textTokenMerger.Append(SpecialChars.EmDash);
            dict["endash"]                              = (param) => textTokenMerger.Append(SpecialChars.EnDash);
            dict["emspace"]                             = (param) => textTokenMerger.Append(SpecialChars.EmSpace);
            dict["enspace"]                             = (param) => textTokenMerger.Append(SpecialChars.EnSpace);
            dict["qmspace"]                             = (param) => textTokenMerger.Append(SpecialChars.QmSpace);
            dict["bullet"]                              = (param) => textTokenMerger.Append(SpecialChars.Bullet);
            dict["lquote"]                              = (param) => textTokenMerger.Append(SpecialChars.LQuote);
            dict["rquote"]                              = (param) => textTokenMerger.Append(SpecialChars.RQuote);
            dict["ldblquote"]                           = (param) => textTokenMerger.Append(SpecialChars.LDblQuote);
            dict["rdblquote"]                           = (param) => textTokenMerger.Append(SpecialChars.RDblQuote);
            dict["u"]                                   = OnUnicodeChar;
            dict["'"]                                   = OnChar8Bit;
            dict["cell"]                                = OnTableCellPreview;
            return new ReadOnlyDictionary<string, ControlWordToTextFunc>(dict);
        }

        /// <summary>
        /// Resets only the skip counter; the code page caches are cleared in TextHandlingCleanup.
        /// </summary>
        private void TextHandlingStart() => charsToDismiss = 0;
        
        private void TextHandlingCleanup()
        {
            documentEncoding = null;
            currentEncoding = null;
            textTokenMerger.Capacity = 0;
            documentTextBuilder.Capacity = 0;
        }

        private void OnUnicodeChar(int? param)
        {
            if (param != null)
            {
                int charCode = param.Value;
                if (charCode < 0)
                {
                    charCode = charCode + 65536;
                }

                char ch = (char)( charCode );

                textTokenMerger.Append(ch);

                charsToDismiss = DocumentState.TextUnicodeCount;
            }
        }

        /// <summary>
        /// Returns null when the code page cannot be loaded; callers treat null as meaning no
        /// decoder is available.
        /// </summary>
        Encoding MyGetEncoding(int codepage)
        {
            try
            {
                return Encoding.GetEncoding(codepage, encoderReplacementQ, decoderReplacementQ);
            }
            catch (Exception)
            {
                return null;
            }
        }

        /// <summary>
        /// Decodes a \' byte using the current font's code page. The encoding is cached in
        /// documentEncoding when that code page is the document's ANSI one, and in currentEncoding
        /// otherwise, and it is loaded again only when the code page changes.
        /// </summary>
        private void OnChar8Bit( int? param )
        {
            if (param != null)
            {   
                char ch;

                int codepage = DocumentState.Codepage;

                Encoding encoding;

                if (codepage == DocumentState.TextAnsiCodepage)
                {
                    if (documentEncoding == null || codepage != documentEncoding.CodePage)
                    {
                        documentEncoding = MyGetEncoding(codepage);
                    }
                    encoding = documentEncoding;
                }
                else
                {
                    if (currentEncoding == null || codepage != currentEncoding.CodePage)
                    {
                        currentEncoding = MyGetEncoding(codepage);
                    }
                    encoding = currentEncoding;
                }

                // With no encoding the byte is taken as a char of the same code (0x41 gives 'A'),
                // and 0 becomes '?'.
                if (encoding == null)
                {
                    ch = (char)(param.Value & 0xff);
                    if (ch == 0)
                        ch = '?';
                }
                else
                {
                    char8BitInput[0] = (byte)param.Value;

                    encoding.GetChars( char8BitInput, 0, 1,
                                       char8BitOutput, 0 );

                    ch = char8BitOutput[0];
                }

                textTokenMerger.Append(ch);
            }
        }


        /// <summary>
        /// Runs when \cell is met on the text path: if text is waiting and no table is open yet, it
        /// marks the first cell as passed before OnTableCell does.
        /// </summary>
        private void OnTableCellPreview(int? param)
        {
            if (!tableHelper.InTable && TextPending)
            {
                tableHelper.SetFirstCellPassedFlag();
            }
        }

        /// <summary>
        /// Removes the inline tags from a run of body text. i marks the start of text not yet
        /// copied and scan marks where the next "##" search starts; a "##" that is not a known tag
        /// moves only scan on. A verticalExportTag sets the flag for the next table and keeps the
        /// text before it in documentTextBuilder. A newPageTag sends the text before it as one
        /// fragment and then breaks the page. Any doubleClickHint that follows a tag is dropped as
        /// well.
        /// </summary>
        private void DocumentText(string text)
        {
            bool wasTagText = false;
            string lastTagFound = string.Empty;
            const string tagPrefix = "##";
            const string verticalExportTag = "##vertikaleksport##";
            const string newPageTag = "##nyside##";
            const string doubleClickHint = "(Dobbeltklik for at fjerne markeringen)";

            int i = 0;
            int scan = 0;
            do
            {
                int beginning = text.IndexOf(tagPrefix, scan, StringComparison.Ordinal);
                if (beginning < 0) break;

                // Text before the tag is buffered rather than sent, so "ab", verticalExportTag,
                // "cd" becomes the single fragment "abcd".
                if (BinaryConstructorsTags.IsTag(text, beginning, verticalExportTag))
                {
                    lastTagFound = verticalExportTag;
                    verticalExport = true;
                    documentTextBuilder.Append(text, i, beginning - i);
                }
                else if (BinaryConstructorsTags.IsTag(text, beginning, newPageTag))
                {
                    lastTagFound = newPageTag;
                    documentTextBuilder.Append(text, i, beginning - i);
                    // Text before a page-break tag must be sent now so that it lands on the page
                    // before the break: "ab", newPageTag, "cd" gives "ab", a page break, and then
                    // "cd".
                    AddTextFragment(documentTextBuilder.ToString());
                    documentTextBuilder.Length = 0;
                    PageBreak();
                }
                else
                {
                    scan = beginning + tagPrefix.Length;
                }

                if (lastTagFound != string.Empty)
                {   
                    wasTagText = true;

                    i = beginning + BinaryConstructorsTags.TagLength(lastTagFound);
                    lastTagFound = string.Empty;

                    if (string.CompareOrdinal(text, i, doubleClickHint, 0, doubleClickHint.Length) == 0)
                        i += doubleClickHint.Length;
                    scan = i;
                }

            } while (i < text.Length);


            // Setting tagsInParagraph lets OnParagraphEnd drop a paragraph that held nothing but
            // tags.
            if (wasTagText) // cut off tag from current run of text
            {
                tagsInParagraph = true;

                int tailLength = text.Length - i;
                if (documentTextBuilder.Length > 0)
                {
                    if (tailLength > 0)
                        documentTextBuilder.Append(text, i, tailLength);
                    text = documentTextBuilder.ToString();
                    documentTextBuilder.Length = 0;
                }
                else if (tailLength > 0)
                    text = text.Substring(i, tailLength);
                else
                    text = string.Empty;
            }

            AddTextFragment(text);
        }

        /// <summary>
        /// Empty fragments are ignored, so they never start a paragraph or a text block.
        /// </summary>
        private void AddTextFragment(string text)
        {
            if (text.Length > 0)
            {
                AppendingContent(ContentType.Text);

                documentProcessor.OnTextHandler(DocumentState, text);
            }
        }

        /// <summary>
        /// Text content opens a text block; NonText content, such as pictures or a table's first
        /// cell, only starts the paragraph.
        /// </summary>
        private enum ContentType
        {
            Text = 0,
            NonText = 1
        }
        
        private Dictionary<string, ControlWordFunc> OnControlWord => controlWordDictionary.ControlWordHandlers;
        private Dictionary<string, DestinationProviderFunc> DestinationProvider => destinationDictionary.DestinationProviders;


        /// <summary>
        /// DocumentState and WriteState are the same object; the first is handed to the processor
        /// for reading and the second is used here to change state.
        /// </summary>
        public IRtfDocumentState DocumentState => documentStateMan;
        private DocumentStateMan WriteState => documentStateMan;


        public bool ParagraphStarted => paragraphStarted;

        readonly ControlWordDictionary controlWordDictionary;
        readonly DestinationDictionary destinationDictionary;

        readonly TableHelper tableHelper;

        readonly DocumentStateMan documentStateMan;

        DestinationFontTable destinationFontTable = null;
        DestinationColorTable destinationColorTable = null;
        DestinationPicture destinationPicture = null;
        DestinationParagraphNumbering destinationParagraphNumbering = null;
        DestinationField destinationField = null;
        DestinationListTable destinationListTable = null;
        DestinationListOverrideTable destinationListOverrideTable = null;

        IRtfDocumentProcessor documentProcessor = null;
        IRtfTokenPeekSource tokenPeekSource = null;

        ReadOnlyDictionary<int, FontParamsInfo> fontTable = null;
        ColorHelper colorHelper = null;
        ReadOnlyDictionary<int, ListTableEntry> listTableBuffer = null;
        ListStyleHelper listStyleHelper = null;
        ListHelper listHelper = null;

        /// <summary>
        /// True once a tag has been cut out of the current paragraph's text; cleared at each
        /// paragraph end and each cell end.
        /// </summary>
        bool tagsInParagraph;
        /// <summary>
        /// True from the first content of a paragraph until \par or the end of a cell; while it is
        /// false, the next content calls ParagraphStart.
        /// </summary>
        bool paragraphStarted;
        /// <summary>
        /// True between OnVisitTextBlock and its matching OnLeaveTextBlock, so the Ensure methods
        /// never send either call twice.
        /// </summary>
        bool inTextBlock;
        /// <summary>
        /// Set when \par ends a paragraph inside a cell and cleared when the next paragraph starts;
        /// LeaveCell then sends an empty text block so the cell's empty last paragraph is kept.
        /// </summary>
        bool cellParPending;
        /// <summary>
        /// Set by verticalExportTag and applied only to the next table that is visited.
        /// </summary>
        bool verticalExport;


        readonly StringBuilder textTokenMerger = new StringBuilder();

        private void AddTextParamsHandlers()
        {
            OnControlWord["uc"] = WriteState.SetTextUnicodeCount;
            OnControlWord["ansicpg"] = WriteState.SetTextAnsiCodepage;
            OnControlWord["cpg"] = WriteState.SetTextCpg;
        }

        private void SetUnderline(int? param, UnderlineType underlineType)
        {
            WriteState.SetCharUnderline((param ?? 1) != 0 ? underlineType : UnderlineType.NONE);
        }

        private void AddCharacterFormattingHandlers()
        {
            OnControlWord["plain"] = (param) => WriteState.CharParamsReset();
            OnControlWord["f"] = OnFontIndex;
            OnControlWord["fs"] = WriteState.SetCharFontSize;
            OnControlWord["b"] = (param) => WriteState.SetCharBold((param ?? 1) != 0);
            OnControlWord["i"] = (param) => WriteState.SetCharItalic((param ?? 1) != 0);
            OnControlWord["strike"] = (param) => WriteState.SetCharStrike((param ?? 1) != 0);
            OnControlWord["ulnone"] = (param) => WriteState.SetCharUnderline(UnderlineType.NONE);
            OnControlWord["ul"] = (param) => SetUnderline(param, UnderlineType.CONTINUOUS);
            OnControlWord["uld"] = (param) => SetUnderline(param, UnderlineType.DOTTED);
            OnControlWord["uldash"] = (param) => SetUnderline(param, UnderlineType.DASHED);
            OnControlWord["uldashd"] = (param) => SetUnderline(param, UnderlineType.DASHDOTTED);
            OnControlWord["uldashdd"] = (param) => SetUnderline(param, UnderlineType.DASHDOTDOTTED);
            OnControlWord["uldb"] = (param) => SetUnderline(param, UnderlineType.DOUBLE);
            OnControlWord["ulhwave"] = (param) => SetUnderline(param, UnderlineType.HEAVYWAVE);
            OnControlWord["ulldash"] = (param) => SetUnderline(param, UnderlineType.LONGDASHED);
            OnControlWord["ulth"] = (param) => SetUnderline(param, UnderlineType.THICK);
            OnControlWord["ulthd"] = (param) => SetUnderline(param, UnderlineType.THICKDOTTED);
            OnControlWord["ulthdash"] = (param) => SetUnderline(param, UnderlineType.THICKDASHED);
            OnControlWord["ulthdashd"] = (param) => SetUnderline(param, UnderlineType.THICKDASHDOTTED);
            OnControlWord["ulthdashdd"] = (param) => SetUnderline(param, UnderlineType.THICKDASHDOTDOTTED);
            OnControlWord["ulthldash"] = (param) => SetUnderline(param, UnderlineType.THICKLONGDASHED);
            OnControlWord["ululdbwave"] = (param) => SetUnderline(param, UnderlineType.DOUBLEWAVE);
            OnControlWord["ulw"] = (param) => SetUnderline(param, UnderlineType.WORD);
            OnControlWord["ulwave"] = (param) => SetUnderline(param, UnderlineType.WAVE);

            OnControlWord["nosupersub"] = (param) => WriteState.SetCharScripting(ScriptingType.None);
            OnControlWord["sub"] = (param) => WriteState.SetCharScripting(ScriptingType.Subscript);
            OnControlWord["super"] = (param) => WriteState.SetCharScripting(ScriptingType.Superscript);
            OnControlWord["dn"] = WriteState.SetCharDownPoints;
            OnControlWord["up"] = WriteState.SetCharUpPoints;

            // Color indexes are looked up in the table from the last colortbl group, or in the
            // default helper set up in HandleStart.
            OnControlWord["cf"] = (param) => WriteState.SetCharForegroundColor(colorHelper.GetTableColor(param));
            OnControlWord["cb"] = (param) => WriteState.SetCharBackgroundColor(colorHelper.GetTableColor(param));
            OnControlWord["chcfpat"] = (param) => WriteState.SetCharForegroundColor(colorHelper.GetTableColor(param));
            OnControlWord["chcbpat"] = (param) => WriteState.SetCharBackgroundColor(colorHelper.GetTableColor(param));
            OnControlWord["highlight"] = (param) => WriteState.SetCharBackgroundColor(colorHelper.GetTableColor(param));
        }

        private void AddParagraphFormattingHandlers()
        {
            OnControlWord["ls"] = WriteState.SetParagraphListStyleIndex;
            // \intbl only marks the paragraph; the table itself is opened by ParagraphStart when
            // the paragraph's first content arrives.
            OnControlWord["intbl"] = WriteState.SetParagraphInTableTrue;
            OnControlWord["pagebb"] = WriteState.SetParagraphPageBreakBeforeTrue;

            OnControlWord["fi"] = WriteState.SetParagraphTextIndent;
            OnControlWord["li"] = WriteState.SetParagraphMarginLeft;

            OnControlWord["ql"] = (param) => WriteState.SetParagraphAlignment(ParagraphAlignmentType.Left);
            OnControlWord["qc"] = (param) => WriteState.SetParagraphAlignment(ParagraphAlignmentType.Center);
            OnControlWord["qr"] = (param) => WriteState.SetParagraphAlignment(ParagraphAlignmentType.Right);
            OnControlWord["qj"] = (param) => WriteState.SetParagraphAlignment(ParagraphAlignmentType.Justify);
        }

        private void AddTableHandlers()
        {
            OnControlWord["trowd"] = OnRowPropertiesStart;
            OnControlWord["cell"] = OnTableCell;
            OnControlWord["row"] = OnTableRowEnd;
        }

        private void AddListProviders()
        {
            DestinationProvider["pntext"] = null;

            DestinationProvider["pn"] = () => DestinationBase.Instance(ref destinationParagraphNumbering, OnDestinationParagraphNumberingResult);

            DestinationProvider["listtext"] = null;

            // The list table's start callback clears listStyleHelper, and its result callback
            // keeps the parsed list table for listoverridetable to use.
            DestinationProvider["listtable"] = () =>
            {
                DestinationBase.Instance(ref destinationListTable,
                    () => listTableBuffer = destinationListTable.ListTable);
                destinationListTable.OnStart = () => listStyleHelper = new ListStyleHelper();
                return destinationListTable;
            };

            // Builds the list style helper from the buffered list table and the overrides, then
            // drops the buffer. If listtable has not come first, the buffer passed here is null.
            DestinationProvider["listoverridetable"] = () => DestinationBase.Instance(ref destinationListOverrideTable, () =>
            {
                listStyleHelper = new ListStyleHelper(listTableBuffer, destinationListOverrideTable.ListOverrides);
                listTableBuffer = null;
            });
        }

        private void AddInfoGroupProviders()
        {
            DestinationProvider["info"] = null;
            DestinationProvider["title"] = null;
            DestinationProvider["subject"] = null;
            DestinationProvider["author"] = null;
            DestinationProvider["manager"] = null;
            DestinationProvider["company"] = null;
            DestinationProvider["operator"] = null;
            DestinationProvider["category"] = null;
            DestinationProvider["keywords"] = null;
            DestinationProvider["comment"] = null;
            DestinationProvider["doccomm"] = null;
            DestinationProvider["hlinkbase"] = null;
        }

        private void AddStandartNullProviders()
        {
            DestinationProvider["creatim"] = null;
            DestinationProvider["revtim"] = null;
            DestinationProvider["printim"] = null;
            DestinationProvider["buptim"] = null;

            DestinationProvider["footerf"] = null;
            DestinationProvider["footerl"] = null;
            DestinationProvider["footerr"] = null;
            DestinationProvider["ftncn"] = null;
            DestinationProvider["ftnsep"] = null;
            DestinationProvider["ftnsepc"] = null;
            DestinationProvider["headerf"] = null;
            DestinationProvider["headerl"] = null;
            DestinationProvider["headerr"] = null;
        }

        private void AddPictureProviders()
        {
            DestinationProvider["pict"] = () => DestinationBase.Instance(ref destinationPicture, OnDestinationPictureResult);
            // shppict is given the shared transparent destination, and nonshppict has a null
            // provider.
            DestinationProvider["shppict"] = () => DestinationTransparent.StaticInstance;
            DestinationProvider["nonshppict"] = null;
        }

        /// <summary>
        /// Must be called before HandleStart: text, picture and structure events all go through
        /// documentProcessor, and HandleEnd sets it back to null.
        /// </summary>
        public void Initialize(IRtfDocumentProcessor docProcessor, IRtfTokenPeekSource tokenPeekSource)
        {
            documentProcessor = docProcessor;
            this.tokenPeekSource = tokenPeekSource;
        }

        /// <summary>
        /// Text from a child destination is passed on directly, without the tag scan that
        /// DocumentText applies to body text.
        /// </summary>
        public void HandleChildText(IRtfDestination childDestination, string text)
        {
            AddTextFragment(text);
        }

        public bool HandleChildControlWord(IRtfDestination childDestination, string controlWord, int? param)
        {
            return HandleControlWord(controlWord, param);
        }

        public bool HandleChildDestination(IRtfDestination childDestination, string destinationName, out IRtfDestination destinationObject)
        {
            return HandleDestination(destinationName, out destinationObject);
        }

        /// <summary>
        /// Saves and restores formatting state for RTF group nesting; PopState returns whatever
        /// DocumentStateMan reports.
        /// </summary>
        public void PushState()
        {
            documentStateMan.PushState();
        }

        public bool PopState()
        {
            return documentStateMan.PopState();
        }

        readonly StringBuilder documentTextBuilder = new StringBuilder();

        /// <summary>
        /// Returns all paragraph, table, list and text flags to their starting values. Default
        /// color, list style and list helpers are set up here, and fontTable stays null until a
        /// fonttbl group completes.
        /// </summary>
        public void HandleStart( IRtfDocumentState nullParam)
        {
            tagsInParagraph = false;
            paragraphStarted = false;
            cellParPending = false;
            inTextBlock = false;

            tableHelper.Reset();

            documentStateMan.Reset();

            verticalExport = false;

            fontTable = null;
            colorHelper = new ColorHelper();
            listStyleHelper = new ListStyleHelper();
            listHelper = new ListHelper();

            TextHandlingStart();
        }

        /// <summary>
        /// Closes any open text block and list while documentProcessor is still set, because the
        /// Ensure methods call it, and only then clears the references.
        /// </summary>
        public void HandleEnd()
        {
            EnsureTextBlockLeft();
            EnsureListLeft();

            TextHandlingCleanup();

            documentProcessor = null;
            tokenPeekSource = null;

            documentStateMan.Cleanup();

            fontTable = null;
            colorHelper = null;
            listHelper = null;
            listStyleHelper = null;
        }

        public bool HandleText( string text )
        {
            DocumentText( text );
            return true;
        }

        /// <summary>
        /// A word not found in the dictionary is offered to tableHelper, but only while it is
        /// collecting row properties after a \trowd.
        /// </summary>
        public bool HandleControlWord(string controlWord, int? param)
        {
            bool ok = controlWordDictionary.HandleControlWord(controlWord, param );
            if (!ok)
                if (tableHelper.CollectingRowParams)
                    ok = tableHelper.HandleControlWord(controlWord, param);
            return ok;
        }

        public bool HandleDestination(string destinationName, out IRtfDestination destinationObject)
        {
            return destinationDictionary.HandleDestination(destinationName, out destinationObject);
        }

        /// <summary>
        /// A null or empty picture buffer is ignored; otherwise the picture starts the paragraph
        /// without opening a text block.
        /// </summary>
        private void OnPicture(byte[] pictureBuffer, RtfPictureProperties pictureProperties)
        {
            if (pictureBuffer != null && pictureBuffer.Length > 0)
            {
                AppendingContent(ContentType.NonText);

                documentProcessor.OnAddPicture(DocumentState, pictureBuffer, pictureProperties);
            }
        }

        private void OnDestinationPictureResult()
        {
            OnPicture(destinationPicture.PictureBuffer, destinationPicture.PictureProperties);
        }

        private void OnDestinationParagraphNumberingResult()
        {
            WriteState.SetParagraphNumberingParams(destinationParagraphNumbering.Params);
        }

        /// <summary>
        /// Only fields whose link type is URL produce output; any other field result adds nothing
        /// here.
        /// </summary>
        private void OnDestinationFieldResult()
        {
            if (destinationField.LinkType == DestinationField.HyperlinkType.URL)
            {
                AppendingContent(ContentType.Text);

                documentProcessor.OnAddURI(DocumentState,
                    destinationField.CVCharFormatting, destinationField.HyperlinkText, destinationField.Hyperlink);
            }
        }

        /// <summary>
        /// \f is ignored until a font table exists, and also when it has no value or the index is
        /// not in the table.
        /// </summary>
        private void OnFontIndex(int? param)
        {
            if (fontTable != null && param is int value)
            {
                if (fontTable.TryGetValue(value, out FontParamsInfo fontParams))
                {
                    WriteState.SetCharFontParams(fontParams);
                }
            }
        }

        private void OnLineBreak( int? param )
        {
            AppendingContent(ContentType.Text);

            documentProcessor.OnAddLineBreak(DocumentState);

        }

        private void OnNonBreakingSpace( int? param )
        {
            AppendingContent(ContentType.Text);

            documentProcessor.OnAddNonBreakingSpace(DocumentState);

        }

        private void OnPageBreak( int? param )
        {
            PageBreak();
        }

        /// <summary>
        /// Closes the open text block and list item, but not the list, before the break. \page,
        /// \pagebb and newPageTag all lead here.
        /// </summary>
        private void PageBreak()
        {
            EnsureTextBlockLeft();
            EnsureListItemLeft();

            documentProcessor.OnAddPageBreak(DocumentState);

        }

        /// <summary>
        /// \trowd starts collecting row properties only when no table is open; row definitions
        /// inside an open table are not collected here.
        /// </summary>
        private void OnRowPropertiesStart(int? param)
        {
            if (!tableHelper.InTable)
            {
                tableHelper.StartCollectingRowParams();
            }
        }

        private void VisitCell()
        {
            // The value from tableHelper.VisitCell is passed to the processor unchanged as the
            // cell's cellx.
            int? cellx = tableHelper.VisitCell();

            documentProcessor.VisitCell(DocumentState, cellx);
        }

        /// <summary>
        /// Closes the text block and list first so the cell's events nest properly, then clears the
        /// paragraph flags so the next cell starts a new paragraph.
        /// </summary>
        private void LeaveCell()
        {
            EnsureTextBlockLeft();
            EnsureListLeft();

            tagsInParagraph = false;
            paragraphStarted = false;

            if (cellParPending)
            {
                EnsureTextBlockEntered();
                EnsureTextBlockLeft();
                cellParPending = false;
            }

            documentProcessor.LeaveCell(DocumentState);

            tableHelper.LeaveCell();
        }

        /// <summary>
        /// Outside a table, the first \cell marks the first cell and adds non-text content, which
        /// runs ParagraphStart and may open the table. If a table is then open, the current cell is
        /// left and the next one is visited, unless tableHelper reports the end of the row.
        /// </summary>
        private void OnTableCell(int? param)
        {
            if (!tableHelper.InTable)
            {
                tableHelper.SetFirstCellPassedFlag();
                AppendingContent(ContentType.NonText);
            }

            if (tableHelper.InTable)
            {
                LeaveCell();

                if (!tableHelper.RowEnd)
                {
                    VisitCell();
                }
            }
        }

        /// <summary>
        /// Moves tableHelper on to the next row. If the table is still open, a new row and its
        /// first cell are visited; otherwise the table is left.
        /// </summary>
        private void OnTableRowEnd(int? param)
        {
            if (tableHelper.InTable)
            {
                tableHelper.NextRow();

                documentProcessor.LeaveRow(DocumentState);

                if (tableHelper.InTable)
                {
                    documentProcessor.VisitRow(DocumentState);

                    VisitCell();
                }
                else
                {
                    documentProcessor.LeaveTable(DocumentState);
                }
            }
        }

        private void OnParagraphReset(int? param)
        {
            WriteState.ParagraphParamsReset();
        }

        /// <summary>
        /// Sends an empty paragraph for a bare \par, since no tags means AppendingContent runs, but
        /// drops a paragraph whose only content was tags that were cut out. Inside a cell it also
        /// marks cellParPending.
        /// </summary>
        private void OnParagraphEnd(int? param)
        {
            if ((paragraphStarted || !tagsInParagraph))
            {
                AppendingContent(ContentType.Text);
            }

            EnsureTextBlockLeft();
            EnsureListItemLeft();

            tagsInParagraph = false;
            paragraphStarted = false;

            if (tableHelper.InCell)
            {
                cellParPending = true;
            }
        }


        /// <summary>
        /// Runs once for each paragraph, at its first content. The local InTable is true only when
        /// the paragraph is marked \intbl and no table is open yet.
        /// </summary>
        private void ParagraphStart(ContentType contentType)
        {
            bool InTable = DocumentState.ParagraphInTable && !tableHelper.InTable;

            cellParPending = false;

            // Leaves the open list when listHelper decides the new paragraph's numbering, list
            // style or table state no longer belongs to it.
            if (listHelper.InList && listHelper.LeaveListCheck(
                DocumentState.ParagraphNumberingParams, DocumentState.ParagraphListStyleIndex,
                listStyleHelper, InTable))
            {
                EnsureListLeft();
            }

            if (DocumentState.ParagraphPageBreakBefore)
            {
                PageBreak();
            }


            // Opens the table, and its first row and cell, only when StartTable agrees after
            // looking ahead through tokenPeekSource. verticalExport is reset so that it applies to
            // one table only.
            if (InTable && tableHelper.StartTable(tokenPeekSource))
            {
                EnsureTextBlockLeft();
                EnsureListLeft();

                documentProcessor.VisitTable(DocumentState, verticalExport,
                    tableHelper.RowsCount, tableHelper.ColumnsCount);

                verticalExport = false;

                documentProcessor.VisitRow(DocumentState);

                VisitCell();
            }

            // Sends OnVisitList when listHelper reports that a list is to be visited, and then
            // OnVisitListItem if the paragraph is in an item.
            if (listHelper.VisitListPlusItemCheck(
                DocumentState.ParagraphNumberingParams, DocumentState.ParagraphListStyleIndex, listStyleHelper))
            {
                documentProcessor.OnVisitList(listHelper.NumberingFormat, listHelper.ListCounter);
            }

            if (listHelper.InItem)
            {
                documentProcessor.OnVisitListItem(DocumentState);
            }
        }

        /// <summary>
        /// The first content of a paragraph starts it through ParagraphStart; text content also
        /// makes sure a text block is open.
        /// </summary>
        private void AppendingContent(ContentType contentType)
        {
            if (!paragraphStarted)
            {
                paragraphStarted = true;

                ParagraphStart(contentType);
            }

            if (contentType == ContentType.Text)
            {
                EnsureTextBlockEntered();
            }
        }

        private void EnsureTextBlockEntered()
        {
            if (!inTextBlock)
            {
                inTextBlock = true;

                documentProcessor.OnVisitTextBlock(DocumentState);

            }
        }


        private void EnsureTextBlockLeft()
        {
            if (inTextBlock)
            {
                inTextBlock = false;

                documentProcessor.OnLeaveTextBlock(DocumentState);

            }
        }

        /// <summary>
        /// Closes the text block before the item so that the leave events stay nested.
        /// </summary>
        private void EnsureListItemLeft()
        {
            if (listHelper.InItem)
            {
                EnsureTextBlockLeft();

                documentProcessor.OnLeaveListItem(DocumentState);

                listHelper.LeaveItem();
            }
        }

        /// <summary>
        /// Closes the open item before the list itself.
        /// </summary>
        private void EnsureListLeft()
        {
            if (listHelper.InList)
            {
                EnsureListItemLeft();

                documentProcessor.OnLeaveList(DocumentState);

                listHelper.LeaveList();
            }
        }
    }
    
}
