Option Explicit On
Option Strict On
''' <summary>
''' Konstanter der bruges i eksport pakken.
''' </summary>
Public Class ExportConstants
    'Foerst alle constants til TORTALIN
    Public Const BipsdocumentTag = "bipsdocument"
    ''' <summary>
    ''' This Const has no As clause, so its type is inferred from the string literal as String. The
    ''' same applies to KolofonTag, ForordTag and IntroduktionTag.
    ''' </summary>
    Public Const StamdataTag = "stamdata"

    Public Const mSectionTag As String = "afsnit"
    Public Const mSectionAttrHeading As String = "overskrift"

    ' Bruges til både stykke- og kolonnemodel
    Public Const ColumnTypeBeginTag As String = "ColumnTypeBegin"
    ''' <summary>
    ''' This tag closes the section opened by ColumnTypeBeginTag in both the paragraph model and the
    ''' column model.
    ''' </summary>
    Public Const ColumnTypeEndTag As String = "ColumnTypeEnd"

    'For at kunne skelne stykke- og kolonnemodel vil vi bruge navngivningen fra XML-eksporten i TORTALIN
    Public Const mBasisColumnTag As String = "basistekst" 'Tagget der bruges i basisikke beskrivelsestekster i XML-eksporten.
    Public Const mDescriptionsStartTag As String = "beskrivelser" 'Tagget der bruges til at indikere begyndelsen på en beskrivelse i XML-eksporten.
    ''' <summary>
    ''' Each end tag is its start tag prefixed with "/", so a renamed start tag needs the same
    ''' change here.
    ''' </summary>
    Public Const mDescriptionsEndTag As String = "/beskrivelser"

    Public Const mBuildingpartAttribute As String = "bygningsdel"

    'Tabeller
    Public Const mTableTag As String = "table"
    Public Const mTableEndTag As String = "/table"
    Public Const RowcountTag As String = "rowcount"
    Public Const VertikaleksportTag As String = "vertikaleksport"

    Public Const mRowTag As String = "row"
    Public Const mRowEndTag As String = "/row"
    Public Const RowspanTag As String = "rowspan"

    Public Const mColTag As String = "col"
    Public Const mColEndTag As String = "/col"
    Public Const ColspanTag As String = "colspan"
    Public Const WidthTag As String = "width"

    'Kilder
    Public Const UriTag As String = "uri"
    Public Const TitleTag As String = "title"
    Public Const RessourceTag As String = "ressource"

    Public Const mParagraphTag As String = "paragraf"
    Public Const mParagraphEndTag As String = "/paragraf"
    Public Const mTextIndentTag As String = "textIndent"
    Public Const mMarginLeftTag As String = "marginLeft"

    Public Const mAlign As String = "align"

    ' Lister
    Public Const ListTag As String = "liste"
    Public Const ListEndTag As String = "/liste"
    Public Const mListAttrType As String = "type"
    Public Const Listtypebullet As String = "b" 'Bullets 
    Public Const Listtypealphabetic As String = "a" 'A,B,C
    ''' <summary>
    ''' The numerical list type is the string "1", not a number, like the other single-character
    ''' type codes.
    ''' </summary>
    Public Const ListTypenumerical As String = "1" ' 1,2,3
    Public Const mListAttrStart As String = "start"

    Public Const mListItemTag As String = "listepunkt"
    Public Const mListItemEndTag As String = "/listepunkt"

    Public Const mNewLineTag As String = "nylinje"
    Public Const mNewPageTag As String = "nyside"
    Public Const mNoBreakSpace As String = "nobreakspace"

    Public Const mTextStartTag As String = "tekst"
    Public Const mTextEndTag As String = "/tekst"
    Public Const mTextContentTag As String = "tekstIndhold"

    ' Billede
    Public Const mImageTag As String = "billede"
    Public Const ScaleheightTag As String = "scaleheight"
    Public Const ScalewidthTag As String = "scalewidth"
    Public Const PicwgoalTag As String = "picwgoal"
    Public Const PichgoalTag As String = "pichgoal"
    Public Const DataTag As String = "data"

    Public Const mBoldTag As String = "bold"
    Public Const mItalicTag As String = "italic"
    Public Const mUnderlineTag As String = "underline"
    Public Const mDoubleUnderlineTag As String = "doubleunderline"
    Public Const mSubscriptTag As String = "subscript"
    Public Const mSuperscriptTag As String = "superscript"
    Public Const mStrikeTag As String = "strike"
    Public Const Font As String = "fontfamily"
    Public Const FontSize As String = "fontsize"
    Public Const FontBackground As String = "fontbackground"
    Public Const FontForeground As String = "fontforeground"

    ' Side tags
    Public Const mPrefaceChapterBeginTag As String = "prefacechapterbegin"
    ''' <summary>
    ''' The preface tags pair through "begin" and "end" suffixes rather than a "/" prefix.
    ''' </summary>
    Public Const mPrefaceChapterEndTag As String = "prefacechapterend"
    Public Const KolofonTag = "kolofon"
    Public Const ForordTag = "forord"
    Public Const IntroduktionTag = "introduktion"

    Public Const AutoTextTag As String = "autotexttag"
    Public Const ReplaceAutoText As String = "replaceautotext"

    Public Const mPrefaceColumnTag As String = "prefacetext"

    ''' <summary>
    ''' Returnerer listen af TORTALIN kolonner for den angivne eksporttype.
    ''' </summary>
    Public Shared Function GetTortalinColumns(ByVal tortalinExportType As String) As List(Of String)
        Dim listTortalinColumns As New List(Of String)
        ' Each TORTALINColumns line has the form "type;col1,col2,...". For example, "A;x,y" with
        ' tortalinExportType "A" yields the list x, y. If no line matches, an empty list is returned.
        For Each strLine As String In My.Settings.TORTALINColumns
            Dim lineParts As String() = strLine.Split(";"c)
            If tortalinExportType = lineParts(0) Then
                ' Only the matching line is split a second time, so that line must contain a ";"
                ' or lineParts(1) is out of range. Spaces around the commas are kept in the column
                ' names.
                Dim listColumns As String() = lineParts(1).Split(","c)
                Dim singleColumn As String
                For Each singleColumn In listColumns
                    listTortalinColumns.Add(singleColumn)
                Next
                ' Only the first line with a matching type is used, and later lines for the same
                ' type are ignored.
                Exit For
            End If
        Next
        Return listTortalinColumns
    End Function
    ''' <summary>
    ''' Returnerer den kolonne navn som bliver brugt i TORTALIN wizarden når eksporten eksporterer.
    ''' Desuden bliver den også brugt som key i kolonne opsætningen i Velvotro.
    ''' Hvis ingen navn i Velvotro modelen svarer til navnet så returneres tom streng.
    ''' </summary>
    Public Shared Function PropKeyFromReadDescr(ByVal description As String) As String
        Dim propKey As String = ""
        ' Each textTypes line has the form "description;propKey;colTag". The three lookups below
        ' all read this same setting, so changing the field order breaks all of them.
        For Each strLine As String In My.Settings.textTypes
            Dim lineparts As String() = strLine.Split(";"c)
            ' The first matching line wins, and an empty string is returned when nothing matches.
            If description = lineparts(0) Then
                propKey = lineparts(1)
                Exit For
            End If
        Next
        Return propKey
    End Function

    ''' <summary>
    ''' Returnerer den kolonne som den givne kolonne skal vises i i TORTALIN-modellen.
    ''' Hvis ingen kolonner passer med kolonnenavnet, så bliver det tomme kolonne returnet.
    ''' </summary>
    Public Shared Function ColTagFromReadDescr(ByVal description As String) As String
        Dim colTag As String = ""
        ' Returns the third field, so a matching line must hold at least three ";"-separated
        ' parts.
        For Each strLine As String In My.Settings.textTypes
            Dim lineParts As String() = strLine.Split(";"c)
            If description = lineParts(0) Then
                colTag = lineParts(2)
                Exit For
            End If
        Next
        Return colTag
    End Function

    ''' <summary>
    ''' Returnerer den kolonne som den givne properykey skal høre til i outputtet. 
    ''' Dette skal bruges i .Exportfilerne i wizarden.
    ''' </summary>
    Public Shared Function ColTagFromPropKey(ByVal propKey As String) As String
        ' Matches on the second field, the property key, not on the description. With the line
        ' "Murværk;mur;basistekst", passing "mur" returns "basistekst".
        Dim colTag As String = ""
        For Each strLine As String In My.Settings.textTypes
            Dim lineParts As String() = strLine.Split(";"c)
            If propKey = lineParts(1) Then
                colTag = lineParts(2)
                Exit For
            End If
        Next
        Return colTag
    End Function

    ''' <summary>
    ''' Groups the tag names used inside the stamdata section, with TORTALIN fields and user fields
    ''' split into nested classes.
    ''' </summary>
    Public Class Stamdata
        Public Const ArbejdeTag As String = "arbejde"
        Public Const BeskrivelsestitelTag As String = "beskrivelsestitel"
        Public Const TimestampTag As String = "timestamp"
        Public Const DoctypeTag As String = "doctype"
        ' stamdata
        Public Const BipsstamdataTag As String = "bipsstamdata"
        Public Const BrugerstamdataTag As String = "brugerstamdata"

        Public Class Bipsstamdata
            Public Const PublikationsnummerTag As String = "publikationsnummer"
            Public Const PublikationsmaanedTag As String = "publikationsmaaned"
            Public Const PublikationsdagTag As String = "publikationsdag"
            Public Const IsbnTag As String = "isbn"
        End Class
        Public Class Brugerstamdata

            Public Const EntrepriseTag As String = "entreprise"
            Public Const RevisionsidTag As String = "revisionsid"
            Public Const RevisionsdatoTag As String = "revisionsdato"
            Public Const UdgivelsesdatoTag As String = "udgivelsesdato"
            Public Const FirmaTag As String = "firma"
            Public Const BygherreTag As String = "bygherre"
            Public Const ByggesagTag As String = "byggesag"
            Public Const UdarbejdetTag As String = "udarbejdet"
            Public Const GodkendtTag As String = "godkendt"
            Public Const KontrolTag As String = "kontrol"
        End Class
    End Class
End Class
