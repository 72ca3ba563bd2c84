Imports System.Data.Common

Partial Public Class SaveEntityHelper

    ''' <summary>
    ''' Writes one entity of a save package: its Entities row (inserted when the entity is new,
    ''' otherwise updated), its property rows in the save language, and the removal of its deleted
    ''' links. For every property holding text, a created or updated event for the index goes into
    ''' arrEvents. Returns a 1-based array: (1) the packages of the child entities, (2) the link
    ''' descriptors, each DBNull when there are none.
    ''' A package is a 1-based array: (1) the entity: (1) EntityGUID, (2) EntityType, (3) StatusType;
    ''' (2) the property records as Properties.x_BuildVariantArray builds them: (1) tag code,
    ''' (2) unit type, (3) field type, (4) value, (5) value as text, (6) project GUID; (3) the link
    ''' descriptors (Links.x_BuildVariantArray); (4) the GUIDs of deleted links
    ''' (Links.x_BuildDeletedVariantArray); (5) the packages of the child entities to save.
    ''' Slots 2 to 5 hold DBNull when empty.
    ''' </summary>
    Private Function SaveEntityAndReturnChildEntities(ByVal refConn As DbConnection, ByVal strApplication As String, ByVal strProjectGUID As String, ByVal strLanguageCode As String, ByVal strUserGUID As String, ByVal strStamp As String, ByVal dwSecurityDatabase As Integer, ByVal dwSecurityProject As Integer, ByVal vEntityPackage As Object, ByVal dtChangedDate As DateTime, ByVal rootEntityGuid As IndexDocData, ByVal databaseGuid As String, ByVal blnMySQL As Boolean, ByVal arrEvents As ArrayList) As Object

        Dim strEntityGUID As String = vEntityPackage(1)(1)
        Dim strEntityType As String = vEntityPackage(1)(2)
        Dim fNew As Boolean

        Using refCmd As DbCommand = p_CreateCommand(refConn, "SELECT COUNT(*) FROM Entities WHERE ProjectGUID = @ProjectGUID AND EntityGUID = @EntityGUID")
            p_AddParameter(refCmd, "@ProjectGUID", strProjectGUID)
            p_AddParameter(refCmd, "@EntityGUID", strEntityGUID)
            fNew = (CInt(refCmd.ExecuteScalar()) = 0)
        End Using

        Dim strSQL As String
        If fNew Then
            strSQL = "INSERT INTO Entities (ProjectGUID, EntityGUID, EntityType, StatusType, CreatedBy, CreatedDate, ChangedBy, ChangedDate, GuarantyStamp) " & _
                     "VALUES (@ProjectGUID, @EntityGUID, @EntityType, @StatusType, @UserGUID, @ChangedDate, @UserGUID, @ChangedDate, @Stamp)"
        Else
            strSQL = "UPDATE Entities SET EntityType = @EntityType, StatusType = @StatusType, ChangedBy = @UserGUID, ChangedDate = @ChangedDate, GuarantyStamp = @Stamp " & _
                     "WHERE ProjectGUID = @ProjectGUID AND EntityGUID = @EntityGUID"
        End If
        Using refCmd As DbCommand = p_CreateCommand(refConn, strSQL)
            p_AddParameter(refCmd, "@ProjectGUID", strProjectGUID)
            p_AddParameter(refCmd, "@EntityGUID", strEntityGUID)
            p_AddParameter(refCmd, "@EntityType", strEntityType)
            p_AddParameter(refCmd, "@StatusType", vEntityPackage(1)(3))
            p_AddParameter(refCmd, "@UserGUID", strUserGUID)
            p_AddParameter(refCmd, "@ChangedDate", dtChangedDate)
            p_AddParameter(refCmd, "@Stamp", strStamp)
            refCmd.ExecuteNonQuery()
        End Using

        Dim vProperties As Object = vEntityPackage(2)
        If Not IsDBNull(vProperties) Then
            For i As Integer = LBound(vProperties) To UBound(vProperties)
                If Not vProperties(i) Is Nothing Then
                    p_SaveProperty(refConn, strProjectGUID, strEntityType, strEntityGUID, strLanguageCode, vProperties(i))

                    ' Text goes to the index, one document per property of the entity.
                    Dim vValue As Object = vProperties(i)(4)
                    If Not rootEntityGuid Is Nothing AndAlso (vProperties(i)(3) = "FT_TEXT" Or vProperties(i)(3) = "FT_TEXTBLOB") _
                            AndAlso Not vValue Is Nothing AndAlso Not IsDBNull(vValue) Then
                        Dim docData As New IndexDocData(rootEntityGuid, strEntityType, strEntityGUID, vProperties(i)(1))
                        If fNew Then
                            arrEvents.Add(New EntityCreatedEvent(docData, databaseGuid, CStr(vValue)))
                        Else
                            arrEvents.Add(New EntityUpdatedEvent(docData, databaseGuid, CStr(vValue)))
                        End If
                    End If
                End If
            Next
        End If

        Dim vDeletedLinks As Object = vEntityPackage(4)
        If Not IsDBNull(vDeletedLinks) Then
            For i As Integer = LBound(vDeletedLinks) To UBound(vDeletedLinks)
                If Not vDeletedLinks(i) Is Nothing Then
                    Using refCmd As DbCommand = p_CreateCommand(refConn, "DELETE FROM ChildLinks WHERE LinkGUID = @LinkGUID AND ProjectGUID = @ProjectGUID")
                        p_AddParameter(refCmd, "@LinkGUID", vDeletedLinks(i))
                        p_AddParameter(refCmd, "@ProjectGUID", strProjectGUID)
                        refCmd.ExecuteNonQuery()
                    End Using
                End If
            Next
        End If

        Dim aReturn(2) As Object
        aReturn(1) = vEntityPackage(5)
        aReturn(2) = vEntityPackage(3)
        Return aReturn
    End Function

    ''' <summary>
    ''' Replaces the property's row in the save language. The value goes to the column of its field
    ''' type; the text form goes to ValueText for all but the blobs, so searches and sorting can use
    ''' it.
    ''' </summary>
    Private Sub p_SaveProperty(ByVal refConn As DbConnection, ByVal strProjectGUID As String, ByVal strEntityType As String, ByVal strEntityGUID As String, ByVal strLanguageCode As String, ByVal vRecord As Object)
        Dim strTagCode As String = vRecord(1)
        Dim vValue As Object = vRecord(4)
        Dim vText As Object = vRecord(5)

        Using refCmd As DbCommand = p_CreateCommand(refConn, "DELETE FROM EntityProperties WHERE ProjectGUID = @ProjectGUID AND EntityGUID = @EntityGUID AND LanguageCode = @LanguageCode AND PropertyTagCode = @PropertyTagCode")
            p_AddParameter(refCmd, "@ProjectGUID", strProjectGUID)
            p_AddParameter(refCmd, "@EntityGUID", strEntityGUID)
            p_AddParameter(refCmd, "@LanguageCode", strLanguageCode)
            p_AddParameter(refCmd, "@PropertyTagCode", strTagCode)
            refCmd.ExecuteNonQuery()
        End Using

        Dim astrColumns() As String = {"ValueLong", "ValueFloat", "ValueDateTime", "ValueNodeKey", "ValueLanguageCode", "ValueEntityGUID", "ValueByteBlob", "ValueTextBlob"}
        Dim strValueColumn As String = ""
        Select Case vRecord(3)
            Case "FT_LONG" : strValueColumn = "ValueLong"
            Case "FT_FLOAT" : strValueColumn = "ValueFloat"
            Case "FT_DATETIME" : strValueColumn = "ValueDateTime" : vValue = ParseDate(vValue)
            Case "FT_NODEKEY" : strValueColumn = "ValueNodeKey"
            Case "FT_LANGUAGECODE" : strValueColumn = "ValueLanguageCode"
            Case "FT_ENTITY" : strValueColumn = "ValueEntityGUID"
            Case "FT_BYTEBLOB" : strValueColumn = "ValueByteBlob" : vText = DBNull.Value
            Case "FT_TEXTBLOB" : strValueColumn = "ValueTextBlob" : vText = DBNull.Value
        End Select

        Using refCmd As DbCommand = p_CreateCommand(refConn, "INSERT INTO EntityProperties (ProjectGUID, EntityType, EntityGUID, LanguageCode, PropertyTagCode, UnitType, ValueText, ValueProjectGUID, " & Join(astrColumns, ", ") & ") " & _
                "VALUES (@ProjectGUID, @EntityType, @EntityGUID, @LanguageCode, @PropertyTagCode, @UnitType, @ValueText, @ValueProjectGUID, @" & Join(astrColumns, ", @") & ")")
            p_AddParameter(refCmd, "@ProjectGUID", strProjectGUID)
            p_AddParameter(refCmd, "@EntityType", strEntityType)
            p_AddParameter(refCmd, "@EntityGUID", strEntityGUID)
            p_AddParameter(refCmd, "@LanguageCode", strLanguageCode)
            p_AddParameter(refCmd, "@PropertyTagCode", strTagCode)
            p_AddParameter(refCmd, "@UnitType", vRecord(2))
            p_AddParameter(refCmd, "@ValueText", vText)
            p_AddParameter(refCmd, "@ValueProjectGUID", vRecord(6))
            For Each strColumn As String In astrColumns
                p_AddParameter(refCmd, "@" & strColumn, If(strColumn = strValueColumn, vValue, DBNull.Value))
            Next
            refCmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' A command on the connection, in the transaction of the current scope if there is one.
    ''' </summary>
    Private Shared Function p_CreateCommand(ByVal refConn As DbConnection, ByVal strSQL As String) As DbCommand
        Dim refCmd As DbCommand = refConn.CreateCommand()
        refCmd.CommandText = strSQL
        TransactionScope.Enlist(refCmd)
        Return refCmd
    End Function

End Class
