//	A destination behaviors to process the RTF Font Table.

using System;
using System.Collections.Generic;

using Privelia.Rtf.Utils;

namespace Privelia.Rtf.Core
{
//	Collects the RTF font table after the destination closes.
internal sealed class DestinationFontTable : DestinationBase
	{
	//	Where the lingering state is stored -
	private Dictionary<int, FontParamsInfo> fontTable;

	public ReadOnlyDictionary<int, FontParamsInfo> FontTable
		{
		get { return new ReadOnlyDictionary<int, FontParamsInfo>(this.fontTable); }
		}
	
	//	Tracking and parsing font information.
	private readonly ReadOnlyDictionary<int, int> charsetToCodepage;
    private bool firstText;
    private int? index;
    private int? charset;
    private int? codepage;
    private string name;
    private string alternameName;

    public DestinationFontTable()
        : base()
        {
		charsetToCodepage = this.CreateCharsetToCodepageDictionary();

        this.OnControlWord["f"] = delegate(int? param)
			{
			this.Flush(param);
			};

        this.OnControlWord["fcharset"] = delegate(int? param)
			{
			this.charset = param;
			};
        
		this.OnControlWord["cpg"] = delegate(int? param)
			{
			this.codepage = param;
			};

		}

	protected override void DestinationStart()
        {
        fontTable = new Dictionary<int, FontParamsInfo>();
        this.firstText = true;
		}
		
	protected override bool DestinationText(string text)
        {
        // A font entry ends with ';'; only one trailing ';' is removed before the text is stored.
        if (text.EndsWith(";", StringComparison.Ordinal))
            {
            text = text.Substring(0, text.Length - 1);
            }
        // The first text after each \f is the font name; any later text in the same entry becomes
        // the alternate name and overwrites an earlier one.
        if (this.firstText)
            {
            this.firstText = false;
            this.name = text;
            }
        else
            {
            this.alternameName = text;
            }
        return true;
		}

    /// <summary>
    /// The last entry has no following \f to store it, so it is flushed here when the destination
    /// closes.
    /// </summary>
    protected override void DestinationPrepareResults()
        {
        this.Flush(null);
        }

		protected override void DestinationClearResults()
			{
			this.name = null;
			this.alternameName = null;
			fontTable = null;
			}
	//	End of results

    private void Flush(int? newIndex)
        {
        // Nothing is stored before the first \f, because index is still null.
        if (this.index != null)
            {
            // An explicit \cpg wins; otherwise the codepage comes from \fcharset, and an unmapped
            // charset leaves it null.
            if (this.codepage == null && this.charset != null)
                {
                this.codepage = CharsetToCodepage(charset.Value);
                }
            // A repeated font index overwrites the earlier entry.
            fontTable[index.Value] = new FontParamsInfo
                (this.charset, this.codepage, this.name, this.alternameName);
            }

        // Resets the collected values so one font's charset, codepage or names never leak into the
        // next entry.
        this.firstText = true;
        this.index = newIndex;
        this.charset = null;
        this.codepage = null;
        this.name = null;
        this.alternameName = null;
		}

	private int? CharsetToCodepage(int charset)
		{
		int value;
		if (charsetToCodepage.TryGetValue(charset, out value))
			{
			return value;
			}
		else
			{
			return null;
			}
		}

	private ReadOnlyDictionary<int, int> CreateCharsetToCodepageDictionary()
		{
		var dictionary = new Dictionary<int, int>();
		
		//	The charset destination font-table destination maps the field values of character set (\fcharset) keyword to code page numbers.
		//	Character Set	#	CodePage	#	Description
		dictionary[0]		= 1252;		//	ANSI_CHARSET
		// 0 is stored as a real value here, so callers see 0 rather than null for this charset.
		dictionary[1]		= 0;		//	DEFAULT_CHARSET
		dictionary[2]		= 42;		//	SYMBOL_CHARSET
		dictionary[77]		= 10000;	//	MacRoman
		dictionary[78]		= 10001;	//	MacShiftJis
		dictionary[79]		= 10003;	//	MacHangul
		dictionary[80]		= 10008;	//	MacGB2312
		dictionary[81]		= 10002;	//	MacBig5
		dictionary[83]		= 10005;	//	MacHebrew
		dictionary[84]		= 10004;	//	MacArabic
		dictionary[85]		= 10006;	//	MacGreek
		dictionary[86]		= 10081;	//	MacTurkish
		dictionary[87]		= 10021;	//	MacThai
		dictionary[88]		= 10029;	//	MacEastEurope
		dictionary[89]		= 10007;	//	MacRussian
		dictionary[128]		= 932;		//	SHIFTJIS_CHARSET
		dictionary[129]		= 949;		//	HANGEUL_CHARSET
		dictionary[130]		= 1361;		//	JOHAB_CHARSET
		dictionary[134]		= 936;		//	GB2312_CHARSET
		dictionary[136]		= 950;		//	CHINESEBIG5_CHARSET
		dictionary[161]		= 1253;		//	GREEK_CHARSET
		dictionary[162]		= 1254;		//	TURKISH_CHARSET
		dictionary[163]		= 1258;		//	VIETNAMESE_CHARSET
		dictionary[177]		= 1255;		//	HEBREW_CHARSET
		dictionary[178]		= 1256;		//	ARABIC_CHARSET
		dictionary[186]		= 1257;		//	BALTIC_CHARSET
		dictionary[204]		= 1251;		//	RUSSIAN_CHARSET
		dictionary[222]		= 874;		//	THAI_CHARSET
		dictionary[238]		= 1250;		//	EE_CHARSET
		dictionary[254]		= 437;		//	PC437
		dictionary[255]		= 850;		//	OEM
		
		return new ReadOnlyDictionary<int, int>(dictionary);
		}

	}

}
