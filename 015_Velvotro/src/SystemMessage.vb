' Holds one message to be passed up the node tree: its text, a free-form tag and a message type.
' It joins the node library through INode, keyed by "SM" plus a key drawn once per instance, and
' named by the message text. The constructor takes the key first and then sets defaults. After
' that, x_Init can overwrite text, tag and type, and ChangeMessageType can alter the type later.
Option Strict On
Option Explicit On


Imports NodeLib ' Application node library
Imports EntityType = Velvotro.Enums.enmEntityType ' Velvotro EntityTypes

#Region "Decleration"
'This object represent a system message that should be returned up the
'tree and on to the outside World.
#End Region
<System.Runtime.InteropServices.ProgId("SystemMessage_NET.SystemMessage")> Public Class SystemMessage
    Implements INode
    Private mMessage As String
    Private mTag As Object
    Private mMessageType As Velvotro.Enums.enmMessageType
#Region "Usercontrols"
    ''' <summary>
    ''' Set from Utility.Key.GetKey in the constructor and not reassigned anywhere in this class, so
    ''' Key keeps the same value for the object's lifetime.
    ''' </summary>
    Private mKey As String
    Public Property Message() As String
        Get
            Message = mMessage
        End Get
        Set(ByVal Value As String)
            mMessage = Value
        End Set
    End Property

    Public Property Tag() As Object
        Get
            Tag = mTag
        End Get
        Set(ByVal Value As Object)
            mTag = Value
        End Set
    End Property

    Private ReadOnly Property DefaultAction As Integer Implements NodeLib.INode.DefaultAction
        Get

        End Get
    End Property

    ''' <summary>
    ''' Key and SecondaryKey return the same "SM"-prefixed string, so either lookup identifies this
    ''' message in the same way.
    ''' </summary>
    Private ReadOnly Property Key() As String Implements NodeLib.INode.Key
        Get
            Key = "SM" & mKey
        End Get
    End Property

    Private ReadOnly Property SecondaryKey() As String Implements NodeLib.INode.SecondaryKey
        Get
            SecondaryKey = "SM" & mKey
        End Get
    End Property

    ''' <summary>
    ''' UseLongName is ignored; the node's name is always the current message text.
    ''' </summary>
    Private ReadOnly Property Text(Optional ByVal UseLongName As Boolean = False) As String Implements INode.Name
        Get
            Text = mMessage
        End Get
    End Property

    Private ReadOnly Property SubNodes(Optional ByVal strRole As String = "") As NodeLib.INodes Implements NodeLib.INode.SubNodes
        Get

        End Get
    End Property
#End Region

    Private Sub Class_Initialize_Renamed()
        ' The default text comes from the resource named "str169", built as 100 + 69. It stays
        ' until x_Init or the Message setter replaces it.
        mMessage = My.Resources.ResourceManager.GetString("str" & CStr(100 + 69))
        mMessageType = Enums.enmMessageType.mtNormal
        mTag = ""
    End Sub
    Public Sub New()
        MyBase.New()
        mKey = Utility.Key.GetKey
        Class_Initialize_Renamed()
    End Sub

    Private Function QueryFunctionality(ByVal dwActionCode As Integer) As NodeLib.Enums.enmButtonStatus Implements INode.QueryFunctionality
    End Function


    ''' <summary>
    ''' vTag is passed by reference but only read. It is stored through the Tag property rather than
    ''' the field, which here has the same effect.
    ''' </summary>
    Friend Sub x_Init(ByVal strMessage As String, ByRef vTag As Object, ByVal dwMessageType As Enums.enmMessageType)
        'Initializes the object for usage
        mMessage = strMessage
        Tag = vTag
        mMessageType = dwMessageType
    End Sub

    Public Sub ChangeMessageType(ByVal dwNewMessageType As Enums.enmMessageType)
        'Changes the type of messages after assignment of class
        mMessageType = dwNewMessageType
    End Sub


    '-------------------------Properties-----------------------------------------------------
    Public ReadOnly Property MessageType() As Velvotro.Enums.enmMessageType
        Get
            MessageType = mMessageType
        End Get
    End Property

    '-------------------------Interface------------------------------------------------------
End Class
