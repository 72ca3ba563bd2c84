Imports System.Runtime.InteropServices

Imports NodeLib              'For INode
Imports Utility
Imports KernelData
Imports System.Data.Odbc
Imports System.Data.Common

Partial Public Class Database
    Inherits IEntityBase
    Implements INode
    Implements IEntity

#Region "Converting"
    ''' <summary>
    ''' This upgrade replaces the enterprise type list under REG_ENTERPRISETYPES with a fixed
    ''' standard list. Old types whose keys the new list does not use are kept after it. The type
    ''' each entity had chosen is put back, and the database version is then set to 3.0.37. The
    ''' steps run in this order: capture the old state, clear, delete, insert the standard list,
    ''' re-add old keys, restore choices, set the version.
    ''' </summary>
    Private Sub UpgradeTo10300037()
        Dim rslt As Boolean
        ' DS and ES are declared without an initializer, so as reference locals they start as
        ' Nothing. That is what lets the Finally block test them: if a query throws before one of
        ' them is assigned, the Nothing check skips its Close instead of calling Close on an empty
        ' reference.
        Dim DS As System.Data.Common.DbDataReader
        ' ES keeps every PROP_ENTERPRISE row with all its columns, but only entityguid,
        ' valuenodekey and valuetext are read from it, in the restore loop near the end. It is
        ' assigned before DS, so if the DS query throws, ES is already open and is closed in
        ' Finally.
        Dim ES As System.Data.Common.DbDataReader
        ' Declared outside the Try so that the Finally block can reach it. Every statement between
        ' the creation of this scope and its complete() call runs under it. Disposal happens in
        ' Finally whether or not complete() was reached.
        Dim trn As TransactionScope
        ' Holds the NodeSortOrder for the next old type that is re-added. It is set just before
        ' the DS loop and rises by one for each key actually inserted, so the kept types get
        ' consecutive numbers with no gaps between them.
        Dim index As Integer

        ' The progress message is posted before the transaction scope exists and before any query
        ' runs, so it is shown even when the upgrade later throws. The enum value Info passes it
        ' on as an informational message.
        Entity_Location.Desktop.x_ProcessMessage("Opgraderer til db v.300037", Enums.enmMessageType.Info, Nothing)
        rslt = True

        ' The scope is created before Try, so Finally only runs for a scope that exists. Every
        ' RunSQL call below passes the same owner and location the scope was created with.
        trn = New TransactionScope(Me, Entity_Location)
        ' The block has a Finally but no Catch. An exception from any RunSQL call leaves the
        ' method once the readers are closed and the scope is disposed, and it then reaches the
        ' caller unchanged. Nothing here swallows or logs it.
        Try

            ' Both readers are opened before anything is changed, and the loops below read them
            ' after the deletes and inserts. If these queries were moved below the clear and
            ' delete steps, they would return the cleared values and the new list instead of what
            ' the database held before this upgrade.
            ES = Entity_Location.RunSQL(Me, "select *  from entityproperties where propertytagcode = 'PROP_ENTERPRISE'")
            ' There is no language filter, so a type with texts in several languages comes back
            ' once per language row. The inner join also means a type with no RegistryLanguage row
            ' is not in DS. Such a type is deleted further down and is not added back by the loop.
            DS = Entity_Location.RunSQL(Me, "select registry.nodekey as nodekey , registrylanguage.nodetext as nodetext " & _
             " from registry , registrylanguage" & _
             " where registry.ParentNodeKey = 'REG_ENTERPRISETYPES' and registry.nodekey = registrylanguage.nodekey;")


            ' Every project's chosen type is blanked before the list is removed and rebuilt, so no
            ' property row still holds an old key while the list is being replaced. The values
            ' were captured in ES above and are written back after the rebuild.
            Entity_Location.RunSQL(Me, "update entityproperties set valuenodekey = null , valuetext = null WHERE entityproperties.propertytagcode = 'PROP_ENTERPRISE';")
            ' Language rows must go before Registry rows. The subquery finds its keys through
            ' Registry, so after the Registry delete it would match nothing and leave the texts
            ' behind.
            Entity_Location.RunSQL(Me, "delete from registrylanguage where registrylanguage.nodekey in ( select registry.nodekey from registry where" & _
                                                                                                            " registry.parentnodekey = 'REG_ENTERPRISETYPES');")
            ' Every child of REG_ENTERPRISETYPES is removed, including custom ones. Custom types
            ' are brought back only through the DS loop below.
            Entity_Location.RunSQL(Me, "delete from registry where registry.parentnodekey = 'REG_ENTERPRISETYPES';")

            ' The standard list has 93 types with fixed sort orders 103 to 195. Each type is two
            ' statements: its Registry row under REG_ENTERPRISETYPES and its 'DK' text in
            ' RegistryLanguage. A type added here needs both statements and a sort order below
            ' 196. Otherwise the numbering for kept old types must start higher.
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_CARP1','REG_ENTERPRISETYPES','',NULL,0,0,NULL,103);")
            ' Each language row uses code 'DK', a NULL NodeShortText and an empty NodeDescription.
            ' The re-add loop writes the same NULL and '' pattern, so a kept old type has the same
            ' shape as a standard one apart from its text. Only 'DK' rows are written, and the
            ' earlier delete removed every language row under this parent, so another language
            ' code finds no text for these types.
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_CARP1','DK','Anlægsgartnerentreprise',NULL,'');")
            ' Every Registry row in the standard list has the same fixed columns: parent
            ' REG_ENTERPRISETYPES, an empty NodeTypeKey, NULL NodeExtraData and NodeNumber, and 0
            ' for both NodeDeletable and NodeDeleted. Only NodeKey and NodeSortOrder change from
            ' pair to pair, and each sort order is one above the one before, so 104 comes here
            ' after 103.
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_CARP2','REG_ENTERPRISETYPES','',NULL,0,0,NULL,104);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_CARP2','DK','Asfalteringsentreprise',NULL,'');")
            ' The named keys fill sort orders 103 to 142 in the order they are written, so the nth
            ' named pair gets 102 plus n. EPT_INVENTORY is the third pair and gets 105. Moving
            ' these statements around does not change the display order. Only the NodeSortOrder
            ' values do.
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_INVENTORY','REG_ENTERPRISETYPES','',NULL,0,0,NULL,105);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_INVENTORY','DK','Beplantningsentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_CONCRETEPANEL','REG_ENTERPRISETYPES','',NULL,0,0,NULL,106);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_CONCRETEPANEL','DK','Brolægningsentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_CONCRETE','REG_ENTERPRISETYPES','',NULL,0,0,NULL,107);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_CONCRETE','DK','Flisebelægningsentreprise',NULL,'');")
            ' If RunSQL throws on any insert in this list, the DS loop, the ES restore and the
            ' version updates are never reached. Inside the scope, the entities' PROP_ENTERPRISE
            ' values are then still blanked, and the scope is disposed without complete().
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_ASFALT','REG_ENTERPRISETYPES','',NULL,0,0,NULL,108);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_ASFALT','DK','Gartnerentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_SOIL','REG_ENTERPRISETYPES','',NULL,0,0,NULL,109);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_SOIL','DK','Grundrydningsentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_CLOACK','REG_ENTERPRISETYPES','',NULL,0,0,NULL,110);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_CLOACK','DK','Jordbearbejdningsentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_PLUMBER','REG_ENTERPRISETYPES','',NULL,0,0,NULL,111);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_PLUMBER','DK','Jordprofileringsentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_BRICKLAYER','REG_ENTERPRISETYPES','',NULL,0,0,NULL,112);")
            ' The comma inside this quoted text belongs to the string literal and does not split
            ' the VALUES list, so the statement still carries exactly five values.
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_BRICKLAYER','DK','Legepladsudstyr, opstilling',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_PAINTER','REG_ENTERPRISETYPES','',NULL,0,0,NULL,113);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_PAINTER','DK','Piloteringsentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_SINK','REG_ENTERPRISETYPES','',NULL,0,0,NULL,114);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_SINK','DK','Spunsningsentreprise',NULL,'');")
            ' A worked check of the numbering: EPT_EL is the thirteenth pair, so its sort order is
            ' 102 plus 13, which is 115. A pair inserted in the middle needs every later sort
            ' order raised by one. That pushes the last one to 196, so the start value for kept
            ' old types must be raised as well.
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_EL','REG_ENTERPRISETYPES','',NULL,0,0,NULL,115);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_EL','DK','Betonelemententreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_VENT','REG_ENTERPRISETYPES','',NULL,0,0,NULL,116);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_VENT','DK','Betonelementmontage',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_FACADE','REG_ENTERPRISETYPES','',NULL,0,0,NULL,117);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_FACADE','DK','Betonentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_JOINTS','REG_ENTERPRISETYPES','',NULL,0,0,NULL,118);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_JOINTS','DK','Brandlukningsentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_FLOOR','REG_ENTERPRISETYPES','',NULL,0,0,NULL,119);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_FLOOR','DK','Brandskydedørsmontage',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_SEALING','REG_ENTERPRISETYPES','',NULL,0,0,NULL,120);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_SEALING','DK','Epoxygulventreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_ROOF','REG_ENTERPRISETYPES','',NULL,0,0,NULL,121);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_ROOF','DK','Facadelukningsentreprise',NULL,'');")
            ' In each Registry insert the column list and the VALUES list must stay aligned, with
            ' eight columns, eight values and NodeSortOrder last. A column added to Registry here
            ' has to be added to every standard statement and to the insert in the re-add loop as
            ' well, or the rows will differ in shape.
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_ALARM','REG_ENTERPRISETYPES','',NULL,0,0,NULL,122);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_ALARM','DK','Fliseentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_SMITH','REG_ENTERPRISETYPES','',NULL,0,0,NULL,123);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_SMITH','DK','Fugeentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_LIFT','REG_ENTERPRISETYPES','',NULL,0,0,NULL,124);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_LIFT','DK','Glasskillevægsentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_SIGNS','REG_ENTERPRISETYPES','',NULL,0,0,NULL,125);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_SIGNS','DK','Glidestøbningsentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_CLEANING','REG_ENTERPRISETYPES','',NULL,0,0,NULL,126);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_CLEANING','DK','Grundforstærkningsentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_PORTS','REG_ENTERPRISETYPES','',NULL,0,0,NULL,127);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_PORTS','DK','Gulvbelægningsentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_SUNSCREEN','REG_ENTERPRISETYPES','',NULL,0,0,NULL,128);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_SUNSCREEN','DK','Gulvmalingsentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_KITCHEN','REG_ENTERPRISETYPES','',NULL,0,0,NULL,129);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_KITCHEN','DK','Hullukningsentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_CONCRETECLEANING','REG_ENTERPRISETYPES','',NULL,0,0,NULL,130);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_CONCRETECLEANING','DK','Indgangspartier, montering',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_FRIDGER','REG_ENTERPRISETYPES','',NULL,0,0,NULL,131);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_FRIDGER','DK','Korkbelægningsentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_GARDENER','REG_ENTERPRISETYPES','',NULL,0,0,NULL,132);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_GARDENER','DK','Linoleumbelægningsentreprise',NULL,'');")
            ' The language insert names its columns explicitly, so the five values map by position
            ' to NodeKey, LanguageCode, NodeText, NodeShortText and NodeDescription, whatever the
            ' column order in the table itself.
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_FACILITY','REG_ENTERPRISETYPES','',NULL,0,0,NULL,133);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_FACILITY','DK','Loftbeklædningsentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_STEEL','REG_ENTERPRISETYPES','',NULL,0,0,NULL,134);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_STEEL','DK','Loftentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_MAIN','REG_ENTERPRISETYPES','',NULL,0,0,NULL,135);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_MAIN','DK','Loftmalingsentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_TOTAL','REG_ENTERPRISETYPES','',NULL,0,0,NULL,136);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_TOTAL','DK','Malerentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_SPRINKLER','REG_ENTERPRISETYPES','',NULL,0,0,NULL,137);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_SPRINKLER','DK','Montage af indgangspartier',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_ROOFING','REG_ENTERPRISETYPES','',NULL,0,0,NULL,138);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_ROOFING','DK','Murerentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_FIRE','REG_ENTERPRISETYPES','',NULL,0,0,NULL,139);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_FIRE','DK','Mørklægningsmontage',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_NETWORK','REG_ENTERPRISETYPES','',NULL,0,0,NULL,140);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_NETWORK','DK','Naturstensfacadeentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_TELEPHONY','REG_ENTERPRISETYPES','',NULL,0,0,NULL,141);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_TELEPHONY','DK','Naturstensgulventreprise',NULL,'');")
            ' EPT_BUILDINGSITE is the fortieth and last named pair, at 102 plus 40, which is 142.
            ' The numbered keys that follow continue the run from 143 with no gap.
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_BUILDINGSITE','REG_ENTERPRISETYPES','',NULL,0,0,NULL,142);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_BUILDINGSITE','DK','Pudsentreprise',NULL,'');")
            ' From here on each key is EPT_ followed by a number, and EPT_n gets sort order 142
            ' plus n. EPT_1 gets 143, and EPT_53, the last one, gets 195, so the standard range
            ' ends just below the first number given to kept old types.
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_1','REG_ENTERPRISETYPES','',NULL,0,0,NULL,143);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_1','DK','Rengøringsentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_2','REG_ENTERPRISETYPES','',NULL,0,0,NULL,144);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_2','DK','Rør- og kanalmalingsentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_3','REG_ENTERPRISETYPES','',NULL,0,0,NULL,145);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_3','DK','Smedeentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_4','REG_ENTERPRISETYPES','',NULL,0,0,NULL,146);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_4','DK','Snedkerentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_5','REG_ENTERPRISETYPES','',NULL,0,0,NULL,147);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_5','DK','Solafskærmning, montering',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_6','REG_ENTERPRISETYPES','',NULL,0,0,NULL,148);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_6','DK','Stålentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_7','REG_ENTERPRISETYPES','',NULL,0,0,NULL,149);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_7','DK','Ståltrapper, montage',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_8','REG_ENTERPRISETYPES','',NULL,0,0,NULL,150);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_8','DK','Tagdækningsentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_9','REG_ENTERPRISETYPES','',NULL,0,0,NULL,151);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_9','DK','Tagentreprise',NULL,'');")
            ' NodeKey is a text value, so EPT_10 is a key of its own with no link to EPT_1.
            ' Display order comes from NodeSortOrder, which is 152 here, and not from the key
            ' text. Sorting by the key would put EPT_10 before EPT_2.
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_10','REG_ENTERPRISETYPES','',NULL,0,0,NULL,152);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_10','DK','Tagisoleringsentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_11','REG_ENTERPRISETYPES','',NULL,0,0,NULL,153);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_11','DK','Tapetopsætningsentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_12','REG_ENTERPRISETYPES','',NULL,0,0,NULL,154);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_12','DK','Terrazzogulventreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_13','REG_ENTERPRISETYPES','',NULL,0,0,NULL,155);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_13','DK','Tæppebelægningsentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_14','REG_ENTERPRISETYPES','',NULL,0,0,NULL,156);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_14','DK','Tømrerentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_15','REG_ENTERPRISETYPES','',NULL,0,0,NULL,157);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_15','DK','Undertagsentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_16','REG_ENTERPRISETYPES','',NULL,0,0,NULL,158);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_16','DK','Vinduesmontage',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_17','REG_ENTERPRISETYPES','',NULL,0,0,NULL,159);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_17','DK','Vinduespladeentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_18','REG_ENTERPRISETYPES','',NULL,0,0,NULL,160);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_18','DK','Vinylbelægningsentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_19','REG_ENTERPRISETYPES','',NULL,0,0,NULL,161);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_19','DK','Vægbeklædningsentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_20','REG_ENTERPRISETYPES','',NULL,0,0,NULL,162);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_20','DK','Vægmalingsentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_21','REG_ENTERPRISETYPES','',NULL,0,0,NULL,163);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_21','DK','Bygningsautomationsentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_22','REG_ENTERPRISETYPES','',NULL,0,0,NULL,164);")
            ' None of the standard texts contains an apostrophe, so they go straight into the SQL
            ' literal with no escaping. A new text with an apostrophe has to be written with the
            ' quote doubled, the same way the loop below escapes the values it reads with Replace.
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_22','DK','El-entreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_23','REG_ENTERPRISETYPES','',NULL,0,0,NULL,165);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_23','DK','Elevatorentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_24','REG_ENTERPRISETYPES','',NULL,0,0,NULL,166);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_24','DK','Gas- og luftentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_25','REG_ENTERPRISETYPES','',NULL,0,0,NULL,167);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_25','DK','Højspændingsentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_26','REG_ENTERPRISETYPES','',NULL,0,0,NULL,168);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_26','DK','Kloakentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_27','REG_ENTERPRISETYPES','',NULL,0,0,NULL,169);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_27','DK','Kommunikations- og IT-entreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_28','REG_ENTERPRISETYPES','',NULL,0,0,NULL,170);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_28','DK','Køleentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_29','REG_ENTERPRISETYPES','',NULL,0,0,NULL,171);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_29','DK','Trykluftentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_30','REG_ENTERPRISETYPES','',NULL,0,0,NULL,172);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_30','DK','Sikringsentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_31','REG_ENTERPRISETYPES','',NULL,0,0,NULL,173);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_31','DK','Sprinklerentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_32','REG_ENTERPRISETYPES','',NULL,0,0,NULL,174);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_32','DK','Teknisk isoleringsentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_33','REG_ENTERPRISETYPES','',NULL,0,0,NULL,175);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_33','DK','Transportanlægsentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_34','REG_ENTERPRISETYPES','',NULL,0,0,NULL,176);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_34','DK','Vandentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_35','REG_ENTERPRISETYPES','',NULL,0,0,NULL,177);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_35','DK','Varmeentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_36','REG_ENTERPRISETYPES','',NULL,0,0,NULL,178);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_36','DK','Ventilationsentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_37','REG_ENTERPRISETYPES','',NULL,0,0,NULL,179);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_37','DK','VVS-entreprise',NULL,'');")
            ' A second worked check, this time for the numbered part: EPT_38 sits at 142 plus 38,
            ' which is 180.
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_38','REG_ENTERPRISETYPES','',NULL,0,0,NULL,180);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_38','DK','Inventarmontage',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_39','REG_ENTERPRISETYPES','',NULL,0,0,NULL,181);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_39','DK','Kunstnerisk udsmykning',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_40','REG_ENTERPRISETYPES','',NULL,0,0,NULL,182);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_40','DK','Køkkenelementer, montering',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_41','REG_ENTERPRISETYPES','',NULL,0,0,NULL,183);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_41','DK','Skilteentreprise',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_42','REG_ENTERPRISETYPES','',NULL,0,0,NULL,184);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_42','DK','Skranker, skabe, reoler, montage',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_43','REG_ENTERPRISETYPES','',NULL,0,0,NULL,185);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_43','DK','Betonelementer, levering',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_44','REG_ENTERPRISETYPES','',NULL,0,0,NULL,186);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_44','DK','Brandskydedør, levering',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_45','REG_ENTERPRISETYPES','',NULL,0,0,NULL,187);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_45','DK','Indgangspartier, levering',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_46','REG_ENTERPRISETYPES','',NULL,0,0,NULL,188);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_46','DK','Inventar, levering',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_47','REG_ENTERPRISETYPES','',NULL,0,0,NULL,189);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_47','DK','Køkkenelementer, levering',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_48','REG_ENTERPRISETYPES','',NULL,0,0,NULL,190);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_48','DK','Legepladsudstyr, levering',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_49','REG_ENTERPRISETYPES','',NULL,0,0,NULL,191);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_49','DK','Mørklægning, levering',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_50','REG_ENTERPRISETYPES','',NULL,0,0,NULL,192);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_50','DK','Skranker, skabe, reoler, levering',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_51','REG_ENTERPRISETYPES','',NULL,0,0,NULL,193);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_51','DK','Solafskærmning, levering',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_52','REG_ENTERPRISETYPES','',NULL,0,0,NULL,194);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_52','DK','Ståltrapper, levering',NULL,'');")
            Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('EPT_53','REG_ENTERPRISETYPES','',NULL,0,0,NULL,195);")
            Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_53','DK','Vinduer, levering',NULL,'');")

            ' Old types that are kept are numbered from 196, one past the last fixed sort order
            ' (195), so they sort after the new standard list. For example, the first kept type
            ' gets 196 and the second 197. The order among them is the order DS returns, and that
            ' query has no ORDER BY.
            index = 196
            ' Each call to Read moves DS to its next row and returns False once the rows run out.
            ' If DS holds no rows, the body never runs, no old type is re-added and index stays at
            ' 196. The nodekey and nodetext columns are reached by the aliases given in the DS
            ' query.
            While DS.Read
                ' The new list is already in Registry at this point, so this check keeps an old
                ' key that the new list reuses from being inserted a second time. It also skips
                ' later rows for a key DS returns more than once, because the first such row has
                ' already been inserted. Only the text of the first row read for a key is kept,
                ' and it is stored under 'DK' whatever language it had before.
                Dim chk As DbDataReader = Entity_Location.RunSQL(Me, "select * from registry where nodekey = '" + DS("nodekey").ToString.Replace("'", "''") + "'")
                ' HasRows is True when any Registry row has this key, under any parent and not
                ' just under REG_ENTERPRISETYPES, because the lookup filters on the key alone. The
                ' key is quote-doubled here as in the inserts, so an apostrophe in it does not
                ' break the lookup.
                Dim keyExists As Boolean = chk.HasRows
                ' chk is read only for HasRows, so it is closed at once, before the inserts below
                ' are sent. That way each row's lookup reader is gone before the next statement
                ' runs, and only DS and ES stay open for the whole loop.
                chk.Close()
                ' Only a key that is absent from Registry gets the two inserts below. For example,
                ' if DS returns A, EPT_3 and B in that order, EPT_3 is found among the standard
                ' types and skipped, A gets sort order 196 and B gets 197.
                If Not keyExists Then
                    ' The Registry row for a kept old type uses the same fixed column values as
                    ' the standard rows, and only the key and the sort order differ. index is
                    ' turned into text with ToString and appended at the end of the VALUES list,
                    ' so for the first kept key the statement ends with 196 followed by the
                    ' closing parenthesis.
                    Entity_Location.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeNumber, NodeSortOrder) VALUES ('" + DS("nodekey").ToString.Replace("'", "''") + "','REG_ENTERPRISETYPES','',NULL,0,0,NULL," + index.ToString + " );")
                    ' Single quotes are doubled so that keys and texts containing an apostrophe
                    ' stay valid SQL string literals.
                    Entity_Location.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('" + DS("nodekey").ToString.Replace("'", "''") + "','DK','" + DS("nodetext").ToString.Replace("'", "''") + "',NULL,'');")
                    ' index rises only after both inserts for a key have been sent, so a skipped
                    ' key uses up no number. If many old types are kept, the numbers simply go on
                    ' past 196, because this method sets no upper limit on them.
                    index = index + 1
                End If
            End While

            ' This must run after the list has been rebuilt, so that every key from DS is present
            ' in Registry again when the choices are restored.
            While ES.Read
                ' Each entity gets back the key and text it had before the list was replaced. A
                ' key the new list reuses now shows the text inserted above, and a key that was
                ' re-added by the loop keeps its old text. A NULL value reads back through
                ' ToString as an empty string, so it is written back as '' rather than NULL.
                Entity_Location.RunSQL(Me, " update entityproperties set valuenodekey = '" + ES("valuenodekey").ToString.Replace("'", "''") + "'," + _
                                            " valuetext = '" + ES("valuetext").ToString.Replace("'", "''") + "'" + _
                  " where propertytagcode = 'PROP_ENTERPRISE' and entityguid = '" + ES("entityguid").ToString.Replace("'", "''") + "';")
            End While

            ' The version is kept as three ValueLong rows on the DATABASE entity, one each for
            ' major, minor and revision. Here they are set to 3, 0 and 37. These are plain
            ' UPDATEs, so if one of the rows does not exist, that part is not written and no error
            ' is raised.
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 3 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MAJOR' AND LanguageCode='DK'")
            ' The & operator converts the integer to text before joining, so this sends SET
            ' ValueLong = 0. Each version UPDATE touches only the 'DK' row of its property, so
            ' version rows in any other language are left as they were.
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 0 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_MINOR' AND LanguageCode='DK'")
            ' Revision 37 is written last of the three. Nothing in this method reads the rows
            ' back, so a caller that wants to confirm the new version has to query them itself
            ' after the scope has ended.
            Entity_Location.RunSQL(Me, "UPDATE EntityProperties SET ValueLong = " & 37 & " WHERE ProjectGUID='DATABASE' And EntityGUID='DATABASE' AND PropertyTagCode='PROP_VER_REVISION' AND LanguageCode='DK'")

            ' This is reached only if every statement above ran without throwing. Any exception
            ' skips it, and the scope is disposed in Finally without being completed.
            trn.complete()
        Finally
            ' DS is closed first. On the normal path the loop has already read it to the end. On
            ' the exception path it may still be mid-read, and closing it here releases it either
            ' way. If the DS query itself threw, DS is still Nothing and the Close is skipped.
            If Not DS Is Nothing Then DS.Close()
            ' ES is handled the same way. Its query runs before the DS query, so when only the DS
            ' query fails, ES is open and is closed here while DS is skipped. Both readers are
            ' closed before the scope is disposed just below.
            If Not ES Is Nothing Then ES.Close()
            ' trn is assigned before the Try begins, so by the time Finally runs it holds the
            ' scope created above. The cast to IDisposable makes Dispose run through the
            ' interface, and this single call ends the scope after complete() on success and
            ' without complete() after an exception.
            If Not trn Is Nothing Then
                ' Disposal runs on both the normal path and the exception path.
                DirectCast(trn, IDisposable).Dispose()
            End If
        End Try

    End Sub
#End Region

End Class
