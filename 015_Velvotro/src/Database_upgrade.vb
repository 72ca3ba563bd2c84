' Adds the Database class's upgrade steps, each of which raises the stored schema by one version.
' Every step follows the same shape: it posts a progress message through Entity_Location.Desktop,
' opens a TransactionScope, issues literal SQL through Entity_Location.RunSQL, rewrites the three
' version rows of the DATABASE entity, and calls complete. Steps add property types and their
' Danish labels, attach property tags to entity types, add registry nodes, add a child-role entry,
' or create two tables. Version rows are written last in each scope, after that step's schema
' statements, so the stored version moves forward in the same unit of work as those statements.
Imports NodeLib
Imports KernelData

Partial Public Class Database
    Inherits IEntityBase
    Implements NodeLib.INode, IEntity

    ''' <summary>
    ''' Adds the hidden system property PROP_PARTIALLYREVIDED as a DT_LONG with rule NOTNULL, then
    ''' makes it available on documents, building parts and works, and records version 3.2.3.
    ''' </summary>
    Private Sub UpgradeTo10302003()
        ' The number in the message equals major × 100000 + minor × 1000 + revision of the version
        ' written below; here 3 × 100000 + 2 × 1000 + 3 gives 302003, and every step in the file
        ' follows the same rule.
        Entity_Location.Desktop.x_ProcessMessage("Opgraderer til db v.302003", Enums.enmMessageType.Message, Nothing)
        Dim bCompleted As Boolean = True
        ' complete is reached only when no RunSQL call before it has thrown, so an exception
        ' leaves the scope through End Using without it.
        Using oTransaction As New TransactionScope(Me, Entity_Location)
            ' The PropertyTypes row defines the tag code first; the PropertyTypeLanguage and
            ' EntityPropertyTypes rows that follow refer to the same PROP_PARTIALLYREVIDED code.
            Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_PARTIALLYREVIDED','DT_LONG','NOTNULL','PCAT_SYSTEMGENERAL', 0,0,62, 1)")
            ' Only a DK label row is written, and its type values, default, unit and mask are all
            ' left NULL.
            Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) VALUES ('DK','PROP_PARTIALLYREVIDED','Er entiten revideret delvist',Null,Null, NULL, NULL)")
            ' The same EPSortOrder of 316 is used for all three entity types, so the property
            ' takes the same position on each of them.
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_DOCUMENT','PROP_PARTIALLYREVIDED',316)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BUILDINGPART','PROP_PARTIALLYREVIDED',316)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_WORK','PROP_PARTIALLYREVIDED',316)")
            ' The version is kept as three ValueLong rows of the DATABASE entity for language DK:
            ' major, minor and revision. Each upgrade step rewrites all three, even where a value
            ' does not change.
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 3 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MAJOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 2 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MINOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 3 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_REVISION' AND LanguageCode='DK'")
            oTransaction.complete()
        End Using
    End Sub
    ''' <summary>
    ''' Mirrors the previous step for PROP_GLOBALLYREVIDED and records version 3.2.4.
    ''' </summary>
    Private Sub UpgradeTo10302004()
        Entity_Location.Desktop.x_ProcessMessage("Opgraderer til db v.302004", Enums.enmMessageType.Message, Nothing)
        Dim bCompleted As Boolean = True
        Using oTransaction As New TransactionScope(Me, Entity_Location)
            ' PropertySortOrder 62 is the same value PROP_PARTIALLYREVIDED received in the
            ' previous step, so the two properties share that order value.
            Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_GLOBALLYREVIDED','DT_LONG','NOTNULL','PCAT_SYSTEMGENERAL', 0,0,62, 1)")
            Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) VALUES ('DK','PROP_GLOBALLYREVIDED','Er entiten revideret globalt',Null,Null, NULL, NULL)")
            ' EPSortOrder 318 places the new property after the partial-revision property, which
            ' uses 316 on the same three entity types.
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_DOCUMENT','PROP_GLOBALLYREVIDED',318)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BUILDINGPART','PROP_GLOBALLYREVIDED',318)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_WORK','PROP_GLOBALLYREVIDED',318)")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 3 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MAJOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 2 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MINOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 4 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_REVISION' AND LanguageCode='DK'")
            oTransaction.complete()
        End Using
    End Sub
    Private Sub UpgradeTo10302005()
        Entity_Location.Desktop.x_ProcessMessage("Opgraderer til db v.302005", Enums.enmMessageType.Message, Nothing)
        Dim bCompleted As Boolean = True
        Using oTransaction As New TransactionScope(Me, Entity_Location)
            ' Adds no PropertyTypes or language rows; it only links the tag code PROP_REVISIONDATE
            ' to ET_BUILDINGPART with EPSortOrder 286.
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BUILDINGPART','PROP_REVISIONDATE',286)")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 3 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MAJOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 2 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MINOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 5 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_REVISION' AND LanguageCode='DK'")
            oTransaction.complete()
        End Using
    End Sub
    ''' <summary>
    ''' Adds one registry node under REG_ENTERPRISETYPES together with its Danish text, and records
    ''' version 3.2.10.
    ''' </summary>
    Private Sub UpgradeTo10302010()
        Entity_Location.Desktop.x_ProcessMessage("Opgraderer til db v.302010", Enums.enmMessageType.Message, Nothing)
        Dim bCompleted As Boolean = True
        Using oTransaction As New TransactionScope(Me, Entity_Location)
            ' The node is placed under the parent REG_ENTERPRISETYPES and is given an empty
            ' NodeTypeKey, a NULL NodeNumber and sort order 203.
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_54','REG_ENTERPRISETYPES','',NULL,0,0,NULL,203)")
            ' RegistryLanguage is keyed by the same NodeKey as the Registry row above, and
            ' NodeDescription is stored as an empty string rather than NULL.
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_54','DK','Entreprise',NULL,'')")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 3 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MAJOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 2 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MINOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 10 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_REVISION' AND LanguageCode='DK'")
            oTransaction.complete()
        End Using
    End Sub
    ''' <summary>
    ''' Adds a single NodeInfoList row that lists RL_CHAPTER under the NROL_CHILDROLES type key of
    ''' ET_WORK, with InfoSortOrder 24, and records version 3.2.11.
    ''' </summary>
    Private Sub UpgradeTo10302011()
        Entity_Location.Desktop.x_ProcessMessage("Opgraderer til db v.302011", Enums.enmMessageType.Message, Nothing)
        Dim bCompleted As Boolean = True
        Using oTransaction As New TransactionScope(Me, Entity_Location)
            Entity_Location.RunSQL(Me, "INSERT INTO NodeInfoList (NodeKey, TypeKey, ValueKey, InfoExtraData, InfoSortOrder) VALUES ('ET_WORK','NROL_CHILDROLES','RL_CHAPTER',NULL,24)")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 3 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MAJOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 2 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MINOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 11 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_REVISION' AND LanguageCode='DK'")
            oTransaction.complete()
        End Using
    End Sub
    ''' <summary>
    ''' Builds a new registry branch of quality types, a data type that refers to it, and a visible
    ''' property PROP_KVALITET of that data type. It attaches the property to eleven entity types
    ''' and records version 3.4.4.
    ''' </summary>
    Private Sub UpgradeTo10304004()
        Entity_Location.Desktop.x_ProcessMessage("Opgraderer til db v.304004", Enums.enmMessageType.Message, Nothing)
        Dim bCompleted As Boolean = True
        Using oTransaction As New TransactionScope(Me, Entity_Location)
            ' The branch root has a NULL ParentNodeKey and is inserted before its three children,
            ' because each child names it as ParentNodeKey.
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('REG_KVALITETSTYPER',NULL,'',NULL,0,0,NULL,108)")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('REG_KVALITETSTYPER','DK','Kvalitetstyper',NULL,'')")
            ' The children take consecutive NodeSortOrder values, 109 to 111, directly after the
            ' root's 108, so they keep the order in which they are inserted.
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('KVT_UNKNOWN','REG_KVALITETSTYPER','',NULL,0,0,NULL,109)")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('KVT_UNKNOWN','DK','Ukendt',NULL,'')")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('KVT_TORTALIN','REG_KVALITETSTYPER','',NULL,0,0,NULL,110)")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('KVT_TORTALIN','DK','Tortalin',NULL,'')")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('KVT_BIPSNOPRODNAME','REG_KVALITETSTYPER','',NULL,0,0,NULL,111)")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('KVT_BIPSNOPRODNAME','DK','Tortalin uden produktnavne',NULL,'')")
            ' DT_KVALITETSTYPE is registered under FT_NODEKEY. This must happen before the
            ' PropertyTypes insert below, which uses it as the DataType of PROP_KVALITET.
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('DT_KVALITETSTYPE','FT_NODEKEY','',NULL,0,0,NULL,422)")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('DT_KVALITETSTYPE','DK','Kvalitetstypereference',NULL,'')")
            ' Unlike the hidden system properties elsewhere in this file, this one has
            ' PropertyHidden 0 and category PCAT_CONTACT. Its RuleType is the text 'NULL', not a
            ' SQL NULL.
            Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_KVALITET','DT_KVALITETSTYPE','NULL','PCAT_CONTACT', 0,0,119, 0)")
            Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) VALUES ('DK','PROP_KVALITET','Kvalitet',Null,Null, NULL, NULL)")
            ' All eleven EntityPropertyTypes rows use EPSortOrder 183, so adding or removing an
            ' entity type here does not affect the others.
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_COMPANY','PROP_KVALITET',183)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_WORK','PROP_KVALITET',183)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_DOCUMENT','PROP_KVALITET',183)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BUILDINGPART','PROP_KVALITET',183)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_WORKDESCR','PROP_KVALITET',183)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBA','PROP_KVALITET',183)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBB','PROP_KVALITET',183)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSBV','PROP_KVALITET',183)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSPARADIGME','PROP_KVALITET',183)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSARB','PROP_KVALITET',183)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSVEJLBASIS','PROP_KVALITET',183)")
            ' Minor moves from 2 to 4 here, so the version written is 3.4.4 and reported in the
            ' message as 304004.
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 3 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MAJOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 4 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MINOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 4 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_REVISION' AND LanguageCode='DK'")
            oTransaction.complete()
        End Using
    End Sub
    ''' <summary>
    ''' Creates IndexTable and BufferTable using the DDL dialect chosen by DatabaseType and records
    ''' version 3.5.0. For JET4 it then runs a second scope that keeps querying both tables until
    ''' each query succeeds.
    ''' </summary>
    Private Sub UpgradeTo10305000()
        Entity_Location.Desktop.x_ProcessMessage("Opgraderer til db v.305000", Enums.enmMessageType.Message, Nothing)
        Dim bCompleted As Boolean = True
        Using oTransaction As New TransactionScope(Me, Entity_Location)
            ' DatabaseType is compared as an exact string: JET4 and MYSQL get their own DDL, and
            ' every other value falls through to the identity and varbinary(max) form.
            If DatabaseType = "JET4" Then
                ' The Jet form uses autoincrement and OLEObject and has no existence guard, so
                ' these statements run whether or not the tables already exist.
                Entity_Location.RunSQL(Me, "create table IndexTable ( id autoincrement PRIMARY KEY, filename string , filedata OLEObject , version int )")
                Entity_Location.RunSQL(Me, "create table BufferTable ( id autoincrement PRIMARY KEY , docdata longtext , doccontent longtext , state string)")
            ElseIf DatabaseType = "MYSQL" Then
                ' MySQL's dialect; the base schema may already hold both tables.
                Entity_Location.RunSQL(Me, "create table if not exists IndexTable ( id int NOT NULL AUTO_INCREMENT PRIMARY KEY, filename longtext, filedata longblob, version int )")
                ' Column types differ between dialects. Here docdata is varchar(1024), while the
                ' Jet branch uses longtext for the same column.
                Entity_Location.RunSQL(Me, "create table if not exists BufferTable ( id int NOT NULL AUTO_INCREMENT PRIMARY KEY, docdata varchar(1024), doccontent longtext, state varchar(1024))")
            Else
                ' The tables in this branch are created only when Entity_Location(Me, Nothing)
                ' returns False; when it returns True, neither table is created and the version
                ' rows are still updated.
                If Entity_Location(Me, Nothing) = False Then
                    ' identity(1,1) numbers rows from 1 in steps of 1. Unlike the Jet and MySQL
                    ' forms, these id columns are not declared as PRIMARY KEY.
                    Entity_Location.RunSQL(Me, "create table IndexTable ( id int identity(1,1) ,  filename ntext, filedata varbinary(max) , version int )")
                    Entity_Location.RunSQL(Me, "create table BufferTable ( id int identity(1,1) , docdata varchar(1024), doccontent ntext, state varchar(1024))")
                End If
            End If
            ' The version is written in the first scope, together with the table creation and
            ' before the JET4 table checks that follow.
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 3 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MAJOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 5 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MINOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 0 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_REVISION' AND LanguageCode='DK'")
            oTransaction.complete()
        End Using
        ' The second scope runs only after the first has been disposed, and for JET4 it queries
        ' the new tables. This scope calls no complete, and other database types do nothing inside
        ' it.
        Using oTransaction As New TransactionScope(Me, Entity_Location)
            If DatabaseType = "JET4" Then
                Dim bOK As Boolean = False
                ' Each failed select throws, is swallowed by the empty Catch, and is retried at
                ' once. The loop ends only on the first select that returns without an exception.
                Do While bOK = False
                    Try
                        Entity_Location.RunSQL(Me, "select * FROM IndexTable")
                        bOK = True
                    Catch
                    End Try
                Loop
                ' bOK is reset to False so that the BufferTable loop runs; otherwise the True left
                ' by the IndexTable loop would skip it.
                bOK = False
                Do While bOK = False
                    Try
                        Entity_Location.RunSQL(Me, "select * FROM BufferTable")
                        bOK = True
                    Catch
                    End Try
                Loop
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Adds the hidden boolean property PROP_PRISBAERENDE, attaches it to building parts only, and
    ''' records version 3.5.5.
    ''' </summary>
    Private Sub UpgradeTo10305005()
        Entity_Location.Desktop.x_ProcessMessage("Opgraderer til db v.305005", Enums.enmMessageType.Message, Nothing)
        Dim bCompleted As Boolean = True
        Using oTransaction As New TransactionScope(Me, Entity_Location)
            ' DT_BOOLEAN with rule NOTNULL and PropertySortOrder 65 places it after the order
            ' value 62 shared by the two revision properties.
            Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_PRISBAERENDE','DT_BOOLEAN','NOTNULL','PCAT_SYSTEMGENERAL', 0,0,65, 1)")
            ' This is the only label row in the file that sets PropertyDefaultValue, here to the
            ' registry key BOOL_YES rather than a literal true.
            Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) VALUES ('DK','PROP_PRISBAERENDE','Er entiteten (Bygningsdelen) prisbærende',Null,'BOOL_YES', NULL, NULL)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BUILDINGPART','PROP_PRISBAERENDE',322)")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 3 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MAJOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 5 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MINOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 5 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_REVISION' AND LanguageCode='DK'")
            oTransaction.complete()
        End Using
    End Sub
    ''' <summary>
    ''' Adds the hidden text property PROP_DKB, attaches it to building parts, and records version
    ''' 3.5.6.
    ''' </summary>
    Private Sub UpgradeTo10305006()
        Entity_Location.Desktop.x_ProcessMessage("Opgraderer til db v.305006", Enums.enmMessageType.Message, Nothing)
        Dim bCompleted As Boolean = True
        Using oTransaction As New TransactionScope(Me, Entity_Location)
            ' RuleType is the text 'NULL' here, as it is for PROP_KVALITET, while the other hidden
            ' system properties in this file use NOTNULL.
            Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_DKB','DT_TEXT','NULL','PCAT_SYSTEMGENERAL', 0,0,66, 1)")
            Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) VALUES ('DK','PROP_DKB','DKB-tekst',Null,Null, NULL, NULL)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BUILDINGPART','PROP_DKB',324)")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 3 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MAJOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 5 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MINOR' AND LanguageCode='DK'")
            ' Revision 6 with major 3 and minor 5 gives 3 × 100000 + 5 × 1000 + 6 = 305006, the
            ' number in this step's message.
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 6 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_REVISION' AND LanguageCode='DK'")
            oTransaction.complete()
        End Using
    End Sub

End Class
