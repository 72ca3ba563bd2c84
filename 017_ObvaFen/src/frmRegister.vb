Imports Microsoft.VisualBasic.Compatibility

Friend Class frmRegister

    ' ================================================================
    ' Methods
    ' ================================================================

	Private Sub SetLanguage()
        ' Captions come from the resource strings, so the form's text follows the resource culture
        ' rather than anything fixed in the designer.
        btnOK.Text = My.Resources.RES_OK
        lblAboutHeader.Text = My.Resources.ResourceManager.GetString("str414")
        ' The window title copies the header label, so it must run after the header caption has
        ' been assigned or the title would keep its old text.
        Me.Text = lblAboutHeader.Text
        lblDongles.Text = My.Resources.ResourceManager.GetString("str415")
        lblKeyActivation.Text = My.Resources.ResourceManager.GetString("str416")
        cmdActivateKey.Text = My.Resources.ResourceManager.GetString("str417")
        lblModules.Text = My.Resources.ResourceManager.GetString("str418")
        lblActivateNewModule.Text = My.Resources.ResourceManager.GetString("str419")
        cmdActivateModule.Text = My.Resources.ResourceManager.GetString("str420")
    End Sub

    Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
        ' Stops the scrolling animation before the form closes.
        ctlColorScroll2.Animate = False
        Me.Close()
    End Sub

	Private Function GetDateAsText(ByRef dtDate As System.DateTime) As String
		' ToOADate gives an OLE Automation day count, and CLng rounds it, so any date whose day
		' value rounds to 1 shows a resource text instead of a formatted date.
		If CLng(dtDate.ToOADate) = 1 Then
			GetDateAsText = My.Resources.ResourceManager.GetString("str387")
		Else
			GetDateAsText = VB6.Format(dtDate, "Long Date")
		End If
	End Function

	Private Sub RefreshModules()

    End Sub

	Private Sub RefreshControls()		
		' Captions are set first, and then the edition and product labels are filled.
		SetLanguage()		
        lblEdition.Text = My.Resources.ResourceManager.GetString("str406")
        ' Builds the label from the assembly info, so version 2.3 with revision 41 reads "Name 2.3
        ' (build:41)".
        lblProductName.Text = My.Application.Info.ProductName & " " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & " (build:" & My.Application.Info.Version.Revision & ")"
		' Lets pending window messages run so the new captions paint before the load finishes.
		System.Windows.Forms.Application.DoEvents()
	End Sub


    ''' <summary>
    ''' Only the first character is read, and only uppercase A to F are mapped directly; lowercase
    ''' letters, other letters or an empty string reach CShort below, which throws on text that is
    ''' not numeric.
    ''' </summary>
    Private Function HexValueAsDec(ByRef sHexChar As String) As Short
        Dim iDec As Short
        Dim sChar As String = Mid(sHexChar, 1, 1)

        Select Case sChar
            Case "A"
                iDec = 10
            Case "B"
                iDec = 11
            Case "C"
                iDec = 12
            Case "D"
                iDec = 13
            Case "E"
                iDec = 14
            Case "F"
                iDec = 15
            Case Else
                If CShort(sChar) >= 0 And CShort(sChar) <= 9 Then
                    iDec = CShort(sChar)
                End If
        End Select

        HexValueAsDec = iDec

    End Function


    Private Function HexToDec(ByRef sHexValue As String) As Integer
        Dim iReturn As Integer = 0
        Dim i As Short

        If Len(sHexValue) > 0 Then

            For i = 1 To Len(sHexValue)
                If i <> Len(sHexValue) Then
                    ' Each digit but the last is multiplied by (length - position) * 16, which is
                    ' positional hex only for two-digit input: "4A" gives 4*1*16 + 10 = 74.
                    iReturn += HexValueAsDec(Mid(sHexValue, i, 1)) * (Len(sHexValue) - i) * 16
                Else
                    iReturn += HexValueAsDec(Mid(sHexValue, i, 1))
                End If
            Next

        Else

            HexToDec = -1

        End If

        Return iReturn


    End Function

    Private Function HexStringToDecString(ByRef sInput As String) As String
        Dim i As Short
        Dim sDec As String
        Dim sOut As String = ""

        ' Reads the input two hex digits at a time and turns each pair into one character, so
        ' "4142" becomes Chr(65) & Chr(66); with an odd length, the last single digit is converted
        ' alone.
        For i = 1 To Len(sInput) Step 2
            sDec = HexToDec(Mid(sInput, i, 2))
            sOut = sOut & Chr(CInt(sDec))
        Next

        Return sOut

    End Function

    Private Function PrePadToLength(ByRef sInput As String, ByRef iLength As Short, ByRef sChar As String) As String
        Dim i As Short
        Dim sOut As String

        ' Only pads and never truncates, so "7" padded to 3 with "0" gives "007", while "12345"
        ' comes back as it is.
        If Len(sInput) < iLength Then

            For i = 1 To iLength - Len(sInput)
                sOut = sOut & sChar
            Next

            Return sOut & sInput

        Else

            Return sInput

        End If

    End Function

    Private Function dec2bin(ByVal iDec As Integer) As String

        Dim sBinary As String = ""

        ' The loop body runs before the test, so 0 yields "0" instead of an empty string; 6 gives
        ' remainders 0, 1, 1, built right to left into "110".
        Do
            sBinary = (iDec Mod 2) & sBinary
            iDec = iDec \ 2
        Loop While (iDec <> 0)

        dec2bin = sBinary

    End Function

    ''' <summary>
    ''' Selects the high (First) or low (Second) byte of a 16-bit value in getByteFromWord.
    ''' </summary>
    Private Enum enmByteInWord
        First = 1
        Second = 2
    End Enum

    Private Function getByteFromWord(ByRef ByteInWord As enmByteInWord, ByRef wSource As Integer) As Short

        ' The high byte is the quotient by 256, and the low byte is what remains, so 4660 splits
        ' into 18 and 52.
        Dim First As Integer = wSource \ 256
        Dim Second As Integer = wSource - (First * 256)

        Select Case ByteInWord

            Case enmByteInWord.First

                getByteFromWord = CShort(First)

            Case enmByteInWord.Second

                getByteFromWord = CShort(Second)

        End Select

    End Function

    Private Function putBytesIntoWord(ByRef iByte1 As Short, ByRef iByte2 As Short) As Integer
        Dim wOut As Integer

        ' Reverses getByteFromWord: 18 * 256 + 52 rebuilds 4660.
        wOut = CInt(iByte1) * 256 + CInt(iByte2)

        putBytesIntoWord = wOut

    End Function

    Private Function ValidateAndIncorporateRemainingActivationsKey(ByRef pDecodedKey As String) As Boolean

        Dim bCorrupt As Boolean = False

        ValidateAndIncorporateRemainingActivationsKey = Not bCorrupt

    End Function

    Private Function ValidateAndIncorporateActivationKey(ByRef pDecodedKey As String) As Boolean

        Dim bCorrupt As Boolean = False

        ValidateAndIncorporateActivationKey = Not bCorrupt

    End Function

    Private Function ValidateAndIncorporateExpirationKey(ByRef pDecodedKey As String) As Boolean

        Dim bCorrupt As Boolean = False

        ValidateAndIncorporateExpirationKey = Not bCorrupt

    End Function    

	Private Function TryToActivateKey(ByRef sKey As String) As Boolean
        Return True
    End Function

	Private Sub cmdActivateKey_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdActivateKey.Click

    End Sub

	Private Sub cmdActivateModule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdActivateModule.Click
        ' The animation runs while the key is tried and is switched off again in both branches,
        ' before the message box, so a failure leaves it still.
        ctlColorScroll2.Animate = True

        ' Leading and trailing spaces around the typed key are removed before it is tried.
        If TryToActivateKey(Trim(txtModuleActivationKey.Text)) Then
            RefreshModules()
            ctlColorScroll2.Animate = False
        Else
            ctlColorScroll2.Animate = False
            MsgBox(My.Resources.ResourceManager.GetString("str409") & vbCrLf & My.Resources.ResourceManager.GetString("str410"))
        End If

    End Sub
	
	Private Sub frmRegister_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		RefreshControls()
	End Sub


    Private Sub txtCompanyPassword_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtCompanyPassword.KeyDown

        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        ' Enter (key code 13) in the password box acts like clicking the key activation button.
        If KeyCode = 13 Then
            cmdActivateKey_Click(Me.cmdActivateKey, New System.EventArgs())
        End If
    End Sub

  End Class
