' Scans HTML text using 1-based InStr and Mid positions, and treats a "<" as a tag start only when
' HTML_ValidTagPos accepts it. The finders pair that "<" with the next ">" from HTML_GetTagEnd and
' return a cElement holding the tag text and its start and end positions. The removal and
' extraction functions call these finders in loops and rebuild the string around those positions.
' Option Compare Text makes the InStr, Like and "=" comparisons here ignore case, so a search for
' "TD" also matches "<td". No state is kept between calls, but HTML_TrimTags and HTML_ExtractTag
' change the caller's variables through ByRef.
Option Compare Text
Module modRALVELIO
    
    ''' <summary>
    ''' Removes vbCrLf line breaks inside each valid tag, from "&lt;" to the next "&gt;", and leaves
    ''' the text between tags alone. The caller's string is changed as well as returned.
    ''' </summary>
    Function HTML_TrimTags(ByRef strHTML As String)
        Dim I As Integer
        Dim j As Integer
        Dim TempTag As String
        I = InStr(strHTML, "<")
        Do Until I = 0
            If HTML_ValidTagPos(strHTML, I) = True Then
                j = HTML_GetTagEnd(strHTML, I)
                If j > I Then
                    TempTag = Mid(strHTML, I, j - I + 1)
                    TempTag = Replace(TempTag, vbCrLf, "")
                    strHTML = Left(strHTML, (I - 1)) & TempTag & Mid(strHTML, (j + 1))
                    ' The next search starts just past the rewritten tag, so the position is
                    ' measured in the shortened string.
                    I = InStr(I + Len(TempTag), strHTML, "<")
                Else
                    ' A "<" with no ">" after it ends the scan, and any later tags stay untouched.
                    I = 0
                End If
            Else
                I = InStr(I + 1, strHTML, "<")
            End If
        Loop
        HTML_TrimTags = strHTML
    End Function
    
    Function HTML_GetTableInfo(ByVal refElement As cElement) As CTableInfo
        Dim objTableInfo As New CTableInfo
        
        objTableInfo.x_Init(refElement)
        
        HTML_GetTableInfo = objTableInfo
    End Function
    
    ''' <summary>
    ''' The result is what the CHTML object's HTML property returns after the flag and the input
    ''' have been assigned to it.
    ''' </summary>
    Public Function HTML_Fix(ByRef HTML As String, Optional IgnoreHeadingStyles As Boolean = True) As String
        Dim objHTML As New CHTML
        
        
        objHTML.IgnoreHeadingStyles = IgnoreHeadingStyles
        objHTML.HTML = HTML
        HTML_Fix = objHTML.HTML
        
        objHTML = Nothing

    End Function
    
    
    Function HTML_CreateElement(ByVal strTag As String, Optional ByRef refCanvas As CCanvas = Nothing) As cElement
        Dim objElement As New cElement
        
        objElement.x_InitTAG(strTag)
        If Not refCanvas Is Nothing Then
            objElement.Canvas = refCanvas
        End If
        
        HTML_CreateElement = objElement
    End Function

    Function HTML_RemoveComments(ByVal strHTML As String) As String
        Dim I As Integer
        Dim j As Integer
        Dim objElement As cElement
        
        'Remove Comment Blocks from HTML
        Do
            objElement = HTML_FindTag(strHTML, "!--")
            If objElement Is Nothing Then Exit Do
            I = objElement.StartPos
            ' The search for "-->" starts at the opener itself, so "<!-->" serves as its own
            ' closer and its five characters are removed.
            j = InStr(I, strHTML, "-->")
            If j > 0 Then
                strHTML = Left(strHTML, (I - 1)) & Mid(strHTML, (j + 3))
            Else
                'MS Word Import Fix - no closing comment char
                strHTML = Left(strHTML, (I - 1))
            End If
        Loop
        HTML_RemoveComments = strHTML
    End Function
    
    Function HTML_ExtractTagBlock(ByVal strHTML As String, ByVal TAG As String) As String
        Dim objStart As cElement
        Dim objEnd As cElement
        Dim lngStart As Integer
        
        ' Returns the text between the first opening tag and the first closing tag after it, with
        ' both tags left out. If there is no closer, the text runs to the end; if there is no
        ' opener, the input is returned unchanged. For "<B>x</B>", lngStart is 4 and the closer
        ' starts at 5, so only "x" is taken.
        objStart = HTML_FindTag(strHTML, TAG)
        If Not objStart Is Nothing Then
        
            'Found Open Tag
            lngStart = objStart.EndPos + 1
            
            objEnd = HTML_FindTag(strHTML, "/" & TAG, lngStart)
            
            If Not objEnd Is Nothing Then
                strHTML = Mid$(strHTML, lngStart, (objEnd.StartPos - lngStart))
            Else
                strHTML = Mid$(strHTML, lngStart)
            End If
        End If
            
        HTML_ExtractTagBlock = strHTML
        
    End Function
    
    Function HTML_RemoveTagBlocks(ByVal strHTML As String, ByVal TAG As String) As String
        Dim objStart As cElement
        Dim objEnd As cElement
        Dim lngStart As Integer
        
        ' Each pass removes the first block, from its opening tag through its closing tag. Nesting
        ' is not tracked. An opener with no closer cuts the string at that opener, so the next
        ' pass finds nothing.
        Do
            objStart = HTML_FindTag(strHTML, TAG)
            If objStart Is Nothing Then Exit Do
            
            'Found Open Tag
            lngStart = objStart.StartPos
            
            objEnd = HTML_FindTag(strHTML, "/" & TAG, lngStart)
            
            If Not objEnd Is Nothing Then
                strHTML = Left$(strHTML, (lngStart - 1)) & Mid$(strHTML, (objEnd.EndPos + 1))
            Else
                strHTML = Left$(strHTML, (lngStart - 1))
            End If
            
        Loop
        
        HTML_RemoveTagBlocks = strHTML
        
    End Function
    
    ''' <summary>
    ''' Reads the name after a valid "&lt;" at x and stops at "&gt;", at a space or at the end of
    ''' the string. x is left on that stop character. For "&lt;TD width=5&gt;" with x = 1, the name
    ''' is "TD" and x ends at 4. If x is not a valid tag start, x is unchanged and no name is set.
    ''' </summary>
    Function HTML_ExtractTag(ByRef HTML As String, ByRef x As Integer) As String
        Dim strTag As String
        Dim c As Integer
        Dim lngWidth As Integer
        Dim lngLength As Integer
        Dim Flag As Boolean
        
        If HTML_ValidTagPos(HTML, x) Then

            lngLength = Len(HTML)
            x = x + 1
            c = x
            ' A ">" or a space directly after "<" gives an empty name.
            Flag = ((Mid$(HTML, x, 1) = ">") Or (Mid$(HTML, x, 1) = " "))
            Do Until Flag
                lngWidth = lngWidth + 1
                x = x + 1
                If x <= lngLength Then
                    Flag = ((Mid$(HTML, x, 1) = ">") Or (Mid$(HTML, x, 1) = " "))
                Else
                    Flag = True
                End If
            Loop
            strTag = Mid$(HTML, c, lngWidth)
        End If
        
        HTML_ExtractTag = strTag
        
    End Function
    
    
    
    ''' <summary>
    ''' Gives the first "&gt;" at or after x, or 0 if there is none. A "&gt;" inside a quoted
    ''' attribute still counts.
    ''' </summary>
    Function HTML_GetTagEnd(ByRef HTML As String, ByVal x As Integer) As Integer
        HTML_GetTagEnd = InStr(x, HTML, ">")
    End Function
    
    ''' <summary>
    ''' Turns "&lt;td&gt;" or " td " into "TD". A leading "/" is kept, so "/td" becomes "/TD".
    ''' </summary>
    Function HTML_GetTagCode(ByVal TAG As String) As String
        TAG = Trim(TAG)
        TAG = Replace(TAG, "<", "")
        TAG = Replace(TAG, ">", "")
        TAG = UCase(TAG)
        HTML_GetTagCode = TAG
    End Function
    
    ''' <summary>
    ''' A "&lt;" is valid when it is not followed by another "&lt;" and it ends an odd-length run of
    ''' "&lt;" characters, which may be separated by spaces. In "a &lt;&lt;b", position 4 fails:
    ''' walking back counts the "&lt;" at 4 and 3, skips the space at 2 and stops at "a", giving an
    ''' even count of 2. An x of 0, or one that is not on a "&lt;", gives False.
    ''' </summary>
    Function HTML_ValidTagPos(ByRef HTML As String, ByVal x As Integer) As Boolean
        Dim strChar1 As String
        Dim lngOpen As Integer
        Dim Flag As Boolean
        
        If x > 0 And Mid$(HTML, x + 1, 1) <> "<" Then
            Flag = (Mid$(HTML, x, 1) <> "<")
            Do Until Flag
                strChar1 = Mid$(HTML, x, 1)
                If strChar1 = "<" Then
                    lngOpen = lngOpen + 1
                End If
                x = x - 1
                If x = 0 Then
                    Flag = True
                Else
                    Flag = (Mid$(HTML, x, 1) <> "<") And (Mid$(HTML, x, 1) <> " ")
                End If
            Loop
        End If
        If lngOpen > 0 Then
           HTML_ValidTagPos = ((lngOpen Mod 2) = 1)
        Else
            HTML_ValidTagPos = False
        End If
        
    End Function
    
    ''' <summary>
    ''' A tag code that ends in a letter or digit is matched as a whole name, so "B" does not find
    ''' "&lt;BR" or "&lt;BODY"; one that ends in a sign, such as "!--", is matched as a prefix.
    ''' Only the first valid match is tried: if it has no "&gt;", Nothing is returned.
    ''' </summary>
    Function HTML_FindTag(ByRef HTML As String, ByVal TAG As String, Optional ByVal dwStartPos As Integer = 0) As cElement
        Dim x As Integer
        Dim objElement As cElement
        Dim y As Integer
        
        TAG = HTML_GetTagCode(TAG)
        x = dwStartPos
        If x < 1 Then x = 1
        Do
            x = InStr(x, HTML, "<" & TAG)
            If x > 0 Then
                ' The name check looks at the character after the code. For "B", the text "<BR>"
                ' is skipped and the search moves on one place, while "<B>" matches. Because of
                ' Option Compare Text, "[A-Z0-9]" also matches lower-case letters.
                If HTML_ValidTagPos(HTML, x) And Not (TAG Like "*[A-Z0-9]" And Mid$(HTML, x + Len(TAG) + 1, 1) Like "[A-Z0-9]") Then
                    y = HTML_GetTagEnd(HTML, x)
                    ' A match with no ">" after it leaves objElement as Nothing.
                    If (y > x) Then
                        objElement = New cElement
                        objElement.x_InitTAG(Mid$(HTML, x, (y - x + 1)))
                        objElement.x_SetPos(x, y)
                    End If
                    Exit Do
                Else
                    x = x + 1
                End If
            Else
                Exit Do
            End If
        Loop
        
        HTML_FindTag = objElement
        
    End Function
    
    ''' <summary>
    ''' Works like HTML_FindTag but accepts the first valid "&lt;" of any name, including closing
    ''' tags and comments.
    ''' </summary>
    Function HTML_FindNextTag(ByRef HTML As String, Optional ByVal dwStartPos As Integer = 0) As cElement
        Dim x As Integer
        Dim objElement As cElement
        Dim y As Integer
        
        x = dwStartPos
        If x < 1 Then x = 1
        Do
            x = InStr(x, HTML, "<")
            If x > 0 Then
                If HTML_ValidTagPos(HTML, x) Then
                    y = HTML_GetTagEnd(HTML, x)
                    If (y > x) Then
                        objElement = New cElement
                        objElement.x_InitTAG(Mid$(HTML, x, (y - x + 1)))
                        objElement.x_SetPos(x, y)
                    End If
                    Exit Do
                Else
                    x = x + 1
                End If
            Else
                Exit Do
            End If
        Loop
        
        HTML_FindNextTag = objElement
        
    End Function
    
    ''' <summary>
    ''' Returns the tag that starts exactly at the start position. Otherwise it returns a text
    ''' element running from the start position up to the character before the next tag. For
    ''' "ab&lt;I&gt;" from 1, the result is the text "ab" at positions 1 to 2.
    ''' </summary>
    Function HTML_FindNextElement(ByRef HTML As String, Optional ByVal dwStartPos As Integer = 0) As cElement
        Dim objElement As cElement
        Dim objNewElement As cElement
        Dim lngLength As Integer
        Dim x As Integer
        
        lngLength = Len(HTML)
        x = dwStartPos
        If x < 1 Then x = 1

        objElement = HTML_FindNextTag(HTML, dwStartPos)
        If Not objElement Is Nothing Then
            If objElement.StartPos = x Then
                HTML_FindNextElement = objElement
            Else
                objNewElement = New cElement
                objNewElement.x_InitText(Mid$(HTML, x, objElement.StartPos - x))
                objNewElement.x_SetPos(x, (objElement.StartPos - 1))
                objElement = objNewElement
            End If
        Else
            ' With no tag left, the rest of the string becomes one text element only when the
            ' start is before the last character; otherwise Nothing is returned.
            If x < lngLength Then
                objNewElement = New cElement
                objNewElement.x_InitText(Mid$(HTML, x))
                objNewElement.x_SetPos(x, Len(HTML))
                objElement = objNewElement
            End If
        End If
        
        HTML_FindNextElement = objElement
        
    End Function
    
    

End Module
