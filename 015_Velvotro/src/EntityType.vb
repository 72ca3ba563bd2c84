''' <summary>
''' Wraps a registry node as an entity type and owns the property types collected for it. Key and
''' SecondaryKey both return the registry node key, and SubNodes ignores the role.
''' </summary>
<System.Runtime.InteropServices.ProgId("EntityType_NET.EntityType")> _
Public Class EntityType
    Implements NodeLib.INode

    '------------------------------------------------------------------
    'PURPOSE: Represents a EntityType in Velvotro
    'TAGS: CLASS, NODE
    '------------------------------------------------------------------


#Region "Implementation of Interfaces"

    'PURPOSE: Returns the key of the EntityType
    'PARAMETERS: none
    'RETURNS: key as String
    Public ReadOnly Property Key() As String
        Get
            'assign property
            Key = mEntityType.Key

            'terminate
        End Get
    End Property

    'PURPOSE: Returns the registry node of the EntityType
    'RETURNS: RegistryNode
    Public ReadOnly Property RegistryNode() As RegistryNode
        Get
            'assign property
            RegistryNode = mEntityType
        End Get
    End Property

    'PURPOSE: Returns the PropertyTypes owned by this EntityType
    'RETURNS: PropertyTypes
    Public ReadOnly Property PropertyTypes() As PropertyTypes
        Get
            'assign property
            PropertyTypes = mPropertyTypes
        End Get
    End Property

    'PURPOSE: Implementation of INode method
    Private ReadOnly Property DefaultAction() As Integer Implements NodeLib.INode.DefaultAction
        Get
        End Get
    End Property

    'PURPOSE: Implementation of INode method
    Private ReadOnly Property Key1() As String Implements NodeLib.INode.Key
        Get
            'assign property
            Key1 = Me.Key

            'terminate
        End Get
    End Property

    'PURPOSE: Implementation of INode method
    Private ReadOnly Property SecondaryKey() As String Implements NodeLib.INode.SecondaryKey
        Get
            'assign property
            SecondaryKey = Me.Key

            'terminate
        End Get
    End Property

    'PURPOSE: Returns self-referential name
    'PARAMETERS:
    '   UseLongName as Boolean (OPTIONAL) - True if return long name, False (DEFAULT) if return short name
    'RETURNS: String
    Private ReadOnly Property Name(Optional ByVal UseLongName As Boolean = False) As String Implements NodeLib.INode.Name
        Get
            'assign property
            Name = Me.RegistryNode.NodeName

            'terminate
            Exit Property
        End Get
    End Property

    'PURPOSE: Implementation of INode method
    Private ReadOnly Property SubNodes(Optional ByVal strRole As String = "") As NodeLib.INodes Implements NodeLib.INode.SubNodes
        Get
            'assign property
            SubNodes = mPropertyTypes

            'terminate
            Exit Property
        End Get
    End Property

#End Region

#Region "Implementation of Methods"

    ''' <summary>
    ''' Must run before Key or Name is read, since both dereference the registry node stored here.
    ''' </summary>
    Friend Sub x_Init(ByVal refEntityType As RegistryNode)
        'store references
        mEntityType = refEntityType

        'terminate function
        Exit Sub

    End Sub

#End Region

#Region "Private Stuff"

    'local variable to hold reference to EntityType node
    Private mEntityType As RegistryNode

    'local variable to hold reference to Propertytypes object owned by this entitytype
    Private mPropertyTypes As PropertyTypes

    ''' <summary>
    ''' Creates the property types empty, before x_Init, so that EntityTypes.x_PopulateFromRecordset
    ''' can add to them right away.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        'create new PropertyTypes object
        mPropertyTypes = New PropertyTypes()

    End Sub
    ''' <summary>
    ''' Calling the initializer here means PropertyTypes is never Nothing on a new instance.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        'destroy propertytypes
        mPropertyTypes = Nothing

    End Sub

    'PURPOSE: Implementation of INode method
    Private Function QueryFunctionality(ByVal dwActionCode As Integer) As NodeLib.Enums.enmButtonStatus Implements NodeLib.INode.QueryFunctionality
        'terminate function
        Exit Function

    End Function
#End Region

End Class
