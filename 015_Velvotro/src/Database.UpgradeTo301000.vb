' Brings the database metadata up to version 3.1.0 by sending literal SQL through
' Entity_Location.RunSQL. It writes rows into PropertyTypes, PropertyTypeLanguage, Registry,
' RegistryLanguage, EntityPropertyTypes and NodeInfoList, then sets the stored major, minor and
' revision numbers to 3, 1 and 0. The steps run in dependency order: property types and the
' picture role are created before the rows that link to them, and the version is written last.
' Five property types and the picture role are inserted only when a lookup finds no existing row.
' The entity types, two other property types and every link row are inserted unconditionally, so a
' second run sends those inserts again. Every statement after the user message runs inside one
' TransactionScope, which is completed only at the end.
Partial Public Class Database
    Inherits IEntityBase
    Implements NodeLib.INode, IEntity

#Region "Upgrades"

    ''' <summary>
    ''' Upgrades the database to version 3.1.0. It registers the revision, publication-month and
    ''' B-number property types, the three ET_TORTALIN entity types with their properties, the picture
    ''' role and the chapter/picture child roles, and then writes the new version number. Every
    ''' statement after the opening message runs inside one transaction scope.
    ''' </summary>
    Private Sub UpgradeTo10301000()
        'upgrade to version 3.1.0, 1000

        With Entity_Location.Desktop
            ' This is sent before the transaction scope is opened, so the message is raised even
            ' when a later statement throws.
            .x_ProcessMessage("Opgraderer til db v.301000", Enums.enmMessageType.MessageBox, Nothing)
        End With

        Dim mblnLocalTransactionCreated As Boolean = True

        ' Each RunSQL call below gets Me and runs while this scope is alive. The Using block
        ' disposes the scope on every exit path, including an exception, but complete is reached
        ' only if every statement returns normally.
        Using loctransaction As New TransactionScope(Me, Me.Entity_Location)

            'register props

            If Not Me.Entity_Location.RunSQL(Me, "select * from PropertyTypes where PropertyTagCode = 'PROP_REVISION_NO'").HasRows Then
                ' The pair is inserted only when the SELECT finds no PropertyTypes row for the
                ' tag. Only PropertyTypes is checked, so if that row exists but its DK
                ' PropertyTypeLanguage row does not, neither insert runs. The PropertyTypes row
                ' goes in first and the language row carries the DK display name for the same tag.
                ' It is a DT_LONG with category PCAT_SYSTEMGENERAL, PropertyHidden 1 and sort
                ' order 49; PROP_REVISION_SUB_NO below follows the same pattern with 50.
                Me.Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_REVISION_NO','DT_LONG','NULL','PCAT_SYSTEMGENERAL', 0,0,49, 1);")
                Me.Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) VALUES ('DK','PROP_REVISION_NO','Hovedrevisionsnummeret',Null,Null, NULL, NULL);")
            End If
            If Not Me.Entity_Location.RunSQL(Me, "select * from PropertyTypes where PropertyTagCode = 'PROP_REVISION_SUB_NO'").HasRows Then
                Me.Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_REVISION_SUB_NO','DT_LONG','NULL','PCAT_SYSTEMGENERAL', 0,0,50, 1);")
                Me.Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) VALUES ('DK','PROP_REVISION_SUB_NO','Revisionsløbenr',Null,Null, NULL, NULL);")
            End If
            ' Unlike the two tags above, this tag is DT_TEXT, with sort order 52, so no tag in
            ' this group takes 51.
            If Not Me.Entity_Location.RunSQL(Me, "select * from PropertyTypes where PropertyTagCode = 'PROP_REVISION_STATUS'").HasRows Then
                Me.Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_REVISION_STATUS','DT_TEXT','NULL','PCAT_SYSTEMGENERAL', 0,0,52, 1);")
                Me.Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) VALUES ('DK','PROP_REVISION_STATUS','Status for revisionen',Null,Null, NULL, NULL);")
            End If

            '14-10-2009 fejl rettet
            If Not Me.Entity_Location.RunSQL(Me, "select * from PropertyTypes where PropertyTagCode = 'PROP_REVISIONDATE'").HasRows Then
                ' These inserts list their columns in a different order, with CategoryType before
                ' RuleType, and also set PropertySearchType to NULL. Because every column is
                ' named, the values still reach the right fields. This tag and PROP_REVISIONNO
                ' both get PropertySortOrder 0, unlike the 49 to 52 values above.
                Me.Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, CategoryType, RuleType, PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden, PropertySearchType) VALUES ('PROP_REVISIONDATE','DT_DATETIME','PCAT_SYSTEMGENERAL','NULL',0,0,0,1,NULL)")
                Me.Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, DefaultUnitType, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, PropertyMask) VALUES ('DK','PROP_REVISIONDATE',NULL, 'Revisionsdato',NULL, '', NULL )")
            End If
            ' PROP_REVISIONNO, with no underscore, is a different tag from PROP_REVISION_NO
            ' checked earlier. It is DT_TEXT where that one is DT_LONG. Both are later linked to
            ' the same three entity types, at EPSortOrder 279 and 296.
            If Not Me.Entity_Location.RunSQL(Me, "select * from PropertyTypes where PropertyTagCode = 'PROP_REVISIONNO'").HasRows Then
                Me.Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, CategoryType, RuleType, PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden, PropertySearchType) VALUES ('PROP_REVISIONNO','DT_TEXT','PCAT_SYSTEMGENERAL','NULL',0,0,0,1,NULL)")
                Me.Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, DefaultUnitType, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, PropertyMask) VALUES ('DK','PROP_REVISIONNO',NULL, 'Revisions nr.',NULL, NULL, NULL )")
            End If

            'register new tortalin-entities
            Me.Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('ET_BIPSBA','REG_PROJECTENTITIES','',NULL,0,0,NULL,34)")
            ' The Registry row just above and this DK RegistryLanguage row form the first of three
            ' pairs, one per entity type. None has an existence check, so on a database that
            ' already holds these NodeKeys each insert is attempted again, and the outcome depends
            ' on the table's keys. Each Registry row sits under REG_PROJECTENTITIES, with
            ' NodeSortOrder 34, 35 and 36 in turn.
            Me.Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('ET_BIPSBA','DK','Beskrivelsesanvisning',NULL,'En tortalin beskrivelsesanvisning')")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('ET_BIPSBB','REG_PROJECTENTITIES','',NULL,0,0,NULL,35)")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('ET_BIPSBB','DK','Basisbeskrivelse',NULL,'En tortalin basisbeskrivelse')")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('ET_BIPSBV','REG_PROJECTENTITIES','',NULL,0,0,NULL,36)")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('ET_BIPSBV','DK','Beskrivelsesvejledning',NULL,'En tortalin beskrivelsesvejledning')")

            'register props
            Me.Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_PUBLIKATIONSMAANED','DT_DATETIME','NULL','PCAT_SYSTEMGENERAL', 0,0,141, 1)")
            ' PROP_PUBLIKATIONSMAANED, just above, and PROP_BTAL are inserted without the
            ' existence check the revision tags use. They take PropertySortOrder 141 and 142. Both
            ' must exist before the EntityPropertyTypes rows further down that reference them.
            Me.Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) VALUES ('DK','PROP_PUBLIKATIONSMAANED','Tortalin publikationsmåned',Null,Null, NULL, NULL)")

            Me.Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_BTAL','DT_LONG','NULL','PCAT_SYSTEMGENERAL', 0,0,142, 1)")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) VALUES ('DK','PROP_BTAL','B-tallet',Null,Null, NULL, NULL)")

            'Revisions properties on tortalin entities
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBA','PROP_NAME',162)")
            ' With the row just above, each property tag is linked to all three entity types under
            ' the same EPSortOrder. The order rises from 162 to 300 across 15 tags, giving 45 rows
            ' in total. PROP_NAME, PROP_WORKTYPE, PROP_DESCRIPTION, PROP_COMMENT, the three
            ' PROP_EXTRA tags and PROP_PREVIOUSREVISION are never created by this method. The
            ' method therefore relies on them already being in PropertyTypes.
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBB','PROP_NAME',162)")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBV','PROP_NAME',162)")

            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBA','PROP_WORKTYPE',174)")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBB','PROP_WORKTYPE',174)")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBV','PROP_WORKTYPE',174)")

            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBA','PROP_DESCRIPTION',250)")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBB','PROP_DESCRIPTION',250)")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBV','PROP_DESCRIPTION',250)")

            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBA','PROP_COMMENT',251)")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBB','PROP_COMMENT',251)")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBV','PROP_COMMENT',251)")

            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBA','PROP_EXTRAA',274)")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBB','PROP_EXTRAA',274)")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBV','PROP_EXTRAA',274)")

            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBA','PROP_EXTRAB',275)")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBB','PROP_EXTRAB',275)")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBV','PROP_EXTRAB',275)")

            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBA','PROP_EXTRAC',276)")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBB','PROP_EXTRAC',276)")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBV','PROP_EXTRAC',276)")

            ' PROP_REVISIONDATE sits at 277 and PROP_REVISIONNO at 279, so sort order 278 is
            ' unused for these entity types.
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBA','PROP_REVISIONDATE',277)")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBB','PROP_REVISIONDATE',277)")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBV','PROP_REVISIONDATE',277)")

            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBA','PROP_REVISIONNO',279)")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBB','PROP_REVISIONNO',279)")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBV','PROP_REVISIONNO',279)")

            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBA','PROP_PREVIOUSREVISION',294)")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBB','PROP_PREVIOUSREVISION',294)")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBV','PROP_PREVIOUSREVISION',294)")

            ' These link the tags registered at the top of the method, which is why their
            ' PropertyTypes rows are created earlier inside the same scope.
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBA','PROP_REVISION_NO',296)")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBB','PROP_REVISION_NO',296)")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBV','PROP_REVISION_NO',296)")

            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBA','PROP_REVISION_SUB_NO',297)")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBB','PROP_REVISION_SUB_NO',297)")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBV','PROP_REVISION_SUB_NO',297)")

            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBA','PROP_REVISION_STATUS',298)")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBB','PROP_REVISION_STATUS',298)")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBV','PROP_REVISION_STATUS',298)")

            ' The two unguarded property types from above are linked last, at 299 and 300.
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBA','PROP_PUBLIKATIONSMAANED',299)")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBB','PROP_PUBLIKATIONSMAANED',299)")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBV','PROP_PUBLIKATIONSMAANED',299)")

            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBA','PROP_BTAL',300);")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBB','PROP_BTAL',300);")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBV','PROP_BTAL',300); ")

            'new pictures role for the bookmarks

            If Not Me.Entity_Location.RunSQL(Me, "select * from Registry where NodeKey = 'RL_PICTURE'").HasRows Then
                ' RL_PICTURE is added under REG_ROLETYPES with NodeSortOrder 10, only if no
                ' Registry row already has this NodeKey. It is created before the NodeInfoList
                ' rows below that name it as a child role.
                Me.Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('RL_PICTURE','REG_ROLETYPES','',NULL,0,0,NULL,10);")
                Me.Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('RL_PICTURE','DK','Billeder',NULL,'Billeder');")
            End If

            'new tortalin has new bookmarks
            Me.Entity_Location.RunSQL(Me, "INSERT INTO NodeInfoList (NodeKey, TypeKey, ValueKey, InfoExtraData, InfoSortOrder) VALUES ('ET_BIPSBA','NROL_CHILDROLES','RL_DOCCHAPTER',NULL,27)")
            ' With the row just above, each entity type gets two NROL_CHILDROLES entries,
            ' RL_DOCCHAPTER first and then RL_PICTURE. InfoSortOrder runs 27 to 32 in the order
            ' ET_BIPSBA, ET_BIPSBV, ET_BIPSBB rather than the Registry order. RL_DOCCHAPTER is not
            ' registered here, so it must already exist. These rows are unguarded.
            Me.Entity_Location.RunSQL(Me, "INSERT INTO NodeInfoList (NodeKey, TypeKey, ValueKey, InfoExtraData, InfoSortOrder) VALUES ('ET_BIPSBA','NROL_CHILDROLES','RL_PICTURE',NULL,28)")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO NodeInfoList (NodeKey, TypeKey, ValueKey, InfoExtraData, InfoSortOrder) VALUES ('ET_BIPSBV','NROL_CHILDROLES','RL_DOCCHAPTER',NULL,29)")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO NodeInfoList (NodeKey, TypeKey, ValueKey, InfoExtraData, InfoSortOrder) VALUES ('ET_BIPSBV','NROL_CHILDROLES','RL_PICTURE',NULL,30)")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO NodeInfoList (NodeKey, TypeKey, ValueKey, InfoExtraData, InfoSortOrder) VALUES ('ET_BIPSBB','NROL_CHILDROLES','RL_DOCCHAPTER',NULL,31)")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO NodeInfoList (NodeKey, TypeKey, ValueKey, InfoExtraData, InfoSortOrder) VALUES ('ET_BIPSBB','NROL_CHILDROLES','RL_PICTURE',NULL,32)")

            'update db version
            Me.Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 3 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MAJOR' AND LanguageCode='DK'")
            ' With the statement just above, the three UPDATEs write 3, 1 and 0 into ValueLong of
            ' the DATABASE entity's version properties, giving 3.1.0. Each number is concatenated
            ' into the SQL text as a literal. They change only existing rows with LanguageCode
            ' 'DK', so if such a row is missing nothing is inserted and that part of the version
            ' keeps its old value. They run after every registration, so an exception in an
            ' earlier statement stops the method before the stored version changes.
            Me.Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 1 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MINOR' AND LanguageCode='DK'")
            Me.Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 0 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_REVISION' AND LanguageCode='DK'")

            ' This is reached only when every statement above returned without throwing. An
            ' exception anywhere earlier skips the call, and End Using then disposes the scope
            ' without it having been completed.
            loctransaction.complete()

        End Using

    End Sub

#End Region

End Class
