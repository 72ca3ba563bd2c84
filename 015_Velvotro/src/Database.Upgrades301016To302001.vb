' Upgrades the database schema and data one version at a time, from 3.1.16 through 3.1.19, 3.1.20,
' 3.1.24 and 3.2.0 to 3.2.1. Each step follows the same pattern. It posts a Prolog progress
' message to the desktop, then opens a TransactionScope over this Database and its
' Entity_Location. It issues its SQL through Entity_Location.RunSQL, writes the new version into
' the three PROP_VER_* rows, calls complete, and disposes the scope in Finally. Later steps link
' the property types PROP_ISBN_NO, PROP_BTAL and PROP_BTALPREFIX without checking for them, and
' only UpgradeTo10301016 creates those when missing. Running the steps in ascending version order
' therefore puts the definitions in place before anything links to them.
Imports System.Data.SqlClient
Imports ADODB
Imports System.Transactions
Imports System.Runtime.InteropServices
Imports Constants = Velvotro.Constants
Imports NodeLib
Partial Public Class Database
    Inherits IEntityBase
    Implements NodeLib.INode, IEntity

#Region " Upgrade databases "

    ''' <summary>
    ''' Registers the entity type ET_BIPSPARADIGME as a registry node under REG_PROJECTENTITIES,
    ''' gives it DK texts and two child roles, and links its properties. It creates three property
    ''' types only if they are absent, then stamps version 3.1.16.
    ''' </summary>
    Private Sub UpgradeTo10301016()
        Dim progressId As Boolean = True
        Dim trans As TransactionScope
        ' The message goes out before the Try. Its version text packs major, a two-digit minor and
        ' a three-digit revision, so 3, 1 and 16 become 301016.
        Me.Entity_Location.Desktop.x_ProcessMessage("Opgraderer til db v.301016", Enums.enmMessageType.Prolog, Nothing)
        Try

            'Opgraderer til db v.301016
            trans = New TransactionScope(Me, Me.Entity_Location)
            ' The Registry row comes first because every following RegistryLanguage, NodeInfoList
            ' and EntityPropertyTypes row keys on the NodeKey 'ET_BIPSPARADIGME'. NodeSortOrder 36
            ' places it among its REG_PROJECTENTITIES siblings.
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('ET_BIPSPARADIGME','REG_PROJECTENTITIES','',NULL,0,0,NULL,36)")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('ET_BIPSPARADIGME','DK','Paradigme',NULL,'Tortalin paradigme')")
            ' The two NROL_CHILDROLES rows name RL_DOCCHAPTER and RL_PICTURE as ValueKeys. Their
            ' InfoSortOrder values, 33 and 34, give their order.
            Entity_Location.RunSQL(Me, "INSERT INTO NodeInfoList (NodeKey, TypeKey, ValueKey, InfoExtraData, InfoSortOrder) VALUES ('ET_BIPSPARADIGME','NROL_CHILDROLES','RL_DOCCHAPTER',NULL,33)")
            Entity_Location.RunSQL(Me, "INSERT INTO NodeInfoList (NodeKey, TypeKey, ValueKey, InfoExtraData, InfoSortOrder) VALUES ('ET_BIPSPARADIGME','NROL_CHILDROLES','RL_PICTURE',NULL,34)")
            ' Each property uses the same EPSortOrder on all the Tortalin entity types in these steps.
            ' For example, PROP_WORKTYPE is 181 and PROP_BTALPREFIX is 310 on all three. Keep the
            ' numbers aligned when adding properties.
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSPARADIGME','PROP_NAME',169)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSPARADIGME','PROP_WORKTYPE',181)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSPARADIGME','PROP_DESCRIPTION',257)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSPARADIGME','PROP_COMMENT',258)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSPARADIGME','PROP_EXTRAA',281)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSPARADIGME','PROP_EXTRAB',282)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSPARADIGME','PROP_EXTRAC',283)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSPARADIGME','PROP_REVISIONDATE',284)")
            ' PROP_REVISIONNO (286) and PROP_REVISION_NO (303) are distinct tag codes and both are
            ' linked.
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSPARADIGME','PROP_REVISIONNO',286)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSPARADIGME','PROP_PREVIOUSREVISION',301)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSPARADIGME','PROP_REVISION_NO',303)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSPARADIGME','PROP_REVISION_SUB_NO',304)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSPARADIGME','PROP_REVISION_STATUS',305)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSPARADIGME','PROP_PUBLIKATIONSDAG',306)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSPARADIGME','PROP_PUBLIKATIONSMAANED',307)")
            ' HasRows on this select means the PROP_ISBN_NO definition and its DK name are
            ' inserted only when no PropertyTypes row exists, so a database that already has it
            ' keeps its row. The link on the EntityPropertyTypes insert after this block runs
            ' either way.
            If Not Entity_Location.RunSQL(Me, "select * from PropertyTypes where PropertyTagCode = 'PROP_ISBN_NO'").HasRows Then
                ' PropertySortOrder 54 is the property's order in PropertyTypes, separate from the
                ' EPSortOrder 308 it gets on this entity type. The flags make it hidden and not
                ' deletable.
                Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_ISBN_NO','DT_TEXT','NULL','PCAT_SYSTEMGENERAL', 0,0,54, 1)")
                Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) VALUES ('DK','PROP_ISBN_NO','Tortalin ISBN-nummer',Null,Null, NULL, NULL)")
            End If
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSPARADIGME','PROP_ISBN_NO',308)")
            ' The same check-then-insert pattern applies to PROP_BTAL, this time with data type
            ' DT_LONG and PropertySortOrder 142.
            If Not Entity_Location.RunSQL(Me, "select * from PropertyTypes where PropertyTagCode = 'PROP_BTAL'").HasRows Then
                Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_BTAL','DT_LONG','NULL','PCAT_SYSTEMGENERAL', 0,0,142, 1)")
                Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) VALUES ('DK','PROP_BTAL','B-tallet',Null,Null, NULL, NULL)")
            End If
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSPARADIGME','PROP_BTAL',309)")
            ' The pattern repeats for PROP_BTALPREFIX as DT_TEXT with PropertySortOrder 55. It is
            ' linked last at EPSortOrder 310, right after PROP_BTAL at 309.
            If Not Entity_Location.RunSQL(Me, "select * from PropertyTypes where PropertyTagCode = 'PROP_BTALPREFIX'").HasRows Then
                Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_BTALPREFIX','DT_TEXT','NULL','PCAT_SYSTEMGENERAL', 0,0,55, 1)")
                Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) VALUES ('DK','PROP_BTALPREFIX','Bogstavet foran b-tallet',Null,Null, NULL, NULL)")
            End If
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSPARADIGME','PROP_BTALPREFIX',310)")

            ' ValueLong 3, 1 and 16 in the PROP_VER_MAJOR, PROP_VER_MINOR and PROP_VER_REVISION
            ' rows of the DATABASE/DATABASE entity record version 3.1.16. These are UPDATEs, so
            ' they change only rows that already exist and insert none.
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 3 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MAJOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 1 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MINOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 16 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_REVISION' AND LanguageCode='DK'")

            ' complete is the last call, so it is reached only when every RunSQL before it, the
            ' version stamp included, returned without throwing.
            trans.complete()
        Finally
            ' The guard covers the case where the TransactionScope constructor threw and trans was
            ' never assigned. Otherwise Dispose runs after both success and failure.
            If trans IsNot Nothing Then
                trans.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Registers ET_BIPSARB the same way as ET_BIPSPARADIGME and links three extra properties to
    ''' ET_DOCUMENT, then stamps version 3.1.19.
    ''' </summary>
    Private Sub UpgradeTo10301019()
        Dim progressId As Boolean = True
        Dim trans As TransactionScope
        Me.Entity_Location.Desktop.x_ProcessMessage("Opgraderer til db v.301019", Enums.enmMessageType.Prolog, Nothing)
        Try

            'Opgraderer til db v.301019
            trans = New TransactionScope(Me, Me.Entity_Location)
            ' NodeSortOrder 33 here differs from the 36 used for ET_BIPSPARADIGME. The child-role
            ' rows below use InfoSortOrder 29 and 30.
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('ET_BIPSARB','REG_PROJECTENTITIES','',NULL,0,0,NULL,33)")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('ET_BIPSARB','DK','Tortalin arbejde',NULL,'Et tortalin arbejde')")
            Entity_Location.RunSQL(Me, "INSERT INTO NodeInfoList (NodeKey, TypeKey, ValueKey, InfoExtraData, InfoSortOrder) VALUES ('ET_BIPSARB','NROL_CHILDROLES','RL_DOCCHAPTER',NULL,29)")
            Entity_Location.RunSQL(Me, "INSERT INTO NodeInfoList (NodeKey, TypeKey, ValueKey, InfoExtraData, InfoSortOrder) VALUES ('ET_BIPSARB','NROL_CHILDROLES','RL_PICTURE',NULL,30)")
            ' The property list matches ET_BIPSPARADIGME's except that PROP_NAME is not linked.
            ' Each EPSortOrder matches the one that type uses.
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSARB','PROP_WORKTYPE',181)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSARB','PROP_DESCRIPTION',257)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSARB','PROP_COMMENT',258)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSARB','PROP_EXTRAA',281)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSARB','PROP_EXTRAB',282)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSARB','PROP_EXTRAC',283)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSARB','PROP_REVISIONDATE',284)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSARB','PROP_REVISIONNO',286)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSARB','PROP_PREVIOUSREVISION',301)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSARB','PROP_REVISION_NO',303)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSARB','PROP_REVISION_SUB_NO',304)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSARB','PROP_REVISION_STATUS',305)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSARB','PROP_PUBLIKATIONSDAG',306)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSARB','PROP_PUBLIKATIONSMAANED',307)")
            ' These three links have no existence checks. They rely on the PropertyTypes rows for
            ' PROP_ISBN_NO, PROP_BTAL and PROP_BTALPREFIX that UpgradeTo10301016 makes sure exist.
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSARB','PROP_ISBN_NO',308)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSARB','PROP_BTAL',309)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSARB','PROP_BTALPREFIX',310)")

            ' ET_DOCUMENT gets PROP_GODKENDT, PROP_KONTROLERET and PROP_UDARBEJDET at EPSortOrder
            ' 312 to 314. This method creates none of their PropertyTypes rows, so those rows have
            ' to exist already.
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_DOCUMENT','PROP_GODKENDT',312)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_DOCUMENT','PROP_KONTROLERET',313)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_DOCUMENT','PROP_UDARBEJDET',314)")

            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 3 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MAJOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 1 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MINOR' AND LanguageCode='DK'")
            ' Revision 19 gives 301019. Major and minor are rewritten with the unchanged values 3
            ' and 1, so each step writes the full stamp on its own.
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 19 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_REVISION' AND LanguageCode='DK'")

            trans.complete()
        Finally
            ' Disposal mirrors UpgradeTo10301016. It runs whether or not complete was reached.
            If trans IsNot Nothing Then
                trans.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Registers ET_BIPSVEJLBASIS with the same registry sort order (33), the same child roles and
    ''' the same property links as ET_BIPSARB, then stamps version 3.1.20.
    ''' </summary>
    Private Sub UpgradeTo10301020()
        Dim progressId As Boolean = True
        Dim trans As TransactionScope
        Me.Entity_Location.Desktop.x_ProcessMessage("Opgraderer til db v.301020", Enums.enmMessageType.Prolog, Nothing)
        Try

            'Opgraderer til db v.301020
            trans = New TransactionScope(Me, Me.Entity_Location)
            ' Like the other entity-type registrations, this Registry row precedes the language,
            ' child-role and property rows keyed on 'ET_BIPSVEJLBASIS'.
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('ET_BIPSVEJLBASIS','REG_PROJECTENTITIES','',NULL,0,0,NULL,33)")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('ET_BIPSVEJLBASIS','DK','Vejl-Basis',NULL,'En tortalin vejledning med basisbeskrivelse')")
            Entity_Location.RunSQL(Me, "INSERT INTO NodeInfoList (NodeKey, TypeKey, ValueKey, InfoExtraData, InfoSortOrder) VALUES ('ET_BIPSVEJLBASIS','NROL_CHILDROLES','RL_DOCCHAPTER',NULL,29)")
            Entity_Location.RunSQL(Me, "INSERT INTO NodeInfoList (NodeKey, TypeKey, ValueKey, InfoExtraData, InfoSortOrder) VALUES ('ET_BIPSVEJLBASIS','NROL_CHILDROLES','RL_PICTURE',NULL,30)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSVEJLBASIS','PROP_WORKTYPE',181)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSVEJLBASIS','PROP_DESCRIPTION',257)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSVEJLBASIS','PROP_COMMENT',258)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSVEJLBASIS','PROP_EXTRAA',281)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSVEJLBASIS','PROP_EXTRAB',282)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSVEJLBASIS','PROP_EXTRAC',283)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSVEJLBASIS','PROP_REVISIONDATE',284)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSVEJLBASIS','PROP_REVISIONNO',286)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSVEJLBASIS','PROP_PREVIOUSREVISION',301)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSVEJLBASIS','PROP_REVISION_NO',303)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSVEJLBASIS','PROP_REVISION_SUB_NO',304)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSVEJLBASIS','PROP_REVISION_STATUS',305)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSVEJLBASIS','PROP_PUBLIKATIONSDAG',306)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSVEJLBASIS','PROP_PUBLIKATIONSMAANED',307)")
            ' As in UpgradeTo10301019, these links depend on the three PropertyTypes rows created
            ' conditionally in UpgradeTo10301016.
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSVEJLBASIS','PROP_ISBN_NO',308)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSVEJLBASIS','PROP_BTAL',309)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BIPSVEJLBASIS','PROP_BTALPREFIX',310)")

            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 3 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MAJOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 1 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MINOR' AND LanguageCode='DK'")
            ' Revision 20 gives 301020.
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 20 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_REVISION' AND LanguageCode='DK'")

            trans.complete()
        Finally
            If trans IsNot Nothing Then
                trans.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Removes duplicate RL_WORKDESCR child links with SortOrder 1, then stamps version 3.1.24.
    ''' Links count as duplicates when they share projectguid, rootprojectguid, childprojectguid,
    ''' childentityguid and rootentityguid. In each group the row with the smallest linkguid is
    ''' kept. Any other row is also kept if some childlinks row names it as parentlinkguid. For
    ''' example, with three such links A &lt; B &lt; C, A stays. B is deleted unless another row has
    ''' parentlinkguid = B, and the same holds for C.
    ''' </summary>
    Private Sub UpgradeTo10301024()
        Dim progressId As Boolean = True
        Dim trans As TransactionScope
        Me.Entity_Location.Desktop.x_ProcessMessage("Opgraderer til db v.301024", Enums.enmMessageType.Prolog, Nothing)
        Try

            'Opgraderer til db v.301024
            trans = New TransactionScope(Me, Me.Entity_Location)
            'Delete double literature links
            Entity_Location.RunSQL(Me, "delete from childlinks where RoleType = 'RL_WORKDESCR' and SortOrder = 1 and linkguid <> ((select min(linkguid) from childlinks as cll where cll.projectguid = childlinks.projectguid and cll.rootprojectguid = childlinks.rootprojectguid and cll.childentityguid = childlinks.childentityguid and cll.rootentityguid = childlinks.rootentityguid and cll.childprojectguid = childlinks.childprojectguid and cll.rootprojectguid = childlinks.rootprojectguid and cll.RoleType = 'RL_WORKDESCR' and cll.SortOrder = 1 ) ) and linkguid not in ( select parentlinkguid from childlinks as cll where cll.parentlinkguid = childlinks.linkguid )")

            ' Revision 24 gives 301024. The version is stamped in the same scope as the delete.
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 3 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MAJOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 1 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MINOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 24 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_REVISION' AND LanguageCode='DK'")

            trans.complete()
        Finally
            ' The scope is disposed here even if the delete threw.
            If trans IsNot Nothing Then
                trans.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every PROP_USERDESCRIPTIONTYPE value whose ValueNodeKey is not DESC_CONTENT,
    ''' DESC_BUILDINGPART or DESC_BP_LIST, across all projects and entities, then stamps version
    ''' 3.2.0. Rows whose ValueNodeKey is NULL are not deleted, because a NULL left of NOT IN
    ''' compares as unknown rather than true.
    ''' </summary>
    Private Sub UpgradeTo10302000()

        Dim progressId As Boolean = True
        Dim trans As TransactionScope
        Me.Entity_Location.Desktop.x_ProcessMessage("Opgraderer til db v.302000", Enums.enmMessageType.Prolog, Nothing)
        Try

            'Opgraderer til db v.302000
            trans = New TransactionScope(Me, Me.Entity_Location)

            'Delete illegal user description types
            Entity_Location.RunSQL(Me, "delete from EntityProperties where PropertyTagCode = 'PROP_USERDESCRIPTIONTYPE' and ValueNodeKey not in ('DESC_CONTENT','DESC_BUILDINGPART','DESC_BP_LIST')")

            ' Major stays 3 while minor moves from 1 to 2.
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 3 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MAJOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 2 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MINOR' AND LanguageCode='DK'")
            ' The revision resets from 24 to 0, so the stamp reads 302000.
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 0 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_REVISION' AND LanguageCode='DK'")

            trans.complete()
        Finally
            ' Disposal follows the same guarded pattern as the earlier steps.
            If trans IsNot Nothing Then
                trans.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Links PROP_REVISIONDATE, PROP_REVISIONNO and PROP_REVISION_NO to ET_CHAPTER, then stamps
    ''' version 3.2.1. Unlike the PropertyTypes inserts in UpgradeTo10301016, these inserts have no
    ''' existence check.
    ''' </summary>
    Private Sub UpgradeTo10302001()

        Dim progressId As Boolean = True
        Dim trans As TransactionScope
        Me.Entity_Location.Desktop.x_ProcessMessage("Opgraderer til db v.302001", Enums.enmMessageType.Prolog, Nothing)
        Try

            'Opgraderer til db v.302001
            trans = New TransactionScope(Me, Me.Entity_Location)

            ' The sort orders 284, 286 and 303 match the ones these properties have on the Tortalin
            ' entity types.
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_CHAPTER','PROP_REVISIONDATE',284)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_CHAPTER','PROP_REVISIONNO',286)")
            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_CHAPTER','PROP_REVISION_NO',303)")

            ' Major 3 and minor 2 are rewritten unchanged.
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 3 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MAJOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 2 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MINOR' AND LanguageCode='DK'")
            ' Revision 1 gives 302001, the version this file ends at.
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 1 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_REVISION' AND LanguageCode='DK'")

            trans.complete()
        Finally
            ' The scope is disposed whether or not complete was reached.
            If trans IsNot Nothing Then
                trans.Dispose()
            End If
        End Try
    End Sub


#End Region

End Class
