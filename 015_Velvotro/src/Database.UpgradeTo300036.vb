' Moves the database's metadata to version 3.0.36 by inserting property-type rows and then
' rewriting the stored version number, all inside one TransactionScope. First, the folder entity
' type gets description and comment properties. Next, ten hidden HTML chapter-tab property types
' are defined, each with a Danish name, and each is attached to both chapter entity types.
' Finally, the major, minor and revision values are set to 3, 0 and 36. The order matters: a tab
' is linked only after its type and language rows exist, and the version is written last, just
' before the scope is completed.
Option Explicit On

Imports System.Data.SqlClient
Imports ADOX

Partial Public Class Database
    Inherits Velvotro.IEntityBase
    Implements NodeLib.INode
    Implements Velvotro.IEntity

#Region "Database update routines"
    ''' <summary>
    ''' Every statement is a plain INSERT or UPDATE, and nothing here checks whether a row already
    ''' exists. Running this step against a database that already has these tags would try to insert
    ''' the same keys a second time.
    ''' </summary>
    Private Sub UpgradeTo10300036()
        ' Reports the upgrade as an info message before any SQL runs, so the message appears even
        ' if a later statement fails.
        Me.Entity_Location.Desktop.x_ProcessMessage("Opgraderer til db v.300036", Enums.enmMessageType.MSG_TYPE_INFO, Nothing)

        Dim result As Boolean = True
        ' The scope is built from this database entity and its location, and every RunSQL call
        ' below passes Me inside it. The Using block disposes the scope whether the method ends
        ' normally or by an exception.
        Using T As New TransactionScope(Me, Me.Entity_Location)
            ' Attaches two existing property tags to the folder entity type. EPSortOrder sets
            ' their positions as 222 and 223.
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_FOLDER','PROP_DESCRIPTION',222);")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_FOLDER','PROP_COMMENT',223);")

            ' Each chapter tab N gets two rows: a PropertyTypes row and then a Danish
            ' PropertyTypeLanguage row. Every tab is DT_HTML in PCAT_DOCUMENTATION, hidden (1),
            ' not deletable (0) and not deleted (0). PropertySortOrder is 59 + N, so tab 0 is 59
            ' and tab 4 is 63. RuleType is written as the quoted text 'NULL', not the SQL keyword.
            Me.Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_CHAPTER_TAB_0','DT_HTML','NULL','PCAT_DOCUMENTATION', 0,0,59, 1);")
            ' The string concatenations only splice in unquoted NULL keywords, so values, default,
            ' unit type and mask are all SQL NULL. All ten tabs share the same Danish display
            ' name, "TAB beskrivelse", and are told apart only by their tag code.
            Me.Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) VALUES ('DK','PROP_CHAPTER_TAB_0','TAB beskrivelse',Null,Null, " & "NULL" & ", " & "NULL" & ");")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_CHAPTER_TAB_1','DT_HTML','NULL','PCAT_DOCUMENTATION', 0,0,60, 1);")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) VALUES ('DK','PROP_CHAPTER_TAB_1','TAB beskrivelse',Null,Null, " & "NULL" & ", " & "NULL" & ");")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_CHAPTER_TAB_2','DT_HTML','NULL','PCAT_DOCUMENTATION', 0,0,61, 1);")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) VALUES ('DK','PROP_CHAPTER_TAB_2','TAB beskrivelse',Null,Null, " & "NULL" & ", " & "NULL" & ");")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_CHAPTER_TAB_3','DT_HTML','NULL','PCAT_DOCUMENTATION', 0,0,62, 1);")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) VALUES ('DK','PROP_CHAPTER_TAB_3','TAB beskrivelse',Null,Null, " & "NULL" & ", " & "NULL" & ");")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_CHAPTER_TAB_4','DT_HTML','NULL','PCAT_DOCUMENTATION', 0,0,63, 1);")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) VALUES ('DK','PROP_CHAPTER_TAB_4','TAB beskrivelse',Null,Null, " & "NULL" & ", " & "NULL" & ");")
            ' Tab 5 follows the same pattern: sort order 59 + 5 = 64.
            Me.Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_CHAPTER_TAB_5','DT_HTML','NULL','PCAT_DOCUMENTATION', 0,0,64, 1);")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) VALUES ('DK','PROP_CHAPTER_TAB_5','TAB beskrivelse',Null,Null, " & "NULL" & ", " & "NULL" & ");")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_CHAPTER_TAB_6','DT_HTML','NULL','PCAT_DOCUMENTATION', 0,0,65, 1);")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) VALUES ('DK','PROP_CHAPTER_TAB_6','TAB beskrivelse',Null,Null, " & "NULL" & ", " & "NULL" & ");")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_CHAPTER_TAB_7','DT_HTML','NULL','PCAT_DOCUMENTATION', 0,0,66, 1);")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) VALUES ('DK','PROP_CHAPTER_TAB_7','TAB beskrivelse',Null,Null, " & "NULL" & ", " & "NULL" & ");")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_CHAPTER_TAB_8','DT_HTML','NULL','PCAT_DOCUMENTATION', 0,0,67, 1);")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) VALUES ('DK','PROP_CHAPTER_TAB_8','TAB beskrivelse',Null,Null, " & "NULL" & ", " & "NULL" & ");")
            ' Tab 9 is the last of the ten, with sort order 59 + 9 = 68. A new tab would need both
            ' a type row and a language row, plus its two entity links below.
            Me.Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, RuleType, CategoryType,  PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden) VALUES ('PROP_CHAPTER_TAB_9','DT_HTML','NULL','PCAT_DOCUMENTATION', 0,0,68, 1);")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, DefaultUnitType, PropertyMask) VALUES ('DK','PROP_CHAPTER_TAB_9','TAB beskrivelse',Null,Null, " & "NULL" & ", " & "NULL" & ");")

            ' The links start only after all ten type rows are inserted, so every tag they
            ' reference already exists. Each tab is linked to both ET_CHAPTER and ET_STATICCHAPTER
            ' with the same EPSortOrder, 180 + N. For example, tab 0 gets 180 on both types.
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_CHAPTER','PROP_CHAPTER_TAB_0',180);")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_STATICCHAPTER','PROP_CHAPTER_TAB_0',180);")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_CHAPTER','PROP_CHAPTER_TAB_1',181);")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_STATICCHAPTER','PROP_CHAPTER_TAB_1',181);")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_CHAPTER','PROP_CHAPTER_TAB_2',182);")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_STATICCHAPTER','PROP_CHAPTER_TAB_2',182);")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_CHAPTER','PROP_CHAPTER_TAB_3',183);")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_STATICCHAPTER','PROP_CHAPTER_TAB_3',183);")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_CHAPTER','PROP_CHAPTER_TAB_4',184);")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_STATICCHAPTER','PROP_CHAPTER_TAB_4',184);")
            ' Tab 5 lands at 180 + 5 = 185 on both chapter types, matching the offset of its
            ' PropertySortOrder, which is 64.
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_CHAPTER','PROP_CHAPTER_TAB_5',185);")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_STATICCHAPTER','PROP_CHAPTER_TAB_5',185);")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_CHAPTER','PROP_CHAPTER_TAB_6',186);")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_STATICCHAPTER','PROP_CHAPTER_TAB_6',186);")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_CHAPTER','PROP_CHAPTER_TAB_7',187);")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_STATICCHAPTER','PROP_CHAPTER_TAB_7',187);")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_CHAPTER','PROP_CHAPTER_TAB_8',188);")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_STATICCHAPTER','PROP_CHAPTER_TAB_8',188);")
            ' Tab 9 closes the range at 189. Both chapter entity types end up with an identical
            ' set of ten tab properties in the same order.
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_CHAPTER','PROP_CHAPTER_TAB_9',189);")
            Me.Entity_Location.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_STATICCHAPTER','PROP_CHAPTER_TAB_9',189);")


            ' The version is kept as three ValueLong properties on the DATABASE entity in the
            ' DATABASE project, under language DK. CStr only turns each number into literal text
            ' for the SQL. These statements are UPDATEs, so they change only rows that already
            ' exist; if a row is missing, that part of the version stays unwritten.
            Me.Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & CStr(3) & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MAJOR' AND LanguageCode='DK'")
            Me.Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & CStr(0) & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MINOR' AND LanguageCode='DK'")
            ' Major 3, minor 0 and revision 36 together form the version named in the progress
            ' message.
            Me.Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & CStr(36) & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_REVISION' AND LanguageCode='DK'")

            ' This is reached only when every RunSQL call above has returned without throwing. It
            ' is the last action before the Using block disposes the scope, so the version rows
            ' are written in the same scope as the schema rows they describe.
            T.complete()
        End Using
    End Sub

#End Region

End Class
