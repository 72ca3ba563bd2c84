' Upgrades database content one version at a time. Each UpgradeTo method sends literal SQL through
' Entity_Location.RunSQL to change Registry, RegistryLanguage, property type, entity and link
' rows, and it reports progress through Entity_Location.Desktop. The version 700 step removes a
' group of static chapter entities, their own properties, and the properties and ChildLinks that
' refer to them; a temporary REG_TEMP status is the marker that ties its statements together. The
' 506, 451 and 440 steps add or relabel registry nodes and property types, and WriteDiagnostic
' appends text to a log in the GetTempPath folder.
Imports System.Runtime.InteropServices

Partial Public Class Database
    Inherits IEntityBase
    Implements NodeLib.INode
    Implements IEntity


#Region "Opgraderings kode"

    'Funktion til opgradering af database struktur 
    ' Denne funktion bør ikke være nødvendig så snart testfasen er over

    Private Sub UpgradeTo10100700()


        'Opgradering af DB til ver. 700 (hovedopgradering)
        If UCase$(Trim$(DatabaseType)) = "MYSQL" Then Exit Sub

        ' A MYSQL database has already left the method above, so none of this SQL runs there.
        Dim sqlstmt As String

        With Entity_Location

            Call .Desktop.x_ProcessMessage("Opgraderer til db v.700", Enums.enmMessageType.enmDevelopment)

            ' The REG_TEMP registry node is created before any entity receives that status and is
            ' deleted as the last step; any error from this insert is ignored.
            On Error Resume Next
            .RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeSortOrder, NodeNumber) VALUES ('REG_TEMP',Null,NULL,NULL,0,0,0,NULL)")
            On Error GoTo 0

            Call .Desktop.x_ProcessMessage("Opdaterer beskrivelses struktur...", Enums.enmMessageType.enmStatus)

            'Status felt til REG_TEMP for alle hovedgruppe beskrivelser.
            sqlstmt = "update Entities set StatusType = 'REG_TEMP' where Exists (select * from  ChildLinks cl1, Entities e1, Entities e2, EntityProperties ep1 where e1.EntityType in ('ET_BUILDINGPART', 'ET_DETAIL') and e2.ProjectGUID = ep1.ProjectGUID and e2.EntityGUID = ep1.EntityGUID and cl1.RootEntityGUID = e1.EntityGUID and cl1.RootProjectGUID = e1.ProjectGUID and cl1.ChildEntityGUID = e2.EntityGUID and cl1.ChildProjectGUID = e2.ProjectGUID and e2.EntityType = 'ET_STATICCHAPTER' and ep1.PropertyTagCode = 'PROP_CHAPTERNODEREF' and ep1.ValueNodeKey not in ('DT_CP_WEATHER','DT_CP_ENVIRONMENT','DT_CP_PRODUCTINFO','DT_CP_MANAGMENT') and Entities.ProjectGUID = e2.ProjectGUID and Entities.EntityGUID = e2.EntityGUID)"
            ' Marks ET_STATICCHAPTER children of ET_BUILDINGPART or ET_DETAIL roots whose
            ' PROP_CHAPTERNODEREF names a node outside the four listed keys. A chapter pointing to
            ' DT_CP_WEATHER is kept, and under SQL NOT IN rules a chapter with a NULL ValueNodeKey
            ' is not marked. This must run first, because the ChildLinks it reads are deleted
            ' below.
            .RunSQL(Me, sqlstmt)

            Call .Desktop.x_ProcessMessage("Opdaterer referencer...", Enums.enmMessageType.enmStatus)
            '*******************************************************************************************************
            '*    Remove all old chapter references
            '*******************************************************************************************************
            sqlstmt = "delete from EntityProperties Where Exists (select * from Entities E2 where E2.EntityGUID = EntityProperties.EntityGUID and E2.ProjectGUID = EntityProperties.ProjectGUID and E2.StatusType = 'REG_TEMP')"
            ' Each property and ChildLinks delete below finds its rows through StatusType =
            ' 'REG_TEMP', so all of them must run while the marked entities still exist. If the
            ' entities were deleted first, these statements would match nothing.
            .RunSQL(Me, sqlstmt)

            sqlstmt = "delete from EntityProperties where exists (select * from Entities E2 where ValueProjectGUID= E2.ProjectGUID and ValueEntityGUID = E2.EntityGUID and E2.StatusType='REG_TEMP')"
            .RunSQL(Me, sqlstmt)

            Call .Desktop.x_ProcessMessage("Opdaterer koblinger...", Enums.enmMessageType.enmStatus)
            '*******************************************************************************************************
            '*    Remove all old chapter links  (ChildLink table)
            '*******************************************************************************************************
            sqlstmt = "delete from ChildLinks Where Exists (select * from Entities E1 where ChildLinks.RootProjectGUID = E1.ProjectGUID and ChildLinks.RootEntityGUID = E1.EntityGUID and E1.StatusType = 'REG_TEMP')"
            ' Links are removed on both sides, first where a marked entity is the root and then
            ' where it is the child.
            .RunSQL(Me, sqlstmt)
            sqlstmt = "delete from ChildLinks where Exists (select * from Entities E1 where ChildLinks.ChildProjectGUID = E1.ProjectGUID and ChildLinks.ChildEntityGUID = E1.EntityGUID and E1.StatusType = 'REG_TEMP')"
            .RunSQL(Me, sqlstmt)

            Call .Desktop.x_ProcessMessage("Fjerner gamle referencer...", Enums.enmMessageType.enmStatus)
            '*******************************************************************************************************
            '*    Remove all old chapters
            '*******************************************************************************************************
            .RunSQL(Me, "delete from Entities Where StatusType = 'REG_TEMP' ")
            ' The marker node is removed only after every entity carrying that status has been
            ' deleted.
            .RunSQL(Me, "delete from Registry Where NodeKey='REG_TEMP'")
            On Error GoTo 0
        End With


        'Slut opgraderings koden til 700
        '--------------------------------------------------------------------------------------

    End Sub

    ''' <summary>
    ''' Adds the STATUS_DELETED node under REG_STATUS with sort order 60 and its DK text, then
    ''' rewrites the DK texts of STATUS_DRAFT and STATUS_OK.
    ''' </summary>
    Private Sub UpgradeTo10100506()
        'Opgradering af DB til ver. 506
        'Nye værdier:
        '* Slettet / i Skraldespander
        '* Ikke færdigbehandlet
        '* Færdigbehandlet
        With Entity_Location
            Call .Desktop.x_ProcessMessage("Opgraderer til db v.506", Enums.enmMessageType.enmDevelopment)
            On Error Resume Next
            .RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeSortOrder, NodeNumber) VALUES ('STATUS_DELETED','REG_STATUS',NULL,NULL,0,0,60,NULL)")
            .RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText) VALUES ('STATUS_DELETED','DK','I skraldespanden')")

            ' An error from the inserts leads to an UPDATE of the existing DK text instead, and
            ' that UPDATE still runs with errors suppressed.
            If Err.Number <> 0 Then
                'Registeret eksisterer der, rettelsen ander det visende tekst i registeret
                .RunSQL(Me, "UPDATE RegistryLanguage SET NodeText = 'I skraldespanden' WHERE NodeKey = 'STATUS_DELETED' AND LanguageCode='DK'")
            End If
            On Error GoTo 0

            ' From here errors raise again; an UPDATE whose key has no row changes nothing.
            .RunSQL(Me, "UPDATE RegistryLanguage SET NodeText = 'Ikke færdigbehandlet' WHERE NodeKey = 'STATUS_DRAFT' AND LanguageCode='DK'")
            .RunSQL(Me, "UPDATE RegistryLanguage SET NodeText = 'Færdigbehandlet' WHERE NodeKey = 'STATUS_OK' AND LanguageCode='DK'")
        End With
    End Sub

    ''' <summary>
    ''' Relabels DESC_PROJECT in DK and removes the PROP_PJ_DESCRIPTION tag from four tables,
    ''' deleting the rows that use the tag before its PropertyTypes row. Nothing is trapped here, so
    ''' a failing statement stops the ones after it.
    ''' </summary>
    Private Sub UpgradeTo10100451()

        With Entity_Location
            Call .Desktop.x_ProcessMessage("Opgraderer til db v.451", Enums.enmMessageType.enmDevelopment)
            .RunSQL(Me, "UPDATE RegistryLanguage SET NodeText = 'Projekt information/beskrivelse' WHERE NodeKey='DESC_PROJECT' AND LanguageCode='DK'")
            .RunSQL(Me, "DELETE FROM EntityPropertyTypes WHERE PropertyTagCode='PROP_PJ_DESCRIPTION'")
            .RunSQL(Me, "DELETE FROM EntityProperties WHERE PropertyTagCode='PROP_PJ_DESCRIPTION'")
            .RunSQL(Me, "DELETE FROM PropertyTypeLanguage WHERE PropertyTagCode='PROP_PJ_DESCRIPTION'")
            .RunSQL(Me, "DELETE FROM PropertyTypes WHERE PropertyTagCode='PROP_PJ_DESCRIPTION'")
        End With

    End Sub

    ''' <summary>
    ''' No error is trapped, so the first INSERT that fails stops the method before the later rows
    ''' are added.
    ''' </summary>
    Private Sub UpgradeTo10100440()
        'Opgradering til db ver. 440
        'Tilføjer registeret beskrivelse type for arbejdsbeskrivelse listen.
        'Nye entity type: Rapport
        'Stamdata typer til nye entitytype
        'Nye entreprise type - Stål
        With Entity_Location
            Call .Desktop.x_ProcessMessage("Opgraderer til db v.440", Enums.enmMessageType.enmDevelopment)
            .RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeSortOrder, NodeNumber) VALUES ('DESC_BP_LIST','REG_DESCRIPTIONS',NULL,NULL,0,0,60,NULL)")
            .RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeSortOrder, NodeNumber) VALUES ('ET_REPORT','REG_PROJECTENTITIES',NULL,NULL,0,0,1,NULL)")
            .RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText) VALUES ('ET_REPORT','DK','Rapport')")
            .RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_REPORT','PROP_NAME',0)")
            .RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_REPORT','PROP_DESCRIPTION',1)")
            .RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_REPORT','PROP_COMMENT',2)")
            .RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeSortOrder, NodeNumber) VALUES ('EPT_STEEL','REG_ENTERPRISETYPES',NULL,NULL,0,0,1,NULL)")
            .RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText) VALUES ('EPT_STEEL','DK','Stål entreprise')")
        End With
    End Sub

    ''' <summary>
    ''' Returns the temp folder, always ending in a backslash, or just "\" when there is none.
    ''' </summary>
    Public Function GetTempPath() As String
        Dim rVal As String
        rVal = IO.Path.GetTempPath()
        ' Len gives an Integer, and any nonzero length counts as True. "C:\Temp" becomes
        ' "C:\Temp\", while "C:\Temp\" is returned as is.
        If (Len(rVal)) Then
            If Right(rVal, 1) <> "\" Then
                GetTempPath = rVal & "\"
            Else
                GetTempPath = rVal
            End If
        Else
            GetTempPath = "\"
        End If
    End Function

    ''' <summary>
    ''' Shows the text in a modal message box, which waits for the user, then appends it as one line
    ''' to _conversion_result.log. sText is not changed despite being ByRef.
    ''' </summary>
    Private Sub WriteDiagnostic(ByRef sText As String)

        MsgBox(sText)

        Dim ff As Short

        ' FreeFile gives an unused file number, and Append mode creates the log if it is missing
        ' and writes at its end. FileClose frees the number again.
        ff = FreeFile()
        FileOpen(ff, GetTempPath() & "_conversion_result.log", OpenMode.Append)
        PrintLine(ff, sText)
        FileClose(ff)
    End Sub
#End Region

End Class
