' Shared helpers for the entity model and its storage. Registry lookups decide which roles an
' entity type plays or accepts and whether it belongs to the database or a project. A factory
' builds entity objects from a type key, and query helpers search for revisions and attached
' parts. Database helpers build connection strings, return unopened ADO.NET connections and run
' SQL text, and script helpers split resource or file text into statements. Errors are raised with
' numbers taken from enmErrorCodes, and the module keeps no fields beyond its constants.
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Public Module modVelvotroMACROS


    ''' <summary>
    ''' MACRO_RAISEERROR adds each value to vbObjectError to form the error number and adds it to
    ''' 1000 to pick the resource string, so errConnect (3) reads "str1003"; keep values and
    ''' resource names in step.
    ''' </summary>
    Public Enum enmErrorCodes
        ''' <summary>
        ''' Cannot duplicate a...
        ''' </summary>
        ''' <remarks></remarks>
        errCantDuplicate = 1
        ''' <summary>
        ''' Databasen skal navngives !
        ''' </summary>
        ''' <remarks></remarks>
		errDatabaseDescriptionRequired = 2
        ''' <summary>
        ''' Der kan ikke etableres forbindelse til databasen.
        ''' </summary>
        ''' <remarks></remarks>
        errConnect = 3
        ''' <summary>
        ''' Databasen kunne ikke registreres
        ''' </summary>
        ''' <remarks></remarks>
        errDatabaseRegister = 4
        ''' <summary>
        ''' Konsistenskontrol: Databasen indeholder fejl.
        ''' </summary>
        ''' <remarks></remarks>
        errDatabaseConsistency = 5
        ''' <summary>
        ''' Programmet er stadig i DEMO-version hvilket giver nogle begrænsninger
        ''' </summary>
        ''' <remarks></remarks>
		errDemoLimitations = 6
		errInvalidEntityType = 7
        errLinking = 8
        errMissingCredentials = 9
    End Enum
    ''' <summary>
    ''' kernel32 imports for opening a process and reading its exit code; GetExitCodeProcess reports
    ''' STATUS_PENDING as the exit code while the process is still running.
    ''' </summary>
    Private Declare Function OpenProcess Lib "kernel32" (ByVal dwDesiredAccess As Integer, ByVal bInheritHandle As Integer, ByVal dwProcessId As Integer) As Integer
    Private Declare Function GetExitCodeProcess Lib "kernel32" (ByVal hProcess As Integer, ByRef lpExitCode As Integer) As Integer
    Private Const PROCESS_QUERY_INFORMATION As Short = &H400s
    Private Const STATUS_PENDING As Integer = &H103
    Public Const APP_NAME As String = "Velvotro"

    ''' <summary>
    ''' UCase makes the test case-insensitive, so "dt_cp_title" also returns True; any key outside
    ''' the fixed list returns False.
    ''' </summary>
    Public Function MACRO_BPSKEY(ByVal strKey As String) As Boolean
        Select Case UCase(strKey)
            Case "DT_CP_TITLE", "DT_CP_ID_NAME", "DT_CP_EXTENT", "DP_CP_PROJECT", "DT_CP_PROJECT", "DT_CP_DRAWINGREF", "DT_CP_CONNECTIONS", "DT_CP_WORK", "DT_CP_SURFACE", "DT_CP_CONTROL", "DT_CP_WORKENVIRON", "DT_CP_DESCRIPTION", "DT_CP_TESTS"
                MACRO_BPSKEY = True
            Case Else
                MACRO_BPSKEY = False
        End Select
    End Function

    ''' <summary>
    ''' Only properties whose key exists in both sets are touched, and every such destination is
    ''' marked dirty. This includes a skipped AutoCAD file property and an entity reference whose
    ''' source is Nothing.
    ''' </summary>
    Public Function MACRO_COPYPROPERTIES(ByVal refDest As Properties, ByVal refSource As Properties, ByVal bIncludeAutoCad As Boolean) As Properties
        Dim refProp As Property_Renamed
        Dim refPropertyDest As Property_Renamed

        For Each refProp In refSource
            refPropertyDest = Nothing
            If refDest.Contains(refProp.Key) Then
                refPropertyDest = refDest.Item(refProp.Key)
            End If
            If Not refPropertyDest Is Nothing Then
                ' Entity references are not carried across: when the source points to an entity,
                ' the destination reference is cleared and an information message names the
                ' entity.
                If refProp.PropertyType.FieldType.Key = "FT_ENTITY" Then
                    Dim refEnt As NodeLib.INode
                    refEnt = CType(refProp.Value, NodeLib.INode)
                    If Not refEnt Is Nothing Then
                        Desktop.DefaultInstance.x_ProcessMessage("Sletter reference til '" & refEnt.Name() & "'", Enums.enmMessageType.msgInformation)
                        refPropertyDest.x_SetValue(Nothing)
                    End If
                ElseIf refProp.IsObject Then
                    Dim refItem As NodeLib.INode
                    refItem = CType(refProp.Value, NodeLib.INode)
                    refPropertyDest.x_SetValue(refItem)
                Else
                    ' With bIncludeAutoCad False, the destination's AutoCAD file value is left as
                    ' it was, but it is still flagged dirty at SkipProp.
                    If Not bIncludeAutoCad And refPropertyDest.PropertyType.Key = "PROP_AUTOCADFILE" Then GoTo SkipProp
                    refPropertyDest.x_SetValue(refProp.Value)
                End If
SkipProp:
                refPropertyDest.x_SetDirty(True)
            End If
        Next
    End Function

    ''' <summary>
    ''' Uses decimal steps of 1000, and each unit starts at 500 of the unit below. Examples: 499
    ''' gives "499 bytes", 1500 gives "1.5 KB", and 750000 gives "0.8 MB" with format "0.0".
    ''' </summary>
    Public Function MACRO_BYTESIZETEXT(ByVal dw As Integer) As String
        If dw < 500 Then
            MACRO_BYTESIZETEXT = CStr(dw) & " bytes"
        Else
            If dw < 500000 Then
                MACRO_BYTESIZETEXT = VB6.Format(dw / 1000, "0.0") & " KB"
            Else
                If dw < 500000000 Then
                    MACRO_BYTESIZETEXT = VB6.Format(dw / 1000000, "0.0") & " MB"
                Else
                    MACRO_BYTESIZETEXT = VB6.Format(dw / 1000000000, "0.0") & " GB"
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' The loop does not stop at a match, so the last link whose PROP_CHAPTERNODEREF node has the
    ''' key wins; with no match the result is Nothing.
    ''' </summary>
    Public Function MACRO_STATICCHAPTER(ByVal refLinks As Links, ByVal strKey As String) As Link
        Dim refLink As IEntity
        Dim refNode As RegistryNode

        For Each refLink In refLinks
            refNode = CType(refLink.Properties.Item("PROP_CHAPTERNODEREF").Value, RegistryNode)
            If refNode.Key = strKey Then MACRO_STATICCHAPTER = CType(refLink, Link)
        Next
    End Function


    ''' <summary>
    ''' Walks the entity types listed under REG_CHILDENTITIES and creates the first one whose
    ''' NROL_ROLEENTITIES list contains strRoleType. It is created as a plain entity on
    ''' Desktop.DefaultInstance; Nothing is returned when no type has the role.
    ''' </summary>
    Public Function MACRO_CREATEROLEENTITY(ByVal refDatabase As Database, ByVal refProject As Project, ByVal strRoleType As String, ByVal eventManager As EventManager) As IEntity
        Dim refNodeEntity As RegistryNode
        Dim refRole As RegistryNode

        With refDatabase.RegistryNodes
            For Each refNodeEntity In .Item("REG_CHILDENTITIES").ChildNodes
                For Each refRole In .Item(refNodeEntity.Key). _
                                Values("NROL_ROLEENTITIES")
                    If refRole.Key = strRoleType Then
                        MACRO_CREATEROLEENTITY = MACRO_CREATEENTITY(refDatabase, refProject, refNodeEntity.Key, eventManager, , , Desktop.DefaultInstance, Nothing)
                        GoTo Exit_Function
                    End If
                Next
            Next
        End With
Exit_Function:
    End Function


    Public Function MACRO_ACCEPTCHILDENTITY(ByVal refEntity As IEntity, ByVal refChildEntity As IEntity) As Boolean
        '
        '   Check if the rootentity accepts the childentity based
        '   on the role of the childentity
        '
        Dim refNode As RegistryNode
        Dim refRole As RegistryNode

        ' An unregistered child entity type returns False; otherwise True as soon as any role of
        ' the child's type is listed among the root's NROL_CHILDROLES by MACRO_ACCEPTROLE.
        With refEntity.DataBase.RegistryNodes
            If Not .Item(refChildEntity.EntityType.Key) Is Nothing Then
                For Each refRole In .Item(refChildEntity.EntityType.Key). _
                                Values("NROL_ROLEENTITIES")
                    If MACRO_ACCEPTROLE(refEntity, refRole.Key) Then
                        MACRO_ACCEPTCHILDENTITY = True
                        GoTo Exit_Function
                    End If
                Next
            End If
        End With
Exit_Function:
    End Function


    ''' <summary>
    ''' Joins the role keys of the entity's type with commas and trims the trailing comma, so roles
    ''' A and B give "A,B" and no roles give an empty string.
    ''' </summary>
    Public Function MACRO_ENTITYROLE(ByVal refEntity As IEntity) As String
        '
        '   Returnerer de roller en entitytype tillader
        '
        Dim refNode As RegistryNode
        Dim strList As String

        With refEntity.DataBase.RegistryNodes
            For Each refNode In .Item(refEntity.EntityType.Key). _
                                 Values("NROL_ROLEENTITIES")
                strList = strList & refNode.Key & ","
            Next
        End With
        If Len(strList) > 0 Then strList = Left(strList, Len(strList) - 1)
        MACRO_ENTITYROLE = strList
    End Function

    ''' <summary>
    ''' Looks only at the root's own type node; a role key must match exactly, and no listed child
    ''' roles means False.
    ''' </summary>
    Public Function MACRO_ACCEPTROLE(ByVal refRoot As IEntity, ByVal strRoleKey As String) As Boolean
        Dim refRole As RegistryNode

        For Each refRole In refRoot.DataBase.RegistryNodes.Item(refRoot.EntityType.Key). _
                        Values("NROL_CHILDROLES")
            If refRole.Key = strRoleKey Then
                MACRO_ACCEPTROLE = True
                GoTo Exit_Function
            End If
        Next
Exit_Function:
    End Function
    ''' <summary>
    ''' Two Nothing values match, and two nodes match when their Key values are equal; one Nothing
    ''' and one node fall through to False.
    ''' </summary>
    Public Function MACRO_OBJIDENTICAL(ByVal refObj1 As NodeLib.INode, ByVal refObj2 As NodeLib.INode) As Boolean
        If refObj1 Is Nothing And refObj2 Is Nothing Then
            MACRO_OBJIDENTICAL = True
        ElseIf Not refObj1 Is Nothing And Not refObj2 Is Nothing Then
            MACRO_OBJIDENTICAL = (refObj1.Key = refObj2.Key)
        End If
    End Function
    ''' <summary>
    ''' Mirrors MACRO_OBJIDENTICAL for values: both DBNull is True, one DBNull is False, and
    ''' otherwise the late-bound "=" comparison decides.
    ''' </summary>
    Public Function MACRO_VARIDENTICAL(ByRef vData1 As Object, ByRef vData2 As Object) As Boolean
        If IsDBNull(vData1) And IsDBNull(vData2) Then
            MACRO_VARIDENTICAL = True
        ElseIf Not IsDBNull(vData1) And Not IsDBNull(vData2) Then
            MACRO_VARIDENTICAL = (vData1 = vData2)
        End If
    End Function
    ''' <summary>
    ''' Takes the text after the last dot by reversing the name, so "plan.v2.dwg" gives "DWG". A
    ''' name without a dot gives an empty string, and the result is always upper-cased.
    ''' </summary>
    Public Function MACRO_FILE_EXT(ByVal strFilename As String) As String
        Dim strExt As String

        If InStr(strFilename, ".") > 0 Then
            strExt = StrReverse(strFilename)
            strExt = Left(strExt, InStr(strExt, ".") - 1)
            strExt = (StrReverse(strExt))
        End If
        MACRO_FILE_EXT = UCase(strExt)
    End Function
    ''' <summary>
    ''' Only keys beginning with "SFB" are numbered. The loop climbs parents until it reaches the
    ''' node keyed "SFB", storing NodeNumber from the leaf upward, so strNodes(1) is the leaf.
    ''' </summary>
    Public Function MACRO_GETSFBNUMBER(ByVal refNode As RegistryNode) As String
        Dim iLev As Integer
        Dim strNodes() As String
        Dim strNumber As String
        Dim strNodeKey As String

        If Not refNode Is Nothing Then strNodeKey = refNode.Key

        If Left(strNodeKey, 3) = "SFB" Then
            Do While refNode.Key <> "SFB"
                iLev = iLev + 1
                ReDim Preserve strNodes(iLev)
                strNodes(iLev) = CStr(refNode.NodeNumber)
                refNode = refNode.ParentNode
            Loop
        End If
        ' The topmost stored number is never printed. For a chain with numbers 1, 5 and 7 below
        ' "SFB" (iLev 3) the result is "(5).7", and depth 4 with 1, 2, 5 and 7 gives "(2).5.7".
        ' Depth 1 or 2 shows only the leaf in brackets, and deeper chains give an empty string.
        If iLev Then
            If iLev < 3 Then
                strNumber = "(" & strNodes(1) & ")"
            ElseIf iLev = 3 Then
                strNumber = "(" & strNodes(2) & ")." & strNodes(1)
            ElseIf iLev = 4 Then
                strNumber = "(" & strNodes(3) & ")." & strNodes(2) & "." & strNodes(1)
            End If
        End If
        MACRO_GETSFBNUMBER = strNumber
    End Function

    Public Function MACRO_NODEKEY(ByVal refNode As RegistryNode) As String
        '
        '   Returnerer RegistryNode.Key for en null-ref node
        '
        If refNode Is Nothing Then
            MACRO_NODEKEY = ""
        Else
            MACRO_NODEKEY = refNode.Key
        End If
    End Function

    ''' <summary>
    ''' A Nothing collection is a no-op; otherwise Clear is called on every query it holds.
    ''' </summary>
    Public Function MACRO_CLEARQUERIES(ByVal refQueries As NodeLib.Nodes)
        Dim refQuery As Query

        If Not refQueries Is Nothing Then
            For Each refQuery In refQueries
                refQuery.Clear()
            Next
        End If
    End Function

    ''' <summary>
    ''' Guid.ToString() returns the hyphenated form without braces, so both braces are added to give
    ''' the 38-character braced form; the checks leave an already braced string unchanged.
    ''' </summary>
    Private Function CreateGUID() As String
        Dim strGUID As String

        strGUID = System.Guid.NewGuid.ToString()

        If strGUID.Chars(0) <> "{" Then
            strGUID = "{" & strGUID
        End If

        ' Correct the last character.
        If strGUID.Chars(strGUID.Length - 1) <> "}" Then
            strGUID = strGUID & "}"
        End If

        CreateGUID = strGUID
    End Function
    ''' <summary>
    ''' Reads forward through the reader until a row's ValueNodeKey equals strNodeKey, and returns
    ''' that row's ValueTextBlob. Rows before the match are consumed, so a later call on the same
    ''' reader starts after it. No match returns Nothing.
    ''' </summary>
    Public Function MACRO_GETTEXT(ByRef oRs As System.Data.Common.DbDataReader, ByVal strNodeKey As String) As String

        If Not oRs Is Nothing Then
            If oRs.HasRows Then
                Do While oRs.Read
                    If oRs.Item("ValueNodeKey") = strNodeKey Then
                        MACRO_GETTEXT = CStr(oRs.Item("ValueTextBlob"))
                        Exit Do
                    End If
                Loop
            End If
        End If
    End Function

    ''' <summary>
    ''' Classifies by the parent of the base entity's type node: REG_DATABASEENTITIES gives
    ''' "DATABASE", REG_PROJECTENTITIES gives "PROJECT", and any other parent gives "ENTITY".
    ''' </summary>
    Public Function MACRO_TARGETTYPE(ByVal refDatabase As Database, ByVal refEntity As IEntity) As String
        Dim refEntityNode As RegistryNode


        refEntityNode = refDatabase.RegistryNodes.Item(refEntity.BaseEntity.x_EntityTypeKey)
        If refEntityNode.ParentNode.Key = "REG_DATABASEENTITIES" Then
            MACRO_TARGETTYPE = "DATABASE"
        ElseIf refEntityNode.ParentNode.Key = "REG_PROJECTENTITIES" Then
            MACRO_TARGETTYPE = "PROJECT"
        Else
            MACRO_TARGETTYPE = "ENTITY"
        End If
    End Function

    ''' <summary>
    ''' Any error while loading the CUSTOM resource returns an empty string. On success the first
    ''' character of the loaded text is dropped.
    ''' </summary>
    Public Function MACRO_GETSCRIPTTEXT(ByVal strResourceName As String) As String
        Dim strFile As String

        On Error Resume Next
        strFile = VB6.LoadResData(strResourceName, "CUSTOM")
        If Err.Number Then
            MACRO_GETSCRIPTTEXT = ""
        Else
            MACRO_GETSCRIPTTEXT = Mid(strFile, 2)
        End If
    End Function

    ''' <summary>
    ''' A target with no project matches only sources whose type sits under REG_DATABASEENTITIES. A
    ''' target inside a project matches only sources whose type does not sit there.
    ''' </summary>
    Public Function MACRO_MATCHSOURCE(ByVal refTarget As IEntity, ByVal refSource As IEntity) As Boolean
        '
        '   MACRO_MATCHSOURCE checks if the SOURCE of the target entity matches the specified one (refSource)
        '   True is returned if the sources are matching otherwise False
        '
        MACRO_MATCHSOURCE = True
        If refTarget.Project Is Nothing Then
            If refSource.EntityType.RegistryNode.ParentNode.Key <> "REG_DATABASEENTITIES" Then
                MACRO_MATCHSOURCE = False
            End If
        Else
            If refSource.EntityType.RegistryNode.ParentNode.Key = "REG_DATABASEENTITIES" Then
                MACRO_MATCHSOURCE = False
            End If
        End If
    End Function

    ''' <summary>
    ''' Runs the SQL text as given on a command from refConn, so the connection must already be
    ''' open.
    ''' </summary>
    Public Sub MACRO_EXECUTESQL(ByVal refConn As System.Data.Common.DbConnection, ByVal sql As String)
        Dim comm As System.Data.Common.DbCommand
        comm = refConn.CreateCommand
        comm.CommandText = sql
        comm.ExecuteNonQuery()
    End Sub
    ''' <summary>
    ''' Returns the open reader to the caller, who must read and close it before running another
    ''' command on the same connection where the provider allows only one open reader.
    ''' </summary>
    Public Function MACRO_EXECUTESQLREADER(ByVal refConn As System.Data.Common.DbConnection, ByVal sql As String) As System.Data.Common.DbDataReader
        Dim comm As System.Data.Common.DbCommand
        comm = refConn.CreateCommand
        comm.CommandText = sql
        Return comm.ExecuteReader()
    End Function

    ''' <summary>
    ''' "JET4" yields an OLE DB connection, "MYSQL" a MySQL connection; every other type, including
    ''' "", yields a SqlConnection. The connection is returned unopened.
    ''' </summary>
    Public Function MACRO_GETCONNECTION(Optional ByVal strFilename As String = "", Optional ByVal strServerName As String = "", Optional ByVal strDatabaseName As String = "", Optional ByVal fUseShapeProvider As Boolean = False, Optional ByVal strUID As String = "", Optional ByVal strPWD As String = "", Optional ByVal strDatabaseType As String = "") As System.Data.Common.DbConnection
        Dim strConnectstring As String

        ' The string and the connection class are both chosen by strDatabaseType, so "SQL7" and
        ' any unknown type both get a SqlConnection. The unknown type gets an empty connection
        ' string.
        strConnectstring = MACRO_GETCONNECTIONSTRING(strFilename, strServerName, strDatabaseName, fUseShapeProvider, strUID, strPWD, strDatabaseType)
        If strDatabaseType = "JET4" Then
            Return New System.Data.OleDb.OleDbConnection(strConnectstring)
        ElseIf strDatabaseType = "SQL7" Then
            Return New System.Data.SqlClient.SqlConnection(strConnectstring)
        ElseIf strDatabaseType = "MYSQL" Then
            Return New CoreLab.MySql.MySqlConnection(strConnectstring)
        Else
            Return New System.Data.SqlClient.SqlConnection(strConnectstring)
        End If
    End Function

    ''' <summary>
    ''' An unknown database type gives "", and the shape prefix is only added for JET4.
    ''' The prefix's trailing "Data " turns a leading "Provider=" into "Data Provider=".
    ''' </summary>
    Public Function MACRO_GETCONNECTIONSTRING(Optional ByVal strFilename As String = "", Optional ByVal strServerName As String = "", Optional ByVal strDatabaseName As String = "", Optional ByVal fUseShapeProvider As Boolean = False, Optional ByVal strUID As String = "", Optional ByVal strPWD As String = "", Optional ByVal strDatabaseType As String = "") As String
        Dim strCS As String

        ' For "SQL7" with server "srv", database "db1" and no UID, the result is "Data
        ' Source=srv;Initial Catalog=db1;Application Name=Velvotro;Trusted_Connection=Yes". A UID
        ' switches to UID and PWD pairs instead.
        Select Case strDatabaseType
            Case "JET4"
                strCS = "Provider=Microsoft.Jet.OLEDB.4.0" & _
                        ";Data Source=" & strFilename
            Case "SQL7"
                strCS = "Data Source=" & strServerName
                If Len(strDatabaseName) Then
                    strCS = strCS & ";Initial Catalog=" & strDatabaseName
                End If
                strCS = strCS & ";Application Name=Velvotro"
                If Len(strUID) = 0 Then
                    strCS = strCS & ";Trusted_Connection=Yes"
                Else
                    strCS = strCS & ";UID=" & strUID & ";PWD=" & strPWD
                End If
            Case "MYSQL"
                strCS = "Data Source=" & strServerName & ";User ID=" & strUID & ";Password=" & strPWD & _
                    ";Database=" & strDatabaseName
            Case Else
                strCS = ""
        End Select
        ' Len(strCS) serves as a nonzero test here, so an empty connection string is never
        ' prefixed.
        If fUseShapeProvider And Len(strCS) And strDatabaseType = "JET4" Then strCS = "Provider=MSDataShape;Data " & strCS
        MACRO_GETCONNECTIONSTRING = strCS

    End Function
    ''' <summary>
    ''' Keeps the text after the last backslash, so "C:\a\b.txt" gives "b.txt". A name without a
    ''' backslash is returned unchanged, and a trailing backslash gives an empty string.
    ''' </summary>
    Public Function MACRO_REMOVEFOLDERS(ByVal strFilename As String) As String
        Dim iPos As Integer

        iPos = InStr(StrReverse(strFilename), "\")
        If iPos > 0 Then
            MACRO_REMOVEFOLDERS = Right(strFilename, iPos - 1)
        Else
            MACRO_REMOVEFOLDERS = strFilename
        End If
    End Function

    Public Function MACRO_CREATEGUID() As String
        MACRO_CREATEGUID = CreateGUID()
    End Function

    ''' <summary>
    ''' A missing project maps to "DATABASE", which lets MACRO_SAMEPROJECT compare two entities that
    ''' live directly in the database.
    ''' </summary>
    Public Function MACRO_PROJECTGUID(ByVal refProject As Project) As String
        If refProject Is Nothing Then
            MACRO_PROJECTGUID = "DATABASE"
        Else
            MACRO_PROJECTGUID = refProject.ProjectGUID
        End If
    End Function
    ''' <summary>
    ''' Raises when expr is True, so callers pass the failure condition rather than the condition
    ''' expected to hold.
    ''' </summary>
    Public Function MACRO_ASSERT(ByVal expr As Boolean, ByVal dwError As enmErrorCodes, Optional ByVal strProcName As String = "")
        If expr Then MACRO_RAISEERROR(dwError, strProcName)
    End Function
    ''' <summary>
    ''' The error source is strProcName, and the description comes from the resource named "str"
    ''' plus 1000 plus the code.
    ''' </summary>
    Public Function MACRO_RAISEERROR(ByVal dwError As enmErrorCodes, Optional ByVal strProcName As String = "")
        Err.Raise(vbObjectError + dwError, strProcName, My.Resources.ResourceManager.GetString("str" & CStr(CInt(1000 + dwError))))
    End Function
    ''' <summary>
    ''' Returns its argument unchanged, typed as NodeLib.INode.
    ''' </summary>
    Public Function MACRO_INODE(ByVal refItem As NodeLib.INode) As NodeLib.INode
        MACRO_INODE = refItem
    End Function

    ''' <summary>
    ''' Optional dependencies fall back to defaults: gApplicationVersion and a new RegistryServices
    ''' for databases, and EventManager.DefaultInstance for the two types that check for it. The
    ''' other types receive eventManager as passed.
    ''' </summary>
    Public Function MACRO_CREATEENTITY(ByVal refDatabase As Database, ByVal refProject As Project, ByVal strEntityType As String, ByVal eventManager As EventManager, Optional ByVal newEntity As Boolean = False, Optional ByVal applicationVersion As ApplicationVersion = Nothing, Optional ByVal desktop As Desktop = Nothing, Optional ByVal registryService As KernelData.IRegistryServices = Nothing) As IEntity
        Dim refEnt As IEntity

        Select Case Trim(strEntityType)
            Case "ET_DATABASE"
                refEnt = New Database(desktop, CType(IIf(applicationVersion Is Nothing, gApplicationVersion, applicationVersion), ApplicationVersion), CType(IIf(registryService Is Nothing, New KernelData.RegistryServices(), registryService), KernelData.IRegistryServices), eventManager)
                ' A new database becomes its own container with no project. A new project is
                ' placed in the given database with itself as project, and every other type gets
                ' the caller's database and project.
                refDatabase = CType(refEnt, Database)
                refProject = Nothing
            Case "ET_PROJECT"
                refEnt = New Project(desktop, eventManager)
                refProject = CType(refEnt, Project)
            Case "ET_DETAIL"
                refEnt = New Detail(desktop, eventManager)
            Case "ET_BUILDINGPART"
                refEnt = New BuildingPart(desktop, eventManager)
            Case "ET_DOCUMENT"
                refEnt = New Document(desktop, eventManager)
            Case "ET_CHAPTER"
                refEnt = New Chapter(desktop, eventManager)
            Case "ET_STATICCHAPTER"
                refEnt = New StaticChapter(desktop, eventManager)
            Case "ET_ROOM"
                refEnt = New Room(desktop, eventManager)
            Case "ET_CONTACT"
                refEnt = New Contact(desktop, eventManager)
            Case "ET_COMPANY"
                refEnt = New Company(desktop, eventManager)
            Case "ET_USER"
                ' User is built without desktop or event manager.
                refEnt = New User()
            Case "ET_FILE"
                refEnt = New FileObject(desktop, eventManager)
            Case "ET_WORK"
                refEnt = New Work(desktop, eventManager)
            Case "ET_WORKDESCR"
                refEnt = New WorkDescr(desktop, eventManager)
            Case "ET_REPORT"
                refEnt = New Report(desktop, eventManager)
            Case "ET_FOLDER"
                refEnt = New Folder(desktop, eventManager)
            Case "ET_BIPSBA"
                refEnt = New TortalinAnvisning(desktop, eventManager)
            Case "ET_BIPSARB"
                refEnt = New TortalinArbejde(desktop, eventManager)
            Case "ET_BIPSVEJLBASIS"
                refEnt = New TortalinVejlBasis(desktop, eventManager)
            Case "ET_BIPSBV"
                refEnt = New TortalinVejledning(desktop, eventManager)
            Case "ET_BIPSBB"
                refEnt = New TortalinBasisBeskrivelse(desktop, eventManager)
            Case "ET_BIPSPARADIGME"
                refEnt = New TortalinParadigme(desktop, eventManager)
            Case "ET_TILLAEGFRADRAG"
                refEnt = New TillaegFradrag(desktop, CType(IIf((eventManager Is Nothing), EventManager.DefaultInstance, eventManager), EventManager))
            Case "ET_VARIABLEYDELSER"
                refEnt = New VariableYdelser(desktop, CType(IIf((eventManager Is Nothing), EventManager.DefaultInstance, eventManager), EventManager))
        End Select
        refEnt.BaseEntity.x_SetContainer(refDatabase, refProject)
        ' For the five document types listed, a new entity gets three RL_DOCCHAPTER children named
        ' "Kolofon", "Forord" and "Introduktion", created in that order.
        If newEntity Then
            ' Auto create child entities that are required when a new document is
            ' created.
            Select Case strEntityType
                Case "ET_BIPSBB", "ET_BIPSBV", "ET_BIPSBA", "ET_BIPSARB", "ET_BIPSVEJLBASIS"
                    refEnt.CreateChild("RL_DOCCHAPTER", Nothing).ChildEntity.Properties.Item("PROP_NAME").Value = "Kolofon"
                    refEnt.CreateChild("RL_DOCCHAPTER", Nothing).ChildEntity.Properties.Item("PROP_NAME").Value = "Forord"
                    refEnt.CreateChild("RL_DOCCHAPTER", Nothing).ChildEntity.Properties.Item("PROP_NAME").Value = "Introduktion"
            End Select
        End If
        Return refEnt
    End Function
    ''' <summary>
    ''' The TypeOf tests run in the order listed and the first true one wins. Types with no case
    ''' here, such as FileObject or Report, return Nothing.
    ''' </summary>
    Public Function MACRO_ENTITYTYPE(ByVal refItem As IEntity) As String
        Select Case True
            Case TypeOf refItem Is Database
                MACRO_ENTITYTYPE = "ET_DATABASE"
            Case TypeOf refItem Is Project
                MACRO_ENTITYTYPE = "ET_PROJECT"
            Case TypeOf refItem Is Detail
                MACRO_ENTITYTYPE = "ET_DETAIL"
            Case TypeOf refItem Is BuildingPart
                MACRO_ENTITYTYPE = "ET_BUILDINGPART"
            Case TypeOf refItem Is Document
                MACRO_ENTITYTYPE = "ET_DOCUMENT"
            Case TypeOf refItem Is Chapter
                MACRO_ENTITYTYPE = "ET_CHAPTER"
            Case TypeOf refItem Is Room
                MACRO_ENTITYTYPE = "ET_ROOM"
            Case TypeOf refItem Is Contact
                MACRO_ENTITYTYPE = "ET_CONTACT"
            Case TypeOf refItem Is Company
                MACRO_ENTITYTYPE = "ET_COMPANY"
            Case TypeOf refItem Is User
                MACRO_ENTITYTYPE = "ET_USER"
            Case TypeOf refItem Is StaticChapter
                MACRO_ENTITYTYPE = "ET_STATICCHAPTER"
            Case TypeOf refItem Is Work
                MACRO_ENTITYTYPE = "ET_WORK"
            Case TypeOf refItem Is Folder
                MACRO_ENTITYTYPE = "ET_FOLDER"
        End Select
    End Function

    ''' <summary>
    ''' With strResText empty the file is read line by line. LineInput drops line breaks, so lines
    ''' are joined with no separator between them.
    ''' </summary>
    Public Function MACRO_LOADSCRIPT(Optional ByVal strFilename As String = "", Optional ByVal strResText As String = "") As Collection
        '
        '   Function returns a collection which contains string to 
        '   execute.
        '
        Dim strText As String
        Dim iFile As Integer
        Dim strLine As String
        Dim iPos As Integer
        Dim list As Collection
        Dim iNext As Integer

        On Error Resume Next
        If Len(strResText) = 0 Then

            iFile = FreeFile()
            FileOpen(iFile, strFilename, OpenMode.Input)
            ' On Error Resume Next hides a failed open, and the Err.Number test then stops the
            ' read loop, so a missing file gives an empty list.
            Do While Err.Number = 0 AndAlso Not EOF(iFile)
                strLine = LineInput(iFile)
                strText = strText & strLine
            Loop
            FileClose(iFile)
        Else
            strText = Mid(strResText, 1)
        End If
        list = New Collection
        iNext = 1
        ' Splits on ";" and strips CR and LF from each piece. "A;B;C" yields "A" and "B", because
        ' text after the final semicolon is dropped, and ";;" adds an empty string.
        Do
            iPos = InStr(iNext, strText, ";")
            If iPos > 0 Then
				list.Add(Replace(Replace(Mid(strText, iNext, iPos - iNext), vbCr, ""), vbLf, ""))
            End If
            iNext = iPos + 1
        Loop Until iPos = 0
        MACRO_LOADSCRIPT = list
    End Function
    ''' <summary>
    ''' Requires both the project key from MACRO_PROJECTGUID and the DatabaseGUID to match; two
    ''' database-level entities in the same database count as the same project.
    ''' </summary>
    Public Function MACRO_SAMEPROJECT(ByVal refEnt1 As IEntity, ByVal refEnt2 As IEntity) As Boolean
        If MACRO_PROJECTGUID(refEnt1.Project) = MACRO_PROJECTGUID(refEnt2.Project) And refEnt1.DataBase.DatabaseGUID = refEnt2.DataBase.DatabaseGUID Then
            MACRO_SAMEPROJECT = True
        End If
    End Function
    ''' <summary>
    ''' Returns the first entity of the revision search (Entities is 1-based), or Nothing when the
    ''' search finds none.
    ''' </summary>
    Public Function MACRO_FIND_LAST_REVISION(ByVal refEntity As IEntity) As IEntity
        Dim refSearchResult As Entities

        refSearchResult = MACRO_FIND_REVISIONS(refEntity)
        If refSearchResult.Count = 0 Then
            MACRO_FIND_LAST_REVISION = Nothing
        Else
            MACRO_FIND_LAST_REVISION = refSearchResult.Item(1)
        End If
    End Function


    Public Function MACRO_FIND_REVISIONS(ByVal refEntity As IEntity) As Entities
        Dim refQuery As Query
        Dim refSearchResult As Entities

        ' Uses the project's shared "REVISIONS" query, so refEntity must belong to a project.
        ' PushState and PopState bracket the search so the query's earlier settings come back, and
        ' the result is taken before PopState.
        refQuery = refEntity.Project.QueryObject("REVISIONS")
        refQuery.PushState()
        refQuery.Initialize(False, True, _
                            New Object() {"ET_BUILDINGPART", "ET_DETAIL", "ET_DOCUMENT", _
                                          "ET_WORK", "ET_ROOM", "ET_CONTACT", "ET_COMPANY", "ET_FILE"}, False)
        refQuery.RevisionSearchMode = True
        refQuery.SelectedEntity = refEntity
        refQuery.Search()
        refSearchResult = refQuery.ResultEntities
        refQuery.PopState()
        MACRO_FIND_REVISIONS = refSearchResult
    End Function


    Public Function MACRO_FINDATTACHED_BUILDINGPARTS(ByVal refEntity As IEntity) As Entities
        Dim bIncludeSubProjects As Boolean
        Dim strEntityTypes
        Dim refSearchResult As Entities
        Dim refDatabase As _IQueryObject
        Dim refQuery As Query

        strEntityTypes = New Object() {"ET_BUILDINGPART", "ET_DETAIL"}
        bIncludeSubProjects = True
        ' The variable holds the entity's project, whose "DOCSEARCH" query is used and then
        ' deleted after PopState, so each call starts from a fresh query.
        refDatabase = refEntity.Project
        refQuery = refDatabase.QueryObject("DOCSEARCH")
        refQuery.PushState()
        ' bIncludeSubProjects is always True here, so a Work entity limits the search by its
        ' EntityGUID and any other entity searches with an empty work GUID.
        If TypeOf refEntity Is Work And bIncludeSubProjects Then
            refQuery.SearchWorkGUID = refEntity.EntityGUID
        Else
            refQuery.SearchWorkGUID = ""
        End If
        refQuery.Initialize(False, True, strEntityTypes, False)
        refQuery.Search()
        refSearchResult = refQuery.ResultEntities
        refQuery.PopState()
        refDatabase.DeleteQuery("DOCSEARCH")
        MACRO_FINDATTACHED_BUILDINGPARTS = refSearchResult
    End Function

End Module
