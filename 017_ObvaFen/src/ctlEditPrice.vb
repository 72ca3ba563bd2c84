' Lets the user edit a price entry: a quantity, a unit, a unit price, a price picked from a price
' database, and two expense prices that are either typed in or worked out as a percentage of the
' unit price. Properties pass text straight to and from the child fields, and each edit raises
' PriceDisplayChanged so the host can refresh. Change handlers only warn about bad characters,
' while LostFocus handlers clean the text with FormatText and, for the percentages and the unit
' price, recompute the derived expense prices. GetVSPriceDatabase reads a database path from the
' registry that both enables the picker button and feeds the selection dialog.
Option Strict Off
Option Explicit On

Imports ObvaFen.frmMessageBox
Imports ObvaFen.ShowMessage
Imports Microsoft.VisualBasic.Compatibility
Imports System.Text.RegularExpressions
Imports Velvotro

Partial Friend Class ctlEditPrice
    Inherits System.Windows.Forms.UserControl

    Private mEntity As Entity
    Private mEnabled As Boolean
    Private mInit As Boolean

    ''' <summary>
    ''' Raised with Nothing as its arguments after every change to any field, including changes made
    ''' in code through the properties or by the picker dialog.
    ''' </summary>
    Public Event PriceDisplayChanged(ByVal Sender As Object, ByVal e As EventArgs)

    Private mSfB As RegistryNode

    ''' <summary>
    ''' The loop reaches only text boxes, labels, multi-line text boxes and combos, so btnVSPrice is
    ''' switched separately below.
    ''' </summary>
    Public WriteOnly Property ControlEnabled() As Boolean
        Set(ByVal Value As Boolean)
            Dim ctl As Control
            For Each ctl In Controls
                If TypeOf ctl Is ctlTextBox Or TypeOf ctl Is Label Or TypeOf ctl Is ctlMultiTextBox Or TypeOf ctl Is ctlCombo Then
                    ctl.Enabled = Value
                End If
            Next ctl

            If Value = False Then
                ' The loop has just disabled lblCaption along with the other labels, so it is
                ' re-enabled here to keep the red caption shown.
                lblCaption.Text = My.Resources.ResourceManager.GetString("str" & 428)
                lblCaption.ForeColor = Color.Red
                lblCaption.Enabled = True
                btnVSPrice.Enabled = Value
            Else
                lblCaption.Text = My.Resources.ResourceManager.GetString("str" & 429)
                lblCaption.ForeColor = Color.Black

                ' An empty registry value means no price database is set up, so the picker stays
                ' disabled even when the control is enabled.
                If GetVSPriceDatabase() <> "" Then
                    btnVSPrice.Enabled = True
                Else
                    btnVSPrice.Enabled = False
                End If
            End If
            ' Runs in both branches and overrides whatever the loop set, so the price description
            ' can only be filled through the picker or the VSPriceDesc property.
            ctlVSPriceDesc.Enabled = False
        End Set
    End Property
    Public WriteOnly Property SfB() As RegistryNode
        Set(ByVal Value As RegistryNode)
            mSfB = Value
        End Set
    End Property
    Public Property Quantity() As String
        Get
            Quantity = ctlQuantity.Text
        End Get
        Set(ByVal Value As String)
            ctlQuantity.Text = Value
        End Set
    End Property

    Public ReadOnly Property Unit() As NodeLib.INode
        Get
            Unit = ctlUnit.SelectedItem
        End Get

    End Property
    Public Property UnitPrice() As String
        Get
            UnitPrice = ctlUnitPrice.Text
        End Get
        Set(ByVal Value As String)
            ctlUnitPrice.Text = Value
        End Set
    End Property

    Public Property ExpPrice1() As String
        Get
            ExpPrice1 = ctlExpPrice1.Text
        End Get
        Set(ByVal Value As String)
            ctlExpPrice1.Text = Value
        End Set
    End Property

    Public Property ExpPrice2() As String
        Get
            ExpPrice2 = ctlExpPrice2.Text
        End Get
        Set(ByVal Value As String)
            ctlExpPrice2.Text = Value
        End Set
    End Property

    Public Property ExpPrice1Desc() As String
        Get
            ExpPrice1Desc = ctlExpPrice1Desc.Text
        End Get
        Set(ByVal Value As String)
            ctlExpPrice1Desc.Text = Value
        End Set
    End Property

    Public Property ExpPrice2Desc() As String
        Get
            ExpPrice2Desc = ctlExpPrice2Desc.Text
        End Get
        Set(ByVal Value As String)
            ctlExpPrice2Desc.Text = Value
        End Set
    End Property

    Public Property ExpPricePercentage1() As String
        Get
            ExpPricePercentage1 = ctlExpPercentage1.Text
        End Get
        Set(ByVal Value As String)
            ctlExpPercentage1.Text = Value
            ' Mirrors the LostFocus rule: a non-empty percentage locks the matching expense price
            ' field. The price itself is not recomputed here, only when the percentage or unit
            ' price field loses focus.
            If Value <> "" Then
                ctlExpPrice1.Enabled = False
            Else
                ctlExpPrice1.Enabled = True
            End If

        End Set
    End Property
    ''' <summary>
    ''' Same rule as ExpPricePercentage1, applied to the second percentage and the second expense
    ''' price.
    ''' </summary>
    Public Property ExpPricePercentage2() As String
        Get
            ExpPricePercentage2 = ctlExpPercentage2.Text
        End Get
        Set(ByVal Value As String)
            ctlExpPercentage2.Text = Value

            If Value <> "" Then
                ctlExpPrice2.Enabled = False
            Else
                ctlExpPrice2.Enabled = True
            End If

        End Set
    End Property


    Public Property VSPrice() As String
        Get
            VSPrice = ctlVSPrice.Text
        End Get
        Set(ByVal Value As String)
            ctlVSPrice.Text = Value
        End Set
    End Property
    Public Property VSPriceID() As String
        Get
            VSPriceID = ctlVSPriceID.Text
        End Get
        Set(ByVal Value As String)
            ctlVSPriceID.Text = Value
        End Set
    End Property
    Public Property VSPriceDesc() As String
        Get
            VSPriceDesc = ctlVSPriceDesc.Text
        End Get
        Set(ByVal Value As String)
            ctlVSPriceDesc.Text = Value
        End Set
    End Property


    ''' <summary>
    ''' With a selected node, ctlUnit gets that node and True; without one it gets Nothing and
    ''' False.
    ''' </summary>
    Public Sub SetUnit(ByVal refRoot As RegistryNode, Optional ByVal SelectedNode As RegistryNode = Nothing)

        If Not IsNothing(SelectedNode) Then
            ctlUnit.SetRootItem(refRoot, SelectedNode, True)
        Else
            ctlUnit.SetRootItem(refRoot, Nothing, False)
        End If
    End Sub

    Private Sub SetLanguage()
        lblQuantity.Text = My.Resources.ResourceManager.GetString("str" & 430)
        lblUnitPrice.Text = My.Resources.ResourceManager.GetString("str" & 431)
        lblVSPrice.Text = My.Resources.ResourceManager.GetString("str" & 432)
        lblVSPriceDesc.Text = My.Resources.ResourceManager.GetString("str" & 433)
        lblExpPrice1.Text = My.Resources.ResourceManager.GetString("str" & 434)
        lblExpPrice1Desc.Text = My.Resources.ResourceManager.GetString("str" & 435)
        lblExpPrice2.Text = My.Resources.ResourceManager.GetString("str" & 436)
        lblExpPrice2Desc.Text = My.Resources.ResourceManager.GetString("str" & 437)
        lblAs.Text = My.Resources.ResourceManager.GetString("str" & 438)
        lblAs2.Text = My.Resources.ResourceManager.GetString("str" & 439)
        lblExpPercentage1.Text = My.Resources.ResourceManager.GetString("str" & 440)
        lblExpPercentage2.Text = My.Resources.ResourceManager.GetString("str" & 441)
        btnVSPrice.Text = My.Resources.ResourceManager.GetString("str" & 442)
    End Sub

    ''' <summary>
    ''' Passes the stored path and the current ID to the dialog before checking Success, so the
    ''' dialog gets both before it decides whether it can open.
    ''' </summary>
    Private Sub btnVSPrice_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnVSPrice.Click
        Dim strVSPriceDatabase As String
        strVSPriceDatabase = GetVSPriceDatabase()

        frmVSPriceSelect.VSPriceDatabasePath = strVSPriceDatabase
        frmVSPriceSelect.VSPriceID = ctlVSPriceID.Text
        If frmVSPriceSelect.Success = True Then
            frmVSPriceSelect.ShowDialog()
            ' The three fields are copied only when the user did not cancel. Each assignment fires
            ' its own Change handler, so PriceDisplayChanged is raised once per field.
            If frmVSPriceSelect.Cancel = False Then
                ctlVSPrice.Text = frmVSPriceSelect.VSPrice
                ctlVSPriceDesc.Text = frmVSPriceSelect.VSPriceDesc
                ctlVSPriceID.Text = frmVSPriceSelect.VSPriceID
            End If
            frmVSPriceSelect.Close()
        End If
    End Sub

    Private Sub ctlExpPercentage1_Change(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles ctlExpPercentage1.Change
        ' Validation only shows a warning. The text is not reverted and the event is still raised.
        validatePercentage(ctlExpPercentage1.Text)
        RaiseEvent PriceDisplayChanged(Me, Nothing)
    End Sub
    Private Sub ctlExpPercentage1_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ctlExpPercentage1.LostFocus
        ctlExpPercentage1.Text = FormatText(ctlExpPercentage1.Text)
        ' Both fields must be non-empty. For example, unit price 200 and percentage 15 give 200 *
        ' (15 / 100) = 30, and the price field is then locked. If either is empty, the price is
        ' unlocked for manual entry and keeps its previous text.
        If ctlExpPercentage1.Text <> "" And ctlUnitPrice.Text <> "" Then
            ctlExpPrice1.Text = CStr(CDbl(ctlUnitPrice.Text) * (CDbl(ctlExpPercentage1.Text) / 100))
            ctlExpPrice1.Enabled = False
        Else
            ctlExpPrice1.Enabled = True
        End If

    End Sub

    Private Sub ctlExpPercentage2_Change(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles ctlExpPercentage2.Change
        validatePercentage(ctlExpPercentage2.Text)
        RaiseEvent PriceDisplayChanged(Me, Nothing)
    End Sub

    Private Sub ctlExpPercentage2_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ctlExpPercentage2.LostFocus
        ctlExpPercentage2.Text = FormatText(ctlExpPercentage2.Text)

        If ctlExpPercentage2.Text <> "" And ctlUnitPrice.Text <> "" Then
            ctlExpPrice2.Text = CStr(CDbl(ctlUnitPrice.Text) * (CDbl(ctlExpPercentage2.Text) / 100))
            ctlExpPrice2.Enabled = False
        Else
            ctlExpPrice2.Enabled = True
        End If

    End Sub

    Private Sub ctlExpPrice1_Change(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles ctlExpPrice1.Change
        ValidateText(ctlExpPrice1.Text)
        RaiseEvent PriceDisplayChanged(Me, Nothing)
    End Sub
    Private Sub ctlExpPrice1_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ctlExpPrice1.LostFocus
        ctlExpPrice1.Text = FormatText(ctlExpPrice1.Text)
    End Sub
    Private Sub ctlExpPrice1Desc_Change(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles ctlExpPrice1Desc.Change
        RaiseEvent PriceDisplayChanged(Me, Nothing)
    End Sub
    Private Sub ctlExpPrice2_Change(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles ctlExpPrice2.Change
        ValidateText(ctlExpPrice2.Text)
        RaiseEvent PriceDisplayChanged(Me, Nothing)
    End Sub
    Private Sub ctlExpPrice2_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ctlExpPrice2.LostFocus
        ctlExpPrice2.Text = FormatText(ctlExpPrice2.Text)
    End Sub
    Private Sub ctlExpPrice2Desc_Change(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles ctlExpPrice2Desc.Change
        RaiseEvent PriceDisplayChanged(Me, Nothing)
    End Sub

    Private Sub ctlQuantity_Change(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles ctlQuantity.Change
        ValidateText(ctlQuantity.Text)
        RaiseEvent PriceDisplayChanged(Me, Nothing)
    End Sub

    Private Sub ctlUnit_ItemSelected(ByVal Sender As System.Object, ByVal e As ObvaFen.ctlCombo.ItemSelectedEventArgs) Handles ctlUnit.ItemSelected
        Dim refItem As NodeLib.INode
        refItem = e.refItem
        RaiseEvent PriceDisplayChanged(Me, Nothing)
    End Sub


    Private Sub ctlUnitPrice_Change(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles ctlUnitPrice.Change
        ValidateText(ctlUnitPrice.Text)
        RaiseEvent PriceDisplayChanged(Me, Nothing)
    End Sub
    Private Sub ctlUnitPrice_LostFocus(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles ctlUnitPrice.LostFocus
        ' Formatting comes first so the percentage handlers below convert the cleaned text;
        ' calling them then recomputes both expense prices from the new unit price.
        ctlUnitPrice.Text = FormatText(ctlUnitPrice.Text)
        ctlExpPercentage1_LostFocus(eventSender, eventArgs)
        ctlExpPercentage2_LostFocus(eventSender, eventArgs)
    End Sub

    Private Sub ctlVSPrice_Change(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles ctlVSPrice.Change
        ValidateText(ctlVSPrice.Text)
        RaiseEvent PriceDisplayChanged(Me, Nothing)
    End Sub
    Private Sub ctlVSPrice_LostFocus(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles ctlVSPrice.LostFocus
        ctlVSPrice.Text = FormatText(ctlVSPrice.Text)
    End Sub

    Private Sub ctlVSPriceDesc_Change(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles ctlVSPriceDesc.Change
        RaiseEvent PriceDisplayChanged(Me, Nothing)
    End Sub
    Private Sub ctlVSPriceID_Change(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles ctlVSPriceID.Change
        RaiseEvent PriceDisplayChanged(Me, Nothing)
    End Sub

    Private Sub UserControl_Initialize()
        SetLanguage()
    End Sub
    ''' <summary>
    ''' Accepts digits and at most one comma. The warnings are per character: a letter warns at each
    ''' position where it occurs, and text such as 1,2,3 warns once at each of its two commas
    ''' because the first and last comma positions differ.
    ''' </summary>
    Private Sub ValidateText(ByVal strText As String)
        Dim i As Short
        Dim [char] As String

        For i = 1 To Len(strText)
            [char] = Mid(strText, i, 1)
            If ([char] < "0" Or [char] > "9") And [char] <> "," Then
                MsgBox(My.Resources.ResourceManager.GetString("str" & 443), MsgBoxStyle.Exclamation)
            ElseIf [char] = "," Then
                If InStr(strText, ",") <> InStrRev(strText, ",") Then
                    MsgBox(My.Resources.ResourceManager.GetString("str" & 444), MsgBoxStyle.Exclamation)
                End If
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Only digits are allowed, up to three characters. A longer text such as 1000 triggers the
    ''' warning at every character, four times here.
    ''' </summary>
    Private Sub validatePercentage(ByVal strText As String)
        Dim i As Short
        Dim [char] As String

        For i = 1 To Len(strText)
            [char] = Mid(strText, i, 1)
            If [char] < "0" Or [char] > "9" Or Len(strText) > 3 Then
                MsgBox(My.Resources.ResourceManager.GetString("str" & 445), MsgBoxStyle.Exclamation)
            End If
        Next i
    End Sub
    ''' <summary>
    ''' Keeps only the digits 0-9 and the decimal comma, and rounds to a whole number. Text with
    ''' nothing left becomes an empty string, and callers treat that as "no value".
    ''' </summary>
    Private Function FormatText(ByVal strText As String) As String
        Dim decNumber As Double

        ' The ^, alternative removes a comma only when it is the very first character of the
        ' input, so ",5" becomes "5".
        strText = Regex.Replace(strText, "[^0-9,]|^,", "")

        If strText = "" Then
            FormatText = strText
        Else
            ' Val reads up to the first character that is not part of a number, so "1,2,3" becomes
            ' "1.2.3" and yields 1.2.
            decNumber = Val(Replace(strText, ",", "."))
            ' Math.Round with no mode rounds halves to even: 12.6 gives 13 but 12.5 gives 12, and
            ' CStr then returns "13" or "12" with no decimals.
            decNumber = Math.Round(decNumber, 0)
            FormatText = CStr(decNumber)
        End If
    End Function

    Private Function GetVSPriceDatabase() As String
        Dim Regreader As KernelRegistry.RegistryServices = New KernelRegistry.RegistryServices
        Dim strKey As String

        Const hKey As KernelRegistry.Enums.enmRegRoot = -2147483647 'HKEY_CURRENT_USER
        Const subKey As String = "\Software\VB and VBA Program Settings\EdbPriserBD\frmVSBD"
        Const strValue As String = "sSti"

        ' The value is returned as it was read. Callers treat an empty result as no database and
        ' otherwise use it as the path handed to frmVSPriceSelect.
        strKey = KernelRegistry.RegistryServices.RegReadValue(hKey, subKey, strValue)
        Regreader = Nothing

        GetVSPriceDatabase = strKey

    End Function

End Class
