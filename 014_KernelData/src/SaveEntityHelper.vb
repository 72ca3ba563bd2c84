' Saves a tree of entity packages over one caller-supplied connection, then raises change events
' for what was saved. SaveEntity walks the tree breadth-first with a queue. Each package goes to
' SaveEntityAndReturnChildEntities, which shares an event list with this code and returns child
' packages and link arrays at indexes 1 and 2. Link arrays are held back until every entity is
' saved, then p_SaveLink upserts each into ChildLinks. Last, SaveEntityHelperUpdateIndex replays
' the event list, bracketed by start and end events, through the default EventManager.
Imports System.Data.SqlClient
Imports System.Data.Common
Imports Microsoft.VisualBasic
Imports KernelRegistry
Imports System.Threading
Imports Utility

Imports log4net

Partial Public Class SaveEntityHelper
    Public mEventManager As EventManager

    ''' <summary>
    ''' Saves the entity tree breadth-first, then writes all link rows, then raises the
    ''' collected events. Exceptions are logged and rethrown, so the caller's transaction rolls back
    ''' whatever was already written.
    ''' </summary>
    Public Function SaveEntity(ByVal refConn As DbConnection, ByVal strApplication As String, ByVal strProjectGUID As String, ByVal strLanguageCode As String, ByVal strUserGUID As String, ByVal strStamp As String, ByVal dwSecurityDatabase As Integer, ByVal dwSecurityProject As Integer, ByRef vEntityPackage As Object, ByVal dtChangedDate As DateTime, ByVal rootEntityGuid As IndexDocData, ByVal databaseGuid As String, Optional ByVal blnMySQL As Boolean = False) As Boolean
        Try

            Dim aSpecialParentQueue As New Collections.Queue
            Dim aSpecialChildQueue As New Collections.Queue
            Dim arrEvents As New Collections.ArrayList

            ' The root package seeds the queue, and each pass enqueues the children of the package
            ' it saved, so a parent is always saved before its children.
            aSpecialParentQueue.Enqueue(vEntityPackage)

            While aSpecialParentQueue.Count > 0

                Dim aSpecialParent As Object = aSpecialParentQueue.Dequeue      ' Dequeue returns object, so the variable needs to be correcly declared as well
                Dim aReturn As Object = SaveEntityAndReturnChildEntities(refConn, strApplication, strProjectGUID, strLanguageCode, strUserGUID, strStamp, dwSecurityDatabase, dwSecurityProject, aSpecialParent, dtChangedDate, rootEntityGuid, databaseGuid, blnMySQL, arrEvents)
                ' Only indexes 1 and 2 of the returned array are read. A DBNull in either slot
                ' means nothing to enqueue, and Nothing entries inside an array are skipped.
                Dim aSpecialChildren As Object = aReturn(1)
                Dim aEntityLinks As Object = aReturn(2)

                If Not IsDBNull(aSpecialChildren) Then
                    For i As Integer = LBound(aSpecialChildren) To UBound(aSpecialChildren)
                        If Not aSpecialChildren(i) Is Nothing Then
                            aSpecialParentQueue.Enqueue(aSpecialChildren(i))
                        End If
                    Next
                End If

                If Not IsDBNull(aEntityLinks) Then
                    For i As Integer = LBound(aEntityLinks) To UBound(aEntityLinks)
                        If Not aEntityLinks(i) Is Nothing Then
                            aSpecialChildQueue.Enqueue(aEntityLinks(i))
                        End If
                    Next
                End If

            End While

            ' This loop starts only after the entity loop has drained, so every entity saved in
            ' this call exists before any ChildLinks row is written.
            While aSpecialChildQueue.Count > 0
                Dim aEntityLink As Object = aSpecialChildQueue.Dequeue
                If Not aEntityLink Is Nothing Then

                    ' Indexes 1 to 6 map in order to link GUID, parent link GUID, root entity
                    ' GUID, child entity GUID, role type and sort order; index 0 is not read.
                    p_SaveLink(refConn, strProjectGUID, aEntityLink(1), aEntityLink(2), aEntityLink(3), aEntityLink(4), aEntityLink(5), aEntityLink(6))

                End If

            End While

            ' Start runs fireEvents on this thread, so True is returned only after every event is
            ' raised, and an exception from a handler reaches the Catch below and is rethrown.
            Dim aEventUpdateIndex As New SaveEntityHelperUpdateIndex(arrEvents, strApplication, databaseGuid)
            aEventUpdateIndex.Start()
            Return True
        Catch ex As Exception
            Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)
            log.Error(ex)
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Returns Nothing, DBNull and non-string values unchanged. A string that DateTime.Parse
    ''' rejects is retried as three dash-separated parts read as day, month, year; any other
    ''' rejected string comes back as it was. A non-numeric part makes Integer.Parse throw out of
    ''' the Catch.
    ''' </summary>
    Private Function ParseDate(ByVal d As Object)

        If d Is Nothing Then
            Return d
        End If

        If IsDBNull(d) Then
            Return d
        End If

        If TypeOf (d) Is String Then
            Try
                Dim d1 As DateTime
                d1 = DateTime.Parse(d)

                Return d1
            Catch
                If CType(d, String).Contains("-") Then
                    If CType(d, String).Split("-").Length = 3 Then
                        Dim strArray() As String
                        strArray = CType(d, String).Split("-")
                        Dim d1 As New DateTime(Integer.Parse(strArray(2)), Integer.Parse(strArray(1)), Integer.Parse(strArray(0)))
                        Return d1
                    End If
                End If
            End Try

        End If

        Return d

    End Function

    ''' <summary>
    ''' Finds the row by link GUID and project GUID and adds it if absent, filling root, child and
    ''' project columns from strProjectGUID. An existing row keeps those columns; on both paths only
    ''' parent link, parent project and sort order are overwritten before Update writes Rows(0)
    ''' back.
    ''' </summary>
    Private Sub p_SaveLink(ByVal refConn As DbConnection, ByVal strProjectGUID As String, ByVal strLinkGUID As String, ByVal vParentLinkGUID As Object, _
                    ByVal strRootEntityGUID As String, ByVal strChildEntityGUID As String, ByVal strRoleType As String, ByVal dwSortOrder As Integer)

        Try
            Dim refRow As DataRow
            Dim strSQL As String

            Using refData As New DataTable
                strSQL = "SELECT * FROM ChildLinks WHERE LinkGUID = @LinkGUID AND ProjectGUID = @ProjectGUID"

                Using refCa As DbDataAdapter = modDataLayerFunctions.GetDataAdapter(strSQL, refConn, Nothing)
                    p_AddParameter(refCa.SelectCommand, "@LinkGUID", strLinkGUID)
                    p_AddParameter(refCa.SelectCommand, "@ProjectGUID", strProjectGUID)
                    refCa.Fill(refData)

                    If refData.Rows.Count = 0 Then
                        refRow = refData.NewRow
                        refRow("LinkGUID") = strLinkGUID
                        refRow("ProjectGUID") = strProjectGUID
                        refRow("RootProjectGUID") = strProjectGUID
                        refRow("RootEntityGUID") = strRootEntityGUID
                        refRow("ChildProjectGUID") = strProjectGUID
                        refRow("ChildEntityGUID") = strChildEntityGUID
                        refRow("RoleType") = strRoleType
                        refData.Rows.Add(refRow)
                    End If

                    ' A DBNull parent clears both parent columns; otherwise the parent is recorded
                    ' in the same project.
                    If Not IsDBNull(vParentLinkGUID) Then
                        refData.Rows(0)("ParentLinkGUID") = vParentLinkGUID
                        refData.Rows(0)("ParentProjectGUID") = strProjectGUID
                    Else
                        refData.Rows(0)("ParentLinkGUID") = DBNull.Value
                        refData.Rows(0)("ParentProjectGUID") = DBNull.Value
                    End If

                    refData.Rows(0)("SortOrder") = dwSortOrder

                    refCa.Update(refData)
                End Using
            End Using

        Catch ex As Exception
            Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)
            log.Error(ex)
            Throw
        End Try

    End Sub

    Private Shared Sub p_AddParameter(ByVal refCmd As DbCommand, ByVal strName As String, ByVal vValue As Object)
        Dim refParam As DbParameter = refCmd.CreateParameter()
        refParam.ParameterName = strName
        ' A Nothing argument is sent as DBNull.
        refParam.Value = If(vValue Is Nothing, DBNull.Value, vValue)
        refCmd.Parameters.Add(refParam)
    End Sub

End Class

''' <summary>
''' Replays the events collected during a save in the order they were added.
''' </summary>
Public Class SaveEntityHelperUpdateIndex

    Private eventArray As ArrayList
    Private applicationId As String
    Private databaseId As String

    Private Sub fireEvents()
        Dim em As EventManager = EventManager.DefaultInstance
        Dim data As Object
        Dim createEvent As EntityCreatedEvent
        Dim updateEvent As EntityUpdatedEvent

        Using timer As New NodeTimer
            ' Events go out on a connection opened here from the stored ids rather than the one
            ' the save used, and it is disposed after the end event.
            Using p_refConn As DbConnection = modDataLayerFunctions.GetConnection(applicationId, databaseId, "", "", "", False, "", "", -1, "", False)
                em.Raise(New EntityStartSaveEvent(databaseId, p_refConn, Nothing))
                ' Start and end events are raised even for an empty list; objects that are neither
                ' created nor updated events are skipped.
                For Each data In eventArray
                    If TypeOf (data) Is EntityCreatedEvent Then
                        createEvent = data
                        em.Raise(createEvent)
                    ElseIf TypeOf (data) Is EntityUpdatedEvent Then
                        updateEvent = data
                        em.Raise(updateEvent)
                    End If
                Next
                em.Raise(New EntityEndSaveEvent(databaseId))
            End Using
        End Using

    End Sub

    Public Sub Start()
        Call fireEvents()
    End Sub
    ''' <summary>
    ''' Runs the same replay on a new thread, so the caller does not wait for it.
    ''' </summary>
    Public Sub StartThread()
        Dim t As New Thread(AddressOf fireEvents)
        t.Start()
    End Sub
    Public Sub New(ByVal events As ArrayList, ByVal strApplication As String, ByVal databaseGuid As String)
        ' The caller's list is kept by reference, so items added to it before the replay are
        ' raised too.
        eventArray = events
        applicationId = strApplication
        databaseId = databaseGuid
    End Sub
End Class
