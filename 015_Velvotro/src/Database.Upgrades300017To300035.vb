' Upgrades the database schema and data one revision at a time, one private Sub per target
' revision. Each step posts a Danish info message through Desktop.x_ProcessMessage, opens a
' TransactionScope on this database and its Entity_Location, and runs fixed SQL through RunSQL. It
' then rewrites the stored version stamp and calls complete. The version stamp is three
' EntityProperties rows on the 'DATABASE' project and entity in language 'DK', so every step must
' end by setting them. The steps build on each other: for example, 300035 attaches a property to
' ET_FOLDER, the entity type that 300017 registers.
Imports Microsoft.VisualBasic.Compatibility
Imports System.Data.SqlClient

Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices

Partial Public Class Database
    Inherits IEntityBase
    Implements IEntity
    Implements NodeLib.INode

#Region "private function"
#Region "UpgradeTo"
    ''' <summary>
    ''' Registers a revision status and a folder entity type in Registry, each with a Danish
    ''' RegistryLanguage row. Adds two hidden system properties, previous revision (text) and
    ''' revision number (long). Attaches both to five entity types and stamps revision 17.
    ''' </summary>
    Private Sub UpgradeTo10300017()
        Dim lo_tmp_location As Location = Me.Entity_Location
        Dim mod_success As Boolean = True

        ' Every RunSQL call below runs inside this scope, and complete is reached only if none of
        ' them throws.
        Using objTrans = New TransactionScope(Me, Me.Entity_Location)
            lo_tmp_location.Desktop.x_ProcessMessage("Opgraderer til db v.300017", Enums.enmMessageType.Info)

            ' The node hangs under 'REG_STATUS' and is marked not deletable and not deleted, so it
            ' stays a fixed system entry. Its sort order 655 sits directly before ET_FOLDER's 656.
            lo_tmp_location.RunSQL(Me, _
                "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) " + _
                "VALUES ('STATUS_REVISION','REG_STATUS','',NULL,0,0,NULL,655);")

            ' The language row is joined to its Registry node only by NodeKey, so the key must
            ' match the insert above exactly.
            lo_tmp_location.RunSQL(Me, _
                "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) " + _
                "VALUES ('STATUS_REVISION','DK','Revision',NULL,'Objektet er en revision ');")

            lo_tmp_location.RunSQL(Me, _
                "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) " + _
                "VALUES ('ET_FOLDER','REG_PROJECTENTITIES','',NULL,0,0,NULL,656);")

            lo_tmp_location.RunSQL(Me, _
                "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) " + _
                "VALUES ('ET_FOLDER','DK','Folder',NULL,'Et folder objekt der kan indeholde andre entiteter');")


            ' PropertyDeletable 0 and PropertyHidden 1 make this a fixed, hidden system property
            ' in category PCAT_SYSTEMGENERAL. Its sort order 126 puts it just before
            ' PROP_PREVIOUSREVISION at 127.
            lo_tmp_location.RunSQL(Me, _
            "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) " + _
            "VALUES ('PROP_REVISIONNUMBER','DT_LONG','NULL','PCAT_SYSTEMGENERAL', 0,0,126, 1);")

            ' The property's Danish display name, with no value list, default, unit or mask.
            lo_tmp_location.RunSQL(Me, _
                "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) " + _
                "VALUES ('DK','PROP_REVISIONNUMBER','Revisionsnummereret for entiteten, bliver auto genereret når der laves nye revisioner',Null,Null, NULL, NULL);")


            lo_tmp_location.RunSQL(Me, _
                "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) " + _
                "VALUES ('PROP_PREVIOUSREVISION','DT_TEXT','NULL','PCAT_SYSTEMGENERAL', 0,0,127, 1);")

            lo_tmp_location.RunSQL(Me, _
                "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) " + _
                "VALUES ('DK','PROP_PREVIOUSREVISION','Link til den foregående revision',Null,Null, NULL, NULL);")

            ' EntityPropertyTypes attaches a property to an entity type. The same five types get
            ' PROP_PREVIOUSREVISION at EPSortOrder 261 and PROP_REVISIONNUMBER at 262, so the
            ' number sorts after the link on each type.
            lo_tmp_location.RunSQL(Me, _
                "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_DOCUMENT','PROP_PREVIOUSREVISION',261);")

            lo_tmp_location.RunSQL(Me, _
                "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_CHAPTER','PROP_PREVIOUSREVISION',261);")

            lo_tmp_location.RunSQL(Me, _
                "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BUILDINGPART','PROP_PREVIOUSREVISION',261);")

            lo_tmp_location.RunSQL(Me, _
                "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_WORK','PROP_PREVIOUSREVISION',261);")

            lo_tmp_location.RunSQL(Me, _
                "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_WORKDESCR','PROP_PREVIOUSREVISION',261);")


            lo_tmp_location.RunSQL(Me, _
                "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_DOCUMENT','PROP_REVISIONNUMBER',262);")

            lo_tmp_location.RunSQL(Me, _
                "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_CHAPTER','PROP_REVISIONNUMBER',262);")

            lo_tmp_location.RunSQL(Me, _
                "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BUILDINGPART','PROP_REVISIONNUMBER',262);")

            lo_tmp_location.RunSQL(Me, _
                "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_WORK','PROP_REVISIONNUMBER',262);")

            lo_tmp_location.RunSQL(Me, _
                "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_WORKDESCR','PROP_REVISIONNUMBER',262);")

            ' The number is concatenated into the SQL text, giving "ValueLong = 3". Together with
            ' minor 0 and revision 17 below, this is the triple the message above labels v.300017.
            lo_tmp_location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 3 & _
                                          " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MAJOR' AND LanguageCode='DK'")

            lo_tmp_location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 0 & _
                                          " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MINOR' AND LanguageCode='DK'")

            lo_tmp_location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 17 & _
                                          " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_REVISION' AND LanguageCode='DK'")


            ' Marks the scope complete only after every statement above has run; an exception
            ' skips this line and leaves the Using block directly.
            objTrans.complete()
        End Using
    End Sub

    ''' <summary>
    ''' Adds three hidden system properties: main revision number and revision sequence number as
    ''' longs, and revision status as text. They get property sort orders 49, 50 and 52. They are
    ''' attached only to ET_DOCUMENT, ET_BUILDINGPART and ET_WORK, not to the five types used in
    ''' 300017. The step stamps revision 27.
    ''' </summary>
    Private Sub UpgradeTo10300027()
        Dim lo_tmp_location As Location = Me.Entity_Location
        Dim mod_success As Boolean = True

        Using objTrans = New TransactionScope(Me, Me.Entity_Location)
            lo_tmp_location.Desktop.x_ProcessMessage("Opgraderer til db v.300027", Enums.enmMessageType.Info)

            lo_tmp_location.RunSQL(Me, _
             "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) " + _
             "VALUES ('PROP_REVISION_NO','DT_LONG','NULL','PCAT_SYSTEMGENERAL', 0,0,49, 1);")

            lo_tmp_location.RunSQL(Me, _
                "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) " + _
                "VALUES ('DK','PROP_REVISION_NO','Hovedrevisionsnummeret',Null,Null, NULL, NULL);")

            lo_tmp_location.RunSQL(Me, _
             "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) " + _
             "VALUES ('PROP_REVISION_SUB_NO','DT_LONG','NULL','PCAT_SYSTEMGENERAL', 0,0,50, 1);")

            lo_tmp_location.RunSQL(Me, _
                "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) " + _
                "VALUES ('DK','PROP_REVISION_SUB_NO','Revisionsløbenr',Null,Null, NULL, NULL);")


            ' EPSortOrder 268, 269 and 270 keep the three new properties in a fixed order on each
            ' entity type.
            lo_tmp_location.RunSQL(Me, _
                "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_DOCUMENT','PROP_REVISION_NO',268);")

            lo_tmp_location.RunSQL(Me, _
                "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BUILDINGPART','PROP_REVISION_NO',268);")

            lo_tmp_location.RunSQL(Me, _
                "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_WORK','PROP_REVISION_NO',268);")


            lo_tmp_location.RunSQL(Me, _
                "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_DOCUMENT','PROP_REVISION_SUB_NO',269);")

            lo_tmp_location.RunSQL(Me, _
                "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BUILDINGPART','PROP_REVISION_SUB_NO',269);")

            lo_tmp_location.RunSQL(Me, _
                "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_WORK','PROP_REVISION_SUB_NO',269);")


            lo_tmp_location.RunSQL(Me, _
             "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) " + _
             "VALUES ('PROP_REVISION_STATUS','DT_TEXT','NULL','PCAT_SYSTEMGENERAL', 0,0,52, 1);")

            lo_tmp_location.RunSQL(Me, _
                "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) " + _
                "VALUES ('DK','PROP_REVISION_STATUS','Status for revisionen',Null,Null, NULL, NULL);")


            lo_tmp_location.RunSQL(Me, _
                "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_DOCUMENT','PROP_REVISION_STATUS',270);")

            lo_tmp_location.RunSQL(Me, _
                "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BUILDINGPART','PROP_REVISION_STATUS',270);")

            lo_tmp_location.RunSQL(Me, _
                "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_WORK','PROP_REVISION_STATUS',270);")


            ' Version stamp becomes major 3, minor 0, revision 27.
            lo_tmp_location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 3 & _
                                          " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MAJOR' AND LanguageCode='DK'")

            lo_tmp_location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 0 & _
                                          " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MINOR' AND LanguageCode='DK'")

            lo_tmp_location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 27 & _
                                          " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_REVISION' AND LanguageCode='DK'")

            objTrans.complete()
        End Using
    End Sub

    ''' <summary>
    ''' Attaches PROP_REVISIONNO, a tag distinct from PROP_REVISION_NO added in 300027, to
    ''' ET_BUILDINGPART at EPSortOrder 251, then stamps revision 28.
    ''' </summary>
    Private Sub UpgradeTo10300028()
        Dim lo_tmp_location As Location = Entity_Location
        Dim mod_success As Boolean = True

        ' Entity_Location is the same object held in lo_tmp_location, so mixing the two forms here
        ' makes no difference.
        Using objTrans = New TransactionScope(Me, Entity_Location)
            lo_tmp_location.Desktop.x_ProcessMessage("Opgraderer til db v.300028", Enums.enmMessageType.Info)

            lo_tmp_location.RunSQL(Me, _
               "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BUILDINGPART','PROP_REVISIONNO',251);")

            lo_tmp_location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 3 & _
                                          " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MAJOR' AND LanguageCode='DK'")

            lo_tmp_location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 0 & _
                                          " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MINOR' AND LanguageCode='DK'")
            ' Version stamp becomes major 3, minor 0, revision 28.
            lo_tmp_location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 28 & _
                                          " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_REVISION' AND LanguageCode='DK'")


            objTrans.complete()
        End Using
    End Sub

    ''' <summary>
    ''' Rewrites every stored GUID key that is not already wrapped in braces into its braced form,
    ''' so 'ABC' becomes '{ABC}'. The 'DATABASE' sentinel is left as it is. The `not like '{%}'`
    ''' filter means a value that is already braced is never wrapped twice. For projects, users,
    ''' entities and childlinks, the key columns are changed by inserting braced copies and deleting
    ''' the unbraced originals at the end. Plain reference columns are updated in place. The step
    ''' stamps revision 34.
    ''' </summary>
    Private Sub UpgradeTo10300034()
        Dim lo_tmp_location As Location = Entity_Location

        ' Here the message is posted before the transaction scope opens.
        lo_tmp_location.Desktop.x_ProcessMessage("Opgraderer til db v.300034", Enums.enmMessageType.Info)

        Dim mod_success As Boolean = True

        Using objTrans = New TransactionScope(Me, Entity_Location)
            ' Braced copies of projects and users are inserted first, while the originals stay in
            ' place until the deletes at the end of the method.
            lo_tmp_location.RunSQL(Me, "INSERT INTO projects (projectguid, internetshared , applicationname ) select '{' + projectguid + '}' , internetshared , applicationname from projects where projectguid not like '{%}' and projectguid <> 'DATABASE';")
            lo_tmp_location.RunSQL(Me, "INSERT INTO users (userguid, userlogon , userpassword , userfullname , userdeleted , userguarantystamp , usersecuritylevel ) select '{' + userguid + '}' , userlogon , userpassword , userfullname , userdeleted , userguarantystamp , usersecuritylevel from users where userguid not like '{%}' and userguid <> 'DATABASE';")
            ' Entities need both key parts braced, done in two copy passes. From a row (P, E),
            ' this pass adds ({P}, E). The next pass copies every row whose entityguid is
            ' unbraced, including that new one, adding (P, {E}) and ({P}, {E}). The two deletes
            ' further down then remove every row with either part unbraced, leaving only ({P},
            ' {E}).
            lo_tmp_location.RunSQL(Me, "INSERT INTO entities (projectguid, entityguid , entitytype ,  statustype , createdby , changedby , createddate , changeddate , guarantystamp ) select '{' + projectguid + '}' , entityguid , entitytype ,  statustype , createdby , changedby , createddate , changeddate , guarantystamp  from entities where projectguid not like '{%}' and projectguid <> 'DATABASE';")
            lo_tmp_location.RunSQL(Me, "INSERT INTO entities (projectguid, entityguid , entitytype ,  statustype , createdby , changedby , createddate , changeddate , guarantystamp ) select  projectguid , '{' + entityguid + '}' , entitytype ,  statustype , createdby , changedby , createddate , changeddate , guarantystamp  from entities where entityguid not like '{%}' and entityguid <> 'DATABASE';")
            ' Entity properties are not keyed copies here, so their project, entity and
            ' value-reference GUID columns are braced in place.
            lo_tmp_location.RunSQL(Me, "update entityproperties set projectguid = '{' + projectguid + '}' where projectguid not like '{%}' and projectguid <> 'DATABASE';")
            lo_tmp_location.RunSQL(Me, "update entityproperties set entityguid = '{' + entityguid + '}' where entityguid not like '{%}' and entityguid <> 'DATABASE';")
            lo_tmp_location.RunSQL(Me, "update entityproperties set valueprojectguid = '{' + valueprojectguid + '}' where valueprojectguid not like '{%}' and valueprojectguid <> 'DATABASE';")
            lo_tmp_location.RunSQL(Me, "update entityproperties set valueentityguid = '{' + valueentityguid + '}' where valueentityguid not like '{%}' and valueentityguid <> 'DATABASE';")
            ' Childlinks are handled key by key. First a copy with a braced projectguid is
            ' inserted. Then parentprojectguid is braced on all rows, copies and originals alike.
            ' Then the rows whose projectguid is still unbraced are deleted, leaving only the
            ' braced copies.
            lo_tmp_location.RunSQL(Me, "INSERT INTO childlinks (projectguid, linkguid , parentprojectguid ,  parentlinkguid , rootprojectguid , rootentityguid , childprojectguid , childentityguid , roletype , sortorder ) select '{' + projectguid + '}' , linkguid , parentprojectguid ,  parentlinkguid , rootprojectguid , rootentityguid , childprojectguid , childentityguid , roletype , sortorder from childlinks where projectguid not like '{%}' and projectguid <> 'DATABASE';")
            lo_tmp_location.RunSQL(Me, "update childlinks set parentprojectguid = '{' + parentprojectguid + '}' where parentprojectguid not like '{%}' and parentprojectguid <> 'DATABASE';")
            lo_tmp_location.RunSQL(Me, "delete from childlinks where projectguid not like '{%}' and projectguid <> 'DATABASE';")
            ' The same copy, update and delete sequence runs for linkguid and parentlinkguid.
            ' Because projectguid was already braced above, the surviving rows end up with both
            ' keys braced.
            lo_tmp_location.RunSQL(Me, "INSERT INTO childlinks (projectguid, linkguid , parentprojectguid ,  parentlinkguid , rootprojectguid , rootentityguid , childprojectguid , childentityguid , roletype , sortorder ) select projectguid , '{' + linkguid + '}' , parentprojectguid ,  parentlinkguid , rootprojectguid , rootentityguid , childprojectguid , childentityguid , roletype , sortorder from childlinks where linkguid not like '{%}' and linkguid <> 'DATABASE';")
            lo_tmp_location.RunSQL(Me, "update childlinks set parentlinkguid = '{' + parentlinkguid + '}' where parentlinkguid not like '{%}' and parentlinkguid <> 'DATABASE';")
            lo_tmp_location.RunSQL(Me, "delete from childlinks where linkguid not like '{%}' and linkguid <> 'DATABASE';")
            ' The remaining child and root reference columns of childlinks are braced in place.
            lo_tmp_location.RunSQL(Me, "update childlinks set ChildProjectGUID = '{' + ChildProjectGUID + '}' where ChildProjectGUID not like '{%}' and ChildProjectGUID <> 'DATABASE';")
            lo_tmp_location.RunSQL(Me, "update childlinks set ChildEntityGUID = '{' + ChildEntityGUID + '}' where ChildEntityGUID not like '{%}' and ChildEntityGUID <> 'DATABASE';")
            lo_tmp_location.RunSQL(Me, "update childlinks set RootProjectGUID = '{' + RootProjectGUID + '}' where RootProjectGUID not like '{%}' and RootProjectGUID <> 'DATABASE';")
            lo_tmp_location.RunSQL(Me, "update childlinks set RootEntityGUID = '{' + RootEntityGUID + '}' where RootEntityGUID not like '{%}' and RootEntityGUID <> 'DATABASE';")
            ' Project membership and project register rows only reference projects and users, so
            ' they are updated in place.
            lo_tmp_location.RunSQL(Me, "update projectusers set projectGUID = '{' + projectGUID + '}' where projectGUID not like '{%}' and projectGUID <> 'DATABASE';")
            lo_tmp_location.RunSQL(Me, "update projectusers set userGUID = '{' + userGUID + '}' where userGUID not like '{%}' and userGUID <> 'DATABASE';")
            lo_tmp_location.RunSQL(Me, "update projectregister set projectGUID = '{' + projectGUID + '}' where projectGUID not like '{%}' and projectGUID <> 'DATABASE';")
            ' The NOT IN guard skips any user whose braced key already exists, such as the copies
            ' inserted above. This keeps the update from creating a second row with the same
            ' userguid. Unbraced users that are left over are removed by the delete below.
            lo_tmp_location.RunSQL(Me, "update users set userguid = '{' + userguid + '}' where userguid not like '{%}' and userguid <> 'DATABASE' and '{' + userguid + '}' not in (select u2.userguid from users u2);")
            ' The final deletes remove every remaining row with an unbraced key. Entities are
            ' removed before users and projects.
            lo_tmp_location.RunSQL(Me, "delete from entities where projectguid not like '{%}' and projectguid <> 'DATABASE';")
            lo_tmp_location.RunSQL(Me, "delete from entities where entityguid not like '{%}' and entityguid <> 'DATABASE';")
            lo_tmp_location.RunSQL(Me, "delete from users where userguid not like '{%}' and userguid <> 'DATABASE';")
            lo_tmp_location.RunSQL(Me, "delete from projects where projectguid not like '{%}' and projectguid <> 'DATABASE';")

            lo_tmp_location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 3 & _
                              " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MAJOR' AND LanguageCode='DK'")

            lo_tmp_location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 0 & _
                                          " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MINOR' AND LanguageCode='DK'")
            ' Version stamp becomes major 3, minor 0, revision 34.
            lo_tmp_location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 34 & _
                                          " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_REVISION' AND LanguageCode='DK'")
            objTrans.complete()
        End Using
    End Sub

    ''' <summary>
    ''' Attaches PROP_PROJECTYPE to the ET_FOLDER entity type registered in 300017, at EPSortOrder
    ''' 170, then stamps revision 35. As in 300034, the message is posted before the scope opens.
    ''' </summary>
    Private Sub UpgradeTo10300035()
        Me.Entity_Location.Desktop.x_ProcessMessage("Opgraderer til db v.300035", Enums.enmMessageType.Info)

        Dim mod_success As Boolean = True

        Using objTrans = New TransactionScope(Me, Entity_Location)


            Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_FOLDER','PROP_PROJECTYPE',170);")


            ' Version stamp becomes major 3, minor 0, revision 35, written through Entity_Location
            ' directly rather than a local copy.
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 3 & _
                                          " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MAJOR' AND LanguageCode='DK'")

            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 0 & _
                                          " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MINOR' AND LanguageCode='DK'")
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 35 & _
                                          " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_REVISION' AND LanguageCode='DK'")
            objTrans.complete()
        End Using

    End Sub

#End Region
#End Region

End Class
