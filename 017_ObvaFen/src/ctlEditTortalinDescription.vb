' Edits a description entity's properties through child controls: work type, an optional second
' project and work pair, a B-number prefix, publication month, year and day, and an ISBN, while an
' embedded ctlEditDocument edits chapters. SetEntity copies entity values into the controls with
' mInit set to True, so the change handlers skip their write-back while it loads. Once mInit is
' False, each control's change event writes its value straight into the entity's Properties. Month
' and year changes rebuild the day list through UpdateDays, and item actions from child controls
' are re-raised as this control's own ItemAction event.
Imports Velvotro
Imports NodeLib

Friend Class ctlEditTortalinDescription
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Carries the node and action code copied unchanged from a child control's event arguments, so
    ''' listeners see one event type whichever child raised it.
    ''' </summary>
    <System.Runtime.InteropServices.ProgId("ItemActionEventArgs_NET.ItemActionEventArgs")> _
    Public NotInheritable Class ItemActionEventArgs
        Inherits EventArgs
        Public refItem As INode
        Public dwAction As Integer
        Public Sub New(ByVal refItem As INode, ByVal dwAction As Integer)
            Me.refItem = refItem
            Me.dwAction = dwAction
        End Sub
    End Class

    Private mEntity As IEntity
    ''' <summary>
    ''' True while SetEntity is copying values into the controls; every handler that writes to
    ''' mEntity checks it so that loading does not write values back.
    ''' </summary>
    Private mInit As Boolean
    ''' <summary>
    ''' Set to True at the end of every SetEntity call, even when the entity passed in is Nothing.
    ''' </summary>
    Private mEntitySet As Boolean = False
    Public Event ItemAction(ByVal Sender As Object, ByVal e As ItemActionEventArgs)


    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Must follow InitializeComponent, because SetLanguage fills combo boxes that the designer
        ' code creates.
        UserControl_Initialize()

    End Sub

    Public Sub OpenInNewPanel(ByVal link As Link)
        Me.ctlEditDocument.OpenInNewPanel(link)
    End Sub
    ''' <summary>
    ''' After re-raising, it reloads every control from the current entity, because the action may
    ''' have changed the nodes the combos list.
    ''' </summary>
    Private Sub ddEnterprise_ItemAction(ByVal Sender As Object, ByVal e As ctlCombo.ItemActionEventArgs)
        RaiseEvent ItemAction(Me, New ItemActionEventArgs(e.refItem, e.dwAction))
        Call SetEntity(mEntity)
    End Sub

    Private Sub ctlEditDocument_ItemAction(ByVal Sender As Object, ByVal e As ObvaFen.ctlEditDocument.ItemActionEventArgs)
        RaiseEvent ItemAction(Me, New ItemActionEventArgs(e.refItem, e.dwAction))
    End Sub

    ''' <summary>
    ''' Skipped during SetEntity, when SetRootItem preselects the stored node, so loading cannot
    ''' overwrite PROP_WORKTYPE.
    ''' </summary>
    Private Sub ddEnterprise_ItemSelected(ByVal Sender As Object, ByVal e As ctlCombo.ItemSelectedEventArgs) Handles ddEnterprise.ItemSelected
        If Not mInit Then
            mEntity.Properties.Item("PROP_WORKTYPE").Value = e.refItem
        End If
    End Sub

    ''' <summary>
    ''' The getter reports only the document editor's state, while the setter also hides and
    ''' disables the enterprise combo, which SetEntity then checks before loading the work-type
    ''' lists.
    ''' </summary>
    Public Property ControlEnabled() As Boolean
        Get
            ControlEnabled = Me.ctlEditDocument.ControlEnabled
        End Get
        Set(ByVal Value As Boolean)
            Me.ctlEditDocument.ControlEnabled = Value
            ddEnterprise.Visible = Value
            ddEnterprise.Enabled = Value
        End Set
    End Property

    Public ReadOnly Property MinHeight() As Integer
        Get
            MinHeight = 5955
        End Get
    End Property


    Private Sub SetLanguage()
        lblEnterprise.Text = My.Resources.RES_CHOOSE_WORK
        lblBTal.Text = My.Resources.RES_BNUM
        lblPubDag.Text = My.Resources.RES_DAY_OF_PUBLICATION
        lblPubMaaned.Text = My.Resources.RES_MONTH_OF_PUBLICATION
        lblPubAar.Text = My.Resources.RES_YEAR_OF_PUBLICATION

        ComboBoxMaaned.Items.Add(My.Resources.RES_JANUARY)
        ComboBoxMaaned.Items.Add(My.Resources.RES_FEBRUARY)
        ComboBoxMaaned.Items.Add(My.Resources.RES_MARCH)
        ComboBoxMaaned.Items.Add(My.Resources.RES_APRIL)
        ComboBoxMaaned.Items.Add(My.Resources.RES_MAY)
        ComboBoxMaaned.Items.Add(My.Resources.RES_JUNE)
        ComboBoxMaaned.Items.Add(My.Resources.RES_JULY)
        ComboBoxMaaned.Items.Add(My.Resources.RES_AUGUST)
        ComboBoxMaaned.Items.Add(My.Resources.RES_SEPTEMBER)
        ComboBoxMaaned.Items.Add(My.Resources.RES_OCTOBER)
        ComboBoxMaaned.Items.Add(My.Resources.RES_NOVEMBER)
        ComboBoxMaaned.Items.Add(My.Resources.RES_DECEMBER)
        ' January is the default until SetEntity selects the stored month.
        ComboBoxMaaned.SelectedItem = ComboBoxMaaned.Items(0)

        Dim intCtr As Integer
        ' Lists eleven years, the current one and the next ten; SetEntity sets Text directly, so a
        ' stored year outside this range can still be shown.
        For intCtr = System.DateTime.Today.Year To System.DateTime.Today.Year + 10
            ctlComboBoxAar.Items.Add(intCtr.ToString)
        Next

        ' UpdateDays puts a blank entry at index 0, so the day starts out empty.
        UpdateDays()
        cmbPubDag.SelectedItem = cmbPubDag.Items(0)
    End Sub


    Private Sub UserControl_Initialize()

        Call SetLanguage()
    End Sub

    Public Sub SetEntity(ByVal refEntity As IEntity)

        Dim refNode As NodeLib.INode
        Dim dt As DateTime
        ' When refEntity is Nothing, mInit is never reset, so the handlers keep ignoring edits
        ' until a real entity is set.
        mInit = True
        mEntity = refEntity
        ' Cleared while mInit is True, so TbISBN_changed does not write the empty text to the
        ' entity.
        Me.tbISBN.Text = ""

        Me.CtlTextBoxBtal.Enabled = Not refEntity Is Nothing
        Me.ctlComboBoxAar.Enabled = Not refEntity Is Nothing
        Me.ComboBoxMaaned.Enabled = Not refEntity Is Nothing

        If refEntity Is Nothing Then
            Me.ctlEditDocument.SetEntity(Nothing, "", True)
            Call Me.ddEnterprise.SetRootItem(Nothing, Nothing, False)
        Else
            refNode = mEntity.Properties.Item("PROP_WORKTYPE").Value
            If ddEnterprise.Enabled Then
                Call Me.ddEnterprise.SetRootItem(mEntity.Project.WorkAndDocumentEntities, refNode, True)
                ' PROP_WORKTYPE_2 is optional; its project is found in DataBase.Projects by the
                ' node's SecondaryKey, and that project's WorkAndDocumentEntities fill cmbDescr2
                ' with the stored node selected.
                If mEntity.Properties.Contains("PROP_WORKTYPE_2") Then

                    Dim work2 As INode = mEntity.Properties.Item("PROP_WORKTYPE_2").Value
                    If Not (work2 Is Nothing) Then
                        Call Me.cmbProj2.SetRootItem(refEntity.DataBase.Projects, refEntity.DataBase.Projects.Item(work2.SecondaryKey), True)
                        Call Me.cmbDescr2.SetRootItem(DirectCast(refEntity.DataBase.Projects.Item(work2.SecondaryKey), Project).WorkAndDocumentEntities, work2, True)
                    Else
                        Call Me.cmbProj2.SetRootItem(refEntity.DataBase.Projects, Nothing, True)
                    End If
                    Me.cmbDescr2.Enabled = Not (work2 Is Nothing)
                Else
                    Call Me.cmbProj2.SetRootItem(refEntity.DataBase.Projects, Nothing, True)
                    Me.cmbDescr2.Enabled = False
                End If
            Else
                Me.cmbProj2.Enabled = False
                Me.cmbDescr2.Enabled = False
            End If

            Me.CtlTextBoxBtal.Text = refEntity.Properties.Item("PROP_BTALPREFIX").ValueText
            ' Only the month and year of the stored date are used; a stored date in March gives
            ' SelectedIndex 2. Any failure, such as a value that is not a DateTime, resets the
            ' month to January and blanks the year.
            Try
                dt = refEntity.Properties.Item("PROP_PUBLIKATIONSMAANED").Value
                ComboBoxMaaned.SelectedIndex = dt.Month - 1
                ctlComboBoxAar.Text = dt.Year
            Catch ex As Exception
                ComboBoxMaaned.SelectedIndex = 0
                ctlComboBoxAar.Text = ""
            End Try

            Try
                cmbPubDag.Text = CType(refEntity.Properties.Item("PROP_PUBLIKATIONSDAG").Value, String)
            Catch ex As Exception
                cmbPubDag.Text = ""
            End Try

            ' Cleared before the ISBN is loaded, so setting tbISBN.Text raises TbISBN_changed,
            ' which writes the same text back to PROP_ISBN_NO.
            mInit = False

            Me.ctlEditDocument.SetEntity(mEntity, "RL_DOCCHAPTER", True)
            ' A DBNull ISBN leaves the box empty from the earlier reset.
            If Not IsDBNull(mEntity.Properties.Item("PROP_ISBN_NO").Value) Then
                Me.tbISBN.Text = mEntity.Properties.Item("PROP_ISBN_NO").Value
            End If
        End If
        mEntitySet = True
    End Sub

    ''' <summary>
    ''' Choosing a project refills cmbDescr2 from that project's WorkEntities with nothing selected,
    ''' whereas SetEntity fills it from WorkAndDocumentEntities; clearing the project disables
    ''' cmbDescr2 and clears its selection.
    ''' </summary>
    Private Sub cmbProj2_ItemSelected(ByVal Sender As Object, ByVal e As ctlCombo.ItemSelectedEventArgs) Handles cmbProj2.ItemSelected

        If Me.cmbProj2.SelectedItem IsNot Nothing Then
            Me.cmbDescr2.Enabled = True
            Call Me.cmbDescr2.SetRootItem(DirectCast(cmbProj2.SelectedItem, Project).WorkEntities(), Nothing, True)
        Else
            Me.cmbDescr2.Enabled = False
            Me.cmbDescr2.SelectedItem = Nothing
        End If

    End Sub

    ''' <summary>
    ''' The stored node is looked up again, in WorkAndDocumentEntities of the project found by
    ''' cmbProj2's key and indexed by the Work's WorkGuid, rather than taken from the combo item
    ''' itself. No project, no selection or a non-Work item stores Nothing.
    ''' </summary>
    Private Sub cmbDescr2_ItemSelected(ByVal Sender As Object, ByVal e As ctlCombo.ItemSelectedEventArgs) Handles cmbDescr2.ItemSelected
        If Not mInit Then
            If Me.cmbProj2.SelectedItem Is Nothing Then
                mEntity.Properties.Item("PROP_WORKTYPE_2").Value = Nothing
            Else
                If cmbDescr2.SelectedItem Is Nothing Then
                    mEntity.Properties.Item("PROP_WORKTYPE_2").Value = Nothing
                Else
                    If TypeOf Me.cmbDescr2.SelectedItem Is Work Then
                        mEntity.Properties.Item("PROP_WORKTYPE_2").Value = DirectCast(mEntity.DataBase.Projects.Item(Me.cmbProj2.SelectedItem.Key), Project).WorkAndDocumentEntities.Item(DirectCast(Me.cmbDescr2.SelectedItem, Work).WorkGuid)
                    Else
                        mEntity.Properties.Item("PROP_WORKTYPE_2").Value = Nothing
                    End If
                End If
            End If
        End If

    End Sub
    Private Sub CtlTextBoxBtal_Change(ByVal Sender As Object, ByVal e As System.EventArgs) Handles CtlTextBoxBtal.Change
        Dim strNo As String

        strNo = CtlTextBoxBtal.Text
        ' Enabled is False whenever no entity is set, so this also keeps the handler from writing
        ' to a missing entity.
        If (CtlTextBoxBtal.Enabled = True) And (mInit = False) Then
            mEntity.Properties.Item("PROP_BTALPREFIX").Value = strNo
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds the day list as a blank entry followed by days 1 to N. N comes from DaysInMonth for
    ''' the year text and the selected month, and stays 31 when the year text is not a number from 1
    ''' to 9999. A non-leap year with February selected gives 29 items: the blank plus 1 to 28.
    ''' </summary>
    Private Sub UpdateDays()
        Dim intNumberOfDaysInSelectedMonth As Integer
        Dim intCtr As Integer
        Dim oldvalue As String
        Dim intAar As Integer

        oldvalue = cmbPubDag.Text
        cmbPubDag.Items.Clear()
        cmbPubDag.Items.Add("")

        intNumberOfDaysInSelectedMonth = 31
        If Integer.TryParse(ctlComboBoxAar.Text, intAar) AndAlso intAar > 0 AndAlso intAar < 10000 Then
            intNumberOfDaysInSelectedMonth = System.DateTime.DaysInMonth(intAar, ComboBoxMaaned.SelectedIndex + 1)
        End If

        For intCtr = 1 To intNumberOfDaysInSelectedMonth
            Call cmbPubDag.Items.Add(intCtr.ToString)
        Next
        ' Because index 0 is blank, day n sits at index n. A day past the new month's length, such
        ' as 31 after switching to a 30-day month, is not restored.
        If (oldvalue.Length > 0) AndAlso (Integer.Parse(oldvalue) <= intNumberOfDaysInSelectedMonth) Then
            cmbPubDag.SelectedIndex = System.Int32.Parse(oldvalue)
        End If
    End Sub


    ''' <summary>
    ''' Stores the first day of the chosen month and year, then rebuilds the days; if the rebuild
    ''' changes the day selection, cmbPubDag_Change stores the new day.
    ''' </summary>
    Private Sub ComboBoxMaaned_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxMaaned.SelectedIndexChanged
        Dim dt As DateTime

        If Not mEntity Is Nothing And ComboBoxMaaned.Enabled And Not mInit Then
            dt = GetPublikationMonth()
            mEntity.Properties.Item("PROP_PUBLIKATIONSMAANED").Value = dt
            UpdateDays()
        End If
    End Sub

    ''' <summary>
    ''' Wired to SelectedIndexChanged only, so year text typed without selecting a list item is not
    ''' stored here.
    ''' </summary>
    Private Sub CtlComboBoxAar_Change(ByVal Sender As Object, ByVal e As System.EventArgs) Handles ctlComboBoxAar.SelectedIndexChanged
        Dim dt As DateTime

        If Not mEntity Is Nothing And ctlComboBoxAar.Enabled And Not mInit Then
            dt = GetPublikationMonth()
            mEntity.Properties.Item("PROP_PUBLIKATIONSMAANED").Value = dt
            UpdateDays()
        End If
    End Sub


    Private Sub cmbPubDag_Change(ByVal Sender As Object, ByVal e As System.EventArgs) Handles cmbPubDag.SelectedIndexChanged
        ' Checks the year combo's Enabled flag, which SetEntity sets together with the month
        ' combo's.
        If Not mEntity Is Nothing And ctlComboBoxAar.Enabled And Not mInit Then
            mEntity.Properties.Item("PROP_PUBLIKATIONSDAG").Value = GetPublikationDay()
        End If
    End Sub

    Private Sub TbISBN_changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbISBN.TextChanged
        If Not mEntity Is Nothing And tbISBN.Enabled And Not mInit Then
            mEntity.Properties.Item("PROP_ISBN_NO").Value = tbISBN.Text
        End If
    End Sub

    ''' <summary>
    ''' Returns the combo text as shown, which is empty when the blank entry is selected.
    ''' </summary>
    Private Function GetPublikationDay() As String
        GetPublikationDay = cmbPubDag.Text
    End Function

    ''' <summary>
    ''' Builds the first day of the selected month. A year outside 1970 to 2099, or one that does
    ''' not parse, is replaced by 1970, so year text "1965" with June selected gives June 1st of
    ''' 1970.
    ''' </summary>
    Private Function GetPublikationMonth() As DateTime
        Dim dt As DateTime
        Dim strAar As String
        Dim intAar As Integer = 0

        strAar = ctlComboBoxAar.Text

        Dim intMaaned As Integer = ComboBoxMaaned.SelectedIndex + 1
        Try
            If Integer.TryParse(strAar, intAar) And intAar > 1969 And intAar < 2100 Then
                dt = New DateTime(intAar, intMaaned, 1)
            Else
                dt = New DateTime(1970, intMaaned, 1)
            End If
        Catch ex As Exception
            dt = New DateTime(1970, intMaaned, 1)
        End Try

        GetPublikationMonth = dt
    End Function

End Class
