''' <summary>
''' Pairs a node, fixed at construction and read-only afterwards, with a settable tooltip string
''' that starts empty rather than Nothing until a caller assigns one.
''' </summary>
Public Class NodeToolTipEvent
    Private mToolTip As String = ""
    Private mNode As NodeLib.INode
    Public Sub New(ByVal node As NodeLib.INode)
        mNode = node
    End Sub
    Public Property ToolTip() As String
        Get
            Return mToolTip
        End Get
        Set(ByVal Value As String)
            mToolTip = Value
        End Set
    End Property
    Public ReadOnly Property Node() As NodeLib.INode
        Get
            Return mNode
        End Get
    End Property
End Class
