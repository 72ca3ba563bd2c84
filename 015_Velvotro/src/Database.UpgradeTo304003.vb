Option Strict Off
Imports Velvotro.Enums

Partial Public Class Database
  Inherits IEntityBase
  Implements NodeLib.INode, IEntity

#Region "Region: UpgradeTo..."

''' <summary>
''' Adds the folder properties for schema 3.4.3, then writes the new version numbers. Each property
''' is handled in three steps: an existence check on PropertyTypes, an insert of the type plus its
''' DK label when the tag is missing, and an unconditional link to ET_FOLDER with a fixed
''' EPSortOrder. All statements run between creating the TransactionScope and the call to
''' complete(). The final UPDATEs come after every property statement.
''' </summary>
Private Sub UpgradeTo10304003()    
    ' The message is logged before the scope is opened, so it appears even when the upgrade fails
    ' afterwards.
    Entity_Location.Desktop.x_ProcessMessage("Opgraderer til db v.304003", enmMessageType.Info, Nothing)

    Dim success As Boolean = True

    ' The scope is created before the Try, so if the constructor throws, the Finally never runs
    ' and there is nothing to dispose.
    Dim transaction As New TransactionScope(Me, Entity_Location)
    ' There is no Catch, so an exception from any RunSQL call below leaves through the Finally and
    ' then reaches the caller. Statements already sent before the failure are left to whatever the
    ' scope does when it is disposed without complete().
    Try

      ' HasRows only tells whether any PropertyTypes row has this tag. When one exists, neither
      ' the type row nor its DK label is touched, so an existing DataType, category, sort order or
      ' label stays as it is. A tag that has a type row but no DK label row gets no label here
      ' either. Every block below follows this same pattern.
      If Entity_Location.RunSQL(Me,"select * from PropertyTypes where PropertyTagCode = 'PROP_CUSTOMERNAME'").HasRows = False Then
        ' The fragments join to VALUES ('PROP_CUSTOMERNAME','DT_TEXT','NULL','PCAT_GENERAL',
        ' 0,0,5, 1). RuleType therefore gets the four-letter text 'NULL', not a SQL null. The
        ' trailing numbers map in column order to PropertyDeletable 0, PropertyDeleted 0,
        ' PropertySortOrder 5 and PropertyHidden 1. Each quote that closes one fragment opens in
        ' the next, so adding or removing a column means moving quotes on both sides. An
        ' unbalanced quote breaks the whole statement.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypes (PropertyTagCode, " & _
                                  "DataType, " & _
                                  "RuleType, " & _
                                  "CategoryType,  " & _
                                  "PropertyDeletable, " & _
                                  "PropertyDeleted, " & _
                                  "PropertySortOrder, PropertyHidden) " & _
                                  "VALUES ('PROP_CUSTOMERNAME','" & _
                                  "DT_TEXT','" & _
                                  "NULL','" & _
                                  "PCAT_GENERAL', " & _
                                  "0,0,5, 1)")

        ' Unlike RuleType above, the unquoted Null values here are real SQL nulls for
        ' PropertyTypeValues, PropertyDefaultValue, DefaultUnitType and PropertyMask. Only a DK
        ' label is written, and only together with a newly inserted type row.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypeLanguage (LanguageCode, " & _
                                  "PropertyTagCode, " & _
                                  "PropertyTypeName, " & _
                                  "PropertyTypeValues, " & _
                                  "PropertyDefaultValue, " & _
                                  "DefaultUnitType, " & _
                                  "PropertyMask) " & _
                                  "VALUES ('DK','" & _
                                  "PROP_CUSTOMERNAME','" & _
                                  "Kunde navn',Null,Null, NULL, NULL)")

      End If    

      ' This insert sits outside the If, so folders get the link whether the property type was
      ' just created or already existed. Running the method a second time skips the type inserts
      ' but repeats every link insert. EPSortOrder places the property in the folder list and is
      ' independent of PropertySortOrder: customer name is 5 there but 185 here.
      Entity_Location.RunSQL(Me,"INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_FOLDER','PROP_CUSTOMERNAME',185)")

      ' The contact group (address, zip code, city, country) differs from the general properties.
      ' RuleType is 'NOTNULL', the category is PCAT_CONTACT and PropertyHidden is 0.
      ' PropertySortOrder runs 121 to 124 and EPSortOrder runs 186 to 188, then 190.
      If Entity_Location.RunSQL(Me,"select * from PropertyTypes where PropertyTagCode = 'PROP_ADDRESS'").HasRows = False Then
        ' This runs only when the check above found no PROP_ADDRESS row. Joined, the values are
        ' ('PROP_ADDRESS','DT_TEXT','NOTNULL','PCAT_CONTACT',0,0,121,0). 121 is the lowest
        ' PropertySortOrder in the contact group, and the final 0 leaves the property visible.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypes (PropertyTagCode, " & _
                                  "DataType, " & _
                                  "RuleType, " & _
                                  "CategoryType,  " & _
                                  "PropertyDeletable, " & _
                                  "PropertyDeleted, " & _
                                  "PropertySortOrder, PropertyHidden) " & _
                                  "VALUES ('PROP_ADDRESS','" & _
                                  "DT_TEXT','" & _
                                  "NOTNULL','" & _
                                  "PCAT_CONTACT', " & _
                                  "0,0,121, 0)")

        ' The address label sits in the same branch as its type row and runs after it. If the
        ' PropertyTypes insert throws, this label is never attempted, and the method goes straight
        ' to the Finally.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypeLanguage (LanguageCode, " & _
                                  "PropertyTagCode, " & _
                                  "PropertyTypeName, " & _
                                  "PropertyTypeValues, " & _
                                  "PropertyDefaultValue, " & _
                                  "DefaultUnitType, " & _
                                  "PropertyMask) " & _
                                  "VALUES ('DK','" & _
                                  "PROP_ADDRESS','" & _
                                  "Adresse',Null,Null, NULL, NULL)")
      End If

      ' Linked even when PROP_ADDRESS already existed, so this insert does not depend on the If
      ' above.
      Entity_Location.RunSQL(Me,"INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_FOLDER','PROP_ADDRESS',186)")

      ' Each tag gets its own check. A database that already has PROP_ADDRESS but lacks
      ' PROP_ZIPCODE therefore still receives the zip code type and label here, and one that has
      ' both receives only the link below.
      If Entity_Location.RunSQL(Me,"select * from PropertyTypes where PropertyTagCode = 'PROP_ZIPCODE'").HasRows = False Then
        ' Joined, this is VALUES ('PROP_ZIPCODE','DT_TEXT','NOTNULL','PCAT_CONTACT',0,0,122,0).
        ' PropertySortOrder 122 is one after address at 121, and PropertyHidden 0 keeps it visible
        ' like the rest of the contact group.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypes (PropertyTagCode, " & _
                                  "DataType, " & _
                                  "RuleType, " & _
                                  "CategoryType,  " & _
                                  "PropertyDeletable, " & _
                                  "PropertyDeleted, " & _
                                  "PropertySortOrder, PropertyHidden) " & _
                                  "VALUES ('PROP_ZIPCODE','" & _
                                  "DT_TEXT','" & _
                                  "NOTNULL','" & _
                                  "PCAT_CONTACT', " & _
                                  "0,0,122, 0)")

        ' The tag literal here has to match the one in the PropertyTypes insert above exactly.
        ' PropertyTagCode is the only column the two statements share, so a mismatch leaves a type
        ' row without its DK label.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypeLanguage (LanguageCode, " & _
                                  "PropertyTagCode, " & _
                                  "PropertyTypeName, " & _
                                  "PropertyTypeValues, " & _
                                  "PropertyDefaultValue, " & _
                                  "DefaultUnitType, " & _
                                  "PropertyMask) " & _
                                  "VALUES ('DK','" & _
                                  "PROP_ZIPCODE','" & _
                                  "Post nummer',Null,Null, NULL, NULL)")
      End If

      ' Zip code links at 187, one after address at 186. This insert runs on every call, so if it
      ' throws, for example because the table rejects a repeated pair, every later statement is
      ' skipped, including the version updates.
      Entity_Location.RunSQL(Me,"INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_FOLDER','PROP_ZIPCODE',187)")

     ' This is the same check for the city tag. When it finds a row, only the link at 188 below
     ' runs for PROP_CITYNAME, and an existing type row keeps its own sort order and label.
     If Entity_Location.RunSQL(Me,"select * from PropertyTypes where PropertyTagCode = 'PROP_CITYNAME'").HasRows = False Then
        ' City takes PropertySortOrder 123, the third of the four contact properties. Like the
        ' others in its group it has RuleType 'NOTNULL', category PCAT_CONTACT and PropertyHidden
        ' 0.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypes (PropertyTagCode, " & _
                                  "DataType, " & _
                                  "RuleType, " & _
                                  "CategoryType,  " & _
                                  "PropertyDeletable, " & _
                                  "PropertyDeleted, " & _
                                  "PropertySortOrder, PropertyHidden) " & _
                                  "VALUES ('PROP_CITYNAME','" & _
                                  "DT_TEXT','" & _
                                  "NOTNULL','" & _
                                  "PCAT_CONTACT', " & _
                                  "0,0,123, 0)")

        ' The city label sits inside single quotes like every label here. A label containing a
        ' single quote would need it doubled to keep the SQL literal, and with it the whole
        ' statement, valid.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypeLanguage (LanguageCode, " & _
                                  "PropertyTagCode, " & _
                                  "PropertyTypeName, " & _
                                  "PropertyTypeValues, " & _
                                  "PropertyDefaultValue, " & _
                                  "DefaultUnitType, " & _
                                  "PropertyMask) " & _
                                  "VALUES ('DK','" & _
                                  "PROP_CITYNAME','" & _
                                  "By',Null,Null, NULL, NULL)")
      End If

      ' City links at 188. That ends the three consecutive contact links that start with address
      ' at 186, before country takes 190.
      Entity_Location.RunSQL(Me,"INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_FOLDER','PROP_CITYNAME',188)")

      ' Country is the last contact property checked. When its type row already exists, the
      ' default value in the label insert below is not written, even if the existing DK label has
      ' no default.
      If Entity_Location.RunSQL(Me,"select * from PropertyTypes where PropertyTagCode = 'PROP_COUNTRY'").HasRows = False Then
        ' Country takes PropertySortOrder 124, which closes the contact run of 121 to 124. Its
        ' DataType is DT_TEXT, the same as the other three contact properties.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypes (PropertyTagCode, " & _
                                    "DataType, " & _
                                    "RuleType, " & _
                                    "CategoryType,  " & _
                                    "PropertyDeletable, " & _
                                    "PropertyDeleted, " & _
                                    "PropertySortOrder, PropertyHidden) " & _
                                    "VALUES ('PROP_COUNTRY','" & _
                                    "DT_TEXT','" & _
                                    "NOTNULL','" & _
                                    "PCAT_CONTACT', " & _
                                    "0,0,124, 0)")

          ' PropertyDefaultValue receives the quoted literal '<CURRENTLANGUAGECOUNTRY>'. This
          ' method stores it as plain text and does not expand it. PROP_COUNTRY and
          ' PROP_PROJECTDATE are the only properties given a default value here.
          Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypeLanguage (LanguageCode, " & _
                                    "PropertyTagCode, " & _
                                    "PropertyTypeName, " & _
                                    "PropertyTypeValues, " & _
                                    "PropertyDefaultValue, " & _
                                    "DefaultUnitType, " & _
                                    "PropertyMask) " & _
                                    "VALUES ('DK','" & _
                                    "PROP_COUNTRY','" & _
                                    "Land',Null,'<CURRENTLANGUAGECOUNTRY>', NULL, NULL)")
      End If

      ' Country takes 190 directly after city at 188. This method assigns nothing to 189.
      Entity_Location.RunSQL(Me,"INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_FOLDER','PROP_COUNTRY',190)")

      ' The four picture properties all use DT_PNG in PCAT_PICTURES and are hidden. The
      ' organisation pair takes PropertySortOrder 90 and 91; the project pair takes 93 and 94.
      If Entity_Location.RunSQL(Me,"select * from PropertyTypes where PropertyTagCode = 'PROP_PNGORG'").HasRows = False Then
        ' Joined, this is ('PROP_PNGORG','DT_PNG','NULL','PCAT_PICTURES',0,0,90,1).
        ' PropertySortOrder 90 puts the organisation picture ahead of its thumbnail at 91 in the
        ' picture category, and the final 1 hides it.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypes (PropertyTagCode, " & _
                                  "DataType, " & _
                                  "RuleType, " & _
                                  "CategoryType,  " & _
                                  "PropertyDeletable, " & _
                                  "PropertyDeleted, " & _
                                  "PropertySortOrder, PropertyHidden) " & _
                                  "VALUES ('PROP_PNGORG','" & _
                                  "DT_PNG','" & _
                                  "NULL','" & _
                                  "PCAT_PICTURES', " & _
                                  "0,0,90, 1)")

        ' The organisation picture label is written only together with a new type row. A database
        ' that already had PROP_PNGORG keeps whatever DK label it has, or none.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypeLanguage (LanguageCode, " & _
                                  "PropertyTagCode, " & _
                                  "PropertyTypeName, " & _
                                  "PropertyTypeValues, " & _
                                  "PropertyDefaultValue, " & _
                                  "DefaultUnitType, " & _
                                  "PropertyMask) " & _
                                  "VALUES ('DK','" & _
                                  "PROP_PNGORG','" & _
                                  "Organitations billede',Null,Null, NULL, NULL)")

      End If

      ' The organisation picture and its thumbnail sit at 225 and 226. The default units start at
      ' 228, and this method assigns nothing to 227.
      Entity_Location.RunSQL(Me,"INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_FOLDER','PROP_PNGORG',225)")

      ' The thumbnail has a check on its own tag. An existing PROP_PNGORG row therefore does not
      ' stop PROP_PNGORGTHUMB from being created here, and the reverse holds too.
      If Entity_Location.RunSQL(Me,"select * from PropertyTypes where PropertyTagCode = 'PROP_PNGORGTHUMB'").HasRows = False Then
        ' The thumbnail takes PropertySortOrder 91, one after the full picture. It shares the
        ' picture's DT_PNG type, PCAT_PICTURES category and hidden flag of 1.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypes (PropertyTagCode, " & _
                                  "DataType, " & _
                                  "RuleType, " & _
                                  "CategoryType,  " & _
                                  "PropertyDeletable, " & _
                                  "PropertyDeleted, " & _
                                  "PropertySortOrder, PropertyHidden) " & _
                                  "VALUES ('PROP_PNGORGTHUMB','" & _
                                  "DT_PNG','" & _
                                  "NULL','" & _
                                  "PCAT_PICTURES', " & _
                                  "0,0,91, 1)")

        ' The thumbnail label is the picture label with " (thumb)" added. The parentheses are
        ' plain characters inside the quoted literal, so they need no special handling in the SQL.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypeLanguage (LanguageCode, " & _
                                  "PropertyTagCode, " & _
                                  "PropertyTypeName, " & _
                                  "PropertyTypeValues, " & _
                                  "PropertyDefaultValue, " & _
                                  "DefaultUnitType, " & _
                                  "PropertyMask) " & _
                                  "VALUES ('DK','" & _
                                  "PROP_PNGORGTHUMB','" & _
                                  "Organitations billede (thumb)',Null,Null, NULL, NULL)")

      End If

      ' The thumbnail links at 226, right after the organisation picture at 225. Both links run
      ' even when neither type row was inserted during this call.
      Entity_Location.RunSQL(Me,"INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_FOLDER','PROP_PNGORGTHUMB',226)")

      ' The four default-unit properties each have their own DataType: weight, length, area and
      ' volume. All are in PCAT_DEFAULTS with PropertyHidden 0, so they are visible, unlike the
      ' pictures. PropertySortOrder runs 83 to 86 and EPSortOrder 228 to 231, in the same
      ' sequence.
      If Entity_Location.RunSQL(Me,"select * from PropertyTypes where PropertyTagCode = 'PROP_DEFAULTWEIGHTUNIT'").HasRows = False Then
        ' Weight unit uses DT_UNITWEIGHTTYPE, not DT_TEXT. Joined, this is
        ' ('PROP_DEFAULTWEIGHTUNIT','DT_UNITWEIGHTTYPE','NULL','PCAT_DEFAULTS',0,0,83,0), which
        ' holds the lowest sort number of the four units.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypes (PropertyTagCode, " & _
                                  "DataType, " & _
                                  "RuleType, " & _
                                  "CategoryType,  " & _
                                  "PropertyDeletable, " & _
                                  "PropertyDeleted, " & _
                                  "PropertySortOrder, PropertyHidden) " & _
                                  "VALUES ('PROP_DEFAULTWEIGHTUNIT','" & _
                                  "DT_UNITWEIGHTTYPE','" & _
                                  "NULL','" & _
                                  "PCAT_DEFAULTS', " & _
                                  "0,0,83, 0)")

        ' In these statements the unit kind appears only in the DataType of the type row above.
        ' DefaultUnitType stays a SQL null here, the same as for every other property this method
        ' creates.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypeLanguage (LanguageCode, " & _
                                  "PropertyTagCode, " & _
                                  "PropertyTypeName, " & _
                                  "PropertyTypeValues, " & _
                                  "PropertyDefaultValue, " & _
                                  "DefaultUnitType, " & _
                                  "PropertyMask) " & _
                                  "VALUES ('DK','" & _
                                  "PROP_DEFAULTWEIGHTUNIT','" & _
                                  "Standard vægt enhed',Null,Null, NULL, NULL)")
      End If

      ' Weight links at 228. That is the first of the four unit links, which run from 228 to 231
      ' without gaps.
      Entity_Location.RunSQL(Me,"INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_FOLDER','PROP_DEFAULTWEIGHTUNIT',228)")

      ' Length unit gets its own check. If PROP_DEFAULTLENGTHUNIT already exists, only its link at
      ' 229 is added, whatever state the weight unit is in.
      If Entity_Location.RunSQL(Me,"select * from PropertyTypes where PropertyTagCode = 'PROP_DEFAULTLENGTHUNIT'").HasRows = False Then
        ' Length uses DT_UNITLENGTHTYPE with PropertySortOrder 84, one after weight at 83. Apart
        ' from the tag, DataType and sort number, it matches the weight insert.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypes (PropertyTagCode, " & _
                                  "DataType, " & _
                                  "RuleType, " & _
                                  "CategoryType,  " & _
                                  "PropertyDeletable, " & _
                                  "PropertyDeleted, " & _
                                  "PropertySortOrder, PropertyHidden) " & _
                                  "VALUES ('PROP_DEFAULTLENGTHUNIT','" & _
                                  "DT_UNITLENGTHTYPE','" & _
                                  "NULL','" & _
                                  "PCAT_DEFAULTS', " & _
                                  "0,0,84, 0)")

        ' The length unit label gets the same four trailing nulls as the weight label, so this
        ' method stores no default value, unit type or mask for it.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypeLanguage (LanguageCode, " & _
                                  "PropertyTagCode, " & _
                                  "PropertyTypeName, " & _
                                  "PropertyTypeValues, " & _
                                  "PropertyDefaultValue, " & _
                                  "DefaultUnitType, " & _
                                  "PropertyMask) " & _
                                  "VALUES ('DK','" & _
                                  "PROP_DEFAULTLENGTHUNIT','" & _
                                  "Standard længde enhed',Null,Null, NULL, NULL)")
      End If

      ' Length links at 229, directly after weight at 228. The number is a separate literal, so
      ' changing it does not shift the other unit links.
      Entity_Location.RunSQL(Me,"INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_FOLDER','PROP_DEFAULTLENGTHUNIT',229)")

      ' This is the area unit check, the third of the four default-unit blocks. Like the others,
      ' it looks only at PropertyTypes and not at the label or link tables.
      If Entity_Location.RunSQL(Me,"select * from PropertyTypes where PropertyTagCode = 'PROP_DEFAULTAREAUNIT'").HasRows = False Then
        ' Area uses DT_UNITAREATYPE and PropertySortOrder 85. Only the tag, DataType and sort
        ' number differ from the length insert above.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypes (PropertyTagCode, " & _
                                  "DataType, " & _
                                  "RuleType, " & _
                                  "CategoryType,  " & _
                                  "PropertyDeletable, " & _
                                  "PropertyDeleted, " & _
                                  "PropertySortOrder, PropertyHidden) " & _
                                  "VALUES ('PROP_DEFAULTAREAUNIT','" & _
                                  "DT_UNITAREATYPE','" & _
                                  "NULL','" & _
                                  "PCAT_DEFAULTS', " & _
                                  "0,0,85, 0)")

        ' The area label is written in the same branch as its type row. If the type insert above
        ' throws, this line never runs and complete() is never reached.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypeLanguage (LanguageCode, " & _
                                  "PropertyTagCode, " & _
                                  "PropertyTypeName, " & _
                                  "PropertyTypeValues, " & _
                                  "PropertyDefaultValue, " & _
                                  "DefaultUnitType, " & _
                                  "PropertyMask) " & _
                                  "VALUES ('DK','" & _
                                  "PROP_DEFAULTAREAUNIT','" & _
                                  "Standard areal enhed',Null,Null, NULL, NULL)")
      End If

      ' Area links at 230. Each EPSortOrder is its own literal, so moving one unit's position
      ' means editing only that unit's link.
      Entity_Location.RunSQL(Me,"INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_FOLDER','PROP_DEFAULTAREAUNIT',230)")


      ' This is the volume unit check, the last of the default units. An existing row skips both
      ' inserts but not the link at 231.
      If Entity_Location.RunSQL(Me,"select * from PropertyTypes where PropertyTagCode = 'PROP_DEFAULTVOLUMEUNIT'").HasRows = False Then
        ' Volume uses DT_UNITVOLUMETYPE with PropertySortOrder 86, which closes the unit run of 83
        ' to 86.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypes (PropertyTagCode, " & _
                                  "DataType, " & _
                                  "RuleType, " & _
                                  "CategoryType,  " & _
                                  "PropertyDeletable, " & _
                                  "PropertyDeleted, " & _
                                  "PropertySortOrder, PropertyHidden) " & _
                                  "VALUES ('PROP_DEFAULTVOLUMEUNIT','" & _
                                  "DT_UNITVOLUMETYPE','" & _
                                  "NULL','" & _
                                  "PCAT_DEFAULTS', " & _
                                  "0,0,86, 0)")

        ' The volume label leaves PropertyMask null, as all four unit labels do, so this method
        ' writes no mask for any default unit.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypeLanguage (LanguageCode, " & _
                                  "PropertyTagCode, " & _
                                  "PropertyTypeName, " & _
                                  "PropertyTypeValues, " & _
                                  "PropertyDefaultValue, " & _
                                  "DefaultUnitType, " & _
                                  "PropertyMask) " & _
                                  "VALUES ('DK','" & _
                                  "PROP_DEFAULTVOLUMEUNIT','" & _
                                  "Standard volum enhed',Null,Null, NULL, NULL)")
      End If

      ' Volume links at 231. The next folder link in this method is case number at 235, so 232 to
      ' 234 receive nothing here.
      Entity_Location.RunSQL(Me,"INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_FOLDER','PROP_DEFAULTVOLUMEUNIT',231)")

      ' Case number, matrikel number and customer number take PropertySortOrder 2, 3 and 4, which
      ' puts them ahead of customer name at 5. In the folder links they come later, at 235 to 237,
      ' after the pictures and default units.
      If Entity_Location.RunSQL(Me,"select * from PropertyTypes where PropertyTagCode = 'PROP_CASENO'").HasRows = False Then
        ' Case number takes PropertySortOrder 2, the lowest value this method writes. It is
        ' DT_TEXT in PCAT_GENERAL and hidden, with the same layout as customer name.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypes (PropertyTagCode, " & _
                                  "DataType, " & _
                                  "RuleType, " & _
                                  "CategoryType,  " & _
                                  "PropertyDeletable, " & _
                                  "PropertyDeleted, " & _
                                  "PropertySortOrder, PropertyHidden) " & _
                                  "VALUES ('PROP_CASENO','" & _
                                  "DT_TEXT','" & _
                                  "NULL','" & _
                                  "PCAT_GENERAL', " & _
                                  "0,0,2, 1)")

        ' Like every label here, the case number label is written only for LanguageCode 'DK', so
        ' this method creates no label row in any other language.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypeLanguage (LanguageCode, " & _
                                  "PropertyTagCode, " & _
                                  "PropertyTypeName, " & _
                                  "PropertyTypeValues, " & _
                                  "PropertyDefaultValue, " & _
                                  "DefaultUnitType, " & _
                                  "PropertyMask) " & _
                                  "VALUES ('DK','" & _
                                  "PROP_CASENO','" & _
                                  "Sags nummer',Null,Null, NULL, NULL)")
      End If

      ' Case number links at 235, the first of three consecutive links for the general properties.
      Entity_Location.RunSQL(Me,"INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_FOLDER','PROP_CASENO',235)")

      ' The tag PROP_MATRICLENO appears in this check, in both inserts and in the link. All four
      ' must use the same spelling or the rows will not line up.
      If Entity_Location.RunSQL(Me,"select * from PropertyTypes where PropertyTagCode = 'PROP_MATRICLENO'").HasRows = False Then
        ' PropertySortOrder 3 places this property between case number at 2 and customer number at
        ' 4 in the general category.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypes (PropertyTagCode, " & _
                                  "DataType, " & _
                                  "RuleType, " & _
                                  "CategoryType,  " & _
                                  "PropertyDeletable, " & _
                                  "PropertyDeleted, " & _
                                  "PropertySortOrder, PropertyHidden) " & _
                                  "VALUES ('PROP_MATRICLENO','" & _
                                  "DT_TEXT','" & _
                                  "NULL','" & _
                                  "PCAT_GENERAL', " & _
                                  "0,0,3, 1)")

        ' This runs right after the type insert in the same branch. If it throws, the type row has
        ' already been sent, but complete() is never reached.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypeLanguage (LanguageCode, " & _
                                  "PropertyTagCode, " & _
                                  "PropertyTypeName, " & _
                                  "PropertyTypeValues, " & _
                                  "PropertyDefaultValue, " & _
                                  "DefaultUnitType, " & _
                                  "PropertyMask) " & _
                                  "VALUES ('DK','" & _
                                  "PROP_MATRICLENO','" & _
                                  "Matrikel nummer',Null,Null, NULL, NULL)")
      End If

      ' Matrikel number links at 236, the middle of the 235 to 237 run.
      Entity_Location.RunSQL(Me,"INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_FOLDER','PROP_MATRICLENO',236)")

      ' Customer number has its own check. Whether PROP_CUSTOMERNAME exists has no effect here,
      ' since each query matches one exact tag.
      If Entity_Location.RunSQL(Me,"select * from PropertyTypes where PropertyTagCode = 'PROP_CUSTOMERNO'").HasRows = False Then
        ' PropertySortOrder 4 fills the general group from 2 to 5 together with customer name,
        ' which this method handles first but which sorts last at 5.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypes (PropertyTagCode, " & _
                                  "DataType, " & _
                                  "RuleType, " & _
                                  "CategoryType,  " & _
                                  "PropertyDeletable, " & _
                                  "PropertyDeleted, " & _
                                  "PropertySortOrder, PropertyHidden) " & _
                                  "VALUES ('PROP_CUSTOMERNO','" & _
                                  "DT_TEXT','" & _
                                  "NULL','" & _
                                  "PCAT_GENERAL', " & _
                                  "0,0,4, 1)")

        ' The customer number label carries the same four nulls as the other general properties,
        ' so it has no default value.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypeLanguage (LanguageCode, " & _
                                  "PropertyTagCode, " & _
                                  "PropertyTypeName, " & _
                                  "PropertyTypeValues, " & _
                                  "PropertyDefaultValue, " & _
                                  "DefaultUnitType, " & _
                                  "PropertyMask) " & _
                                  "VALUES ('DK','" & _
                                  "PROP_CUSTOMERNO','" & _
                                  "Kunde nummer',Null,Null, NULL, NULL)")
      End If

      ' Customer number links at 237, which ends the 235 to 237 run. The project thumbnail follows
      ' at 238.
      Entity_Location.RunSQL(Me,"INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_FOLDER','PROP_CUSTOMERNO',237)")

      ' The project thumbnail takes PropertySortOrder 94 and the full picture 93. In the folder
      ' links the order is reversed: the thumbnail gets 238 and the picture 239. Changing one of
      ' these orders does not change the other.
      If Entity_Location.RunSQL(Me,"select * from PropertyTypes where PropertyTagCode = 'PROP_PNGPROJECTTHUMB'").HasRows = False Then
        ' Joined, this is ('PROP_PNGPROJECTTHUMB','DT_PNG','NULL','PCAT_PICTURES',0,0,94,1). 94 is
        ' the highest PropertySortOrder among the four picture properties.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypes (PropertyTagCode, " & _
                                  "DataType, " & _
                                  "RuleType, " & _
                                  "CategoryType,  " & _
                                  "PropertyDeletable, " & _
                                  "PropertyDeleted, " & _
                                  "PropertySortOrder, PropertyHidden) " & _
                                  "VALUES ('PROP_PNGPROJECTTHUMB','" & _
                                  "DT_PNG','" & _
                                  "NULL','" & _
                                  "PCAT_PICTURES', " & _
                                  "0,0,94, 1)")

        ' The project thumbnail label follows the same " (thumb)" pattern as the organisation
        ' thumbnail label.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypeLanguage (LanguageCode, " & _
                                  "PropertyTagCode, " & _
                                  "PropertyTypeName, " & _
                                  "PropertyTypeValues, " & _
                                  "PropertyDefaultValue, " & _
                                  "DefaultUnitType, " & _
                                  "PropertyMask) " & _
                                  "VALUES ('DK','" & _
                                  "PROP_PNGPROJECTTHUMB','" & _
                                  "Projekt illustration (thumb)',Null,Null, NULL, NULL)")

      End If

      ' The thumbnail links at 238. The number is a literal, so the order of the blocks in this
      ' method does not decide the EPSortOrder.
      Entity_Location.RunSQL(Me,"INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_FOLDER','PROP_PNGPROJECTTHUMB',238)")

      ' This is the check for the full project picture, which runs after its thumbnail. If
      ' anything here throws, the thumbnail's statements have already been sent.
      If Entity_Location.RunSQL(Me,"select * from PropertyTypes where PropertyTagCode = 'PROP_PNGPROJECT'").HasRows = False Then
        ' PropertySortOrder 93 leaves 92 unassigned between the organisation thumbnail at 91 and
        ' this picture.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypes (PropertyTagCode, " & _
                                  "DataType, " & _
                                  "RuleType, " & _
                                  "CategoryType,  " & _
                                  "PropertyDeletable, " & _
                                  "PropertyDeleted, " & _
                                  "PropertySortOrder, PropertyHidden) " & _
                                  "VALUES ('PROP_PNGPROJECT','" & _
                                  "DT_PNG','" & _
                                  "NULL','" & _
                                  "PCAT_PICTURES', " & _
                                  "0,0,93, 1)")

        ' The project picture label is written only together with a new type row. An existing
        ' PROP_PNGPROJECT keeps its current label.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypeLanguage (LanguageCode, " & _
                                  "PropertyTagCode, " & _
                                  "PropertyTypeName, " & _
                                  "PropertyTypeValues, " & _
                                  "PropertyDefaultValue, " & _
                                  "DefaultUnitType, " & _
                                  "PropertyMask) " & _
                                  "VALUES ('DK','" & _
                                  "PROP_PNGPROJECT','" & _
                                  "Projekt illustration',Null,Null, NULL, NULL)")

      End If

      ' The project picture links at 239, the last of the picture links.
      Entity_Location.RunSQL(Me,"INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_FOLDER','PROP_PNGPROJECT',239)")

      ' From here on every property is hidden, in PCAT_SYSTEMGENERAL, with RuleType 'NULL'.
      ' Contact URL takes PropertySortOrder 24 and EPSortOrder 241, and this method assigns
      ' nothing to 240.
      If Entity_Location.RunSQL(Me,"select * from PropertyTypes where PropertyTagCode = 'PROP_CONTACTURL'").HasRows = False Then
        ' Joined, this is ('PROP_CONTACTURL','DT_TEXT','NULL','PCAT_SYSTEMGENERAL',0,0,24,1). 24
        ' is the lowest PropertySortOrder in the system group, and this method assigns nothing to
        ' 25 or 26.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypes (PropertyTagCode, " & _
                                  "DataType, " & _
                                  "RuleType, " & _
                                  "CategoryType,  " & _
                                  "PropertyDeletable, " & _
                                  "PropertyDeleted, " & _
                                  "PropertySortOrder, PropertyHidden) " & _
                                  "VALUES ('PROP_CONTACTURL','" & _
                                  "DT_TEXT','" & _
                                  "NULL','" & _
                                  "PCAT_SYSTEMGENERAL', " & _
                                  "0,0,24, 1)")

        ' The contact URL label has null trailing columns, so it has no default value, unlike
        ' project date below.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypeLanguage (LanguageCode, " & _
                                  "PropertyTagCode, " & _
                                  "PropertyTypeName, " & _
                                  "PropertyTypeValues, " & _
                                  "PropertyDefaultValue, " & _
                                  "DefaultUnitType, " & _
                                  "PropertyMask) " & _
                                  "VALUES ('DK','" & _
                                  "PROP_CONTACTURL','" & _
                                  "Kontakt URL',Null,Null, NULL, NULL)")
      End If

      ' Contact URL links at 241. The next link, project date, jumps to 281, so this method
      ' assigns nothing from 242 to 280.
      Entity_Location.RunSQL(Me,"INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_FOLDER','PROP_CONTACTURL',241)")

      ' Project date is the only DT_DATETIME property in this method. It is also the only one in
      ' its group that carries a default value.
      If Entity_Location.RunSQL(Me,"select * from PropertyTypes where PropertyTagCode = 'PROP_PROJECTDATE'").HasRows = False Then
        ' PropertySortOrder 27 with DataType DT_DATETIME. The category, RuleType and hidden flag
        ' match the other system-group rows.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypes (PropertyTagCode, " & _
                                  "DataType, " & _
                                  "RuleType, " & _
                                  "CategoryType,  " & _
                                  "PropertyDeletable, " & _
                                  "PropertyDeleted, " & _
                                  "PropertySortOrder, PropertyHidden) " & _
                                  "VALUES ('PROP_PROJECTDATE','" & _
                                  "DT_DATETIME','" & _
                                  "NULL','" & _
                                  "PCAT_SYSTEMGENERAL', " & _
                                  "0,0,27, 1)")

        ' The default '<CURRENTDATE>' is stored as literal text, not as the date of the upgrade.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypeLanguage (LanguageCode, " & _
                                  "PropertyTagCode, " & _
                                  "PropertyTypeName, " & _
                                  "PropertyTypeValues, " & _
                                  "PropertyDefaultValue, " & _
                                  "DefaultUnitType, " & _
                                  "PropertyMask) " & _
                                  "VALUES ('DK','" & _
                                  "PROP_PROJECTDATE','" & _
                                  "Projekt dato',Null,'<CURRENTDATE>', NULL, NULL)")
      End If

      ' Project date links at 281. That starts a run that reaches 285 with the extra fields.
      Entity_Location.RunSQL(Me,"INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_FOLDER','PROP_PROJECTDATE',281)")

      ' This is the reviewer check. An existing PROP_REVIEWER row skips both inserts below, but
      ' not the link at 282.
      If Entity_Location.RunSQL(Me,"select * from PropertyTypes where PropertyTagCode = 'PROP_REVIEWER'").HasRows = False Then
        ' Reviewer takes PropertySortOrder 28, one after project date at 27.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypes (PropertyTagCode, " & _
                                  "DataType, " & _
                                  "RuleType, " & _
                                  "CategoryType,  " & _
                                  "PropertyDeletable, " & _
                                  "PropertyDeleted, " & _
                                  "PropertySortOrder, PropertyHidden) " & _
                                  "VALUES ('PROP_REVIEWER','" & _
                                  "DT_TEXT','" & _
                                  "NULL','" & _
                                  "PCAT_SYSTEMGENERAL', " & _
                                  "0,0,28, 1)")

        ' The reviewer label has a null default, unlike project date just above, which stores
        ' '<CURRENTDATE>'.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypeLanguage (LanguageCode, " & _
                                  "PropertyTagCode, " & _
                                  "PropertyTypeName, " & _
                                  "PropertyTypeValues, " & _
                                  "PropertyDefaultValue, " & _
                                  "DefaultUnitType, " & _
                                  "PropertyMask) " & _
                                  "VALUES ('DK','" & _
                                  "PROP_REVIEWER','" & _
                                  "Gennemlæses af',Null,Null, NULL, NULL)")
      End If

      ' Reviewer links at 282, directly after project date at 281.
      Entity_Location.RunSQL(Me,"INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_FOLDER','PROP_REVIEWER',282)")

      ' The three extra fields A, B and C share one layout and differ only in tag, sort numbers
      ' and the digit in the label. PropertySortOrder runs 29 to 31 and EPSortOrder 283 to 285, in
      ' step.
      If Entity_Location.RunSQL(Me,"select * from PropertyTypes where PropertyTagCode = 'PROP_EXTRAA'").HasRows = False Then
        ' Joined, this is ('PROP_EXTRAA','DT_TEXT','NULL','PCAT_SYSTEMGENERAL',0,0,29,1), the
        ' first of the three extra fields.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypes (PropertyTagCode, " & _
                                  "DataType, " & _
                                  "RuleType, " & _
                                  "CategoryType,  " & _
                                  "PropertyDeletable, " & _
                                  "PropertyDeleted, " & _
                                  "PropertySortOrder, PropertyHidden) " & _
                                  "VALUES ('PROP_EXTRAA','" & _
                                  "DT_TEXT','" & _
                                  "NULL','" & _
                                  "PCAT_SYSTEMGENERAL', " & _
                                  "0,0,29, 1)")

        ' The label ends in the digit 1, and B and C use 2 and 3. The digits appear only in the
        ' label text; the tags use the letters A, B and C.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypeLanguage (LanguageCode, " & _
                                  "PropertyTagCode, " & _
                                  "PropertyTypeName, " & _
                                  "PropertyTypeValues, " & _
                                  "PropertyDefaultValue, " & _
                                  "DefaultUnitType, " & _
                                  "PropertyMask) " & _
                                  "VALUES ('DK','" & _
                                  "PROP_EXTRAA','" & _
                                  "Brugerdefineret 1',Null,Null, NULL, NULL)")
      End If

      ' Extra field A links at 283.
      Entity_Location.RunSQL(Me,"INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_FOLDER','PROP_EXTRAA',283)")

      ' This is the check for extra field B. It is independent of A, so either can be created
      ' while the other already exists.
      If Entity_Location.RunSQL(Me,"select * from PropertyTypes where PropertyTagCode = 'PROP_EXTRAB'").HasRows = False Then
        ' Extra field B takes PropertySortOrder 30, one after A.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypes (PropertyTagCode, " & _
                                  "DataType, " & _
                                  "RuleType, " & _
                                  "CategoryType,  " & _
                                  "PropertyDeletable, " & _
                                  "PropertyDeleted, " & _
                                  "PropertySortOrder, PropertyHidden) " & _
                                  "VALUES ('PROP_EXTRAB','" & _
                                  "DT_TEXT','" & _
                                  "NULL','" & _
                                  "PCAT_SYSTEMGENERAL', " & _
                                  "0,0,30, 1)")

        ' The label for B ends in 2 and otherwise matches A's label.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypeLanguage (LanguageCode, " & _
                                  "PropertyTagCode, " & _
                                  "PropertyTypeName, " & _
                                  "PropertyTypeValues, " & _
                                  "PropertyDefaultValue, " & _
                                  "DefaultUnitType, " & _
                                  "PropertyMask) " & _
                                  "VALUES ('DK','" & _
                                  "PROP_EXTRAB','" & _
                                  "Brugerdefineret 2',Null,Null, NULL, NULL)")
      End If

      ' B links at 284.
      Entity_Location.RunSQL(Me,"INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_FOLDER','PROP_EXTRAB',284)")

      ' This is the check for extra field C, the last of the three.
      If Entity_Location.RunSQL(Me,"select * from PropertyTypes where PropertyTagCode = 'PROP_EXTRAC'").HasRows = False Then
        ' C takes PropertySortOrder 31. After that, this method skips 32 before building case at
        ' 33.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypes (PropertyTagCode, " & _
                                  "DataType, " & _
                                  "RuleType, " & _
                                  "CategoryType,  " & _
                                  "PropertyDeletable, " & _
                                  "PropertyDeleted, " & _
                                  "PropertySortOrder, PropertyHidden) " & _
                                  "VALUES ('PROP_EXTRAC','" & _
                                  "DT_TEXT','" & _
                                  "NULL','" & _
                                  "PCAT_SYSTEMGENERAL', " & _
                                  "0,0,31, 1)")

        ' The label for C ends in 3.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypeLanguage (LanguageCode, " & _
                                  "PropertyTagCode, " & _
                                  "PropertyTypeName, " & _
                                  "PropertyTypeValues, " & _
                                  "PropertyDefaultValue, " & _
                                  "DefaultUnitType, " & _
                                  "PropertyMask) " & _
                                  "VALUES ('DK','" & _
                                  "PROP_EXTRAC','" & _
                                  "Brugerdefineret 3',Null,Null, NULL, NULL)")
      End If

      ' C links at 285, which ends the run that began with project date at 281.
      Entity_Location.RunSQL(Me,"INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_FOLDER','PROP_EXTRAC',285)")

      ' Building case takes PropertySortOrder 33 and EPSortOrder 287. This method assigns neither
      ' 32 nor 286.
      If Entity_Location.RunSQL(Me,"select * from PropertyTypes where PropertyTagCode = 'PROP_BUILDINGCASE'").HasRows = False Then
        ' Building case takes PropertySortOrder 33 and has the same hidden DT_TEXT layout as the
        ' rest of the system group.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypes (PropertyTagCode, " & _
                                  "DataType, " & _
                                  "RuleType, " & _
                                  "CategoryType,  " & _
                                  "PropertyDeletable, " & _
                                  "PropertyDeleted, " & _
                                  "PropertySortOrder, PropertyHidden) " & _
                                  "VALUES ('PROP_BUILDINGCASE','" & _
                                  "DT_TEXT','" & _
                                  "NULL','" & _
                                  "PCAT_SYSTEMGENERAL', " & _
                                  "0,0,33, 1)")

        ' The building case label is written only together with a new type row.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypeLanguage (LanguageCode, " & _
                                  "PropertyTagCode, " & _
                                  "PropertyTypeName, " & _
                                  "PropertyTypeValues, " & _
                                  "PropertyDefaultValue, " & _
                                  "DefaultUnitType, " & _
                                  "PropertyMask) " & _
                                  "VALUES ('DK','" & _
                                  "PROP_BUILDINGCASE','" & _
                                  "Byggesag',Null,Null, NULL, NULL)")
      End If

      ' Building case links at 287, between C at 285 and adviser name at 289.
      Entity_Location.RunSQL(Me,"INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_FOLDER','PROP_BUILDINGCASE',287)")

      ' The five adviser properties (name, address, zip, city, country) take consecutive numbers
      ' in both orders: PropertySortOrder 35 to 39 and EPSortOrder 289 to 293. Nothing here is
      ' assigned to 34 or 288.
      If Entity_Location.RunSQL(Me,"select * from PropertyTypes where PropertyTagCode = 'PROP_ADVISERNAME'").HasRows = False Then
        ' Adviser name opens the adviser run with PropertySortOrder 35. Joined, the values end in
        ' 0,0,35,1.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypes (PropertyTagCode, " & _
                                  "DataType, " & _
                                  "RuleType, " & _
                                  "CategoryType,  " & _
                                  "PropertyDeletable, " & _
                                  "PropertyDeleted, " & _
                                  "PropertySortOrder, PropertyHidden) " & _
                                  "VALUES ('PROP_ADVISERNAME','" & _
                                  "DT_TEXT','" & _
                                  "NULL','" & _
                                  "PCAT_SYSTEMGENERAL', " & _
                                  "0,0,35, 1)")

        ' The adviser name label has null default, unit type and mask, like the other four adviser
        ' labels.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypeLanguage (LanguageCode, " & _
                                  "PropertyTagCode, " & _
                                  "PropertyTypeName, " & _
                                  "PropertyTypeValues, " & _
                                  "PropertyDefaultValue, " & _
                                  "DefaultUnitType, " & _
                                  "PropertyMask) " & _
                                  "VALUES ('DK','" & _
                                  "PROP_ADVISERNAME','" & _
                                  "Rådgivernavn',Null,Null, NULL, NULL)")
      End If

      ' Adviser name links at 289.
      Entity_Location.RunSQL(Me,"INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_FOLDER','PROP_ADVISERNAME',289)")

      ' This is the adviser address check. Unlike the folder contact address earlier, this group
      ' is hidden, has RuleType 'NULL' and is in PCAT_SYSTEMGENERAL.
      If Entity_Location.RunSQL(Me,"select * from PropertyTypes where PropertyTagCode = 'PROP_ADVISERADDRESS'").HasRows = False Then
        ' Adviser address takes PropertySortOrder 36.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypes (PropertyTagCode, " & _
                                  "DataType, " & _
                                  "RuleType, " & _
                                  "CategoryType,  " & _
                                  "PropertyDeletable, " & _
                                  "PropertyDeleted, " & _
                                  "PropertySortOrder, PropertyHidden) " & _
                                  "VALUES ('PROP_ADVISERADDRESS','" & _
                                  "DT_TEXT','" & _
                                  "NULL','" & _
                                  "PCAT_SYSTEMGENERAL', " & _
                                  "0,0,36, 1)")

        ' The adviser address label is written only when the type row above was just inserted.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypeLanguage (LanguageCode, " & _
                                  "PropertyTagCode, " & _
                                  "PropertyTypeName, " & _
                                  "PropertyTypeValues, " & _
                                  "PropertyDefaultValue, " & _
                                  "DefaultUnitType, " & _
                                  "PropertyMask) " & _
                                  "VALUES ('DK','" & _
                                  "PROP_ADVISERADDRESS','" & _
                                  "Rådgiveradresse',Null,Null, NULL, NULL)")
      End If

      ' Adviser address links at 290.
      Entity_Location.RunSQL(Me,"INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_FOLDER','PROP_ADVISERADDRESS',290)")

      ' This is the adviser zip check. Its result does not depend on the PROP_ZIPCODE check
      ' earlier, because the tags differ.
      If Entity_Location.RunSQL(Me,"select * from PropertyTypes where PropertyTagCode = 'PROP_ADVISERZIP'").HasRows = False Then
        ' Adviser zip takes PropertySortOrder 37.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypes (PropertyTagCode, " & _
                                  "DataType, " & _
                                  "RuleType, " & _
                                  "CategoryType,  " & _
                                  "PropertyDeletable, " & _
                                  "PropertyDeleted, " & _
                                  "PropertySortOrder, PropertyHidden) " & _
                                  "VALUES ('PROP_ADVISERZIP','" & _
                                  "DT_TEXT','" & _
                                  "NULL','" & _
                                  "PCAT_SYSTEMGENERAL', " & _
                                  "0,0,37, 1)")

        ' The period in this label is plain text inside the quoted literal. In a label, only a
        ' single quote would need special handling.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypeLanguage (LanguageCode, " & _
                                  "PropertyTagCode, " & _
                                  "PropertyTypeName, " & _
                                  "PropertyTypeValues, " & _
                                  "PropertyDefaultValue, " & _
                                  "DefaultUnitType, " & _
                                  "PropertyMask) " & _
                                  "VALUES ('DK','" & _
                                  "PROP_ADVISERZIP','" & _
                                  "Rådgiver postnr.',Null,Null, NULL, NULL)")
      End If

      ' Adviser zip links at 291.
      Entity_Location.RunSQL(Me,"INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_FOLDER','PROP_ADVISERZIP',291)")

      ' This is the adviser city check.
      If Entity_Location.RunSQL(Me,"select * from PropertyTypes where PropertyTagCode = 'PROP_ADVISERCITY'").HasRows = False Then
        ' Adviser city takes PropertySortOrder 38.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypes (PropertyTagCode, " & _
                                  "DataType, " & _
                                  "RuleType, " & _
                                  "CategoryType,  " & _
                                  "PropertyDeletable, " & _
                                  "PropertyDeleted, " & _
                                  "PropertySortOrder, PropertyHidden) " & _
                                  "VALUES ('PROP_ADVISERCITY','" & _
                                  "DT_TEXT','" & _
                                  "NULL','" & _
                                  "PCAT_SYSTEMGENERAL', " & _
                                  "0,0,38, 1)")

        ' The adviser city label has the same null trailing columns as the other adviser labels.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypeLanguage (LanguageCode, " & _
                                  "PropertyTagCode, " & _
                                  "PropertyTypeName, " & _
                                  "PropertyTypeValues, " & _
                                  "PropertyDefaultValue, " & _
                                  "DefaultUnitType, " & _
                                  "PropertyMask) " & _
                                  "VALUES ('DK','" & _
                                  "PROP_ADVISERCITY','" & _
                                  "Rådgiver by',Null,Null, NULL, NULL)")
      End If

      ' Adviser city links at 292.
      Entity_Location.RunSQL(Me,"INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_FOLDER','PROP_ADVISERCITY',292)")

      ' This is the adviser country check. Unlike the folder country, the label insert below gives
      ' this property no default value.
      If Entity_Location.RunSQL(Me,"select * from PropertyTypes where PropertyTagCode = 'PROP_ADVISERCOUNTRY'").HasRows = False Then
        ' Adviser country takes PropertySortOrder 39, which closes the adviser run of 35 to 39.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypes (PropertyTagCode, " & _
                                  "DataType, " & _
                                  "RuleType, " & _
                                  "CategoryType,  " & _
                                  "PropertyDeletable, " & _
                                  "PropertyDeleted, " & _
                                  "PropertySortOrder, PropertyHidden) " & _
                                  "VALUES ('PROP_ADVISERCOUNTRY','" & _
                                  "DT_TEXT','" & _
                                  "NULL','" & _
                                  "PCAT_SYSTEMGENERAL', " & _
                                  "0,0,39, 1)")

        ' The default column is a SQL null here, so '<CURRENTLANGUAGECOUNTRY>' is stored only for
        ' PROP_COUNTRY and not for this property.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypeLanguage (LanguageCode, " & _
                                   "PropertyTagCode, " & _
                                   "PropertyTypeName, " & _
                                   "PropertyTypeValues, " & _
                                   "PropertyDefaultValue, " & _
                                   "DefaultUnitType, " & _
                                   "PropertyMask) " & _
                                   "VALUES ('DK','" & _
                                   "PROP_ADVISERCOUNTRY','" & _
                                   "Rådgiverland',Null,Null, NULL, NULL)")
      End If

      ' Adviser country links at 293, which ends the 289 to 293 run.
      Entity_Location.RunSQL(Me,"INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_FOLDER','PROP_ADVISERCOUNTRY',293)")

      ' The external XML location and the four external product bank properties continue both
      ' sequences without gaps. PropertySortOrder runs 40 to 44 and EPSortOrder 294 to 298.
      If Entity_Location.RunSQL(Me,"select * from PropertyTypes where PropertyTagCode = 'PROP_EXTERNALXMLLOCATION'").HasRows = False Then
        ' External XML location takes PropertySortOrder 40, straight after adviser country at 39,
        ' with the hidden system-group layout.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypes (PropertyTagCode, " & _
                                  "DataType, " & _
                                  "RuleType, " & _
                                  "CategoryType,  " & _
                                  "PropertyDeletable, " & _
                                  "PropertyDeleted, " & _
                                  "PropertySortOrder, PropertyHidden) " & _
                                  "VALUES ('PROP_EXTERNALXMLLOCATION','" & _
                                  "DT_TEXT','" & _
                                  "NULL','" & _
                                  "PCAT_SYSTEMGENERAL', " & _
                                  "0,0,40, 1)")

        ' The XML location label is written only together with a new type row.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypeLanguage (LanguageCode, " & _
                                  "PropertyTagCode, " & _
                                  "PropertyTypeName, " & _
                                  "PropertyTypeValues, " & _
                                  "PropertyDefaultValue, " & _
                                  "DefaultUnitType, " & _
                                  "PropertyMask) " & _
                                  "VALUES ('DK','" & _
                                  "PROP_EXTERNALXMLLOCATION','" & _
                                  "Filpath til XML-fil',Null,Null, NULL, NULL)")
      End If

      ' XML location links at 294.
      Entity_Location.RunSQL(Me,"INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_FOLDER','PROP_EXTERNALXMLLOCATION',294)")

      ' This checks the product bank database name, the first of the four PROP_REP tags.
      If Entity_Location.RunSQL(Me,"select * from PropertyTypes where PropertyTagCode = 'PROP_REPDATABASENAME'").HasRows = False Then
        ' Database name takes PropertySortOrder 41.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypes (PropertyTagCode, " & _
                                  "DataType, " & _
                                  "RuleType, " & _
                                  "CategoryType,  " & _
                                  "PropertyDeletable, " & _
                                  "PropertyDeleted, " & _
                                  "PropertySortOrder, PropertyHidden) " & _
                                  "VALUES ('PROP_REPDATABASENAME','" & _
                                  "DT_TEXT','" & _
                                  "NULL','" & _
                                  "PCAT_SYSTEMGENERAL', " & _
                                  "0,0,41, 1)")

        ' The database name label has null default, unit type and mask.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypeLanguage (LanguageCode, " & _
                                  "PropertyTagCode, " & _
                                  "PropertyTypeName, " & _
                                  "PropertyTypeValues, " & _
                                  "PropertyDefaultValue, " & _
                                  "DefaultUnitType, " & _
                                  "PropertyMask) " & _
                                  "VALUES ('DK','" & _
                                  "PROP_REPDATABASENAME','" & _
                                  "Ekstern produktbank databasenavn',Null,Null, NULL, NULL)")
      End If

      ' Database name links at 295.
      Entity_Location.RunSQL(Me,"INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_FOLDER','PROP_REPDATABASENAME',295)")

      ' This is the server name check. Each PROP_REP tag is checked on its own, so the four can be
      ' created in any mix.
      If Entity_Location.RunSQL(Me,"select * from PropertyTypes where PropertyTagCode = 'PROP_REPSERVERNAME'").HasRows = False Then
        ' Server name takes PropertySortOrder 42.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypes (PropertyTagCode, " & _
                                  "DataType, " & _
                                  "RuleType, " & _
                                  "CategoryType,  " & _
                                  "PropertyDeletable, " & _
                                  "PropertyDeleted, " & _
                                  "PropertySortOrder, PropertyHidden) " & _
                                  "VALUES ('PROP_REPSERVERNAME','" & _
                                  "DT_TEXT','" & _
                                  "NULL','" & _
                                  "PCAT_SYSTEMGENERAL', " & _
                                  "0,0,42, 1)")

        ' The server name label is written only together with its type row.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypeLanguage (LanguageCode, " & _
                                  "PropertyTagCode, " & _
                                  "PropertyTypeName, " & _
                                  "PropertyTypeValues, " & _
                                  "PropertyDefaultValue, " & _
                                  "DefaultUnitType, " & _
                                  "PropertyMask) " & _
                                  "VALUES ('DK','" & _
                                  "PROP_REPSERVERNAME','" & _
                                  "Ekstern produktbank servernavn',Null,Null, NULL, NULL)")
      End If

      ' Server name links at 296.
      Entity_Location.RunSQL(Me,"INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_FOLDER','PROP_REPSERVERNAME',296)")

      ' This is the project GUID check.
      If Entity_Location.RunSQL(Me,"select * from PropertyTypes where PropertyTagCode = 'PROP_REPPROJECTGUID'").HasRows = False Then
        ' Project GUID takes PropertySortOrder 43 and is stored as DT_TEXT, the same DataType as
        ' the other system-group text properties.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypes (PropertyTagCode, " & _
                                  "DataType, " & _
                                  "RuleType, " & _
                                  "CategoryType,  " & _
                                  "PropertyDeletable, " & _
                                  "PropertyDeleted, " & _
                                  "PropertySortOrder, PropertyHidden) " & _
                                  "VALUES ('PROP_REPPROJECTGUID','" & _
                                  "DT_TEXT','" & _
                                  "NULL','" & _
                                  "PCAT_SYSTEMGENERAL', " & _
                                  "0,0,43, 1)")

        ' The project GUID label is written only together with a new type row.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypeLanguage (LanguageCode, " & _
                                  "PropertyTagCode, " & _
                                  "PropertyTypeName, " & _
                                  "PropertyTypeValues, " & _
                                  "PropertyDefaultValue, " & _
                                  "DefaultUnitType, " & _
                                  "PropertyMask) " & _
                                  "VALUES ('DK','" & _
                                  "PROP_REPPROJECTGUID','" & _
                                  "Ekstern produktbank projekt-GUID',Null,Null, NULL, NULL)")
      End If

      ' Project GUID links at 297.
      Entity_Location.RunSQL(Me,"INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_FOLDER','PROP_REPPROJECTGUID',297)")

      ' Project name is the last property this method checks. After its link, only the version
      ' updates remain.
      If Entity_Location.RunSQL(Me,"select * from PropertyTypes where PropertyTagCode = 'PROP_REPPROJECTNAME'").HasRows = False Then
        ' Project name takes PropertySortOrder 44, the highest in the system group, and this is
        ' the last PropertyTypes insert in the method.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypes (PropertyTagCode, " & _
                                  "DataType, " & _
                                  "RuleType, " & _
                                  "CategoryType,  " & _
                                  "PropertyDeletable, " & _
                                  "PropertyDeleted, " & _
                                  "PropertySortOrder, PropertyHidden) " & _
                                  "VALUES ('PROP_REPPROJECTNAME','" & _
                                  "DT_TEXT','" & _
                                  "NULL','" & _
                                  "PCAT_SYSTEMGENERAL', " & _
                                  "0,0,44, 1)")

        ' This is the last PropertyTypeLanguage insert in the method, again only for 'DK'.
        Entity_Location.RunSQL(Me,"INSERT INTO PropertyTypeLanguage (LanguageCode, " & _
                                  "PropertyTagCode, " & _
                                  "PropertyTypeName, " & _
                                  "PropertyTypeValues, " & _
                                  "PropertyDefaultValue, " & _
                                  "DefaultUnitType, " & _
                                  "PropertyMask) " & _
                                  "VALUES ('DK','" & _
                                  "PROP_REPPROJECTNAME','" & _
                                  "Ekstern produktbank projekt navn',Null,Null, NULL, NULL)")
      End If

      ' Project name links at 298, the highest EPSortOrder this method writes. If this insert
      ' throws, none of the version rows change.
      Entity_Location.RunSQL(Me,"INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_FOLDER','PROP_REPPROJECTNAME',298)")


      ' The version rows are written last, after every property statement, so they move to 3, 4, 3
      ' only when all the work above has run without throwing. The WHERE clause matches only the
      ' DATABASE/DATABASE row with LanguageCode 'DK'. If that row is missing, the UPDATE changes
      ' zero rows without an error and the stored version stays unchanged. Keep the three values
      ' in step with the version in the method name and log text.
      Entity_Location.RunSQL(Me,"UPDATE EntityProperties SET ValueLong = " & 3 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MAJOR' AND LanguageCode='DK'")
      ' The minor version is written independently of the other two. If one of these rows exists
      ' and another does not, only the existing ones change.
      Entity_Location.RunSQL(Me,"UPDATE EntityProperties SET ValueLong = " & 4 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MINOR' AND LanguageCode='DK'")
      ' The revision becomes 3, so together with the two updates above the stored numbers are 3, 4
      ' and 3, matching the schema named in the summary. The number is joined into the SQL text,
      ' which reads SET ValueLong = 3.
      Entity_Location.RunSQL(Me,"UPDATE EntityProperties SET ValueLong = " & 3 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_REVISION' AND LanguageCode='DK'")

      ' This line is reached only when every statement above returned without throwing. Any
      ' exception skips it and goes straight to the Finally.
      transaction.complete()
    Finally
      ' The Finally disposes the scope on both paths, whether complete() was reached or an
      ' exception skipped it.
      If Not transaction Is Nothing Then
        ' The cast to IDisposable reaches the scope's Dispose even if it implements the interface
        ' under another name or as a non-public member. This runs whether or not complete() was
        ' called above.
        CType(transaction,  System.IDisposable).Dispose()
      End If
    End Try
  End Sub

#End Region

End Class
