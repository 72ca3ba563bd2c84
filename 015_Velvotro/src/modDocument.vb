''' <summary>
''' Turns entities into printed output by driving an EntityDocument, which holds the shared state:
''' CurrentHeadingLevel, IncludeTexts, FinishedChaptersOnly and the Cancelled flag. The functions
''' walk chapter links, child roles or query results and pass names, revision annotations,
''' description texts and autotext XML to that object. DOCUMENT_PRINT and PRINT_BIPSDESCRIPTION
''' flatten a root's chapter tree and print each chapter as a section. PRINT_BIPSDESCRIPTION then
''' hands the linked work or document to DOCUMENT_PRINT. Chapters with a description type go through
''' DOCUMENT_PRINT_AUTOTEXT, which runs a project query and sends each hit to DOCUMENT_PRINTENTITY,
''' while ENTITY_PRINT recurses over child roles and WriteStamdataXml builds the header data XML.
''' </summary>
Module modDocument
    ''' <summary>
    ''' Print option values; 0 equals the default of the Optional dwPrintOptions parameters on the
    ''' print functions below.
    ''' </summary>
    Public Const DOCUMENT_PRINTENTITY_ALL_INFORMATION As Integer = 0
    Public Const DOCUMENT_PRINTENTITY_CONTACT_INFORMATION As Integer = 1
    ' Had to move this function from clsDocument because of a VBx bug.
    ' Calling the function moved to the doc entity directly resulted in VBx crashing.
    Function ENTITY_PRINT(ByVal refEntity As IEntity, ByVal refDocEntity As EntityDocument, Optional ByVal dwPrintOptions As Integer = 0)
        ' Could not figure out why progress bar does not update correctly. probably a VB bug. using traditional x_Progress instead.
        If refDocEntity.CurrentHeadingLevel = 1 Then
            ' Only the outermost call reports at progress level 1, since only it enters with
            ' CurrentHeadingLevel 1; nested calls enter deeper.
            refDocEntity.x_Progress(1, "Udskriver egenskaber", 20)
        End If

        ' Raised here for this entity and lowered again at the end of the function, so the
        ' caller's level is restored on a normal return.
        refDocEntity.CurrentHeadingLevel = refDocEntity.CurrentHeadingLevel + 1

        ' Writes one description entry per IncludeTexts field for this entity before any of its
        ' children are printed.
        PrintChapterProperties(refDocEntity, refEntity)

        Dim iCount As Integer, i As Integer
        Dim currentChildTypeLink As Links
        Dim childEntities As _Entities
        Dim o As IEntity
        Dim registryNode As RegistryNode
        ' Child role nodes listed under NROL_CHILDROLES in the entity type's registry info; each
        ' node's Key is used below as the link name for one kind of child.
        Dim arrEntityTypes As RegistryNodes = refEntity.EntityType.RegistryNode.InfoList.GetValues("NROL_CHILDROLES")

        ' Print things like subtasks etc.
        For Each registryNode In arrEntityTypes ' Give each type of entity in array
            ' Level 2 here means the outermost call after its own increment, so only the top
            ' entity reports per-role progress. The value spreads from 25 to 100: with three roles
            ' the steps are 25 + 75/3 = 50, then 75, then 100.
            If refDocEntity.CurrentHeadingLevel = 2 Then
                iCount = iCount + 1
                refDocEntity.x_Progress(1, "Udskriver " & registryNode.NodeName, 25 + (iCount * 75) / arrEntityTypes.Count)
            End If

            ' The flag is on only for the lookup of this role's links and is switched off right
            ' after, so other access to the base entity runs with it off.
            refEntity.BaseEntity.x_InitWithBlobData = True 'VELVOTRO-428
            currentChildTypeLink = refEntity(registryNode.Key)
            refEntity.BaseEntity.x_InitWithBlobData = False 'VELVOTRO-428

            ' A role whose lookup returns Nothing is skipped without progress or heading changes.
            If Not (currentChildTypeLink Is Nothing) Then
                childEntities = currentChildTypeLink.DistinctEntities()

                If childEntities.Count > 0 Then
                    i = 0
                    For Each o In childEntities
                        i = i + 1
                        ' Level-2 progress runs per child of this role: with four children it
                        ' reports 25, 50, 75 and 100, and it is cleared after the loop.
                        refDocEntity.x_Progress(2, "Udskriver " & o.EntityName, (i * 100) / childEntities.Count)

                        ' Together with the recursive call's own increment at its start, each
                        ' child lands two heading levels below its parent; both raises are undone
                        ' afterwards, so siblings print at the same level.
                        refDocEntity.CurrentHeadingLevel = refDocEntity.CurrentHeadingLevel + 1
                        ENTITY_PRINT(o, refDocEntity, dwPrintOptions)
                        refDocEntity.CurrentHeadingLevel = refDocEntity.CurrentHeadingLevel - 1
                    Next
                    refDocEntity.x_Progress(2, "", 0)
                End If
            End If
        Next

        refDocEntity.CurrentHeadingLevel = refDocEntity.CurrentHeadingLevel - 1

        ' Every call, nested ones included, ends by reporting 100 at level 1.
        refDocEntity.x_Progress(1, "Færdig", 100)
    End Function

    ''' <summary>
    ''' Builds a stamdata XML document: common fields first, then a bipsstamdata group for
    ''' TortalinDescription entities or a brugerstamdata group for every other entity. Missing dates
    ''' are written as Date.MinValue, which formats as 0001-01-01, and most optional fields are
    ''' emitted only when the entity or its project has the property.
    ''' </summary>
    Function WriteStamdataXml(ByVal refEntity As IEntity) As System.Xml.XmlDocument
        Dim xmlDoc As New System.Xml.XmlDocument
        Dim xmlElemParent As System.Xml.XmlElement
        Dim xmlElemChild As System.Xml.XmlElement

        xmlElemParent = xmlDoc.CreateElement("stamdata")
        xmlDoc.AppendChild(xmlElemParent)

        xmlElemChild = xmlDoc.CreateElement("arbejde")
        xmlElemChild.InnerText = refEntity.EntityName '(projektets navn)
        xmlElemParent.AppendChild(xmlElemChild)

        ' Filled from the same EntityName as arbejde, so both elements carry identical text.
        xmlElemChild = xmlDoc.CreateElement("beskrivelsestitel")
        xmlElemChild.InnerText = refEntity.EntityName '(beskrivelsens navn)
        xmlElemParent.AppendChild(xmlElemChild)

        xmlElemChild = xmlDoc.CreateElement("timestamp")
        ' SoapDateTime formats the current local time as an XML Schema dateTime string, so the
        ' timestamp reflects when the XML was built.
        xmlElemChild.InnerText = System.Runtime.Remoting.Metadata.W3cXsd2001.SoapDateTime.ToString(Date.Now) '(ISO-format for nuværende dato og tid: udskrifts-tidspunkt)
        xmlElemParent.AppendChild(xmlElemChild)

        xmlElemChild = xmlDoc.CreateElement("doctype")
        ' Taken from the runtime class name of the entity, not from a stored property.
        xmlElemChild.InnerText = refEntity.GetType.Name  '("work" eller "document")
        xmlElemParent.AppendChild(xmlElemChild)

        ' TortalinDescription entities get the publication fields; any other entity gets the user
        ' and project fields.
        If TypeOf refEntity Is TortalinDescription Then
            xmlElemChild = xmlDoc.CreateElement("bipsstamdata")
            xmlElemParent.AppendChild(xmlElemChild)

            ' xmlElemParent now points at the group element, so every later element nests inside
            ' it rather than directly under stamdata.
            xmlElemParent = xmlElemChild
            xmlElemChild = xmlDoc.CreateElement("publikationsmaaned") ' (nummer bestående af 4 cifre, årstal + måned, der definerer publikationsterminen (AAAAMM))
            Dim propertyValue As Object
            Dim loyMonth As String
            propertyValue = refEntity.Properties.Item("PROP_PUBLIKATIONSMAANED").Value
            ' A DBNull value becomes Date.MinValue, written as 0001-01-01; any other value must
            ' convert with CDate or the call throws.
            If IsDBNull(propertyValue) Then
                xmlElemChild.InnerText = Date.MinValue.ToString("yyyy-MM-dd")
            Else
                xmlElemChild.InnerText = CDate(propertyValue).ToString("yyyy-MM-dd")
            End If
            xmlElemParent.AppendChild(xmlElemChild)

            xmlElemChild = xmlDoc.CreateElement("publikationsdag") ' (2-cifret heltal)
            loyMonth = refEntity.Properties.Item("PROP_PUBLIKATIONSDAG").ValueText
            If loyMonth <> "" Then
                ' Single-digit values get a leading zero: 5 gives 05, 12 stays 12, an empty value
                ' stays empty, and text that is not an integer makes Integer.Parse throw.
                If Integer.Parse(loyMonth) <= 9 Then ' Add prefix 0 If single digit.
                    loyMonth = "0" & loyMonth
                End If
            End If
            xmlElemChild.InnerText = loyMonth
            xmlElemParent.AppendChild(xmlElemChild)

            xmlElemChild = xmlDoc.CreateElement("publikationsnummer") ' Fx “20 53”
            xmlElemChild.InnerText = refEntity.Properties.Item("PROP_BTALPREFIX").ValueText
            xmlElemParent.AppendChild(xmlElemChild)

            xmlElemChild = xmlDoc.CreateElement("isbn") ' Fx “7-499-3378-5”
            xmlElemChild.InnerText = refEntity.Properties.Item("PROP_ISBN_NO").ValueText
            xmlElemParent.AppendChild(xmlElemChild)
        Else
            ' add <brugerstamdata>
            xmlElemChild = xmlDoc.CreateElement("brugerstamdata")
            xmlElemParent.AppendChild(xmlElemChild)

            xmlElemParent = xmlElemChild

            ' add child element <entreprise>
            If TypeOf refEntity Is BuildingPart Then
                ' A BuildingPart gets the fixed text Bygningsdel; other entities get
                ' PROP_ENTERPRISE only when they have that property, and the element is left
                ' without text when its ValueText is Nothing.
                xmlElemChild = xmlDoc.CreateElement("entreprise")
                xmlElemChild.InnerText = "Bygningsdel"
                xmlElemParent.AppendChild(xmlElemChild)
            ElseIf refEntity.Properties.Contains("PROP_ENTERPRISE") Then
                xmlElemChild = xmlDoc.CreateElement("entreprise")
                If refEntity.Properties.Item("PROP_ENTERPRISE").ValueText IsNot Nothing Then
                    xmlElemChild.InnerText = refEntity.Properties.Item("PROP_ENTERPRISE").ValueText
                End If
                xmlElemParent.AppendChild(xmlElemChild)
            End If

            ' byggesag and bygherre come from the entity's project, not the entity itself, and are
            ' left out when the project lacks the property.
            If refEntity.Project.Properties.Contains("PROP_BUILDINGCASE") Then
                ' add child element <byggesag>
                xmlElemChild = xmlDoc.CreateElement("byggesag")
                xmlElemChild.InnerText = refEntity.Project.Properties.Item("PROP_BUILDINGCASE").ValueText
                xmlElemParent.AppendChild(xmlElemChild)
            End If

            If refEntity.Project.Properties.Contains("PROP_CUSTOMERNAME") Then
                ' add child element <bygherre>
                xmlElemChild = xmlDoc.CreateElement("bygherre")
                xmlElemChild.InnerText = refEntity.Project.Properties.Item("PROP_CUSTOMERNAME").ValueText
                xmlElemParent.AppendChild(xmlElemChild)
            End If

            ' add child element <firma>
            xmlElemChild = xmlDoc.CreateElement("firma")
            ' firma is written for every non-TortalinDescription entity, with empty text.
            xmlElemChild.InnerText = "" '(firma-navn)
            xmlElemParent.AppendChild(xmlElemChild)

            If refEntity.Properties.Contains("PROP_REVISIONNO") Then
                ' add child element <revisionsid>
                xmlElemChild = xmlDoc.CreateElement("revisionsid")
                xmlElemChild.InnerText = refEntity.Properties.Item("PROP_REVISIONNO").ValueText
                xmlElemParent.AppendChild(xmlElemChild)
            End If

            ' add child element <udgivelsesdato>
            xmlElemChild = xmlDoc.CreateElement("udgivelsesdato")
            ' Starts as DBNull so a project without PROP_PROJECTDATE takes the same 0001-01-01
            ' path as a stored null.
            Dim propertyValue As Object = DBNull.Value
            If refEntity.Project.Properties.Contains("PROP_PROJECTDATE") Then
                propertyValue = refEntity.Project.Properties.Item("PROP_PROJECTDATE").Value
            End If
            If (IsDBNull(propertyValue)) Then
                xmlElemChild.InnerText = Date.MinValue.ToString("yyyy-MM-dd")
            Else
                xmlElemChild.InnerText = CDate(propertyValue).ToString("yyyy-MM-dd")
            End If
            xmlElemParent.AppendChild(xmlElemChild)

            ' The revision date and the three initials fields are considered only for Work and
            ' Document entities.
            If TypeOf refEntity Is Work Or TypeOf refEntity Is Document Then
                ' add child element <revisionsdato>
                xmlElemChild = xmlDoc.CreateElement("revisionsdato")
                propertyValue = DBNull.Value
                If refEntity.Properties.Contains("PROP_REVISIONDATE") Then
                    propertyValue = refEntity.Properties.Item("PROP_REVISIONDATE").Value
                End If
                If (IsDBNull(propertyValue)) Then
                    xmlElemChild.InnerText = Date.MinValue.ToString("yyyy-MM-dd")
                Else
                    xmlElemChild.InnerText = CDate(propertyValue).ToString("yyyy-MM-dd")
                    xmlElemParent.AppendChild(xmlElemChild)
                End If

                ' add child element <udarbejdet>
                If refEntity.Properties.Contains("PROP_UDARBEJDET") Then
                    ' Each of udarbejdet, godkendt and kontrol is emitted only when the entity has
                    ' the matching property.
                    xmlElemChild = xmlDoc.CreateElement("udarbejdet")
                    xmlElemChild.InnerText = refEntity.Properties.Item("PROP_UDARBEJDET").ValueText '(initialer: bruger login med store bogstaver)
                    xmlElemParent.AppendChild(xmlElemChild)
                End If

                ' add child element <godkendt/>
                If refEntity.Properties.Contains("PROP_GODKENDT") Then
                    xmlElemChild = xmlDoc.CreateElement("godkendt")
                    xmlElemChild.InnerText = refEntity.Properties.Item("PROP_GODKENDT").ValueText '(initialer: bruger login med store bogstaver)
                    xmlElemParent.AppendChild(xmlElemChild)
                End If

                ' add child element <kontrol/>
                If refEntity.Properties.Contains("PROP_KONTROLERET") Then
                    xmlElemChild = xmlDoc.CreateElement("kontrol")
                    xmlElemChild.InnerText = refEntity.Properties.Item("PROP_KONTROLERET").ValueText '(initialer: bruger login med store bogstaver)
                    xmlElemParent.AppendChild(xmlElemChild)
                End If
            End If
        End If

        Return xmlDoc
    End Function

    ''' <summary>
    ''' Builds the stamdata XML for the entity and passes the finished document to the document
    ''' object.
    ''' </summary>
    Sub PrintStamdata(ByVal refEntity As IEntity, ByVal refDocEntity As EntityDocument)
        refDocEntity.PrintStamdata(WriteStamdataXml(refEntity))
    End Sub

    ''' <summary>
    ''' Prints every chapter under the entity's RL_DOCCHAPTER links as a name plus chapter text.
    ''' When the entity has a work type, it then prints that work or document through
    ''' DOCUMENT_PRINT, with IncludeTexts replaced by this entity type's column list. Process events
    ''' are switched off for the whole run and restored to their earlier state at the end, also
    ''' after a cancel.
    ''' </summary>
    Function PRINT_BIPSDESCRIPTION(ByVal refEntity As IEntity, ByVal refDocEntity As EntityDocument, Optional ByVal dwPrintOptions As Integer = 0)
        Dim i As Integer
        Dim pct As Short

        Dim allChaptersLinks As Links = refEntity("RL_DOCCHAPTER")
        ' FlattenLinks(True) turns the chapter tree into one list, so i and Count measure progress
        ' over chapters at every depth.
        allChaptersLinks = allChaptersLinks.FlattenLinks(True)

        'VELVOTRO-437
        Dim alreadyProcEvents = refEntity.Desktop.x_EnableProcessEvents(False)
        ' A cancel leaves the loop but still falls through to the work-type printing and the
        ' restore at the end.
        For Each chapterLink As Link In allChaptersLinks
            'L ooping through each child entity under the selected TortalinDescription entity.
            'Previously it was looping through each probably available child status
            'and childtypes, which can't be Correct in future.

            If refDocEntity.Cancelled = True Then Exit For
            ' x_NewChapter is called for every chapter, including ones the finished-only filter
            ' below leaves unprinted.
            refDocEntity.x_NewChapter(chapterLink)

            i += 1
            ' Integer division gives whole percents: with three chapters the reports are 33, 66
            ' and 100.
            pct = (i * 100 \ allChaptersLinks.Count)
            Dim tortalinText As IEntity = chapterLink.ChildEntity
            refDocEntity.x_Progress(1, tortalinText.EntityName, pct)

            ' With FinishedChaptersOnly set, only chapters whose status key is STATUS_OK are
            ' printed; otherwise all are.
            If refDocEntity.FinishedChaptersOnly = False Or chapterLink.ChildEntity.StatusType.Key = "STATUS_OK" Then
                'VELVOTRO-175
                Dim strFullEntityName = tortalinText.EntityName.Trim
                Dim strChapText = tortalinText.Properties.Item("PROP_CHAPTERTEXT").ValueText
                ' VELVOTRO-543
                Dim strName As String

                ' Trim strips digits, dots and spaces from both ends, so 2.1 Scope prints as
                ' Scope, while digits inside the name remain.
                strName = strFullEntityName.Trim("0123456789. ".ToCharArray)
                refDocEntity.PrintTORTALINDescription(strName, strChapText)
            End If
            tortalinText = Nothing
        Next
        ''Print MO Texts and E Materials.
        If refEntity.Properties.Contains("PROP_WORKTYPE") Then
            If refEntity.Properties.Item("PROP_WORKTYPE").Value IsNot Nothing Then
                ' The work type value is cast to an INode, and its Key looks up the work or
                ' document entity among the project's WorkAndDocumentEntities.
                Dim v_ID As String = DirectCast(refEntity.Properties.Item("PROP_WORKTYPE").Value, NodeLib.INode).Key
                Dim ets As Entities = refEntity.Project.WorkAndDocumentEntities
                Dim loWorkAndc4Doc As IEntity = ets.Item(v_ID)
                ' Reset include texts array
                refDocEntity.IncludeTexts.Clear()
                ' Add relevant texts to includetexts.
                For Each text As String In ZennoLio.ExportConstants.GetTortalinColumns(refEntity.EntityType.Key)
                    ' IncludeTexts was emptied first, so DOCUMENT_PRINT prints only this entity
                    ' type's columns; the list stays changed on refDocEntity afterwards.
                    refDocEntity.IncludeTexts.Add(text)
                Next
                ' This entity is passed as tortalinEntity; no revision id is given, so every
                ' chapter of the work is eligible.
                DOCUMENT_PRINT(loWorkAndc4Doc, refDocEntity, , refEntity)
            End If
        End If
        refDocEntity.x_Progress(1, "Færdig", 100)
        ' Restores the process-events state returned by the earlier call, whether it was on or
        ' off.
        refEntity.Desktop.x_EnableProcessEvents(alreadyProcEvents)
    End Function

    ''' <summary>
    ''' Prints each chapter of the document's flattened RL_DOCCHAPTER tree as a section with its
    ''' revision annotation, one description entry per IncludeTexts field and optional autotext.
    ''' When revisionIdToPrint is set, only top-level chapters with that revision number, and the
    ''' deeper chapters following them, are printed.
    ''' </summary>
    Function DOCUMENT_PRINT(ByVal refDocument As _Document, ByVal refDocEntity As EntityDocument, Optional ByVal dwPrintOptions As Integer = 0, Optional ByVal tortalinEntity As IEntity = Nothing, Optional ByVal revisionIdToPrint As String = Nothing)
        Dim eof As Boolean, pageCount As Integer
        Dim bFirstTime As Boolean

        Dim bShouldPrint As Boolean = True

        Dim artDocEntity As IEntity = refDocument

        Dim allChaptersLinks As Links = artDocEntity("RL_DOCCHAPTER")
        allChaptersLinks = allChaptersLinks.FlattenLinks(True)

        ' Process events are off for the whole loop and set back to the saved state afterwards; a
        ' cancel exits the loop but still reaches the restore.
        Dim alreadyProcEvents = artDocEntity.Desktop.x_EnableProcessEvents(False)  'VELVOTRO-437
        For Each chapterLink As Link In allChaptersLinks
            'L ooping through each child entity under the selected TortalinDescription entity.
            'Previously it was looping through each probably available child status
            'and childtypes, which can't be Correct in future.

            If refDocEntity.Cancelled = True Then Exit For
            eof = False
            refDocEntity.x_NewChapter(chapterLink)

            pageCount = pageCount + 1
            ' Integer division: with four chapters the reports are 25, 50, 75 and 100.
            Dim pct As Short = (pageCount * 100 \ allChaptersLinks.Count)

            Dim context As IEntity = chapterLink.ChildEntity
            refDocEntity.x_Progress(1, context.EntityName, pct)

            If refDocEntity.FinishedChaptersOnly = False Or chapterLink.ChildEntity.StatusType.Key = "STATUS_OK" Then
                Dim entityID As String = context.EntityGUID
                Dim entityName As String = context.EntityName

                ' The heading level is assigned from the chapter's depth in the link tree, not
                ' incremented, so each chapter gets an absolute level from 1 to 7.
                refDocEntity.CurrentHeadingLevel = DOCUMENT_CHAPTERLEVEL(chapterLink)

                ' Insert revision date and revision id
                Dim annotationDate As Date = DateTime.MinValue
                ' annotationDate stays DateTime.MinValue and annotation stays empty when the
                ' property is missing or null; both are handed to StartNewSection.
                If context.Properties.Contains("PROP_REVISIONDATE") Then
                    If Not IsDBNull(context.Properties.Item("PROP_REVISIONDATE").Value) Then
                        annotationDate = context.Properties.Item("PROP_REVISIONDATE").Value
                    End If
                End If

                Dim annotation As String = ""
                If context.Properties.Contains("PROP_REVISIONNO") Then
                    If Not IsDBNull(context.Properties.Item("PROP_REVISIONNO").Value) Then
                        annotation = context.Properties.Item("PROP_REVISIONNO").Value
                    End If
                End If

                ' VELVOTRO-661
                ' If a revision id is set, then only print this revision as first level chapters, nothing else.
                If revisionIdToPrint Is Nothing OrElse Not (refDocEntity.CurrentHeadingLevel = 1 OrElse bShouldPrint = False) OrElse
                        (annotation = revisionIdToPrint AndAlso refDocEntity.CurrentHeadingLevel = 1) Then
                    ' bShouldPrint carries over from the previous chapter in list order. With no
                    ' revision id every chapter prints. Otherwise a level-1 chapter prints only if
                    ' its revision number equals the id, and a deeper chapter keeps the decision
                    ' made before it. For id B, a level-1 chapter A and its level-2 follower are
                    ' skipped, while a level-1 chapter B and its follower print.
                    bShouldPrint = True
                Else
                    bShouldPrint = False
                End If


                ' VELVOTRO-439
                If Not bShouldPrint Then
                    ' Skipped chapters get no section at all, not an empty one.
                    Continue For
                End If

                refDocEntity.StartNewSection(entityName, refDocEntity.CurrentHeadingLevel, annotation, annotationDate, False)

                ' Lets the Windows Forms message queue be processed once per printed chapter.
                Application.DoEvents()
                refDocEntity.StartNewDescriptions()
                For Each fieldName In refDocEntity.IncludeTexts
                    Dim propkey As String = ZennoLio.ExportConstants.PropKeyFromReadDescr(fieldName)
                    Dim blobText As String = ""
                    ' Each included field is printed even when the chapter lacks it: a missing
                    ' property, or one without a blob, yields empty text.
                    If context.Properties.Contains(propkey) AndAlso context.Properties.Item(propkey).BlobExists Then
                        blobText = context.Properties.Item(propkey).ValueText
                    End If
                    refDocEntity.PrintDescriptionText(ZennoLio.ExportConstants.ColTagFromReadDescr(fieldName), blobText, entityName)
                Next
                refDocEntity.EndNewDescriptions()

                ' Starts empty; DOCUMENT_PRINT_AUTOTEXT fills it by reference, and it is inserted
                ' only when it gained a node.
                Dim autoTextRoot As New System.Xml.Linq.XDocument
                Dim maybeDescriptionType As RegistryNode = Nothing
                If context.Properties.Contains("PROP_USERDESCRIPTIONTYPE") Then
                    maybeDescriptionType = context.Properties.Item("PROP_USERDESCRIPTIONTYPE").Value
                End If

                ' Autotext is built only for a set description type other than DESC_CONTENT, and
                ' only when refDocEntity's indexer returns True for that type.
                If Not maybeDescriptionType Is Nothing AndAlso maybeDescriptionType.Key <> "DESC_CONTENT" AndAlso
                  refDocEntity(maybeDescriptionType) Then
                    DOCUMENT_PRINT_AUTOTEXT(refDocEntity, maybeDescriptionType, autoTextRoot, revisionIdToPrint)
                    If autoTextRoot.FirstNode IsNot Nothing Then
                        refDocEntity.InsertAutoText(autoTextRoot)
                    End If
                End If

                refDocEntity.EndNewSection()
            End If

            context = Nothing
            bFirstTime = False
        Next
        refDocEntity.x_Progress(1, "Færdig", 100)
        artDocEntity.Desktop.x_EnableProcessEvents(alreadyProcEvents)
    End Function

    ''' <summary>
    ''' Prints the entities a description type refers to, one heading level below the current
    ''' chapter. Project-level types print the project directly. The others map to entity types, run
    ''' the project's DOCSEARCH query with a status filter and send each match to
    ''' DOCUMENT_PRINTENTITY. autoTextXml is shared by reference with DOCUMENT_PRINTENTITY, which
    ''' appends list items to it for DESC_BP_LIST.
    ''' </summary>
    Private Sub DOCUMENT_PRINT_AUTOTEXT(ByVal refDocEntity As EntityDocument, ByVal refDescType As RegistryNode,
                                        Optional ByRef autoTextXml As System.Xml.Linq.XDocument = Nothing, Optional revisionId As String = Nothing)
        refDocEntity.CurrentHeadingLevel = refDocEntity.CurrentHeadingLevel + 1
        ' Restarts sub chapter numbering, which DOCUMENT_PRINTENTITY combines with the current
        ' chapter number.
        refDocEntity.ResetSubChapterCounter()

        Dim i As Integer
        Dim pct As Short
        Dim eof As Boolean
        Dim loEntity As IEntity
        Dim loProject As _IQueryObject
        Dim loQuery As Query

        Dim childEntityTypes As Object
        Dim limitFilterOnSelfEntityType As Boolean = False

        Select Case refDescType.Key
            Case "DESC_PROJECT", "DESC_PROJECTADDR", "DESC_ORGMAP", "DESC_PROJECTENTPRISE"
                ' Print these here, Do Not go deeper!
                DOCUMENT_PRINTENTITY(refDocEntity, refDocEntity.Entity.Project, refDescType)
                ' This path undoes the level raise itself, because the GoTo skips the decrement at
                ' the end.
                refDocEntity.CurrentHeadingLevel = refDocEntity.CurrentHeadingLevel - 1
                GoTo DoNotGoDeeper
            Case "DESC_CONTACTS"
                ' Any key not matched in this Select leaves childEntityTypes as Nothing when it
                ' reaches Initialize.
                childEntityTypes = New Object() {"ET_CONTACT"}
                'VELVOTRO-598
            Case "DESC_PROJECTENTPRISE"
                ' Do nothing
            Case "DESC_BUILDINGPART"
                childEntityTypes = New Object() {"ET_BUILDINGPART", "ET_DETAIL"}
                ' limitFilterOnSelfEntityType is read by the work filter further down.
                limitFilterOnSelfEntityType = True

            Case "DESC_ROOM"
                childEntityTypes = New Object() {"ET_ROOM"}
            Case "DESC_PRODUCTINFO"
                childEntityTypes = New Object() {"ET_BUILDINGPART"}

                'For new C4Doc description For Control And Managment
            Case "DESC_CONTROL"
                childEntityTypes = New Object() {"ET_BUILDINGPART", "ET_DETAIL"}
            Case "DESC_MANAGMENT"
                childEntityTypes = New Object() {"ET_BUILDINGPART", "ET_DETAIL"}
            Case "DESC_ENVIRONMENT"
                childEntityTypes = New Object() {"ET_BUILDINGPART", "ET_DETAIL"}

                ' VELVOTRO-175
            Case "DESC_WEATHER"
                childEntityTypes = New Object() {"ET_BUILDINGPART", "ET_DETAIL"}
            Case "DESC_BP_LIST"
                childEntityTypes = New Object() {"ET_BUILDINGPART", "ET_DETAIL"}
                limitFilterOnSelfEntityType = True

                ' Adds a liste element with type b to the still empty document, making it the root
                ' and FirstNode that DOCUMENT_PRINTENTITY appends listepunkt items to.
                Dim xmlElement = New System.Xml.Linq.XElement("liste")
                xmlElement.Add(New System.Xml.Linq.XAttribute("type", "b"))
                autoTextXml.Add(xmlElement)

        End Select

        loProject = refDocEntity.Entity.Project
        loQuery = loProject("DOCSEARCH")
        With loQuery
            ' The query's state is pushed before the filters are set and popped after the results
            ' are read.
            .PushState()

            ' The search is limited to one work only for types that set
            ' limitFilterOnSelfEntityType. A TortalinDescription uses the key of its attached work,
            ' and every other case clears the work filter.
            If TypeOf (refDocEntity.Entity) Is Work And limitFilterOnSelfEntityType Then
                .SearchWorkGUID = refDocEntity.Entity.EntityGUID
            ElseIf TypeOf refDocEntity.Entity Is TortalinDescription AndAlso
                    limitFilterOnSelfEntityType AndAlso DirectCast(refDocEntity.Entity, TortalinDescription).AttachedWork IsNot Nothing Then
                .SearchWorkGUID = DirectCast(refDocEntity.Entity, TortalinDescription).AttachedWork.Key
            Else
                .SearchWorkGUID = ""
            End If
            ' Revision-status entities search the revision statuses and others the normal ones;
            ' the draft status is added only when unfinished chapters are allowed, so
            ' finished-only on a revision searches STATUS_REVISION alone.
            If refDocEntity.Entity.StatusType.Key = "STATUS_REVISION" Or refDocEntity.Entity.StatusType.Key = "STATUS_REVISION_DRAFT" Then
                If Not refDocEntity.FinishedChaptersOnly Then
                    .StatusTypes.Add(refDocEntity.Entity.DataBase.RegistryNodes("STATUS_REVISION_DRAFT"))
                End If
                .StatusTypes.Add(refDocEntity.Entity.DataBase.RegistryNodes("STATUS_REVISION"))
            Else
                If Not refDocEntity.FinishedChaptersOnly Then
                    .StatusTypes.Add(refDocEntity.Entity.DataBase.RegistryNodes("STATUS_DRAFT"))
                End If
                .StatusTypes.Add(refDocEntity.Entity.DataBase.RegistryNodes("STATUS_OK"))
            End If
            .Initialize(False, True, childEntityTypes, False)


            .Search()
            ' An empty result ends at once; otherwise pages are read until CurrentPage reaches
            ' PageCount.
            eof = (.RecordCount = 0)
            While Not eof
                For Each loEntity In loQuery.ResultEntities 'Each found entity related To the query i2.
                    i += 1
                    ' i counts across all pages and is divided by RecordCount, so the result is
                    ' capped at 100; item 3 of 4 gives 75.
                    pct = ((i / loQuery.RecordCount) * 100)
                    If pct > 100 Then pct = 100
                    ' The finished-only filter here also accepts STATUS_REVISION, unlike the
                    ' chapter filters in this module, which accept STATUS_OK alone.
                    If refDocEntity.FinishedChaptersOnly = False Or loEntity.StatusType.Key = "STATUS_OK" Or loEntity.StatusType.Key = "STATUS_REVISION" Then
                        refDocEntity.x_Progress(2, loEntity.EntityName, pct)
                        DOCUMENT_PRINTENTITY(refDocEntity, loEntity, refDescType, autoTextXml, revisionId)
                        loEntity.Reset_Renamed()
                    End If
                Next
                If .CurrentPage < .PageCount Then
                    .NextPage()
                Else
                    eof = True
                End If
            End While
            .PopState()
            refDocEntity.x_Progress(2, "", 0)
        End With
        ' Delete query 
        Call loProject.DeleteQuery("DOCSEARCH")

        'External call to avoid going deeper into a given description.

        refDocEntity.CurrentHeadingLevel = refDocEntity.CurrentHeadingLevel - 1
' Reached directly by the project-level types, which have already lowered the heading level.
DoNotGoDeeper:

    End Sub

    ''' <summary>
    ''' Heading text for a building part. With an SfB class other than the NULLREF node, it is the
    ''' SfB number, a dot, the SfB revision number, a space and the name; for example 21, 3 and
    ''' Walls give 21.3 Walls. Otherwise it is the name alone.
    ''' </summary>
    Private Function BuildingpartSectionName(ByVal buildingPart As BuildingPart) As String
        Dim result As String
        With buildingPart
            Dim NULLREF = .Properties.Item("PROP_SFBCLASS").Value
            If NULLREF.Key <> "NULLREF" Then
                result = NULLREF.SfBNumber & "." & .Properties.Item("PROP_SFBREVISIONNO").ValueText & " " & .EntityName
            Else
                result = .EntityName
            End If
        End With
        Return result
    End Function

    ''' <summary>
    ''' For each RL_WORKDESCR link it reads the revision of the work description's parent and skips
    ''' the link when a requested revision id does not match. It then opens a section for the
    ''' building part unless the document's own entity is a building part, and prints the work
    ''' description's chapter tree.
    ''' </summary>
    Function PrintBuildingpart(ByVal refEntity As IEntity, ByVal refDocEntity As EntityDocument, Optional ByVal dwPrintOptions As Integer = 0, Optional ByVal onlyWorkDesc As Boolean = False, Optional ByVal revisionIdToPrint As String = Nothing)
        Dim workDescrLinks As Links = refEntity("RL_WORKDESCR")

        For Each workDescrLink As Link In workDescrLinks

            Dim eEntity As IEntity
            ' Revision data is taken from the parent of the child's base entity, not from the
            ' building part or the link.
            eEntity = workDescrLink.ChildEntity.BaseEntity.GetParent

            Dim annotationDate As Date = DateTime.MinValue
            Dim annotation As String = ""
            If eEntity.Properties.Contains("PROP_REVISIONNO") Then
                If Not IsDBNull(eEntity.Properties.Item("PROP_REVISIONNO").Value) Then
                    annotation = eEntity.Properties.Item("PROP_REVISIONNO").Value
                    ' The revision date is read only when a revision number is present.
                    If Not IsDBNull(eEntity.Properties.Item("PROP_REVISIONDATE").Value) Then
                        annotationDate = eEntity.Properties.Item("PROP_REVISIONDATE").Value
                    End If
                End If
            End If

            ' With no revision id every work description prints; with one, only those whose
            ' revision number equals it.
            If Not revisionIdToPrint Is Nothing AndAlso Not annotation = revisionIdToPrint Then ' VELVOTRO-661
                Continue For
            End If

            If refDocEntity.Entity.EntityType.Key <> "ET_BUILDINGPART" Then
                refDocEntity.StartNewSection(BuildingpartSectionName(refEntity), refDocEntity.CurrentHeadingLevel, annotation, annotationDate, True)
            End If

            If workDescrLink.ChildEntity.EntityType.Key = "ET_WORKDESCR" Then
                PrintBuildingpartChapters(workDescrLink.ChildEntity("RL_CHAPTER"), refDocEntity)
            End If
        Next
    End Function

    ''' <summary>
    ''' Walks a chapter link tree depth first and prints each chapter that passes the finished-only
    ''' filter as a section with its properties. Child links are visited even when their parent was
    ''' filtered out.
    ''' </summary>
    Private Sub PrintBuildingpartChapters(ByVal links As Links, ByVal refDocEntity As EntityDocument)
        For Each chapterLink As Link In links
            If refDocEntity.FinishedChaptersOnly = False Or chapterLink.ChildEntity.StatusType.Key = "STATUS_OK" Then

                Dim annotationDate As Date = DateTime.MinValue
                If chapterLink.ChildEntity.Properties.Contains("PROP_REVISIONDATE") Then
                    If Not IsDBNull(chapterLink.ChildEntity.Properties.Item("PROP_REVISIONDATE").Value) Then
                        annotationDate = chapterLink.ChildEntity.Properties.Item("PROP_REVISIONDATE").Value
                    End If
                End If

                Dim annotation As String = ""
                If chapterLink.ChildEntity.Properties.Contains("PROP_REVISIONNO") Then
                    If Not IsDBNull(chapterLink.ChildEntity.Properties.Item("PROP_REVISIONNO").Value) Then
                        annotation = chapterLink.ChildEntity.Properties.Item("PROP_REVISIONNO").Value
                    End If
                End If

                ' Outside a building-part document the chapter depth is added to the current
                ' heading level, so at level 2 a chapter with one parent gets 2 + 2 = 4. In a
                ' building-part document the depth alone sets the level.
                If refDocEntity.Entity.EntityType.Key <> "ET_BUILDINGPART" Then
                    refDocEntity.StartNewSection(chapterLink.ChildEntity.EntityName, DOCUMENT_CHAPTERLEVEL(chapterLink) + refDocEntity.CurrentHeadingLevel,
                                                annotation, annotationDate, False)
                Else
                    refDocEntity.StartNewSection(chapterLink.ChildEntity.EntityName, DOCUMENT_CHAPTERLEVEL(chapterLink),
                                            annotation, annotationDate, False)
                End If
                PrintChapterProperties(refDocEntity, chapterLink.ChildEntity)
            End If
            If chapterLink.ChildLinks.Count > 0 Then
                PrintBuildingpartChapters(chapterLink.ChildLinks, refDocEntity)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Emits one description entry per IncludeTexts field, in list order, between
    ''' StartNewDescriptions and EndNewDescriptions. A field the entity lacks, or whose property has
    ''' no blob, is printed with empty text.
    ''' </summary>
    Private Sub PrintChapterProperties(refDocEntity As EntityDocument, entity As IEntity)
        refDocEntity.StartNewDescriptions()

        For Each fieldName In refDocEntity.IncludeTexts
            If entity.Properties.Contains(ZennoLio.ExportConstants.PropKeyFromReadDescr(fieldName)) AndAlso
                    entity.Properties.Item(ZennoLio.ExportConstants.PropKeyFromReadDescr(fieldName)).BlobExists Then
                refDocEntity.PrintDescriptionText(ZennoLio.ExportConstants.ColTagFromReadDescr(fieldName),
                            entity.Properties.Item(ZennoLio.ExportConstants.PropKeyFromReadDescr(fieldName)).ValueText, entity.EntityName)
            Else
                refDocEntity.PrintDescriptionText(ZennoLio.ExportConstants.ColTagFromReadDescr(fieldName), "", entity.EntityName)
            End If
        Next

        refDocEntity.EndNewDescriptions()
    End Sub

    ''' <summary>
    ''' In control-only mode it prints just the text of the work description's DT_CP_CONTROL static
    ''' chapter, titled with that chapter's name. Otherwise it prints the work description's
    ''' RL_CHAPTER subnode tree through PrintBuildingpartChapters when that tree exists.
    ''' </summary>
    Function DOCUMENT_PRINTWORK_DOC_EXPORT(ByVal refDocEntity As EntityDocument, ByVal refRootEntity As IEntity, ByVal refWorkDescrEntity As IEntity, ByVal fControlOnly As Boolean, ByVal dwCount As Integer)
        If fControlOnly = True Then
            Dim x_SfBCategory As RegistryNode = refRootEntity.Properties.Item("PROP_SFBCLASS").Value
            refDocEntity.PrintDescriptionText(ZennoLio.ExportConstants.ColTagFromPropKey("PROP_CHAPTERTEXT"),
                MACRO_STATICCHAPTER(refWorkDescrEntity.StaticChapters, "DT_CP_CONTROL").ChildEntity.Properties.Item("PROP_CHAPTERTEXT").ValueText,
                                MACRO_STATICCHAPTER(refWorkDescrEntity.StaticChapters, "DT_CP_CONTROL").ChildEntity.EntityName)
        Else
            With DirectCast(refWorkDescrEntity, NodeLib.INode)
                If Not (.SubNodes("RL_CHAPTER")) Is Nothing Then
                    PrintBuildingpartChapters(.SubNodes("RL_CHAPTER"), refDocEntity)
                End If
            End With
        End If

    End Function
    ''' <summary>
    ''' Prints one query hit for a description type. DESC_BUILDINGPART prints its building part
    ''' sections, DESC_BP_LIST appends a listepunkt with a tekst child to the liste element at
    ''' xmlDoc's first node, and other types print nothing. For DESC_BP_LIST, xmlDoc must already
    ''' hold that liste element.
    ''' </summary>
    Function DOCUMENT_PRINTENTITY(ByVal refDocEntity As EntityDocument, ByVal refEntity As IEntity, ByVal refDescType As RegistryNode,
                                  Optional ByRef xmlDoc As System.Xml.Linq.XDocument = Nothing, Optional revisionId As String = Nothing)

        ' Generate a chapter number
        Dim entityNumber As String = ""
        ' A chapter number of x leaves entityNumber empty; otherwise chapter 4 with sub chapter
        ' counter 2 gives 4.2.
        If Not refDocEntity.CurrentChapter Is Nothing Then
            If refDocEntity.CurrentChapterNumber <> "x" Then
                entityNumber = refDocEntity.CurrentChapterNumber & "." & refDocEntity.SubChapterCounter
            End If
        End If

        If Not refDescType Is Nothing Then
            Select Case refDescType.Key
                Case "DESC_BUILDINGPART"
                    ' The revision id is passed on so PrintBuildingpart skips work descriptions
                    ' with another revision number.
                    Call PrintBuildingpart(refEntity, refDocEntity, , True, revisionId)
                Case "DESC_BP_LIST"
                    Dim refSFBCat As RegistryNode = refEntity.Properties.Item("PROP_SFBCLASS").Value
                    ' For a list item the number is replaced by the SfB number and name, such as
                    ' 21 Walls. Without an SfB class, the name is used when a chapter is current;
                    ' otherwise the text stays empty.
                    If refSFBCat.Key <> "NULLREF" Then
                        entityNumber = refSFBCat.SfBNumber & " " & refEntity.EntityName
                    Else
                        If Not refDocEntity.CurrentChapter Is Nothing Then entityNumber = refEntity.EntityName
                    End If

                    Dim i As System.Xml.Linq.XElement = xmlDoc.FirstNode
                    Dim t As New System.Xml.Linq.XElement("listepunkt")
                    Dim tekst As New System.Xml.Linq.XElement("tekst")
                    tekst.SetValue(entityNumber)
                    t.Add(tekst)
                    i.Add(t)
            End Select
        End If
    End Function

    ''' <summary>
    ''' Counts the link's ancestors and returns one more, capped at 7: a top-level link gives 1, a
    ''' link with two ancestors gives 3, and six or more ancestors give 7.
    ''' </summary>
    Function DOCUMENT_CHAPTERLEVEL(ByVal refLink As Link) As Integer
        Dim i As Integer
        While Not refLink.ParentLink Is Nothing
            refLink = refLink.ParentLink
            i += 1
        End While
        If i > 6 Then i = 6
        Return i + 1
    End Function

End Module
