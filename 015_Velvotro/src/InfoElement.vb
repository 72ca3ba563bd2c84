''' <summary>
''' Pairs a value-type registry node with a value node and optional extra data. The key joins the
''' two keys with "-", so type "A" with value "B-C" and type "A-B" with value "C" both give "A-B-C".
''' </summary>
<System.Runtime.InteropServices.ProgId("InfoElement_NET.InfoElement")> _
Public Class InfoElement
    Implements NodeLib.INode

    '------------------------------------------------------------------
    'PURPOSE: Holds data for an element in an infoList
    'TAGS: OBJECT, INFOLIST, ELEMENT
    '------------------------------------------------------------------

#Region "Implementation of Interfaces"

    'PURPOSE: Unique identification of this object
    'RETURNS: string
    Public ReadOnly Property Key() As String
        Get
            'assign property
            Key = mValueType.Key & "-" & mValue.Key

            'terminate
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
            Name = mValue.NodeName

            'terminate
            Exit Property
        End Get
    End Property

    'PURPOSE: Implementation of INode method
    Private ReadOnly Property SubNodes(Optional ByVal strRole As String = "") As NodeLib.INodes Implements NodeLib.INode.SubNodes
        Get
            'terminate
            Exit Property
        End Get
    End Property

#End Region

    'RegistryNode belonging to at set of e.g. RL_OPENFORMAT, RL_APPLICATION
    Private mValueType As RegistryNode

    'RegistryNode registrynode belonging to valuetype e.g. RL_VELVOTRO
    Private mValue As RegistryNode

    'Pointer to Extradata
    Private mExtraData As Object

#Region "Implementation of Methods"

    ''' <summary>
    ''' Must run before Key or Name is read, since both dereference these registry nodes. The extra
    ''' data is kept exactly as given and may be Nothing.
    ''' </summary>
    Friend Sub x_Init(ByVal refValueType As RegistryNode, ByVal refValue As RegistryNode, ByVal vExtraData As Object)
        'save references
        mValueType = refValueType
        mValue = refValue
        mExtraData = vExtraData

        'terminate function
        Exit Sub
    End Sub

    'PURPOSE: Implementation of INode method
    Private Function QueryFunctionality(ByVal dwActionCode As Integer) As NodeLib.Enums.enmButtonStatus Implements NodeLib.INode.QueryFunctionality
        'terminate function
        Exit Function

    End Function

    Public ReadOnly Property ValueType() As RegistryNode
        Get
            'assign property
            ValueType = mValueType
        End Get
    End Property

    Public ReadOnly Property Value() As RegistryNode
        Get
            'assign property
            Value = mValue
        End Get
    End Property

    Public ReadOnly Property ExtraData() As Object
        Get
            'assign property
            ExtraData = mExtraData
        End Get
    End Property

#End Region

End Class
