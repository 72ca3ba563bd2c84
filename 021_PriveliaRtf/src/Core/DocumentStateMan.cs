/*
 * Holds the formatting state for each point of an RTF parse: one current DocumentStateInfo plus a
 * stack of saved ones. PushState saves the current state and PopState brings back the most
 * recently saved one, so a matching push and pop around a group drop whatever the setters changed
 * in between. Getters read the current state and return fixed defaults where a nullable value is
 * unset. Setters write straight into the current state's char or paragraph parameters. Reset
 * should run before a parse, because the constructor does not set the current state.
 */
using System.Collections.Generic;

namespace Privelia.Rtf.Core
{

//	Maintains the state of the document during a parse.

internal sealed class DocumentStateMan : IRtfDocumentState
	{
	//	Keep the state information.
	//
	//	WhenPush, the current state is put onto the stack.
	//	When Pop, the topmost element of state from the stack becomes the current state.
	//	When Reset, reset the stack and the state to their initial values.
	private readonly Stack<DocumentStateInfo> stateStack;
	/// <summary>
	/// All getters and setters work on this value; besides the setters, only Reset and PopState
	/// replace it.
	/// </summary>
	private DocumentStateInfo documentState;

	public DocumentStateMan()
		{
		// Do not initialize documentState as it will be reset before use.
		stateStack = new Stack<DocumentStateInfo>();
		}

	public void Reset()
		{
		stateStack.Clear();
		// The stack and the current state both go back to their initial values, so nothing carries
		// over from an earlier parse.
		documentState = default(DocumentStateInfo);
		}

	public void PushState()
		{
		stateStack.Push(documentState);
		}

	/// <summary>
	/// With nothing pushed, this returns false and leaves the current state as it is.
	/// </summary>
	public bool PopState()
		{
		bool popped;
		if (stateStack.Count > 0)
			{
			popped = true;
			documentState = stateStack.Pop();
			}
		else
			{
			popped = false;
			}
		return popped;
		}

	/// <summary>
	/// Unlike Reset, this only empties the stack; the current state keeps its last values.
	/// </summary>
	public void Cleanup()
		{
		stateStack.Clear();
		}

	//	Easier to have all the getting and setting methods on the same object.

	//	Document Scope

	public int Codepage
		{
		// Unlike the other getters, the codepage comes from a method on the state rather than from
		// a stored field with a default chosen here.
		get { return this.documentState.GetCurrentCodepage(); }
		}

	//	---- Text Spec Scope ----

	public int TextAnsiCodepage
		{
		get
			{
			var codepage = this.documentState.AnsiCodepage;
			// An unset ANSI codepage reads as 1252; a set value is returned as is.
			if (codepage == null)
				return 1252;
			return codepage.GetValueOrDefault();
			}
		}

	public void SetTextAnsiCodepage(int? value)
		{
		this.documentState.AnsiCodepage = value;
		}

	public int TextUnicodeCount
		{
		get
			{
			var count = this.documentState.UnicodeCount;
			// An unset count reads as 1; passing null to SetTextUnicodeCount brings that default
			// back.
			if (count == null)
				return 1;
			return count.GetValueOrDefault();
			}
		}

	public void SetTextUnicodeCount(int? value)
		{
		this.documentState.UnicodeCount = value;
		}

	public void SetTextCpg(int? value)
		{
		this.documentState.Cpg = value;
		}

	//	Characters	---- Char Prop Spec Scope ----

	public string CharFontName
		{
		get
			{
			// Falls back to "Arial" when no font name is set in the current state.
			if (this.documentState.charParams.FontName == null)
				return "Arial";
			return this.documentState.charParams.FontName;
			}
		}

	public int CharFontSize
		{
		get
			{
			var size = this.documentState.charParams.FontSize;
			// An unset size reads as 24.
			if (size == null)
				return 24;
			return size.GetValueOrDefault();
			}
		}

	public bool CharBold
		{
		get { return this.documentState.charParams.Bold; }
		}

	public bool CharItalic
		{
		get { return this.documentState.charParams.Italic; }
		}

	public bool CharStrike
		{
		get { return this.documentState.charParams.Strike; }
		}

	public UnderlineType CharUnderline
		{
		get { return this.documentState.charParams.Underline; }
		}

	public ScriptingType CharScripting
		{
		get { return this.documentState.charParams.Scripting; }
		}

	public int CharDownPoints
		{
		get { return this.documentState.charParams.DownPoints; }
		}

	public int CharUpPoints
		{
		get { return this.documentState.charParams.UpPoints; }
		}

	public uint CharForegroundColor
		{
		get
			{
			var color = this.documentState.charParams.ForegroundColor;
			// An unset foreground reads as 0, while an unset background reads as 0xFFFFFF.
			if (color == null)
				return 0u;
			return color.GetValueOrDefault();
			}
		}
	
	public uint CharBackgroundColor
		{
		get
			{
			var color = this.documentState.charParams.BackgroundColor;
			if (color == null)
				return 0xFFFFFFu;
			return color.GetValueOrDefault();
			}
		}

	public void CharParamsReset()
		{
		this.documentState.CharParamsReset();
		}

	public void SetCharFontParams(FontParamsInfo value)
		{
		this.documentState.SetCharFontParams(value);
		}

	public void SetCharFontSize(int? value)
		{
		this.documentState.charParams.FontSize = value;
		}

	public void SetCharBold(bool value)
		{
		this.documentState.charParams.Bold = value;
		}

	public void SetCharItalic(bool value)
		{
		this.documentState.charParams.Italic = value;
		}

	public void SetCharStrike(bool value)
		{
		this.documentState.charParams.Strike = value;
		}

	public void SetCharUnderline(UnderlineType value)
		{
		this.documentState.charParams.Underline = value;
		}

	public void SetCharScripting(ScriptingType value)
		{
		this.documentState.charParams.Scripting = value;
		}

	public void SetCharDownPoints(int? value)
		{
		// A null argument stores 0 instead of leaving the value unset, so down points have no
		// separate unset state; SetCharUpPoints does the same.
		this.documentState.charParams.DownPoints = value ?? 0;
		}

	public void SetCharUpPoints(int? value)
		{
		this.documentState.charParams.UpPoints = value ?? 0;
		}

	public void SetCharForegroundColor(uint? value)
		{
		this.documentState.charParams.ForegroundColor = value;
		}

	public void SetCharBackgroundColor(uint? value)
		{
		this.documentState.charParams.BackgroundColor = value;
		}

	//	Paragraphs	---- Paragraph Prop Spec Scope ----

	public bool ParagraphInTable
		{
		get { return this.documentState.paragraphParams.InTable; }
		}

	public int ParagraphTextIndent
		{
		get { return this.documentState.paragraphParams.TextIndent; }
		}

	public int ParagraphMarginLeft
		{
		get { return this.documentState.paragraphParams.MarginLeft; }
		}

	public ParagraphAlignmentType ParagraphAlignment
		{
		get { return this.documentState.paragraphParams.Alignment; }
		}

	public bool ParagraphPageBreakBefore
		{
		get { return this.documentState.paragraphParams.PageBreakBefore; }
		}

	public NumberingParamsInfo? ParagraphNumberingParams
		{
		get { return this.documentState.paragraphParams.NumberingParams; }
		}

	public int? ParagraphListStyleIndex
		{
		get { return this.documentState.paragraphParams.ListStyleIndex; }
		}

	public void ParagraphParamsReset()
		{
		// A fresh instance is the only way, among this class's setters, for InTable and
		// PageBreakBefore to become false again, since their own setters only ever store true.
		this.documentState.paragraphParams = new ParagraphParamsInfo();
		}

	public void SetParagraphInTableTrue(int? value)
		{
		// The argument is not read; the flag is always set to true.
		this.documentState.paragraphParams.InTable = true;
		}

	public void SetParagraphPageBreakBeforeTrue(int? value)
		{
		this.documentState.paragraphParams.PageBreakBefore = true;
		}

	public void SetParagraphTextIndent(int? value)
		{
		this.documentState.paragraphParams.TextIndent = value ?? 0;
		}

	public void SetParagraphMarginLeft(int? value)
		{
		this.documentState.paragraphParams.MarginLeft = value ?? 0;
		}

	public void SetParagraphAlignment(ParagraphAlignmentType value)
		{
		this.documentState.paragraphParams.Alignment = value;
		}

	public void SetParagraphNumberingParams(NumberingParamsInfo? value)
		{
		this.documentState.paragraphParams.NumberingParams = value;
		}

	public void SetParagraphListStyleIndex(int? value)
		{
		this.documentState.paragraphParams.ListStyleIndex = value;
		}

	}

}
