' Schema and reference-data upgrade steps that move the database from version 3.0.38 to 3.1.13,
' each as one private method of the Database class. Each step logs a debug message and opens a
' TransactionScope over Entity_Location. It then sends a fixed series of SQL statements through
' Entity_Location.RunSQL, writes its own major, minor and revision into the DATABASE rows of
' EntityProperties, and calls complete as its last statement. Later steps work on rows created by
' earlier ones; for example, 3.0.42 sets the text of the EPT_NONE entry that 3.0.38 inserts, so
' the steps depend on running in ascending version order. Only 3.1.12 checks for existing rows
' before inserting; the other steps insert without checking.
Option Strict Off
Option Explicit On

Imports System
Imports NodeLib
Imports System.Security.Cryptography
Imports System.Data.OleDb


Partial Public Class Database
    Inherits IEntityBase
    Implements NodeLib.INode
    Implements IEntity

#Region "Upgrade method"

    ''' <summary>
    ''' Step to 3.0.38: adds registry node EPT_NONE under REG_ENTERPRISETYPES with a DK language
    ''' row, then records 3.0.38 as the database version.
    ''' </summary>
    Private Sub UpgradeTo10300038()
        ' upgrader til version 3.0.38, tilføjer type for underentreprise
        With Entity_Location.Desktop
            ' The digits in the message follow the version written below: major 3, minor 0 as two
            ' digits and revision 38 as three digits give 300038.
            .x_ProcessMessage("Opgraderer til db v.300038", Enums.enmMessageType.Debug, Nothing)
        End With
        Dim doCommit As Boolean = True
        ' Every statement of this step runs inside this scope; complete is reached only if each
        ' RunSQL call before it returns without throwing.
        Using trans As New TransactionScope(Me, Entity_Location)
            ' NodeTypeKey is an empty string, while NodeExtraData and NodeNumber are null.
            ' NodeDeletable and NodeDeleted are both 0, and the node takes sort order 196 under
            ' REG_ENTERPRISETYPES.
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_NONE','REG_ENTERPRISETYPES','',NULL,0,0,NULL,196);")
            ' NodeText is inserted empty here and gets its DK text only in the 3.0.42 step, so
            ' running this step alone leaves the EPT_NONE DK text empty.
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_NONE','DK','',NULL,'');")
            ' The version is held in three EntityProperties rows keyed by ProjectGUID and
            ' EntityGUID 'DATABASE', PropertyTagCode and LanguageCode 'DK'. The integer is
            ' concatenated into the SQL text, so this reads ValueLong = 3. If such a row is
            ' missing, the UPDATE matches nothing and that part of the version stays as it was.
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 3 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MAJOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 0 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MINOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 38 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_REVISION' AND LanguageCode='DK'")
            ' Called last, so the version rows and the inserts above are marked complete together.
            trans.complete()
        End Using
    End Sub

    ''' <summary>
    ''' Step to 3.0.41: blanks the default value of the revision-date property and records 3.0.41.
    ''' </summary>
    Private Sub UpgradeTo10300041()
        ' sikre migration af at dato felter til og med version 1.0.3 kun kan udfyldes med datotekst
        With Entity_Location.Desktop
            .x_ProcessMessage("Opgraderer til db v.300041", Enums.enmMessageType.Debug, Nothing)
        End With
        Dim doCommit As Boolean = True
        Using trans As New TransactionScope(Me, Entity_Location)
            ' There is no LanguageCode filter, so the default becomes an empty string on every
            ' language row of PROP_REVISIONDATE, not just DK.
            Entity_Location.RunSQL(Me, "update propertytypelanguage set propertydefaultvalue = '' where propertytagcode = 'PROP_REVISIONDATE';")
            ' Major and minor keep the same values as in 3.0.38; only the revision moves from 38
            ' to 41.
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 3 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MAJOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 0 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MINOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 41 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_REVISION' AND LanguageCode='DK'")
            trans.complete()
        End Using
    End Sub

    ''' <summary>
    ''' Step to 3.0.42: sets DK registry texts for two enterprise-type nodes and records 3.0.42.
    ''' </summary>
    Private Sub UpgradeTo10300042()
        With Entity_Location.Desktop
            .x_ProcessMessage("Opgraderer til db v.300042", Enums.enmMessageType.Debug, Nothing)
        End With
        Dim doCommit As Boolean = True
        Using trans As New TransactionScope(Me, Entity_Location)
            ' Gives the EPT_NONE node from the 3.0.38 step its DK text; if that language row does
            ' not exist, the update changes no rows.
            Entity_Location.RunSQL(Me, "update registrylanguage set nodetext = 'Anlægsgartnerentreprise' where NodeKey = 'EPT_NONE' and LanguageCode = 'DK';")
            ' Blanks the DK text of EPT_CARP1; as an UPDATE, it has an effect only when that DK
            ' row already exists.
            Entity_Location.RunSQL(Me, "update registrylanguage set nodetext = '' where NodeKey = 'EPT_CARP1' and LanguageCode = 'DK';")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 3 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MAJOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 0 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MINOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 42 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_REVISION' AND LanguageCode='DK'")
            trans.complete()
        End Using
    End Sub

    ''' <summary>
    ''' Step to 3.0.62: adds one NodeInfoList entry and records 3.0.62.
    ''' </summary>
    Private Sub UpgradeTo10300062()
        With Entity_Location.Desktop
            .x_ProcessMessage("Opgraderer til db v.300062", Enums.enmMessageType.Debug, Nothing)
        End With
        Dim doCommit As Boolean = True
        Using trans As New TransactionScope(Me, Entity_Location)
            ' Lists RL_CHAPTER under NROL_CHILDROLES for ET_STATICCHAPTER with InfoSortOrder 158,
            ' inserted without first checking whether the entry is already present.
            Entity_Location.RunSQL(Me, "INSERT INTO NodeInfoList (NodeKey, TypeKey, ValueKey, InfoExtraData, InfoSortOrder) VALUES ('ET_STATICCHAPTER','NROL_CHILDROLES','RL_CHAPTER',NULL,158);")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 3 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MAJOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 0 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MINOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 62 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_REVISION' AND LanguageCode='DK'")
            trans.complete()
        End Using
    End Sub

    ''' <summary>
    ''' Step to 3.1.1: sets the text of both chapter node types and is the first step to raise the
    ''' minor version to 1.
    ''' </summary>
    Private Sub UpgradeTo10301001()
        With Entity_Location.Desktop
            .x_ProcessMessage("Opgraderer til db v.301001", Enums.enmMessageType.Debug, Nothing)
        End With
        Dim doCommit As Boolean = True
        Using trans As New TransactionScope(Me, Entity_Location)
            ' The WHERE clause has no LanguageCode, so every language row of ET_STATICCHAPTER, and
            ' on the next line ET_CHAPTER, gets the same text 'Punkt'.
            Entity_Location.RunSQL(Me, "update RegistryLanguage set NodeText = 'Punkt' where NodeKey = 'ET_STATICCHAPTER'")
            Entity_Location.RunSQL(Me, "update RegistryLanguage set NodeText = 'Punkt' where NodeKey = 'ET_CHAPTER'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 3 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MAJOR' AND LanguageCode='DK'")
            ' Minor goes from 0 to 1 and the revision restarts at 1, so the stored version becomes
            ' 3.1.1, shown in the log message as 301001.
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 1 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MINOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 1 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_REVISION' AND LanguageCode='DK'")
            trans.complete()
        End Using
    End Sub

    ''' <summary>
    ''' Step to 3.1.6: defines one hidden text property and attaches it to ET_BIPSBA, ET_BIPSBB and
    ''' ET_BIPSBV.
    ''' </summary>
    Private Sub UpgradeTo10301006()
        ' Opdrater nye egenskaber som benyttes til nummerering af tortalin 1-1-1.-tal
        With Entity_Location.Desktop
            .x_ProcessMessage("Opgraderer til db v.301006", Enums.enmMessageType.Debug, Nothing)
        End With
        Dim doCommit As Boolean = True
        Using trans As New TransactionScope(Me, Entity_Location)
            ' A new property needs rows in three tables: its definition in PropertyTypes, its DK
            ' name in PropertyTypeLanguage and one EntityPropertyTypes link per entity type that
            ' carries it. RuleType is the quoted text 'NULL', not a database null. PropertyHidden
            ' is set to 1 and PropertyDeletable to 0.
            Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_BTALPREFIX','DT_TEXT','NULL','PCAT_SYSTEMGENERAL', 0,0,55, 1)")
            Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) VALUES ('DK','PROP_BTALPREFIX','Bogstavet foran b-tallet',Null,Null, NULL, NULL)")
            ' All three links use EPSortOrder 302, so the property takes the same slot in each of
            ' the three entity types.
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBA','PROP_BTALPREFIX',302)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBB','PROP_BTALPREFIX',302)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBV','PROP_BTALPREFIX',302)")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 3 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MAJOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 1 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MINOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 6 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_REVISION' AND LanguageCode='DK'")
            trans.complete()
        End Using
    End Sub

    ''' <summary>
    ''' Upgrade step to 3.1.10. Adds two hidden properties in one transaction: PROP_AUTONUMBERED as
    ''' DT_LONG on both chapter types, and PROP_ISBN_NO as DT_TEXT on the three TORTALIN types.
    ''' </summary>
    Private Sub UpgradeTo10301010()
        ' Opdaterer nye egenskaber som bruges til autonummerering
        With Entity_Location.Desktop
            .x_ProcessMessage("Opgraderer til db v.301010", Enums.enmMessageType.Debug, Nothing)
        End With
        Dim doCommit As Boolean = True
        Using trans As New TransactionScope(Me, Entity_Location)
            ' PropertySortOrder 56 here and 54 for PROP_ISBN_NO below sit on either side of the 55
            ' used by PROP_BTALPREFIX in the 3.1.6 step.
            Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_AUTONUMBERED','DT_LONG','NULL','PCAT_SYSTEMGENERAL', 0,0,56, 1)")
            Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) VALUES ('DK','PROP_AUTONUMBERED','Autonummereret',Null,Null, NULL, NULL)")
            ' The DT_LONG property is linked to both chapter types at EPSortOrder 304, one past
            ' the 303 used for the ET_BIPSB links in this same step.
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_CHAPTER','PROP_AUTONUMBERED',304)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_STATICCHAPTER','PROP_AUTONUMBERED',304)")

            ' This is the second property in the same transaction; if any statement throws,
            ' complete is not reached for either property.
            Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_ISBN_NO','DT_TEXT','NULL','PCAT_SYSTEMGENERAL', 0,0,54, 1)")
            Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) VALUES ('DK','PROP_ISBN_NO','Tortalin ISBN-nummer',Null,Null, NULL, NULL)")
            ' EPSortOrder 303 places PROP_ISBN_NO after PROP_BTALPREFIX, which the 3.1.6 step
            ' linked at 302 on these same three entity types.
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBA','PROP_ISBN_NO',303)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBB','PROP_ISBN_NO',303)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBV','PROP_ISBN_NO',303)")

            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 3 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MAJOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 1 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MINOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 10 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_REVISION' AND LanguageCode='DK'")
            trans.complete()
        End Using
    End Sub

    ''' <summary>
    ''' Upgrade step to 3.1.11. Adds the hidden publication-day property as DT_TEXT rather than as a
    ''' date type, and attaches it to the three TORTALIN types.
    ''' </summary>
    Private Sub UpgradeTo10301011()
        ' Opdaterer nye egenskaber publikationsdato
        With Entity_Location.Desktop
            .x_ProcessMessage("Opgraderer til db v.301011", Enums.enmMessageType.Debug, Nothing)
        End With
        Dim doCommit As Boolean = True
        Using trans As New TransactionScope(Me, Entity_Location)
            ' PropertySortOrder 53 continues the descending run 55, 54 of the properties added to
            ' these entity types in 3.1.6 and 3.1.10.
            Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_PUBLIKATIONSDAG','DT_TEXT','NULL','PCAT_SYSTEMGENERAL', 0,0,53, 1)")
            Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) VALUES ('DK','PROP_PUBLIKATIONSDAG','Tortalin publikationsdag',Null,Null, NULL, NULL)")
            ' EPSortOrder 303 is the same value that 3.1.10 gave PROP_ISBN_NO on these entity
            ' types, so this column alone does not order the two.
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBA','PROP_PUBLIKATIONSDAG',303)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBB','PROP_PUBLIKATIONSDAG',303)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBV','PROP_PUBLIKATIONSDAG',303)")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 3 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MAJOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 1 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MINOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 11 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_REVISION' AND LanguageCode='DK'")
            trans.complete()
        End Using
    End Sub

    ''' <summary>
    ''' Step to 3.1.12: adds three hidden HTML properties to both chapter types, each only when its
    ''' PropertyTypes row is not already there.
    ''' </summary>
    Private Sub UpgradeTo10301012()
        ' Opdaterer nye egenskaber til tortalin og bipstekst
        With Entity_Location.Desktop
            .x_ProcessMessage("Opgraderer til db v.301012", Enums.enmMessageType.Debug, Nothing)
        End With
        Dim doCommit As Boolean = True
        Using trans As New TransactionScope(Me, Entity_Location)

            ' HasRows is true when the select returns at least one row, so an existing
            ' PROP_COMPANYTEXT skips the whole block. The guard tests only PropertyTypes; if the
            ' definition exists but its language row or chapter links are missing, none of them
            ' are added.
            If Not Entity_Location.RunSQL(Me, "select * from PropertyTypes where PropertyTagCode = 'PROP_COMPANYTEXT'").HasRows Then
                ' Uses DT_HTML in category PCAT_DOCUMENTATION instead of the DT_TEXT or DT_LONG in
                ' PCAT_SYSTEMGENERAL used by earlier steps; sort order 59 here, then 60 and 61 for
                ' the next two.
                Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_COMPANYTEXT','DT_HTML','NULL','PCAT_DOCUMENTATION', 0,0,59, 1)")
                Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) VALUES ('DK','PROP_COMPANYTEXT','Firmaspecifik beskrivelse',Null,Null, NULL, NULL)")
                Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_CHAPTER','PROP_COMPANYTEXT',291)")
                Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_STATICCHAPTER','PROP_COMPANYTEXT',291)")
            End If

            ' Each of the three guards is decided on its own, so a database that already holds
            ' some of these properties gets only the missing ones.
            If Not Entity_Location.RunSQL(Me, "select * from PropertyTypes where PropertyTagCode = 'PROP_COMMENTS'").HasRows Then
                Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_COMMENTS','DT_HTML','NULL','PCAT_DOCUMENTATION', 0,0,60, 1)")
                Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) VALUES ('DK','PROP_COMMENTS','Kommentar',Null,Null, NULL, NULL)")
                Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_CHAPTER','PROP_COMMENTS',292)")
                Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_STATICCHAPTER','PROP_COMMENTS',292)")
            End If

            ' The chapter links use EPSortOrder 291, 292 and 293 in the same order as the property
            ' sort orders 59, 60 and 61.
            If Not Entity_Location.RunSQL(Me, "select * from PropertyTypes where PropertyTagCode = 'PROP_QUALITYCOMMENTS'").HasRows Then
                Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_QUALITYCOMMENTS','DT_HTML','NULL','PCAT_DOCUMENTATION', 0,0,61, 1)")
                Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) VALUES ('DK','PROP_QUALITYCOMMENTS','KS',Null,Null, NULL, NULL)")
                Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_CHAPTER','PROP_QUALITYCOMMENTS',293)")
                Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_STATICCHAPTER','PROP_QUALITYCOMMENTS',293)")
            End If

            ' The version update sits outside the guards, so the database reaches 3.1.12 whether
            ' or not any property was inserted.
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 3 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MAJOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 1 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MINOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 12 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_REVISION' AND LanguageCode='DK'")
            trans.complete()
        End Using
    End Sub

    ''' <summary>
    ''' Step to 3.1.13: defines three hidden text properties and links them to ET_WORK only.
    ''' </summary>
    Private Sub UpgradeTo10301013()
        With Entity_Location.Desktop
            .x_ProcessMessage("Opgraderer til db v.301013", Enums.enmMessageType.Debug, Nothing)
        End With
        Dim doCommit As Boolean = True
        Using trans As New TransactionScope(Me, Entity_Location)

            ' Unlike the 3.1.12 step, these inserts have no guard. PropertySortOrder 59, 60 and 61
            ' repeat the numbers given to the three HTML properties in 3.1.12.
            Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_GODKENDT','DT_TEXT','NULL','PCAT_SYSTEMGENERAL', 0,0,59, 1)")
            Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) VALUES ('DK','PROP_GODKENDT','Godkendtfelt til eksport',Null,Null, NULL, NULL)")

            Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_KONTROLERET','DT_TEXT','NULL','PCAT_SYSTEMGENERAL', 0,0,60, 1)")
            Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) VALUES ('DK','PROP_KONTROLERET','Kontroleretfelt til eksport',Null,Null, NULL, NULL)")

            Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_UDARBEJDET','DT_TEXT','NULL','PCAT_SYSTEMGENERAL', 0,0,61, 1)")
            Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) VALUES ('DK','PROP_UDARBEJDET','Udarbejdetfelt til eksport',Null,Null, NULL, NULL)")

            ' The links are written after all three definitions and take consecutive EPSortOrder
            ' values 312 to 314, in the order PROP_GODKENDT, PROP_KONTROLERET, PROP_UDARBEJDET.
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_WORK','PROP_GODKENDT',312)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_WORK','PROP_KONTROLERET',313)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_WORK','PROP_UDARBEJDET',314)")

            ' Minor stays 1 and the revision goes from 12 to 13, matching the 301013 in the log
            ' message.
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 3 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MAJOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 1 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MINOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 13 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_REVISION' AND LanguageCode='DK'")
            ' As in every step, complete is the final call in the scope and comes after the
            ' version rows are written.
            trans.complete()
        End Using
    End Sub

#End Region
End Class
