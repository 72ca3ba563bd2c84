' Node is a tree item whose key, optional secondary key, name, integer ID and optional tag are set
' by Init, and which owns a Nodes collection of children. Init must run before AddSubNode, because
' only Init creates that collection; calling Init again replaces it with an empty one.
Option Strict On

<System.Runtime.InteropServices.ProgId("Node_NET.Node")> _
Public Class Node
    Implements INode

    Private mKey As String
    Private mSecondaryKey As String
    Private mName As String

    Private mSubNodes As Nodes

    Private mID_Renamed As Integer

    Private mNodeTag As Object


    ''' <summary>
    ''' An omitted initID becomes 0, and an omitted or Nothing vTag leaves any earlier Tag
    ''' untouched.
    ''' </summary>
    Public Sub Init(ByVal Key As String, ByVal Name As String, _
                    Optional ByRef initID As Integer = Nothing, _
                    Optional ByRef vTag As Object = Nothing, _
                    Optional ByVal secondaryKey As String = Nothing)

        mKey = Key
        mSecondaryKey = secondaryKey
        mName = Name
        mID_Renamed = initID
        mSubNodes = New Nodes()

        If Not IsNothing(vTag) Then
            Tag = vTag
        End If
    End Sub


    Public ReadOnly Property ID() As Integer
        Get
            ID = mID_Renamed
        End Get
    End Property

    Public Property Tag() As Object
        Get
            If IsReference(mNodeTag) Then
                Tag = mNodeTag
            Else
                Tag = mNodeTag
            End If
        End Get
        Set(ByVal Value As Object)
            If IsReference(Value) And Not TypeOf Value Is String Then
                mNodeTag = Value
            ElseIf IsReference(Value) Then
                mNodeTag = Value
            Else
                mNodeTag = Value
            End If
        End Set
    End Property

    Private ReadOnly Property INode_DefaultAction() As Integer Implements INode.DefaultAction
        Get

        End Get
    End Property

    Public ReadOnly Property Key() As String Implements INode.Key
        Get
            Key = mKey
        End Get
    End Property

    Public ReadOnly Property SecondaryKey() As String Implements INode.SecondaryKey
        Get
            SecondaryKey = mSecondaryKey
        End Get
    End Property

    ''' <summary>
    ''' UseLongName is ignored, so both forms return the name given to Init.
    ''' </summary>
    Public ReadOnly Property Name(Optional ByVal UseLongName As Boolean = False) As String Implements INode.Name
        Get
            Name = mName
        End Get
    End Property

    ''' <summary>
    ''' Protected, so outside callers reach the children only through INode; it returns the live
    ''' collection, so later AddSubNode calls show up in it.
    ''' </summary>
    Protected ReadOnly Property SubNodes(Optional ByVal strRole As String = "") As INodes Implements INode.SubNodes
        Get
            SubNodes = mSubNodes
        End Get
    End Property

    ''' <summary>
    ''' Nodes keys children by their Key, so adding two children with the same Key throws.
    ''' </summary>
    Public Sub AddSubNode(ByVal node As INode)
        mSubNodes.Add(node)
    End Sub

    Public Overridable Function QueryFunctionality(ByVal dwActionCode As Integer) As Enums.enmButtonStatus Implements INode.QueryFunctionality

    End Function

End Class
