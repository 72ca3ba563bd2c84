' Three private schema-upgrade steps of the partial Database class each bring the stored data
' model to one numbered version by running fixed SQL text. Each step announces itself through
' Entity_Location.Desktop.x_ProcessMessage, then sends its statements one at a time through
' Entity_Location.RunSQL, passing the Database instance as the first argument. The 840 step adds
' the RegistryLanguage.NodeDescription column and eleven price property types. The 850 step adds
' external-reference property types, a unit-type registry branch and one enterprise type, and the
' 860 step clears one Danish default value. The 850 step writes NodeDescription, so it depends on
' the 840 step having run first, and none of the steps checks whether its rows already exist
' before inserting them.
Option Explicit On 

Imports System.Runtime.InteropServices 'Needed for ProgID attribute'

Imports System.Data.SqlClient
Imports System.Data.SqlDbType
Imports DocxXmlParser
Imports NodeLib
Imports KernelData
Imports XmlParser
Imports XmlParser.Parser
Imports Microsoft.Win32
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO.File
Imports System.Xml

Partial Public Class Database
    Inherits IEntityBase
    Implements NodeLib.INode
    Implements IEntity

#Region "Database Updates"

#Region "Database Update To Version 840"
    ''' <summary>
    ''' Upgrade step for db v.840. It adds the NodeDescription column and eleven price property
    ''' types. Each type gets a DK label and is linked to both ET_BUILDINGPART and ET_DETAIL. A
    ''' NodeDescription column that already exists (from step 723 or the base schema) stays.
    ''' </summary>
    Private Sub UpgradeTo10100840()

        ' Every .RunSQL call below is made on Entity_Location through this With block. The
        ' progress message on the next line is sent before any SQL runs, so it is shown even when
        ' a later statement fails.
        With Entity_Location
            ' x_ProcessMessage gets the Information message type and Nothing as its third
            ' argument. The same call, with only the version number in the Danish text changed,
            ' opens each of the three steps.
            Entity_Location.Desktop.x_ProcessMessage("Opgraderer til db v.840", Enums.enmMessageType.Information, Nothing)

            ' alter RegistryLanguage table - add NodeDescription column to table 
            On Error Resume Next
            ' On Error Resume Next is set just before this statement, so an error raised by the
            ' ALTER is swallowed and the step goes on with the inserts. An existing column is one
            ' source of such an error.
            .RunSQL(Me, "alter table RegistryLanguage add NodeDescription varchar(250) null")
            ' On Error GoTo 0 turns the suppression off again. Without it, any failing insert
            ' below would also be skipped silently, which could leave a tag code with a
            ' PropertyTypes row but no label or no entity link.
            On Error GoTo 0

            '' Price
            '' Insert new PropertyTypes (11 pcs)
            .RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, CategoryType, RuleType, PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden, PropertySearchType) VALUES ('PROP_UNITQUANTITY','DT_FLOAT','PCAT_MONEY','NULL',0,0,0,1,NULL)")
            ' All eleven PropertyTypes rows use CategoryType PCAT_MONEY, are non-deletable and not
            ' deleted, have sort order 0 and are hidden (PropertyHidden 1). Amounts use DT_FLOAT,
            ' the percentage and ID fields DT_LONG, and the descriptions DT_TEXT. These rows are
            ' inserted before the label and link rows that name the same tag codes.
            .RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, CategoryType, RuleType, PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden, PropertySearchType) VALUES ('PROP_UNITPRICE','DT_FLOAT','PCAT_MONEY','NULL',0,0,0,1,NULL)")
            .RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, CategoryType, RuleType, PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden, PropertySearchType) VALUES ('PROP_EXPPRICEA','DT_FLOAT','PCAT_MONEY','NULL',0,0,0,1,NULL)")
            .RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, CategoryType, RuleType, PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden, PropertySearchType) VALUES ('PROP_EXPPRICEB','DT_FLOAT','PCAT_MONEY','NULL',0,0,0,1,NULL)")
            .RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, CategoryType, RuleType, PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden, PropertySearchType) VALUES ('PROP_EXPPRICEADESC','DT_TEXT','PCAT_MONEY','NULL',0,0,0,1,NULL)")
            .RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, CategoryType, RuleType, PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden, PropertySearchType) VALUES ('PROP_EXPPRICEBDESC','DT_TEXT','PCAT_MONEY','NULL',0,0,0,1,NULL)")
            .RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, CategoryType, RuleType, PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden, PropertySearchType) VALUES ('PROP_EXPPRICEAPERCENTAGE','DT_LONG','PCAT_MONEY','NULL',0,0,0,1,NULL)")
            .RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, CategoryType, RuleType, PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden, PropertySearchType) VALUES ('PROP_EXPPRICEBPERCENTAGE','DT_LONG','PCAT_MONEY','NULL',0,0,0,1,NULL)")
            .RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, CategoryType, RuleType, PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden, PropertySearchType) VALUES ('PROP_VSPRICE','DT_FLOAT','PCAT_MONEY','NULL',0,0,0,1,NULL)")
            .RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, CategoryType, RuleType, PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden, PropertySearchType) VALUES ('PROP_VSPRICEID','DT_LONG','PCAT_MONEY','NULL',0,0,0,1,NULL)")
            .RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, CategoryType, RuleType, PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden, PropertySearchType) VALUES ('PROP_VSPRICEDESC','DT_TEXT','PCAT_MONEY','NULL',0,0,0,1,NULL)")

            ' Insert language DK (always save) for new property types (11 pcs)
            .RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, DefaultUnitType, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, PropertyMask) VALUES ('DK','PROP_UNITQUANTITY',NULL, 'Antal',NULL, NULL, NULL )")
            ' Labels are written only for LanguageCode DK. Each row repeats, as plain text, a tag
            ' code from the PropertyTypes block above. Renaming a tag therefore means changing it
            ' in all four blocks of this method: types, labels, ET_BUILDINGPART links and
            ' ET_DETAIL links.
            .RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, DefaultUnitType, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, PropertyMask) VALUES ('DK','PROP_UNITPRICE',NULL, 'Enhedspris',NULL, NULL, NULL )")
            .RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, DefaultUnitType, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, PropertyMask) VALUES ('DK','PROP_EXPPRICEA',NULL, 'Erfaringspris 1.',NULL, NULL, NULL )")
            .RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, DefaultUnitType, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, PropertyMask) VALUES ('DK','PROP_EXPPRICEB',NULL, 'Erfaringspris 2',NULL, NULL, NULL )")
            .RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, DefaultUnitType, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, PropertyMask) VALUES ('DK','PROP_EXPPRICEADESC',NULL, 'Erfaringspris 1 beskrivelse',NULL, NULL, NULL )")
            .RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, DefaultUnitType, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, PropertyMask) VALUES ('DK','PROP_EXPPRICEBDESC',NULL, 'Erfaringspris 2 beskrivelse',NULL, NULL, NULL )")
            .RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, DefaultUnitType, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, PropertyMask) VALUES ('DK','PROP_EXPPRICEAPERCENTAGE',NULL, 'Erfaringspris 1 som % af enhedspris',NULL, NULL, NULL )")
            .RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, DefaultUnitType, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, PropertyMask) VALUES ('DK','PROP_EXPPRICEBPERCENTAGE',NULL, 'Erfaringspris 2 som % af enhedspris dato',NULL, NULL, NULL )")
            .RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, DefaultUnitType, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, PropertyMask) VALUES ('DK','PROP_VSPRICE',NULL, 'V & S Pris',NULL, NULL, NULL )")
            .RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, DefaultUnitType, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, PropertyMask) VALUES ('DK','PROP_VSPRICEID',NULL, 'V & S Pris ID',NULL, NULL, NULL )")
            .RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, DefaultUnitType, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, PropertyMask) VALUES ('DK','PROP_VSPRICEDESC',NULL, 'V & S Pris beskrivelse',NULL, NULL, NULL )")

            ' entityPropertyTypes save details for combination of entites and properties ET_BUILDINGPART (11 pcs)
            .RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BUILDINGPART','PROP_UNITQUANTITY',211)")
            ' EPSortOrder climbs by one per tag, in the same order the types were inserted. It
            ' starts at 211 for PROP_UNITQUANTITY and ends at 221 for PROP_VSPRICEDESC, giving
            ' eleven consecutive values.
            .RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BUILDINGPART','PROP_UNITPRICE',212)")
            .RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BUILDINGPART','PROP_EXPPRICEA',213)")
            .RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BUILDINGPART','PROP_EXPPRICEB',214)")
            .RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BUILDINGPART','PROP_EXPPRICEADESC',215)")
            .RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BUILDINGPART','PROP_EXPPRICEBDESC',216)")
            .RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BUILDINGPART','PROP_EXPPRICEAPERCENTAGE',217)")
            .RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BUILDINGPART','PROP_EXPPRICEBPERCENTAGE',218)")
            .RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BUILDINGPART','PROP_VSPRICE',219)")
            .RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BUILDINGPART','PROP_VSPRICEID',220)")
            .RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BUILDINGPART','PROP_VSPRICEDESC',221)")

            ' entityPropertyTypes save details for combination of entites and properties ET_DETAIL (11 pcs)
            .RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_DETAIL','PROP_UNITQUANTITY',211)")
            ' ET_DETAIL reuses exactly the same sort orders, 211 to 221, as ET_BUILDINGPART, so
            ' the eleven price fields keep the same relative order for both entity types. Adding a
            ' price tag means adding one row to each of the two blocks with matching numbers.
            .RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_DETAIL','PROP_UNITPRICE',212)")
            .RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_DETAIL','PROP_EXPPRICEA',213)")
            .RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_DETAIL','PROP_EXPPRICEB',214)")
            .RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_DETAIL','PROP_EXPPRICEADESC',215)")
            .RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_DETAIL','PROP_EXPPRICEBDESC',216)")
            .RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_DETAIL','PROP_EXPPRICEAPERCENTAGE',217)")
            .RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_DETAIL','PROP_EXPPRICEBPERCENTAGE',218)")
            .RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_DETAIL','PROP_VSPRICE',219)")
            .RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_DETAIL','PROP_VSPRICEID',220)")
            .RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_DETAIL','PROP_VSPRICEDESC',221)")

        End With
    End Sub
#End Region   '' Database Update To Version 840

#Region "Database Update To Version 850"
    ''' <summary>
    ''' Upgrade step for db v.850. It adds nine hidden property types with DK labels, links five of
    ''' them to ET_PROJECT and four to ET_BUILDINGPART, creates the REG_UNITTYPES node with five
    ''' unit children, and adds EPT_BUILDINGSITE with sort order 140. EPT_BUILDINGSITE is placed
    ''' under REG_ENTERPRISETYPES, which this step does not create, so that node must already be in
    ''' Registry. No On Error handler is active here, so any error RunSQL raises ends the method at
    ''' the failing statement.
    ''' </summary>
    Private Sub UpgradeTo10100850()

        With Entity_Location
            Entity_Location.Desktop.x_ProcessMessage("Opgraderer til db v.850", Enums.enmMessageType.Information, Nothing)

            '' External properties
            '' Insert new PropertyTypes (9 pcs)
            .RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, CategoryType, RuleType, PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden, PropertySearchType) VALUES ('PROP_EXTERNALXMLLOCATION','DT_TEXT','PCAT_SYSTEMGENERAL','NULL',0,0,0,1,NULL)")
            ' Three of the nine types use DT_TEXTBLOB: PROP_EXTERNALREFERENCE,
            ' PROP_EXTERNALLOCATION and PROP_EXTERNALDESCRIPTION. The other six use DT_TEXT. All
            ' nine use PCAT_SYSTEMGENERAL and, as in the 840 step, are hidden, non-deletable and
            ' have sort order 0.
            .RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, CategoryType, RuleType, PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden, PropertySearchType) VALUES ('PROP_REPDATABASENAME','DT_TEXT','PCAT_SYSTEMGENERAL','NULL',0,0,0,1,NULL)")
            .RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, CategoryType, RuleType, PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden, PropertySearchType) VALUES ('PROP_REPSERVERNAME','DT_TEXT','PCAT_SYSTEMGENERAL','NULL',0,0,0,1,NULL)")
            .RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, CategoryType, RuleType, PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden, PropertySearchType) VALUES ('PROP_REPPROJECTGUID','DT_TEXT','PCAT_SYSTEMGENERAL','NULL',0,0,0,1,NULL)")
            .RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, CategoryType, RuleType, PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden, PropertySearchType) VALUES ('PROP_REPPROJECTNAME','DT_TEXT','PCAT_SYSTEMGENERAL','NULL',0,0,0,1,NULL)")
            .RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, CategoryType, RuleType, PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden, PropertySearchType) VALUES ('PROP_EXTERNALREFERENCE','DT_TEXTBLOB','PCAT_SYSTEMGENERAL','NULL',0,0,0,1,NULL)")
            .RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, CategoryType, RuleType, PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden, PropertySearchType) VALUES ('PROP_EXTERNALLOCATION','DT_TEXTBLOB','PCAT_SYSTEMGENERAL','NULL',0,0,0,1,NULL)")
            .RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, CategoryType, RuleType, PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden, PropertySearchType) VALUES ('PROP_EXTERNALSTRINGKEY','DT_TEXT','PCAT_SYSTEMGENERAL','NULL',0,0,0,1,NULL)")
            .RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, CategoryType, RuleType, PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden, PropertySearchType) VALUES ('PROP_EXTERNALDESCRIPTION','DT_TEXTBLOB','PCAT_SYSTEMGENERAL','NULL',0,0,0,1,NULL)")

            ' Insert language DK (always save) for new property types (9 pcs)
            .RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, DefaultUnitType, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, PropertyMask) VALUES ('DK','PROP_EXTERNALXMLLOCATION',NULL, 'Filpath til XML-fil',NULL, NULL, NULL )")
            ' There is one DK label per new tag, in the same order as the PropertyTypes inserts,
            ' and no other language gets a row here. A tag inserted above without a matching label
            ' row here would have no DK name.
            .RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, DefaultUnitType, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, PropertyMask) VALUES ('DK','PROP_REPDATABASENAME',NULL, 'Ekstern produktbank databasenavn',NULL, NULL, NULL )")
            .RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, DefaultUnitType, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, PropertyMask) VALUES ('DK','PROP_REPSERVERNAME',NULL, 'Ekstern produktbank servernavn',NULL, NULL, NULL )")
            .RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, DefaultUnitType, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, PropertyMask) VALUES ('DK','PROP_REPPROJECTGUID',NULL, 'Ekstern produktbank projekt-GUID',NULL, NULL, NULL )")
            .RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, DefaultUnitType, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, PropertyMask) VALUES ('DK','PROP_REPPROJECTNAME',NULL, 'Ekstern produktbank projekt navn',NULL, NULL, NULL )")
            .RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, DefaultUnitType, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, PropertyMask) VALUES ('DK','PROP_EXTERNALREFERENCE',NULL, 'Ekstern reference',NULL, NULL, NULL )")
            .RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, DefaultUnitType, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, PropertyMask) VALUES ('DK','PROP_EXTERNALLOCATION',NULL, 'Ekstern lokation',NULL, NULL, NULL )")
            .RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, DefaultUnitType, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, PropertyMask) VALUES ('DK','PROP_EXTERNALSTRINGKEY',NULL, 'Ekstern nøgle',NULL, NULL, NULL )")
            .RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, DefaultUnitType, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, PropertyMask) VALUES ('DK','PROP_EXTERNALDESCRIPTION',NULL, 'Ekstern beskrivelse',NULL, NULL, NULL )")

            ' entityPropertyTypes save details for combination of entites and properties ET_PROJECT (5 new pcs)
            .RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_PROJECT','PROP_EXTERNALXMLLOCATION',222)")
            ' EPSortOrder continues from 221, the last value used in the 840 step. ET_PROJECT gets
            ' 222 to 226 here and ET_BUILDINGPART gets 227 to 230 below, so the nine new links
            ' never reuse a number from the price links.
            .RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_PROJECT','PROP_REPDATABASENAME',223)")
            .RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_PROJECT','PROP_REPSERVERNAME',224)")
            .RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_PROJECT','PROP_REPPROJECTGUID',225)")
            .RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_PROJECT','PROP_REPPROJECTNAME',226)")

            ' entityPropertyTypes save details for combination of entites and properties ET_BUILDINGPART (4 new pcs)
            .RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BUILDINGPART','PROP_EXTERNALREFERENCE',227)")
            ' These four rows go to ET_BUILDINGPART only. ET_DETAIL, which received every 840
            ' price tag, gets none of the external tags.
            .RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BUILDINGPART','PROP_EXTERNALLOCATION',228)")
            .RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BUILDINGPART','PROP_EXTERNALSTRINGKEY',229)")
            .RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_BUILDINGPART','PROP_EXTERNALDESCRIPTION',230)")

            ' Units
            ' Registry
            .RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('REG_UNITTYPES',NULL,'',NULL,0,0,NULL,230)")  '' Insert UnitTypes registry (1 pcs)

            'Insert into Registry (5 pcs)
            .RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeSortOrder, NodeNumber) VALUES ('UT_PCS', 'REG_UNITTYPES', NULL, NULL, 0, 0, 231, NULL)")
            ' The parent REG_UNITTYPES row is inserted before its children, so each child's
            ' ParentNodeKey names a node that already exists. NodeSortOrder runs 231 to 235, right
            ' after the parent's 230. The child column list puts NodeSortOrder before NodeNumber,
            ' which is the reverse of the parent insert. In each statement the values follow that
            ' statement's own column order.
            .RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeSortOrder, NodeNumber) VALUES ('UT_RM', 'REG_UNITTYPES', NULL, NULL, 0, 0, 232, NULL)")
            .RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeSortOrder, NodeNumber) VALUES ('UT_M2', 'REG_UNITTYPES', NULL, NULL, 0, 0, 233, NULL)")
            .RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeSortOrder, NodeNumber) VALUES ('UT_M3', 'REG_UNITTYPES', NULL, NULL, 0, 0, 234, NULL)")
            .RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeSortOrder, NodeNumber) VALUES ('UT_HOURS', 'REG_UNITTYPES', NULL, NULL, 0, 0, 235, NULL)")

            ' RegistryLanguage
            .RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('REG_UNITTYPES','DK','',NULL,'')") '' Insert standard value for UnitTypes registry

            'Insertinto RegistryLanguage (5 pcs)
            .RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('UT_PCS', 'DK', 'stk', NULL, NULL)")
            ' Both this block and the parent label insert above name the NodeDescription column,
            ' which UpgradeTo10100840 adds when it is missing. Running this step on a database
            ' that skipped the 840 step would make these inserts fail.
            .RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('UT_RM', 'DK', 'lbm', NULL, NULL)")
            ' NodeShortText and NodeDescription are NULL for every unit row. The parent
            ' REG_UNITTYPES label row uses empty strings for NodeText and NodeDescription instead,
            ' so code that reads this branch may find both NULL and an empty string.
            .RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('UT_M2', 'DK', 'm2', NULL, NULL)")
            .RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('UT_M3', 'DK', 'm3', NULL, NULL)")
            .RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('UT_HOURS', 'DK', 'timer', NULL, NULL)")

            'EnterpriseTypes
            ' Registry
            .RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeSortOrder, NodeNumber) VALUES ('EPT_BUILDINGSITE', 'REG_ENTERPRISETYPES', NULL, NULL, 0, 0, 140, NULL)") 'EnterpriseTypes (1 pcs)

            'RegistryLanguage
            .RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_BUILDINGSITE', 'DK', 'Byggepladsentreprise', NULL, NULL)") 'EnterpriseTypes (1 pcs)

        End With
    End Sub
#End Region   '' Database Update To Version 850

#Region "Database Update To Version 860"
    ''' <summary>
    ''' Upgrade step for db v.860. A single UPDATE sets PropertyDefaultValue to NULL on the
    ''' PROP_PROJECTDATE row for LanguageCode DK, and rows in other languages keep their default. If
    ''' no DK row exists, the UPDATE matches zero rows and changes nothing, which is not an error in
    ''' SQL. Running the step again gives the same result, unlike the insert-only 840 and 850 steps.
    ''' </summary>
    Private Sub UpgradeTo10100860()

        With Entity_Location
            ' The progress message is sent before the UPDATE, following the same pattern as the
            ' earlier steps.
            Entity_Location.Desktop.x_ProcessMessage("Opgraderer til db v.860", Enums.enmMessageType.Information, Nothing)

            ' Update default value for PropertTypes
            .RunSQL(Me, "Update PropertyTypeLanguage Set PropertyDefaultValue = Null WHERE (PropertyTagCode = 'PROP_PROJECTDATE') AND (LanguageCode = 'DK')")

        End With
    End Sub
#End Region   '' Database Update To Version 860

#End Region  '' DB Upgrade Section


End Class
