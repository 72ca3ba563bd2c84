'OBS bemærk kald af x_init..
<System.Runtime.InteropServices.ProgId("BuildingPart_NET.BuildingPart")> _
Public Class BuildingPart
    Inherits IEntityBase
    Implements NodeLib.INode
    Implements IEntity

    Public Overrides ReadOnly Property HasRevisions() As Boolean
        Get
            Return False
        End Get
    End Property

    Protected Overrides WriteOnly Property SetRevisionStatus() As String
        Set(ByVal Value As String)
            ' The Properties lookup result is used directly as the condition. The write and the
            ' immediate Save happen only when that lookup evaluates True; otherwise the status is
            ' dropped and nothing is saved. Chapter and Company write the same property with
            ' x_SetValue and do not save.
            If mEntity.Properties("PROP_REVISION_STATUS") Then
                mEntity.Properties.Item("PROP_REVISION_STATUS").Value = Value
                mEntity.Save()
            End If
        End Set
    End Property

    Protected Overloads Overrides Property Entity_AttachedToWorkDescription() As Boolean
        Get
            ' Entity_Save recomputes this flag from the first RL_WORKDESCR child and stores it on
            ' mEntity. The setter below does not touch mEntity, so assigning through this property
            ' changes nothing; only Save updates the flag.
            Return mEntity.AttachedToWorkDescription
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property


    '******************************************************************************
    ' SetAttachedWorkDescriptionName  13-09-2002
    '******************************************************************************
    Protected Overloads Overrides Property Entity_AttachedWorkDescriptionName() As String
        Get
            ' Entity_Save fills this with the attached work type's Name(False), or with an empty
            ' string when no work type is set. As with the flag above, the setter does not reach
            ' mEntity.
            Return mEntity.AttachedWorkDescriptionName
        End Get
        Set(ByVal Value As String)
        End Set
    End Property


    Private ReadOnly Property StaticChapters() As Links Implements IEntity.StaticChapters
        Get
            Return mEntity.StaticChapters
        End Get
    End Property


    '******************************************************************
    ' IEntity.HasExternalReference
    ' Description : Is entity reference external ?
    '******************************************************************
    Protected Overloads Overrides ReadOnly Property Entity_HasExternalReference() As Boolean
        Get
            Return mEntity.HasExternalReference
        End Get
    End Property

    Protected Overloads Overrides ReadOnly Property Entity_IsNew() As Boolean
        Get
            Return mEntity.IsNew
        End Get
    End Property


    '******************************************************************
    ' IEntity.GuarantyStamp   99-06-11 13:51
    '
    ' Description : Hvis en bygningsdel er rammesidret, markeres dette
    '                       med en dato, som i denne funktion kan læses.
    '
    ' Anvendes af mange, som et stykke data der går igen i alle udskrifter
    '******************************************************************
    Private ReadOnly Property GuarantyStamp() As String Implements IEntity.GuarantyStamp
        Get
            Return mEntity.GuarantyStamp
        End Get
    End Property

    '******************************************************************
    ' IEntity.ChangedBy   17-04-1999 12:14
    ' Description : Refererer til den sidst ændrende bruger
    '******************************************************************
    Private ReadOnly Property ChangedBy() As String Implements IEntity.ChangedBy
        Get
            Return mEntity.ChangedBy
        End Get
    End Property

    '******************************************************************
    ' IEntity.ChangedDate   17-04-1999 12:15
    ' Description : Reference til senestes ændringsdato for entity
    '******************************************************************
    Private ReadOnly Property ChangedDate() As String Implements IEntity.ChangedDate
        Get
            Return mEntity.ChangedDate
        End Get
    End Property

    '******************************************************************
    ' IEntity.CreatedBy   17-04-1999 12:15
    ' Description : Reference til brugeren, der oprettede entity
    '******************************************************************
    Private ReadOnly Property CreatedBy() As String Implements IEntity.CreatedBy
        Get
            Return mEntity.CreatedBy
        End Get
    End Property

    '******************************************************************
    ' IEntity.CreatedDate   17-04-1999 12:16
    ' Description : Reference til datoen for oprettelse af entity
    '******************************************************************
    Private ReadOnly Property CreatedDate() As String Implements IEntity.CreatedDate
        Get
            Return mEntity.CreatedDate
        End Get
    End Property

    ''' <summary>
    ''' Edit and preview modes are held only on the wrapped entity. These properties read and write
    ''' them straight through, so the wrapper keeps no copy of its own.
    ''' </summary>
    Private Property EditMode() As Boolean Implements IEntity.EditMode
        Get
            Return mEntity.EditMode
        End Get
        Set(ByVal Value As Boolean)
            mEntity.EditMode = Value
        End Set
    End Property

    Private Property PreviewMode() As Boolean Implements IEntity.PreviewMode
        Get
            Return mEntity.PreviewMode
        End Get
        Set(ByVal Value As Boolean)
            mEntity.PreviewMode = Value
        End Set
    End Property

    Private ReadOnly Property IsRoot() As Boolean Implements IEntity.IsRoot
        Get
            Return mEntity.IsRoot
        End Get
    End Property

    '******************************************************************
    ' IEntity.EntityDescription 09-03-01
    '
    ' Description : To be used as description, the replace for EntityName some time..
    ' Can it be used also for altering entity name everywhere..
    '******************************************************************
    Private ReadOnly Property EntityDescription() As String Implements IEntity.EntityDescription
        Get
            Return mEntity.EntityDescription
        End Get
    End Property


    ''' <summary>
    ''' Implements IEntity.Children by reading mEntity.Children for the role, with one exception. If
    ''' "RL_WORKDESCR" is asked for and the part has no such child, one is created on the spot,
    ''' named after the part's EntityName, and the role is read again. Every other role, including
    ''' the default empty string, is returned as found, even when it is empty. Reading this property
    ''' can therefore change the entity.
    ''' </summary>
    Private Overloads ReadOnly Property SubEntity(Optional ByVal strRoleKey As String = "") As Links Implements IEntity.Children
        Get
            Dim Temp As Links
            Dim mychild As Link

            Temp = mEntity.Children(strRoleKey)

            'OBS store hack her..
            'Hvis der kaldes en 1.niveau record, og denne ikke eksisterer,
            'skal den oprettes her og nu...
            'OBS det grimme hack..

            If strRoleKey = "RL_WORKDESCR" And Temp.Count = 0 Then
                ' CreateChild gets Nothing as its second argument. The new link's ChildEntity is
                ' then named through PROP_NAME, which must exist on the work-description type.
                mychild = mEntity.CreateChild("RL_WORKDESCR", Nothing)
                mychild.ChildEntity.Properties.Item("PROP_NAME").Value = mEntity.EntityName
                ' The role is read again instead of reusing Temp, so the returned collection is
                ' the one mEntity now holds, including the new child.
                Temp = mEntity.Children(strRoleKey)
            End If

            Return Temp
        End Get
    End Property

    Private ReadOnly Property DataBase() As Database Implements IEntity.DataBase
        Get
            Return mEntity.DataBase
        End Get
    End Property

    Private ReadOnly Property EntityType() As EntityType Implements IEntity.EntityType
        Get
            Return mEntity.EntityType
        End Get
    End Property

    Private ReadOnly Property IsDirty() As Boolean Implements IEntity.IsDirty
        Get
            Return mEntity.IsDirty
        End Get
    End Property

    ''' <summary>
    ''' DefaultAction, SubNodes and QueryFunctionality are all answered by MACRO_INODE(mEntity), not
    ''' by this class.
    ''' </summary>
    Private ReadOnly Property DefaultAction() As Integer Implements NodeLib.INode.DefaultAction
        Get
            Return MACRO_INODE(mEntity).DefaultAction
        End Get
    End Property

    ''' <summary>
    ''' Returns the Key member reached through Me, which this private member exposes as INode.Key.
    ''' </summary>
    Private ReadOnly Property mKey() As String Implements NodeLib.INode.Key
        Get
            Return Me.Key
        End Get
    End Property

    Private ReadOnly Property SubNodes(Optional ByVal strRole As String = "") As NodeLib.INodes Implements NodeLib.INode.SubNodes
        Get
            Return MACRO_INODE(mEntity).SubNodes(strRole)
        End Get
    End Property

    '******************************************************************
    ' IEntity.GetPrintOptions  26-04-1999 08:49
    '
    ' Description : Lister tilgængelige udskrivningsmuligheder op
    '******************************************************************
    Protected Overloads Overrides Function Entity_GetPrintOptions() As NodeLib.Nodes
        ' A fresh list is built on every call, holding a single option initialised as "OPT1" with
        ' the "PRINTOPTION" tag. Chapter and Company instead return the wrapped entity's own print
        ' options.
        Dim mOptions As New NodeLib.Nodes
        Dim mOption As New NodeLib.Node
        mOption.Init("OPT1", "BPS - Arbejdsbeskrivelser", 1, "PRINTOPTION", Nothing)
        mOptions.Add(mOption)
        Return mOptions
    End Function

    '******************************************************************
    ' IEntity.PrintEntity   26-04-1999 08:49
    ' Status      : OK
    ' Description : Udskriver en bygningsdel
    '******************************************************************
    Protected Overloads Overrides Function Entity_PrintEntity(ByVal refEntityDocument As EntityDocument, Optional ByVal dwPrintOptions As Integer = 0, Optional ByVal revisionId As String = Nothing) As Object
        Dim objEntityType As Type = Me.GetType
        ' Master data is written to the document first, then the building part itself. Only the
        ' second call receives dwPrintOptions, with False and Nothing for its remaining arguments.
        modDocument.PrintStamdata(Me, refEntityDocument)
        modDocument.PrintBuildingpart(Me, refEntityDocument, dwPrintOptions, False, Nothing)
    End Function

    '******************************************************************
    ' IEntity.AddChild  22-04-1999 10:00
    ' Status      : OK
    ' Description : Tilføjer et element til entity..
    '******************************************************************
    Private Function AddChild(ByVal refItem As NodeLib.INode) As Link Implements IEntity.AddChild
        ' Adding children, fetching the node and looking up text are all delegated to mEntity with
        ' no checks in this class.
        Return mEntity.AddChild(refItem)
    End Function

    '******************************************************************
    ' IEntity.Node  11-05-98 10:24
    ' Status      : OK
    ' Returns     : Entitets relateret nod
    '******************************************************************
    Private Function Node() As NodeLib.Node Implements IEntity.Node
        Return mEntity.Node
    End Function


    '******************************************************************
    ' IEntity.LookupText  22-04-1999 10:02
    ' Status      : OK
    ' Description : Finder webbartaget til indsættelse..
    '******************************************************************
    Private Function LookupText(ByVal strTagKey As String) As Object Implements IEntity.LookupText
        Return mEntity.LookupText(strTagKey)
    End Function

    '******************************************************************
    ' IEntity.Duplicate  16-10-2002
    ' Status      : OK
    '******************************************************************
    Protected Overloads Overrides Function Entity_Duplicate() As IEntity
        ' PROP_EXTERNALREFERENCE and PROP_EXTERNALLOCATION are blanked on this part before
        ' duplicating, so the copy starts without them. The blanked values remain on this part as
        ' well, and no Save is called here.
        Me.DeleteExternalProperties()
        Return mEntity.Duplicate
    End Function

    '******************************************************************
    ' IEntity.MakeRevision  16-10-2002
    ' Status      : OK
    '******************************************************************
    Protected Overloads Overrides Function Entity_MakeRevision(Optional ByVal revisionName As String = "", Optional ByVal revisionDate As Date = #12:00:00 AM#, Optional ByVal refSegmentEntityKeys As System.Collections.Generic.ICollection(Of String) = Nothing) As IEntity
        ' The name, date and segment keys are passed on to the entity.
        Return mEntity.MakeRevision(revisionName, revisionDate, refSegmentEntityKeys)
    End Function

    Private Sub mEntity_ChildRoleChanged(ByVal strRole As String)
        ' Asks the desktop stored in mDesktop to redraw this part for the changed role, with only
        ' the fifth flag set to True.
        mDesktop.RedrawItem_Renamed(Me, False, False, False, False, True, strRole)
    End Sub

#Region " Object system "

    ' BuildingPart.Class_Initialize
    '-------------------------------------------------------------------------------
    ' Purpose:  Prepares BuildingPart for use
    '-------------------------------------------------------------------------------
    Private Sub Class_Initialize_Renamed()
        ' The wrapped Entity is built with mEventManager and bound by x_Init to "ET_BUILDINGPART"
        ' with "PROP_SFBCLASS" as the third argument. Because this class has Handles clauses on
        ' mEntity, assigning the field here connects PropertyChanged and QueryTopObjectReference
        ' to this object.
        mEntity = New Entity(mEventManager)
        mEntity.x_Init(True, "ET_BUILDINGPART", "PROP_SFBCLASS", False)
    End Sub

    Public Sub New(ByVal desktop As Desktop, ByVal eventManager As EventManager)
        ' The base constructor runs first. mDesktop is then stored for the ChildRoleChanged
        ' redraws, and only after that is the wrapped entity created.
        MyBase.New(desktop, eventManager)
        mDesktop = desktop
        Class_Initialize_Renamed()
    End Sub


#End Region

#Region "  New SQL setup "

    '******************************************************************************
    ' x_SetEntity  19-03-2002
    '******************************************************************************
    Friend Overloads Sub x_SetEntity(ByVal refEntity As IEntity)
        ' Replaces the wrapped entity with the BaseEntity of the given one. Since mEntity carries
        ' Handles clauses, the event handlers move to the new entity and stop listening to the one
        ' created in the constructor.
        mEntity = refEntity.BaseEntity
    End Sub

#End Region

    '******************************************************************************
    ' BuildingPart.Delete
    ' Status : Do
    '******************************************************************************
#Region "Delete"

    Protected Overloads Overrides Function Entity_Delete() As Object
        ' Cleanup runs only for parts not yet in "STATUS_DELETED". External references are removed
        ' first, because DeleteExternalProperties then blanks PROP_EXTERNALREFERENCE, which
        ' DeleteExternalReferences needs to read. The Save persists the blanked values before
        ' Delete runs. A part already in that status goes straight to Delete, and Delete's result
        ' is returned in both cases.
        If mEntity.StatusType.Key <> "STATUS_DELETED" Then
            DeleteExternalReferences()
            DeleteExternalProperties()
            mEntity.Save()
        End If
        Return mEntity.Delete()
    End Function

#End Region

    '******************************************************************************
    ' BuildingPart.Clone
    ' Status : Do
    '******************************************************************************
#Region "Clone"

    Protected Overloads Overrides Function Entity_Clone(ByRef DestProject As Project) As Clone
        ' As in Entity_Duplicate, the external properties are blanked on this part before cloning
        ' into DestProject, so the clone does not carry them.
        Me.DeleteExternalProperties()
        Return mEntity.Clone(DestProject)
    End Function

#End Region

    '******************************************************************************
    ' BuildingPart.Save
    ' Status : Do
    ' Bemærkninger : brugervejledning:
    ' Dette underprogram er gemme-funktionen for bygningsdelen. Desuden
    ' samler SFB-klassen i entiteten, og tildeler et nyt SFB-revisionsnummer!
    '******************************************************************************
#Region "Save"

    Protected Overloads Overrides Function Entity_Save() As Boolean
        ' SFB numbering runs only when the entity has a PROP_SFBREVISIONNO property. The
        ' work-description flag further down is updated in every case.
        If Not mEntity.Properties.Item("PROP_SFBREVISIONNO") Is Nothing Then
            Dim toSfbReference As RegistryNode
            Dim toSfbReferenceNumber As String
            Dim descriptionNumber As String

            ' PROP_SFBCLASS must hold a RegistryNode, or the cast fails. Its Key is the reference
            ' number handed to GetNewSfbRevision.
            toSfbReference = CType(mEntity.Properties.Item("PROP_SFBCLASS").Value, RegistryNode)
            toSfbReferenceNumber = toSfbReference.Key

            ' A DBNull revision number means none has been assigned yet, or that
            ' mEntity_PropertyChanged reset it after a class change. In that case a new number is
            ' requested from the entity's Location for this class key. An existing number is kept
            ' from save to save.
            If IsDBNull(mEntity.Properties.Item("PROP_SFBREVISIONNO").Value) Then
                mEntity.Properties.Item("PROP_SFBREVISIONNO").Value = mEntity.Location.GetNewSfbRevision(mEntity, toSfbReferenceNumber, 1)
            End If

            ' A node named "Ingen reference" gives an empty description. Otherwise the description
            ' is the SfB number, a dot, the revision text, a space, and the node name with its
            ' leading SfB number cut off. Example: SfBNumber "21", revision "3" and NodeName "21
            ' Walls" give Mid = " Walls", so the result is "21.3  Walls" with two spaces.
            If toSfbReference.NodeName <> "Ingen reference" Then
                descriptionNumber = toSfbReference.SfBNumber
                ' With an empty SfB number, Mid starts at position 1 and keeps the whole node
                ' name. NodeName "Walls" with revision "3" gives "3 Walls".
                If Len(descriptionNumber) = 0 Then
                    mEntity.Properties.Item("PROP_DESCRIPTION").Value = mEntity.Properties.Item("PROP_SFBREVISIONNO").ValueText & " " & Mid(toSfbReference.NodeName, Len(toSfbReference.SfBNumber) + 1)
                Else
                    mEntity.Properties.Item("PROP_DESCRIPTION").Value = descriptionNumber & "." & mEntity.Properties.Item("PROP_SFBREVISIONNO").ValueText & " " & Mid(toSfbReference.NodeName, Len(toSfbReference.SfBNumber) + 1)
                End If
            Else
                mEntity.Properties.Item("PROP_DESCRIPTION").Value = ""
            End If
        End If

        'Hvis vi har organiseret en arbejdsbeskrivelse,
        'skal den flagges som sidende på bygningsdelen:
        'denne bliver brugt i formulartjekket....
        Dim workDescrLinks As Links
        workDescrLinks = mEntity.Children("RL_WORKDESCR")

        ' Reads the first work description straight from Children and bypasses the creation in
        ' SubEntity, so when none exists the flag is cleared. The flag follows whether its
        ' PROP_WORKTYPE is set.
        If workDescrLinks.Count > 0 AndAlso Not mEntity.Children("RL_WORKDESCR").Item(1).ChildEntity.Properties.Item("PROP_WORKTYPE").Value Is Nothing Then
            mEntity.AttachedToWorkDescription = True
            ' The work type value is cast to NodeLib.INode, so it must implement that interface;
            ' its Name(False) becomes the stored name.
            mEntity.AttachedWorkDescriptionName = CType(mEntity.Children("RL_WORKDESCR").Item(1).ChildEntity.Properties.Item("PROP_WORKTYPE").Value, NodeLib.INode).Name(False)
        Else
            mEntity.AttachedToWorkDescription = False
            mEntity.AttachedWorkDescriptionName = ""
        End If

        ' The description, flag and name are all set on mEntity before this single Save writes
        ' them together.
        Return mEntity.Save
    End Function

    Private Sub mEntity_PropertyChanged(ByVal refProperty As Property_Renamed) Handles mEntity.PropertyChanged
        ' A new name is copied to PROP_NAME of the first RL_WORKDESCR child reached through
        ' Me("RL_WORKDESCR"). This keeps it in step with SubEntity, which names a freshly created
        ' work description after the part.
        If refProperty.PropertyType.Key = "PROP_NAME" Then
            Me("RL_WORKDESCR").Item(1).ChildEntity.Properties.Item("PROP_NAME").Value = refProperty.ValueText
        End If

        ' A change of SFB class resets the revision number to DBNull unless the new reference's
        ' Key is "NULLREF". The next Entity_Save then requests a fresh number for the new class.
        ' The reset needs PROP_SFBREVISIONNO to exist.
        If refProperty.PropertyType.Key = "PROP_SFBCLASS" Then
            If mEntity.Properties.Item("PROP_SFBREVISIONNO") Is Nothing = False Then
                If refProperty.Value.Key <> "NULLREF" Then
                    mEntity.Properties.Item("PROP_SFBREVISIONNO").Value = DBNull.Value
                End If
            End If
        End If
    End Sub

#End Region

    Private Sub mEntity_QueryTopObjectReference(ByRef refTopEntity As IEntity) Handles mEntity.QueryTopObjectReference
        ' Answers the wrapped entity's query with this BuildingPart, so anything asking the entity
        ' for its top object gets the wrapper and its overrides rather than the bare Entity.
        refTopEntity = Me
    End Sub

    Private Function xQueryFunctionality(ByVal dwActionCode As Integer) As NodeLib.Enums.enmButtonStatus Implements NodeLib.INode.QueryFunctionality
        Return MACRO_INODE(mEntity).QueryFunctionality(dwActionCode)
    End Function

    ''' <summary>
    ''' PROP_EXTERNALREFERENCE holds IDs, each ended by "*". Every ID is passed, together with the
    ''' project's PROP_EXTERNALXMLLOCATION text, to the Location's delete call. For example,
    ''' "A1*B2*" deletes "A1" and then "B2". Text after the last "*" is not processed, and a value
    ''' without any "*" deletes nothing.
    ''' </summary>
    Private Sub DeleteExternalReferences()
        If mEntity.Properties("PROP_EXTERNALREFERENCE") Then
            If VarType(mEntity.Properties.Item("PROP_EXTERNALREFERENCE").Value) <> VariantType.Null Then
                Dim lIndex, lnextIndex As Integer
                Dim myExternalReference As String
                myExternalReference = mEntity.Properties.Item("PROP_EXTERNALREFERENCE").ValueText

                lIndex = 1
                lnextIndex = InStr(1, myExternalReference, "*", CompareMethod.Text)

                While lnextIndex > 0
                    ' The project's location property is checked on every pass. When it is absent,
                    ' the ID is skipped but the scan still moves on.
                    If CType(mEntity.Project, IEntity).Properties("PROP_EXTERNALXMLLOCATION") Then
                        mEntity.Location.DeleteVelvotroID(CType(mEntity.Project, IEntity).Properties.Item("PROP_EXTERNALXMLLOCATION").ValueText, Mid(myExternalReference, lIndex, lnextIndex - lIndex))
                    End If
                    ' lIndex moves just past the separator found, and the next search starts
                    ' there. So Mid from lIndex for lnextIndex - lIndex characters is always the
                    ' text between two separators, or from the start up to the first one.
                    lIndex = lnextIndex + 1
                    lnextIndex = InStr(lIndex, myExternalReference, "*", CompareMethod.Text)
                End While
            End If
        End If
    End Sub

    ''' <summary>
    ''' Replaces the external reference and location with empty strings only when the property
    ''' exists and its value is not Null; Null values stay Null. Once blanked,
    ''' DeleteExternalReferences finds no IDs, which is why Entity_Delete calls it first.
    ''' </summary>
    Private Sub DeleteExternalProperties()
        If mEntity.Properties("PROP_EXTERNALREFERENCE") Then
            If VarType(mEntity.Properties.Item("PROP_EXTERNALREFERENCE").Value) <> VariantType.Null Then
                mEntity.Properties.Item("PROP_EXTERNALREFERENCE").Value = ""
            End If
        End If
        If mEntity.Properties("PROP_EXTERNALLOCATION") Then
            If VarType(mEntity.Properties.Item("PROP_EXTERNALLOCATION").Value) <> VariantType.Null Then
                mEntity.Properties.Item("PROP_EXTERNALLOCATION").Value = ""
            End If
        End If
    End Sub

End Class
