Imports System.Data.OleDb

Partial Public Class Database
	Inherits IEntityBase
	Implements NodeLib.INode, IEntity

	''' <summary>
	''' Upgrades the schema and seed data to database version 723. Each statement is sent as its own
	''' RunSQL call against this database (Me), in the order written. That order matters: the column
	''' is added before it is filled, and the Registry and PropertyTypes rows are inserted before
	''' the rows that refer to their keys.
	''' </summary>
	Private Sub UpgradeTo10100723()
		' objCalc is a local alias for Entity_Location. Every statement below goes through its
		' RunSQL with Me passed as the target database, and its Desktop receives the progress
		' message. If Entity_Location is Nothing, the first member access raises before anything
		' is written.
		Dim objCalc As Location = Entity_Location
		' The progress message is shown before any change is made, in Danish like the rest of the
		' seed text.
		objCalc.Desktop.x_ProcessMessage("Opgraderer til db v.723", Enums.enmMessageType.MESSAGE, Nothing)
		' The column is added as nullable, so existing rows stay valid and every key not updated
		' below keeps a null description. It must run before any statement that names
		' NodeDescription, including the language-row inserts for the new enterprise types further
		' down. A database whose base schema already holds the column keeps it.
		On Error Resume Next
		' Under the handler above, an exception from this call does not leave the sub, and
		' execution carries on at the next line. The description updates therefore run whether or
		' not the ALTER succeeded. If the column is still missing after a failed ALTER, the first
		' update that names NodeDescription is the statement that raises.
		objCalc.RunSQL(Me, "alter table RegistryLanguage add NodeDescription varchar(250) null")
		' Turns the handler off again, so it covers the ALTER alone. From here an exception from
		' RunSQL ends the sub at that statement. The statements after it are not sent, and this
		' code does not undo the ones already sent.
		On Error GoTo 0
		' These updates match on NodeKey only, with no LanguageCode filter. Every language row of
		' a key therefore receives the same Danish text. An UPDATE that matches no row changes
		' nothing and is not an SQL error, so a missing key passes silently.
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Oversigt over relationsroller mellem forskellige objekter' where NodeKey = 'REG_ROLETYPES'")
		' Each key gets a statement of its own. Adding a description for another key means one
		' more line of this shape, with any apostrophe inside the text doubled, as in the BPS
		' lines further down.
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Udefinerede roller' where NodeKey = 'RL_NONE'")
		' The WHERE clause uses = and not LIKE, so only the exact key RL_CONTACT is matched. A key
		' that merely starts with the same letters is left alone.
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Liste over de kontakter som findes i projektet' where NodeKey = 'RL_CONTACT'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Liste over bygningsdele som kobles sammen af detaljen' where NodeKey = 'RL_CHILDPART'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Beskrivelsespunkter' where NodeKey = 'RL_CHAPTER'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Kapitler som tilhører dokumentet' where NodeKey = 'RL_DOCCHAPTER'")
		' RL_USERGROUP and RL_USER are separate keys with separate texts. Because matching is
		' exact, neither update touches the other key's rows, even though one name is a prefix of
		' the other.
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Brugergrupper defineret i databasen' where NodeKey = 'RL_USERGROUP'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Brugere defineret i databasen' where NodeKey = 'RL_USER'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Bygningsdelsbeskrivelser som tilhører bygningsdelen/detaljen' where NodeKey = 'RL_WORKDESCR'")
		' RL_PICTURE is the last RL_ key given a description here. Any RL_ key not named in these
		' updates keeps a null NodeDescription.
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Billeder' where NodeKey = 'RL_PICTURE'")
		' The status group is REG_STATUS plus exactly the three STATUS_ keys that follow it.
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Objekternes statusfelt' where NodeKey = 'REG_STATUS'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Objektet er færdigbehandlet af bruger' where NodeKey = 'STATUS_OK'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Objektet er under udarbejdelse' where NodeKey = 'STATUS_DRAFT'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Objektet er slettet fra projektet' where NodeKey = 'STATUS_DELETED'")
		' From here the ET_ entity types get descriptions. They are interleaved with the grouping
		' keys REG_DATABASEENTITIES, REG_PROJECTENTITIES and REG_CHILDENTITIES, each written just
		' ahead of the ET_ keys that follow it.
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Objekttyper (klasser) som findes i systemet' where NodeKey = 'REG_ENTITYTYPES'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'En database er et informationsobjekt som indeholder oplysninger om selve databasen' where NodeKey = 'ET_DATABASE'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Objekter som ejes af databasen' where NodeKey = 'REG_DATABASEENTITIES'")
		' The ET_PROJECT text is repeated as the first sentence of the PT_PROJECT text further
		' down. The two keys are updated independently, so editing one leaves the other unchanged.
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Et projekt definerer alle faser i byggeriet, inkl. byggesagen' where NodeKey = 'ET_PROJECT'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'En bruger har adgang til databasen på baggrund af den sikkerhedsrolle som brugeren er tildelt' where NodeKey = 'ET_USER'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'En brugergruppe definerer en gruppe af brugere med samme sikkerhedsrolle' where NodeKey = 'ET_USERGROUP'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Objekter som ejes af projektet' where NodeKey = 'REG_PROJECTENTITIES'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Et dokument objekt, som ikke er arbejdsspecifik. Generelt dokument' where NodeKey = 'ET_DOCUMENT'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Et specielt dokument objekt som bruges til at oprette en arbejdsbeskrivelse' where NodeKey = 'ET_WORK'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Et objekt som beskriver en bygningsdel med illustration, arbejdsbeskrivelser og egenskaber' where NodeKey = 'ET_BUILDINGPART'")
		' At about 180 characters, this is the longest text written in the sub, and it still fits
		' the varchar(250) column added above. Any new or edited text has to stay within those 250
		' characters.
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Et objekt som beskriver en detalje, dennes illustration, arbejdsbeskrivelser og egenskaber, på samme måde som for en bygningsdel. Den fortæller også hvilke bygningsdele den består af' where NodeKey = 'ET_DETAIL'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Et rum objekt består af en illustration og beskrivelse af et rum' where NodeKey = 'ET_ROOM'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Et kontakt objekt består af informationer som stilling, navn, adresse og telefonnummer' where NodeKey = 'ET_CONTACT'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Et fil objekt bruges til at gemme en almindelig fil. Kan skrive og læse filer til og fra disk' where NodeKey = 'ET_FILE'")
		' ET_COMPANY is an entity type. The EPT_ keys inserted and renamed further down are
		' separate Registry keys under REG_ENTERPRISETYPES, and none of them gets a
		' NodeDescription in this sub.
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Et enterprise objekt beskriver en enterprise, og bruges til at gruppere arbejdsbeskrivelserne' where NodeKey = 'ET_COMPANY'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'En færdigdefineret rapport, som kan bruges i projektet' where NodeKey = 'ET_REPORT'")
		' REG_CHILDENTITIES comes just before ET_WORKDESCR, ET_STATICCHAPTER, ET_CHAPTER and
		' ET_PICTURE, the last entity types described here.
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Objekter som kun kan ejes af andre objekter' where NodeKey = 'REG_CHILDENTITIES'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Et objekt som beskriver arbejdet på en bygningsdel eller en detalje, i sammenhæng med et bestemt arbeide' where NodeKey = 'ET_WORKDESCR'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Et objekt som indeholder teksten for et specifikt beskrivelsespunkt (kapitel)' where NodeKey = 'ET_STATICCHAPTER'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Et objekt som beskriver et kapitel i et dokument' where NodeKey = 'ET_CHAPTER'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Et objekt som beskriver et billed' where NodeKey = 'ET_PICTURE'")
		' REG_DESCRIPTIONTYPES opens the DT_ keys, which run through DT_CP_PRODUCTINFO.
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Systemdefinerede beskrivelsespunkter' where NodeKey = 'REG_DESCRIPTIONTYPES'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Standard beskrivelse af projektet med adresser' where NodeKey = 'DT_PJ_DESCRIPTION'")
		' DT_CP_PREFACE gets a text of its own, unlike the eleven DT_CP_ keys that follow it.
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Indledende tekst for en bygningsdelsbeskrivelse' where NodeKey = 'DT_CP_PREFACE'")
		' The doubled apostrophe is SQL escaping for a single quote inside the literal. The DT_CP_
		' keys from here down to DT_CP_MANAGMENT all receive this same text.
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Se BPS'' vejledninger' where NodeKey = 'DT_CP_EXTENT'")
		' This line and the ones after it differ only in NodeKey. Changing the shared BPS text
		' means editing all eleven statements alike.
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Se BPS'' vejledninger' where NodeKey = 'DT_CP_DRAWINGREF'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Se BPS'' vejledninger' where NodeKey = 'DT_CP_CONNECTIONS'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Se BPS'' vejledninger' where NodeKey = 'DT_CP_PROJECT'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Se BPS'' vejledninger' where NodeKey = 'DT_CP_DESCRIPTION'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Se BPS'' vejledninger' where NodeKey = 'DT_CP_WORK'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Se BPS'' vejledninger' where NodeKey = 'DT_CP_SURFACE'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Se BPS'' vejledninger' where NodeKey = 'DT_CP_TESTS'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Se BPS'' vejledninger' where NodeKey = 'DT_CP_CONTROL'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Se BPS'' vejledninger' where NodeKey = 'DT_CP_WORKENVIRON'")
		' DT_CP_MANAGMENT is the last of the eleven keys with the shared text. DT_CP_WEATHER and
		' the keys after it get individual texts again.
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Se BPS'' vejledninger' where NodeKey = 'DT_CP_MANAGMENT'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Brugerens dokumentation af bygningsdelens/detaljens vejrligsforanstaltning' where NodeKey = 'DT_CP_WEATHER'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Brugerens dokumentation af bygningsdelens/detaljens miljøspecifikke tekster' where NodeKey = 'DT_CP_ENVIRONMENT'")
		' DT_RM_DESCRIPTION is the only DT_RM_ key updated, and it sits between DT_CP_ keys. Its
		' position in the list has no effect, because each update touches a different NodeKey.
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Brugerens dokumentation af rummet' where NodeKey = 'DT_RM_DESCRIPTION'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Brugerens/producentens produkt dokumentation af bygningsdelen/detaljen' where NodeKey = 'DT_CP_PRODUCTINFO'")
		' REG_DESCRIPTIONS opens the DESC_ keys. All fourteen DESC_ texts that follow begin with
		' the word 'Opretter'.
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Systemdefinerede autotekster' where NodeKey = 'REG_DESCRIPTIONS'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Opretter dokumentets indholdsfortegnelse' where NodeKey = 'DESC_CONTENT'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Opretter en beskrivelse af projektet i dokumentet' where NodeKey = 'DESC_PROJECT'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Opretter en beskrivelse af projektets adresse i dokumentet' where NodeKey = 'DESC_PROJECTADDR'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Opretter en oversigt over projektets kontakter i dokumentet' where NodeKey = 'DESC_CONTACTS'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Opretter en oversigt over de entrepriser som benyttes i projektet' where NodeKey = 'DESC_PROJECTENTPRISE'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Opretter en illustration i dokumentet som viser projektets organitationsdiagram' where NodeKey = 'DESC_ORGMAP'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Opretter bygningsdelsbeskrivelser i arbejdsdokumenter, som tilhører samme arbejde' where NodeKey = 'DESC_BUILDINGPART'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Opretter rumbeskrivelser af alle rum i projektet' where NodeKey = 'DESC_ROOM'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Opretter produktinformationer for alle bygningsdele og detaljer i projektet' where NodeKey = 'DESC_PRODUCTINFO'")
		' The trailing space after the closing quote lies outside the literal. The match on
		' 'DESC_CONTROL' is therefore the same as for the other keys.
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Opretter kontrolpunkter for alle bygningsdele og detaljer i projektet' where NodeKey = 'DESC_CONTROL' ")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Opretter driftsbeskrivelser for alle bygningsdele og detaljer i projektet' where NodeKey = 'DESC_MANAGMENT'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Opretter miljøbeskrivelser for alle bygningsdele og detaljer i projektet' where NodeKey = 'DESC_ENVIRONMENT'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Opretter vejrligsforanstaltninger for alle bygningsdele og detaljer i projektet' where NodeKey = 'DESC_WEATHER'")
		' DESC_BP_LIST is the last DESC_ key given a description. The nine CP_ keys come next.
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Opretter en oversigt over alle bygningsdele og detaljer i projektet som tilhører et evt. arbejde' where NodeKey = 'DESC_BP_LIST'")
		' Nine CP_ keys are updated, from CP_EQUAL through CP_EMPTY, and every one of their texts
		' begins with 'Hvor'.
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Hvor værdien er lig med' where NodeKey = 'CP_EQUAL'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Hvor værdien indeholder teksten' where NodeKey = 'CP_CONTAINS'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Hvor værdien er ulig med' where NodeKey = 'CP_NOTEQUAL'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Hvor værdien er mindre end' where NodeKey = 'CP_LESS'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Hvor værdien er mindre end eller lig med' where NodeKey = 'CP_EQUALLESS'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Hvor værdien er større end' where NodeKey = 'CP_LARGER'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Hvor værdien er større end eller lig med' where NodeKey = 'CP_EQUALLARGER'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Hvor der findes data' where NodeKey = 'CP_NOTEMPTY'")
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Hvor der ikke findes data' where NodeKey = 'CP_EMPTY'")
		' The PT_ keys close the description updates. This text repeats the ET_PROJECT text and
		' adds a second sentence; the two keys are stored and updated separately.
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'Et projekt definerer alle faser i byggeriet, inkl. byggesagen. Et projekt bør ikke have mere end én byggesagsbeskrivelse' where NodeKey = 'PT_PROJECT'")
		' The missing space before the quote does not change the comparison. This is the last
		' statement that writes NodeDescription for keys that existed before the sub ran.
		objCalc.RunSQL(Me, "update RegistryLanguage set NodeDescription = 'En produktbank er et internt projekt hvori man kan gemme informationer for genbrug til andre projekter. En såkaldt vidensdatabase' where NodeKey ='PT_PRODUCTBANK'")
		' Expects a database where this index does not exist yet.
		' The index is not unique, so equal NodeSortOrder values remain allowed across Registry
		' rows.
		objCalc.RunSQL(Me, "Create INDEX NodeSortOrder ON Registry (NodeSortOrder)")
		' Registry rows are written before their RegistryLanguage rows, so every language row
		' below refers to a key that already exists. The seven new types sit under
		' REG_ENTERPRISETYPES with NodeSortOrder 132 to 138, in the order listed. NodeDeletable
		' and NodeDeleted are both 0, and NodeTypeKey, NodeExtraData and NodeNumber stay null.
		objCalc.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeSortOrder, NodeNumber) VALUES ('EPT_MAIN', 'REG_ENTERPRISETYPES', NULL, NULL, 0, 0, 132, NULL)")
		' Each Registry insert names all eight columns, so the values do not depend on the table's
		' column order. The NodeSortOrder index already exists at this point, so these rows are
		' entered in it as they are written.
		objCalc.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeSortOrder, NodeNumber) VALUES ('EPT_TOTAL', 'REG_ENTERPRISETYPES', NULL, NULL, 0, 0, 133, NULL)")
		objCalc.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeSortOrder, NodeNumber) VALUES ('EPT_SPRINKLER', 'REG_ENTERPRISETYPES', NULL, NULL, 0, 0, 134, NULL)")
		objCalc.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeSortOrder, NodeNumber) VALUES ('EPT_ROOFING', 'REG_ENTERPRISETYPES', NULL, NULL, 0, 0, 135, NULL)")
		objCalc.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeSortOrder, NodeNumber) VALUES ('EPT_FIRE', 'REG_ENTERPRISETYPES', NULL, NULL, 0, 0, 136, NULL)")
		objCalc.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeSortOrder, NodeNumber) VALUES ('EPT_NETWORK', 'REG_ENTERPRISETYPES', NULL, NULL, 0, 0, 137, NULL)")
		' EPT_TELEPHONY takes 138, the highest NodeSortOrder among the seven new types. A type
		' meant to sort after all of them needs a value above 138.
		objCalc.RunSQL(Me, "INSERT INTO Registry (NodeKey, ParentNodeKey, NodeTypeKey, NodeExtraData, NodeDeletable, NodeDeleted, NodeSortOrder, NodeNumber) VALUES ('EPT_TELEPHONY', 'REG_ENTERPRISETYPES', NULL, NULL, 0, 0, 138, NULL)")
		' Only a 'DK' row is written, so the new enterprise types have text in Danish only.
		' NodeShortText and NodeDescription stay null for them.
		objCalc.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_MAIN', 'DK', 'Hovedentreprise', NULL, NULL)")
		' Each of these rows pairs one of the seven Registry keys inserted above with LanguageCode
		' 'DK' and gives its displayed name in NodeText, one row per key.
		objCalc.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_TOTAL', 'DK', 'Totalentreprise', NULL, NULL)")
		objCalc.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_SPRINKLER', 'DK', 'Sprinklerentreprise', NULL, NULL)")
		objCalc.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_ROOFING', 'DK', 'Tagdækningsentreprise', NULL, NULL)")
		objCalc.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_FIRE', 'DK', 'Brandentreprise', NULL, NULL)")
		objCalc.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_NETWORK', 'DK', 'Netværksentreprise', NULL, NULL)")
		' EPT_TELEPHONY is the last of the seven new keys. After this, every new Registry row has
		' exactly one RegistryLanguage row.
		objCalc.RunSQL(Me, "INSERT INTO RegistryLanguage (NodeKey, LanguageCode, NodeText, NodeShortText, NodeDescription) VALUES ('EPT_TELEPHONY', 'DK', 'Telefonientreprise', NULL, NULL)")
		' Renames the Danish text of existing enterprise types. As with the description updates,
		' only NodeKey is matched, so rows in any other language for the same key are overwritten
		' with this text too.
		objCalc.RunSQL(Me, "UPDATE RegistryLanguage SET NodeText = 'Tømrerentreprise' WHERE NodeKey = 'EPT_CARP1'")
		' None of these keys is among the seven inserted above. Each update therefore relies on a
		' RegistryLanguage row that already exists before this sub runs.
		objCalc.RunSQL(Me, "UPDATE RegistryLanguage SET NodeText = 'Snedkerentreprise' WHERE NodeKey = 'EPT_CARP2'")
		objCalc.RunSQL(Me, "UPDATE RegistryLanguage SET NodeText = 'Inventarentreprise' WHERE NodeKey = 'EPT_INVENTORY'")
		objCalc.RunSQL(Me, "UPDATE RegistryLanguage SET NodeText = 'Betonelement montage entreprise' WHERE NodeKey = 'EPT_CONCRETEPANEL'")
		objCalc.RunSQL(Me, "UPDATE RegistryLanguage SET NodeText = 'Betonentreprise' WHERE NodeKey = 'EPT_CONCRETE'")
		objCalc.RunSQL(Me, "UPDATE RegistryLanguage SET NodeText = 'Asfaltentreprise' WHERE NodeKey = 'EPT_ASFALT'")
		objCalc.RunSQL(Me, "UPDATE RegistryLanguage SET NodeText = 'Jordentreprise' WHERE NodeKey = 'EPT_SOIL'")
		objCalc.RunSQL(Me, "UPDATE RegistryLanguage SET NodeText = 'Kloakentreprise' WHERE NodeKey = 'EPT_CLOACK'")
		' Only NodeText is changed. NodeShortText and any NodeDescription on these rows keep
		' whatever values they already had.
		objCalc.RunSQL(Me, "UPDATE RegistryLanguage SET NodeText = 'VVS-entreprise' WHERE NodeKey = 'EPT_PLUMBER'")
		objCalc.RunSQL(Me, "UPDATE RegistryLanguage SET NodeText = 'Murerentreprise' WHERE NodeKey = 'EPT_BRICKLAYER'")
		objCalc.RunSQL(Me, "UPDATE RegistryLanguage SET NodeText = 'Malerentreprise' WHERE NodeKey = 'EPT_PAINTER'")
		objCalc.RunSQL(Me, "UPDATE RegistryLanguage SET NodeText = 'Blikkenslagerentreprise' WHERE NodeKey = 'EPT_SINK'")
		objCalc.RunSQL(Me, "UPDATE RegistryLanguage SET NodeText = 'Elektrikerentreprise' WHERE NodeKey = 'EPT_EL'")
		objCalc.RunSQL(Me, "UPDATE RegistryLanguage SET NodeText = 'Ventilationsentreprise' WHERE NodeKey = 'EPT_VENT'")
		objCalc.RunSQL(Me, "UPDATE RegistryLanguage SET NodeText = 'Facadelukningsentreprise' WHERE NodeKey = 'EPT_FACADE'")
		objCalc.RunSQL(Me, "UPDATE RegistryLanguage SET NodeText = 'Fugeentreprise' WHERE NodeKey = 'EPT_JOINTS'")
		objCalc.RunSQL(Me, "UPDATE RegistryLanguage SET NodeText = 'Gulvmontageentreprise' WHERE NodeKey = 'EPT_FLOOR'")
		objCalc.RunSQL(Me, "UPDATE RegistryLanguage SET NodeText = 'Loftentreprise' WHERE NodeKey = 'EPT_SEALING'")
		' EPT_ROOF and EPT_ROOFING, inserted above, are two distinct keys. This update matches
		' only the exact key EPT_ROOF and leaves the new EPT_ROOFING row's text as inserted.
		objCalc.RunSQL(Me, "UPDATE RegistryLanguage SET NodeText = 'Tagentreprise' WHERE NodeKey = 'EPT_ROOF'")
		objCalc.RunSQL(Me, "UPDATE RegistryLanguage SET NodeText = 'Alarmentreprise' WHERE NodeKey = 'EPT_ALARM'")
		objCalc.RunSQL(Me, "UPDATE RegistryLanguage SET NodeText = 'Smedeentreprise' WHERE NodeKey = 'EPT_SMITH'")
		objCalc.RunSQL(Me, "UPDATE RegistryLanguage SET NodeText = 'Elevatorentreprise' WHERE NodeKey = 'EPT_LIFT'")
		objCalc.RunSQL(Me, "UPDATE RegistryLanguage SET NodeText = 'Skiltningentreprise' WHERE NodeKey = 'EPT_SIGNS'")
		objCalc.RunSQL(Me, "UPDATE RegistryLanguage SET NodeText = 'Rengøringsentreprise' WHERE NodeKey = 'EPT_CLEANING'")
		objCalc.RunSQL(Me, "UPDATE RegistryLanguage SET NodeText = 'Portentreprise' WHERE NodeKey = 'EPT_PORTS'")
		objCalc.RunSQL(Me, "UPDATE RegistryLanguage SET NodeText = 'Solafskærmningsentreprise' WHERE NodeKey = 'EPT_SUNSCREEN'")
		objCalc.RunSQL(Me, "UPDATE RegistryLanguage SET NodeText = 'Køkkenentreprise' WHERE NodeKey = 'EPT_KITCHEN'")
		objCalc.RunSQL(Me, "UPDATE RegistryLanguage SET NodeText = 'Betonrenoveringsentreprise' WHERE NodeKey = 'EPT_CONCRETECLEANING'")
		objCalc.RunSQL(Me, "UPDATE RegistryLanguage SET NodeText = 'Køle- og fryseanlægsentreprise' WHERE NodeKey = 'EPT_FRIDGER'")
		objCalc.RunSQL(Me, "UPDATE RegistryLanguage SET NodeText = 'Gartnerentreprise' WHERE NodeKey = 'EPT_GARDENER'")
		objCalc.RunSQL(Me, "UPDATE RegistryLanguage SET NodeText = 'Anlægsentreprise' WHERE NodeKey = 'EPT_FACILITY'")
		' EPT_STEEL is the last rename. The seven EPT_ keys inserted above are not in this list,
		' so they keep the NodeText from their inserts.
		objCalc.RunSQL(Me, "UPDATE RegistryLanguage SET NodeText = 'Stålentreprise' WHERE NodeKey = 'EPT_STEEL'")
		' RuleType receives the four-character text 'NULL' in quotes, not a database null, while
		' PropertySearchType gets a real NULL. A test for RuleType IS NULL will therefore not
		' match these rows. Every new type is non-deletable, not deleted and hidden
		' (PropertyHidden = 1). All of them share PropertySortOrder 0, so that column gives them
		' no order among themselves.
		objCalc.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, CategoryType, RuleType, PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden, PropertySearchType) VALUES ('PROP_ADVISERNAME','DT_TEXT','PCAT_SYSTEMGENERAL','NULL',0,0,0,1,NULL)")
		' Address, zip, city and country follow the adviser name as four more DT_TEXT types. All
		' five adviser types are linked only to ET_PROJECT below, at EPSortOrder 205 to 209.
		objCalc.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, CategoryType, RuleType, PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden, PropertySearchType) VALUES ('PROP_ADVISERADDRESS','DT_TEXT','PCAT_SYSTEMGENERAL','NULL',0,0,0,1,NULL)")
		objCalc.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, CategoryType, RuleType, PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden, PropertySearchType) VALUES ('PROP_ADVISERZIP','DT_TEXT','PCAT_SYSTEMGENERAL','NULL',0,0,0,1,NULL)")
		objCalc.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, CategoryType, RuleType, PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden, PropertySearchType) VALUES ('PROP_ADVISERCITY','DT_TEXT','PCAT_SYSTEMGENERAL','NULL',0,0,0,1,NULL)")
		objCalc.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, CategoryType, RuleType, PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden, PropertySearchType) VALUES ('PROP_ADVISERCOUNTRY','DT_TEXT','PCAT_SYSTEMGENERAL','NULL',0,0,0,1,NULL)")
		' The revision number is DT_TEXT. If values are compared as text, "10" sorts before "9".
		objCalc.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, CategoryType, RuleType, PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden, PropertySearchType) VALUES ('PROP_REVISIONNO','DT_TEXT','PCAT_SYSTEMGENERAL','NULL',0,0,0,1,NULL)")
		' PROP_BUILDINGCASE is linked only to ET_PROJECT, at EPSortOrder 210, the highest number
		' written in this sub.
		objCalc.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, CategoryType, RuleType, PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden, PropertySearchType) VALUES ('PROP_BUILDINGCASE','DT_TEXT','PCAT_SYSTEMGENERAL','NULL',0,0,0,1,NULL)")
		' Project date and revision date are the only DT_DATETIME types in this step; all other
		' new types are DT_TEXT.
		objCalc.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, CategoryType, RuleType, PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden, PropertySearchType) VALUES ('PROP_PROJECTDATE','DT_DATETIME','PCAT_SYSTEMGENERAL','NULL',0,0,0,1,NULL)")
		' PROP_REVIEWER is linked only to ET_PROJECT, at 201, directly after the project date.
		objCalc.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, CategoryType, RuleType, PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden, PropertySearchType) VALUES ('PROP_REVIEWER','DT_TEXT','PCAT_SYSTEMGENERAL','NULL',0,0,0,1,NULL)")
		' PROP_EXTRA1 to PROP_EXTRA3 are the only new types linked to all three entity types
		' below. Each entity type places them at EPSortOrder 202 to 204.
		objCalc.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, CategoryType, RuleType, PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden, PropertySearchType) VALUES ('PROP_EXTRA1','DT_TEXT','PCAT_SYSTEMGENERAL','NULL',0,0,0,1,NULL)")
		objCalc.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, CategoryType, RuleType, PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden, PropertySearchType) VALUES ('PROP_EXTRA2','DT_TEXT','PCAT_SYSTEMGENERAL','NULL',0,0,0,1,NULL)")
		objCalc.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, CategoryType, RuleType, PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden, PropertySearchType) VALUES ('PROP_EXTRA3','DT_TEXT','PCAT_SYSTEMGENERAL','NULL',0,0,0,1,NULL)")
		' PROP_REVISIONDATE is inserted last, after PROP_REVISIONNO. Both come before their
		' language rows and their EntityPropertyTypes rows, which reference these tag codes
		' further down.
		objCalc.RunSQL(Me, "INSERT INTO PropertyTypes (PropertyTagCode, DataType, CategoryType, RuleType, PropertyDeletable, PropertyDeleted, PropertySortOrder, PropertyHidden, PropertySearchType) VALUES ('PROP_REVISIONDATE','DT_DATETIME','PCAT_SYSTEMGENERAL','NULL',0,0,0,1,NULL)")
		' Name rows follow the PropertyTypes rows whose PropertyTagCode they use, and exist only
		' for 'DK'. DefaultUnitType, PropertyTypeValues and PropertyMask are null for all of them.
		objCalc.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, DefaultUnitType, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, PropertyMask) VALUES ('DK','PROP_ADVISERNAME',NULL, 'Rådgivernavn',NULL, NULL, NULL )")
		' The language rows come in the same order as the PropertyTypes inserts above, one 'DK'
		' row per type, thirteen in all.
		objCalc.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, DefaultUnitType, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, PropertyMask) VALUES ('DK','PROP_ADVISERADDRESS',NULL, 'Adresse',NULL, NULL, NULL )")
		' The trailing period in 'Postnr.' is part of the stored name, as is the one in 'Revisions
		' nr.' a few rows down.
		objCalc.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, DefaultUnitType, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, PropertyMask) VALUES ('DK','PROP_ADVISERZIP',NULL, 'Postnr.',NULL, NULL, NULL )")
		objCalc.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, DefaultUnitType, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, PropertyMask) VALUES ('DK','PROP_ADVISERCITY',NULL, 'By',NULL, NULL, NULL )")
		objCalc.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, DefaultUnitType, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, PropertyMask) VALUES ('DK','PROP_ADVISERCOUNTRY',NULL, 'Land',NULL, NULL, NULL )")
		objCalc.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, DefaultUnitType, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, PropertyMask) VALUES ('DK','PROP_REVISIONNO',NULL, 'Revisions nr.',NULL, NULL, NULL )")
		objCalc.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, DefaultUnitType, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, PropertyMask) VALUES ('DK','PROP_BUILDINGCASE',NULL, 'Byggesag',NULL, NULL, NULL )")
		' The default is the token '<CURRENTDATE>' rather than a fixed date. PROP_REVISIONDATE
		' uses the same token, and every other new property has a null default.
		objCalc.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, DefaultUnitType, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, PropertyMask) VALUES ('DK','PROP_PROJECTDATE',NULL, 'Projekt dato',NULL, '<CURRENTDATE>',NULL )")
		objCalc.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, DefaultUnitType, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, PropertyMask) VALUES ('DK','PROP_REVIEWER',NULL, 'Gennemlæses af',NULL, NULL, NULL )")
		' The three extras get numbered names, 'Brugerdefineret 1' to 'Brugerdefineret 3', and the
		' digit matches the one in each tag code.
		objCalc.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, DefaultUnitType, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, PropertyMask) VALUES ('DK','PROP_EXTRA1',NULL, 'Brugerdefineret 1',NULL, NULL, NULL )")
		objCalc.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, DefaultUnitType, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, PropertyMask) VALUES ('DK','PROP_EXTRA2',NULL, 'Brugerdefineret 2',NULL, NULL, NULL )")
		objCalc.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, DefaultUnitType, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, PropertyMask) VALUES ('DK','PROP_EXTRA3',NULL, 'Brugerdefineret 3',NULL, NULL, NULL )")
		' This is the last language row. PROP_REVISIONDATE was also the last PropertyTypes insert,
		' so both sequences end on the same tag.
		objCalc.RunSQL(Me, "INSERT INTO PropertyTypeLanguage (LanguageCode, PropertyTagCode, DefaultUnitType, PropertyTypeName, PropertyTypeValues, PropertyDefaultValue, PropertyMask) VALUES ('DK','PROP_REVISIONDATE',NULL, 'Revisionsdato',NULL, '<CURRENTDATE>', NULL )")
		' Project properties take EPSortOrder 200 to 210 in this sequence: date, reviewer, the
		' three extras, the five adviser fields, then building case. The project gets no revision
		' date or revision number.
		objCalc.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_PROJECT','PROP_PROJECTDATE',200)")
		' The project sequence starts at 200 with the date, and the reviewer at 201 follows it
		' directly.
		objCalc.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_PROJECT','PROP_REVIEWER',201)")
		objCalc.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_PROJECT','PROP_EXTRA1',202)")
		objCalc.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_PROJECT','PROP_EXTRA2',203)")
		objCalc.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_PROJECT','PROP_EXTRA3',204)")
		' For ET_PROJECT, 205 is the adviser name. For ET_DOCUMENT and ET_WORK, the same number
		' 205 holds the revision date.
		objCalc.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_PROJECT','PROP_ADVISERNAME',205)")
		objCalc.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_PROJECT','PROP_ADVISERADDRESS',206)")
		objCalc.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_PROJECT','PROP_ADVISERZIP',207)")
		objCalc.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_PROJECT','PROP_ADVISERCITY',208)")
		objCalc.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_PROJECT','PROP_ADVISERCOUNTRY',209)")
		' PROP_BUILDINGCASE closes the project sequence at 210. Nothing in this sub links it to
		' any other entity type.
		objCalc.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_PROJECT','PROP_BUILDINGCASE',210)")
		' Documents reuse 202 to 204 for the three extras, the same numbers the project uses,
		' followed by revision date at 205 and revision number at 206. Numbers 200 and 201 are not
		' used here. Documents get no adviser, reviewer, project-date or building-case fields.
		objCalc.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_DOCUMENT','PROP_EXTRA1',202)")
		' These rows name tags that were inserted into PropertyTypes above, which is why they are
		' written after those inserts.
		objCalc.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_DOCUMENT','PROP_EXTRA2',203)")
		objCalc.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_DOCUMENT','PROP_EXTRA3',204)")
		' Revision date at 205 comes before revision number at 206, the reverse of the order in
		' which the two types were inserted.
		objCalc.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_DOCUMENT','PROP_REVISIONDATE',205)")
		objCalc.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_DOCUMENT','PROP_REVISIONNO',206)")
		' Work documents receive exactly the same five properties and EPSortOrder values as
		' ET_DOCUMENT.
		objCalc.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_WORK','PROP_EXTRA1',202)")
		' The ET_WORK rows repeat the ET_DOCUMENT rows with only EntityType changed. An edit to
		' one set has to be repeated in the other to keep the two equal.
		objCalc.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_WORK','PROP_EXTRA2',203)")
		objCalc.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_WORK','PROP_EXTRA3',204)")
		objCalc.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_WORK','PROP_REVISIONDATE',205)")
		objCalc.RunSQL(Me, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_WORK','PROP_REVISIONNO',206)")
		' Reorders the object types to document, work, building part, detail, room, contact and
		' file, at NodeSortOrder 22 to 28. Entity types not listed here keep their current
		' NodeSortOrder.
		objCalc.RunSQL(Me, "UPDATE Registry SET NodeSortOrder = 22 WHERE NodeKey = 'ET_DOCUMENT'")
		' ET_WORK moves to 23, one after ET_DOCUMENT. Each statement sets an absolute value, so
		' the seven updates give the same result in any order. No check here keeps 22 to 28 free
		' of other Registry rows, and the non-unique index accepts equal values.
		objCalc.RunSQL(Me, "UPDATE Registry SET NodeSortOrder = 23 WHERE NodeKey = 'ET_WORK'")
		objCalc.RunSQL(Me, "UPDATE Registry SET NodeSortOrder = 24 WHERE NodeKey = 'ET_BUILDINGPART'")
		objCalc.RunSQL(Me, "UPDATE Registry SET NodeSortOrder = 25 WHERE NodeKey = 'ET_DETAIL'")
		objCalc.RunSQL(Me, "UPDATE Registry SET NodeSortOrder = 26 WHERE NodeKey = 'ET_ROOM'")
		objCalc.RunSQL(Me, "UPDATE Registry SET NodeSortOrder = 27 WHERE NodeKey = 'ET_CONTACT'")
		' ET_FILE closes the run at 28. This is the last database statement in the sub, and the
		' local alias is released right after it.
		objCalc.RunSQL(Me, "UPDATE Registry SET NodeSortOrder = 28 WHERE NodeKey = 'ET_FILE'")
		' Clears only the local reference; Entity_Location itself is left as it is.
		objCalc = Nothing
	End Sub

End Class
