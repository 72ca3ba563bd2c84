' Applies one database upgrade step per method, targeting versions 306001 through 306030. Each
' step inserts metadata rows into Registry, RegistryLanguage, PropertyTypes, PropertyTypeLanguage
' and EntityPropertyTypes, or clears a table, by sending literal SQL through
' Entity_Location.RunSQL. Every call runs inside a TransactionScope built from Me and
' Entity_Location, and complete is called only after the last statement has returned without
' throwing. Some inserts first query for an existing row and check HasRows, so they can run
' against a database that already holds that row. Each step ends by writing absolute major, minor
' and revision values rather than incrementing them, so the stored version is that of the last
' step run.
Option Strict Off
Option Explicit On

Imports NodeLib
Imports KernelData

Partial Public Class Database
    Inherits IEntityBase
    Implements NodeLib.INode, IEntity

#Region "Private methods"

    'Upgrades database to v.2.3.06.001
    Private Sub UpgradeTo10306001()
        'Show message
        Entity_Location.Desktop.x_ProcessMessage("Opgraderer til db v.306001", KernelData.Enums.enmMessageType.SystemInfo, Nothing)

        'Show progress
        Dim bProgressBar As Boolean = True

        'Begin transaction
        Using sqlTrans As New TransactionScope(Me, Entity_Location)

            ' Two nodes are added under REG_PROJECTENTITIES with NodeSortOrder 38 and 39, before
            ' the language rows that name the same NodeKey values. Nothing checks for existing
            ' keys here, so this step assumes neither node is present yet.
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('ET_VARIABLEYDELSER','REG_PROJECTENTITIES','',NULL,0,0,NULL,38)")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('ET_TILLAEGFRADRAG','REG_PROJECTENTITIES','',NULL,0,0,NULL,39)")
            ' Each RegistryLanguage row is tied to its Registry node only by NodeKey plus
            ' LanguageCode 'DK'. NodeShortText is a real SQL NULL, and only the DK text is
            ' written.
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('ET_TILLAEGFRADRAG','DK','Tillæg/Fradrag',NULL,'En tillæg/fradrags-entitet')")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('ET_VARIABLEYDELSER','DK','Variable ydelser',NULL,'En variable ydelser-entitet')")

            ' PROP_ENHED and PROP_MAENGDE are hidden text properties (PropertyHidden 1,
            ' PropertyDeletable 0) with sort orders 67 and 68. RuleType receives the quoted text
            ' 'NULL', a stored value, whereas the PROP_PRISBAERENDE insert below uses 'NOTNULL'.
            Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_ENHED','DT_TEXT','NULL','PCAT_SYSTEMGENERAL', 0,0,67, 1)")
            Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_MAENGDE','DT_TEXT','NULL','PCAT_SYSTEMGENERAL', 0,0,68, 1)")
            ' DK names for the two new property types. The other columns are SQL NULL, so there is
            ' no default value, value list or mask.
            Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) VALUES ('DK','PROP_ENHED','Enhedstekst',Null,Null, NULL, NULL)")
            Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) VALUES ('DK','PROP_MAENGDE','Mængdetekst',Null,Null, NULL, NULL)")
            ' The first links for ET_TILLAEGFRADRAG reference PROP_NAME and PROP_ENTERPRISE, which
            ' are not created in this step, so those property types must already exist.
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_TILLAEGFRADRAG','PROP_NAME',176)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_TILLAEGFRADRAG','PROP_ENTERPRISE',188)")

            ' PROP_PRISBAERENDE is created only when no PropertyTypes row with that tag exists.
            ' This makes the step work both on databases that already define it and on those that
            ' do not.
            If (Not Entity_Location.RunSQL(Me, "select * from PropertyTypes where PropertyTagCode = 'PROP_PRISBAERENDE'").HasRows) Then
                ' A boolean property with rule type 'NOTNULL', hidden, and sort order 65.
                Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_PRISBAERENDE','DT_BOOLEAN','NOTNULL','PCAT_SYSTEMGENERAL', 0,0,65, 1)")
                ' The DK language row sets PropertyDefaultValue to 'BOOL_YES', so this property is
                ' the only one in this step with a default.
                Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) VALUES ('DK','PROP_PRISBAERENDE','Er entiteten (Bygningsdelen) prisbærende',Null,'BOOL_YES', NULL, NULL)")
                ' The ET_BUILDINGPART link sits inside the guard. If the property type already
                ' existed, no link is added here, and whatever links the database had are left
                ' unchanged.
                Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BUILDINGPART','PROP_PRISBAERENDE',322)")
            End If

            ' This link, and the matching ET_VARIABLEYDELSER link further down, run outside the
            ' guard. They therefore reference PROP_PRISBAERENDE whether it was just inserted or
            ' already present.
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_TILLAEGFRADRAG','PROP_PRISBAERENDE',325)")
            ' PROP_ENHED and PROP_MAENGDE are linked with EPSortOrder 327 and 328, after
            ' PROP_PRISBAERENDE at 325.
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_TILLAEGFRADRAG','PROP_ENHED',327)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_TILLAEGFRADRAG','PROP_MAENGDE',328)")
            ' The revision-related property tags are linked with sort orders 292, 294, 309 to 313,
            ' 323 and 324. None of these tags are created here, so they must already be in
            ' PropertyTypes.
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_TILLAEGFRADRAG','PROP_REVISIONDATE',292)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_TILLAEGFRADRAG','PROP_REVISIONNO',294)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_TILLAEGFRADRAG','PROP_PREVIOUSREVISION',309)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_TILLAEGFRADRAG','PROP_REVISIONNUMBER',310)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_TILLAEGFRADRAG','PROP_REVISION_NO',311)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_TILLAEGFRADRAG','PROP_REVISION_SUB_NO',312)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_TILLAEGFRADRAG','PROP_REVISION_STATUS',313)")
            ' PROP_PARTIALLYREVIDED and PROP_GLOBALLYREVIDED take 323 and 324. These fall just
            ' below PROP_PRISBAERENDE at 325, so in sort order they come before the three new
            ' properties.
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_TILLAEGFRADRAG','PROP_PARTIALLYREVIDED',323)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_TILLAEGFRADRAG','PROP_GLOBALLYREVIDED',324)")

            ' ET_VARIABLEYDELSER receives the same 14 property tags with the same EPSortOrder
            ' values as ET_TILLAEGFRADRAG. Only the order of the inserts differs, and the
            ' displayed position comes from EPSortOrder rather than from insert order.
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_VARIABLEYDELSER','PROP_MAENGDE',328)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_VARIABLEYDELSER','PROP_ENHED',327)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_VARIABLEYDELSER','PROP_PRISBAERENDE',325)")
            ' PROP_ENTERPRISE at 188 and PROP_NAME at 176 match the ET_TILLAEGFRADRAG links above.
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_VARIABLEYDELSER','PROP_ENTERPRISE',188)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_VARIABLEYDELSER','PROP_NAME',176)")
            ' This is the same revision tag block as for ET_TILLAEGFRADRAG. If one list changes,
            ' the other must change to keep the two entity types in step.
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_VARIABLEYDELSER','PROP_REVISIONDATE',292)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_VARIABLEYDELSER','PROP_REVISIONNO',294)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_VARIABLEYDELSER','PROP_PREVIOUSREVISION',309)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_VARIABLEYDELSER','PROP_REVISIONNUMBER',310)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_VARIABLEYDELSER','PROP_REVISION_NO',311)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_VARIABLEYDELSER','PROP_REVISION_SUB_NO',312)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_VARIABLEYDELSER','PROP_REVISION_STATUS',313)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_VARIABLEYDELSER','PROP_PARTIALLYREVIDED',323)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_VARIABLEYDELSER','PROP_GLOBALLYREVIDED',324)")

            ' CType(3, String) turns the number into the text "3", so the statement reads "SET
            ' ValueLong = 3". The three updates write 3, 6 and 1, which matches the 306001 shown
            ' in the message. Only the row with ProjectGUID and EntityGUID both 'DATABASE' and
            ' LanguageCode 'DK' is changed. If that row is missing, the UPDATE matches nothing.
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & CType(3, String) & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MAJOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & CType(6, String) & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MINOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & CType(1, String) & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_REVISION' AND LanguageCode='DK'")

            '
            'Complete sql transaction
            '
            sqlTrans.complete()
        End Using

    End Sub

    'Upgrades database to v.2.3.06.006
    Private Sub UpgradeTo10306006()
        'Show message
        Entity_Location.Desktop.x_ProcessMessage("Opgraderer til db v.306006", KernelData.Enums.enmMessageType.SystemInfo, Nothing)

        'Show progress
        Dim bProgressBar As Boolean = True

        'Begin transaction
        Using sqlTrans As New TransactionScope(Me, Entity_Location)

            ' Every insert in this step has its own existence guard. A database that already holds
            ' some of these rows gets only the missing ones.
            If (Not Entity_Location.RunSQL(Me, "select * from PropertyTypes where PropertyTagCode = 'PROP_BUILDINGCASE'").HasRows) Then
                Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_BUILDINGCASE','DT_TEXT','NULL','PCAT_SYSTEMGENERAL', 0,0,33, 1)")
                ' The DK name is written only when the property type itself was missing. A type
                ' that exists without its DK row is not repaired here; the 306007 step checks
                ' PropertyTypeLanguage separately and adds that row.
                Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) VALUES ('DK','PROP_BUILDINGCASE','Byggesag',Null,Null, NULL, NULL)")
            End If

            ' The ET_PROJECT link is checked apart from the property type. A database that already
            ' has PROP_BUILDINGCASE but lacks this link still gets it, with EPSortOrder 210.
            If (Not Entity_Location.RunSQL(Me, "select * from EntityPropertyTypes where EntityType = 'ET_PROJECT' and PropertyTagCode = 'PROP_BUILDINGCASE'").HasRows) Then
                Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_PROJECT','PROP_BUILDINGCASE',210)")
            End If

            ' The ET_FOLDER link is checked on its own in the same way, with EPSortOrder 287.
            If (Not Entity_Location.RunSQL(Me, "select * from EntityPropertyTypes where EntityType = 'ET_FOLDER' and PropertyTagCode = 'PROP_BUILDINGCASE'").HasRows) Then
                Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_FOLDER','PROP_BUILDINGCASE',287)")
            End If

            ' This writes the version triple 3, 6, 6, matching 306006. Major and minor are
            ' rewritten even though they are unchanged, so the whole triple is consistent whatever
            ' was stored before.
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & CType(3, String) & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MAJOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & CType(6, String) & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MINOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & CType(6, String) & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_REVISION' AND LanguageCode='DK'")

            '
            'Complete sql transaction
            '
            sqlTrans.complete()
        End Using

    End Sub

    'Upgrades database to v.2.3.06.007
    Private Sub UpgradeTo10306007()
        'Show message
        Entity_Location.Desktop.x_ProcessMessage("Opgraderer til db v.306007", KernelData.Enums.enmMessageType.SystemInfo, Nothing)

        'Show progress
        Dim bProgressBar As Boolean = True

        'Begin transaction
        Using sqlTrans As New TransactionScope(Me, Entity_Location)

            ' The check looks at PropertyTypeLanguage itself, so it covers databases where the
            ' 306006 step found PROP_BUILDINGCASE already present and skipped its DK row. Where
            ' that row exists, nothing is inserted.
            If (Not Entity_Location.RunSQL(Me, "select * from PropertyTypeLanguage where LanguageCode = 'DK' and PropertyTagCode = 'PROP_BUILDINGCASE'").HasRows) Then
                ' This is the same row as in the 306006 step, so both paths leave the same DK name
                ' 'Byggesag'.
                Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) VALUES ('DK','PROP_BUILDINGCASE','Byggesag',Null,Null, NULL, NULL)")
            End If

            ' The version triple becomes 3, 6, 7.
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & CType(3, String) & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MAJOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & CType(6, String) & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MINOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & CType(7, String) & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_REVISION' AND LanguageCode='DK'")

            '
            'Complete sql transaction
            '
            sqlTrans.complete()
        End Using

    End Sub

    'Upgrades database to v.2.3.06.012
    Private Sub UpgradeTo10306012()
        'Show message
        Entity_Location.Desktop.x_ProcessMessage("Opgraderer til db v.306012", KernelData.Enums.enmMessageType.SystemInfo, Nothing)

        'Show progress
        Dim bProgressBar As Boolean = True

        'Begin transaction
        Using sqlTrans As New TransactionScope(Me, Entity_Location)

            ' Delete indextable
            If (Not Entity_Location.IsEmpty(Me, "indextable")) Then
                ' The delete has no WHERE clause and removes every row of indextable. Because of
                ' the IsEmpty check, it is only sent when the table holds rows.
                Entity_Location.RunSQL(Me, "delete from indextable")
            End If

            ' CType(12, String) gives "12", so the revision becomes 12 and the triple is 3, 6, 12,
            ' matching 306012.
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & CType(3, String) & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MAJOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & CType(6, String) & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MINOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & CType(12, String) & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_REVISION' AND LanguageCode='DK'")

            '
            'Complete sql transaction
            '
            sqlTrans.complete()
        End Using

    End Sub

    'Upgrades database to v.2.3.06.017
    Private Sub UpgradeTo10306017()
        'Show message
        Entity_Location.Desktop.x_ProcessMessage("Opgraderer til db v.306017", KernelData.Enums.enmMessageType.SystemInfo, Nothing)

        'Show progress
        Dim bProgressBar As Boolean = True

        'Begin transaction
        Using sqlTrans As New TransactionScope(Me, Entity_Location)

            ' PROP_WORKTYPE_2 uses data type DT_WORKTYPE in category PCAT_REFERENCES with sort
            ' order 101. Unlike the other properties added in this file, it has PropertyHidden 0.
            ' It is inserted without an existence check.
            Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_WORKTYPE_2','DT_WORKTYPE','NULL','PCAT_REFERENCES', 0,0,101, 0)")
            Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) VALUES ('DK','PROP_WORKTYPE_2','Arbejdstype',Null,Null, NULL, NULL)")
            ' ET_BIPSBA and ET_BIPSBB both link the new property at EPSortOrder 331. Its
            ' PropertyTypes row is inserted first in the same step.
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBA','PROP_WORKTYPE_2',331)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBB','PROP_WORKTYPE_2',331)")

            ' The version triple becomes 3, 6, 17.
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & CType(3, String) & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MAJOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & CType(6, String) & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MINOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & CType(17, String) & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_REVISION' AND LanguageCode='DK'")

            '
            'Complete sql transaction
            '
            sqlTrans.complete()
        End Using

    End Sub

    'Upgrades database to v.2.3.06.030
    Private Sub UpgradeTo10306030()
        'Show message
        Entity_Location.Desktop.x_ProcessMessage("Opgraderer til db v.306030", KernelData.Enums.enmMessageType.SystemInfo, Nothing)

        'Show progress
        Dim bProgressBar As Boolean = True

        'Begin transaction
        Using sqlTrans As New TransactionScope(Me, Entity_Location)


            ' The node goes under REG_STATUS with NodeSortOrder 16, without an existence check.
            ' This statement and the next one end with a semicolon inside the SQL text, which
            ' RunSQL receives as part of the statement.
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('STATUS_REVISION_DRAFT','REG_STATUS','',NULL,0,0,NULL,16);")
            ' The DK description ends with a trailing space, which is stored exactly as written.
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('STATUS_REVISION_DRAFT','DK','Revision af ikke færdigbehandlet kapitel',NULL,'Objektet er en revision ');")

            ' The version triple becomes 3, 6, 30, which is the highest version written in this
            ' file.
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & CType(3, String) & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MAJOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & CType(6, String) & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MINOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & CType(30, String) & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_REVISION' AND LanguageCode='DK'")

            '
            'Complete sql transaction
            '
            sqlTrans.complete()
        End Using

    End Sub

#End Region

End Class
