' Central handler for Desktop events and for requests to open an entity from outside the main
' window. One lazily created instance subscribes to the shared Desktop and answers its questions
' with message boxes, dialogs and the open entity forms, handing results back through ByRef flags.
' While loaded it records its window handle in gHW and hooks window messages, unhooking on close.
' RequestOpenBuildingPart finds a registered database by file or by server and name, connects it
' if needed, runs a project's main query and opens the requested entity's form.
Imports Velvotro
Imports Velvotro.Enums
Friend Class frmEventHandler
	
	
	' Create a private data member to hold the Desktop object
    Private WithEvents mDesktop As Desktop

	Private Declare Function GetComputerName Lib "Kernel32" Alias "GetComputerNameA" (ByVal sBuffer As String, ByRef lSize As Integer) As Integer

    'Creates a single, global instance of the events form
    Private Shared mInstance As frmEventHandler

    ''' <summary>
    ''' Created on first read and reused afterwards; the constructor attaches that instance to the
    ''' Desktop events.
    ''' </summary>
    Public Shared ReadOnly Property DefaultInstance()
        Get
            If mInstance Is Nothing Then
                mInstance = New frmEventHandler
            End If
            DefaultInstance = mInstance
        End Get
    End Property

    Public Sub New()
        MyBase.New()
        InitializeComponent()

        'Gets the desktop object
        mDesktop = Velvotro.Desktop.DefaultInstance

    End Sub
	Private Sub frmEventHandler_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' The handle is stored before Hook runs, and Unhook on close undoes the hook.
        gHW = Me.Handle.ToInt32

        'Hook into the window messages
        Hook()

    End Sub

    Private Sub frmEventHandler_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Unhook()

    End Sub

    ''' <summary>
    ''' A No answer cancels; a Yes leaves fCancel as the caller passed it.
    ''' </summary>
    Private Sub mDesktop_QueryUser(ByVal strQuestion As String, ByRef fCancel As Boolean) Handles mDesktop.QueryUser
        If MsgBox(NOAMP(strQuestion), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.ProductName) = MsgBoxResult.No Then
            fCancel = True
        End If
    End Sub

    Private Sub mDesktop_RequestConnect(ByVal refDatabase As Database, ByRef fCanceled As Boolean) Handles mDesktop.RequestConnect
        fCanceled = GlobalAction(refDatabase, enmVelvotroFunctions.ConnectDatabase)
    End Sub

    Private Sub mDesktop_RequestDisconnect(ByVal refDatabase As Database, ByRef fCanceled As Boolean) Handles mDesktop.RequestDisconnect

        ' Forms are gathered first so the closing handlers, which may change the open forms, never
        ' run while Application.OpenForms is being enumerated; only forms whose current item is an
        ' entity of refDatabase are kept.
        Dim oDBEntityForms As New List(Of frmShowEntity) ' Hold references of entity forms corresponding to refDatabase.
        For Each oForm As Form In Application.OpenForms
            If TypeOf oForm Is frmShowEntity Then
                Dim oEntityForm As frmShowEntity = DirectCast(oForm, frmShowEntity)
                Dim oEntity As IEntity = DirectCast(oEntityForm.CurrentItem, IEntity)
                If Not oEntity Is Nothing AndAlso oEntity.DataBase Is refDatabase Then
                    oDBEntityForms.Add(DirectCast(oForm, frmShowEntity))
                End If
            End If
        Next

        For Each oShowEntityForm As frmShowEntity In oDBEntityForms
            ' Each form is asked as if the user closed it; the first one that sets Cancel stops
            ' the disconnect, and the remaining forms are not asked.
            Dim oEventArgs As New System.Windows.Forms.FormClosingEventArgs(CloseReason.UserClosing, False)
            oShowEntityForm.frmShowEntity_FormClosing(Nothing, oEventArgs)

            If oEventArgs.Cancel Then
                fCanceled = True
                Exit For
            End If

        Next

    End Sub

    Private Sub mDesktop_RequestOverwrite(ByVal refEntity As IEntity, ByVal dtChangedDate As Date, ByRef fOverwrite As Boolean, ByRef fDontAsk As Boolean) Handles mDesktop.RequestOverwrite


        Dim oForm As frmRequestOverwrite = frmRequestOverwrite
        oForm.SetEntity(refEntity, dtChangedDate)

        ' The current cursor is replaced by the default one while the modal dialog is up and
        ' restored afterwards.
        Dim oSaveCursor As Windows.Forms.Cursor = Windows.Forms.Cursor.Current
        Windows.Forms.Cursor.Current = Cursors.Default
        oForm.ShowDialog()
        Windows.Forms.Cursor.Current = oSaveCursor

        ' Both answers are read only after ShowDialog returns.
        fDontAsk = oForm.DontAsk
        fOverwrite = oForm.Overwrite


        oForm = Nothing

    End Sub

    ''' <summary>
    ''' Compares ignoring case, with a registered server of (LOCAL) standing for this machine: if
    ''' the machine name is PC1 and the entry says (local), PC1 is compared with sServerName. The
    ''' first match is returned through oDB; with none, oDB is left unchanged and False is returned.
    ''' </summary>
    Private Function IsRequestedSQLDBRegistered(ByVal sServerName As String, ByVal sDBName As String, ByRef oDB As Database) As Boolean

        Dim i As Short
        Dim fResult As Boolean = False
        Dim strComputerName As String
        Dim strVelvotroServer As String

        For i = 1 To Desktop.DefaultInstance.MyComputer.Databases.Count
            If UCase(Desktop.DefaultInstance.MyComputer.Databases.Item(i).ServerName) = "(LOCAL)" Then

                NameOfLocalMachine(strComputerName)
                If InStr(1, strComputerName, vbNullChar, CompareMethod.Text) > 0 Then
                    ' The buffer filled by the API may carry a terminating null and padding, so
                    ' the name is cut before the first null.
                    strVelvotroServer = Microsoft.VisualBasic.Left(strComputerName, InStr(1, strComputerName, vbNullChar, CompareMethod.Text) - 1)
                Else
                    strVelvotroServer = strComputerName
                End If
            Else
                strVelvotroServer = Desktop.DefaultInstance.MyComputer.Databases.Item(i).ServerName
            End If
            If UCase(strVelvotroServer) = UCase(sServerName) And UCase(Desktop.DefaultInstance.MyComputer.Databases.Item(i).Name) = UCase(sDBName) Then
                fResult = True
                oDB = Desktop.DefaultInstance.MyComputer.Databases.Item(i)
                Exit For
            End If
        Next

        IsRequestedSQLDBRegistered = fResult

    End Function

    Private Function IsRequestedAccessDBRegistered(ByVal sDBFileName As String, ByRef oDB As Database) As Boolean

        Dim i As Short
        Dim fResult As Boolean = False

        ' The collection is indexed from 1; the first entry whose file name matches ignoring case
        ' wins.
        For i = 1 To Desktop.DefaultInstance.MyComputer.Databases.Count
            If UCase(Desktop.DefaultInstance.MyComputer.Databases.Item(i).FileName) = UCase(sDBFileName) Then
                fResult = True
                oDB = Desktop.DefaultInstance.MyComputer.Databases.Item(i)
                Exit For
            End If
        Next

        IsRequestedAccessDBRegistered = fResult

    End Function

    Private Function IsRequestedProjectConnected(ByVal sProjectGUID As String, ByRef oProject As Velvotro.Project) As Boolean

        Dim i As Short
        Dim fResult As Boolean = False

        ' Keys are compared exactly, so the GUID must match in case as well.
        For i = 1 To Desktop.DefaultInstance.ConnectedProjects.Count
            If Desktop.DefaultInstance.ConnectedProjects.Item(i).Key = sProjectGUID Then
                fResult = True
                oProject = Desktop.DefaultInstance.ConnectedProjects.Item(i)

                Exit For
            End If
        Next

        IsRequestedProjectConnected = fResult

    End Function


    Private Function IsRequestedDBRegistered(ByVal sServerName As String, ByVal sDBName As String, ByVal sDBFileName As String, ByRef oDB As Database) As Boolean
        ' A non-empty file name selects the file-based lookup, and the server and database names
        ' are then ignored; otherwise the server and name pair decides.
        If sDBFileName <> "" Then
            IsRequestedDBRegistered = IsRequestedAccessDBRegistered(sDBFileName, oDB)
        Else
            IsRequestedDBRegistered = IsRequestedSQLDBRegistered(sServerName, sDBName, oDB)
        End If

    End Function


    Public Sub RequestOpenBuildingPart(ByVal sServerName As String, ByVal sDBName As String, ByVal sDBFileName As String, ByVal sProjectGUID As String, ByVal sEntityGUID As String)

        Dim fEntityFormOpened As Boolean
        Dim ofrmMain As frmMain = frmMain.DefaultInstance
        Dim oDB As Database
        Dim oBuildingPart As Entity
        Dim oProject As Project
        Dim oProjectQuery As Query
        Dim oNode As NodeLib.INode
        WriteLog("Before IsRequestedDBRegistered check", False)
        If IsRequestedDBRegistered(sServerName, sDBName, sDBFileName, oDB) Then
            WriteLog("After IsRequestedDBRegistered check", False)

            ' Connect, then open; the connected state is tested again below because the connect
            ' action may leave the database unconnected.
            If Not oDB.Connected Then
                WriteLog("DB Not connected", False)
                ofrmMain.LocalAction(oDB, enmVelvotroFunctions.ConnectDatabase)
                ofrmMain.LocalAction(oDB, enmVelvotroFunctions.OpenDatabase)
            End If

            If oDB.Connected Then
                WriteLog("DB connected", False)

                If Not IsRequestedProjectConnected(sProjectGUID, oProject) Then

                End If
                WriteLog("Before QueryObject", False)
                ' The project's MAIN query is initialized and searched, the project is selected in
                ' the tree and the query opened before the entity is looked up by GUID among the
                ' query's sub-nodes.
                oProjectQuery = oProject.QueryObject("MAIN")
                oProjectQuery.Initialize(False, True, Nothing, False)

                oProjectQuery.Search()
                ofrmMain.ctlTreeView.SelectedItem = oProject
                ofrmMain.LocalAction(oProjectQuery, enmVelvotroFunctions.OpenQuery)
                WriteLog("Before Open Entity", False)
                oNode = oProjectQuery
                oBuildingPart = DirectCast(oNode.SubNodes.Item(sEntityGUID), Entity)

                ShowEntityForm(oBuildingPart.EntityName, False)

                fEntityFormOpened = True
            End If

        End If

    End Sub


    Public Function NameOfLocalMachine(ByRef strMachineName As String) As Integer

        Dim strSpace16 As String
        Dim iLenNTName As Integer
        Dim i As Integer

        ' A 16-character buffer is passed with its length; the API writes the name into it and
        ' updates the size argument, which is why callers trim at the first null.
        strSpace16 = Space(16)
        strMachineName = strSpace16
        iLenNTName = Len(strMachineName)
        i = GetComputerName(strMachineName, iLenNTName)
    End Function
End Class
