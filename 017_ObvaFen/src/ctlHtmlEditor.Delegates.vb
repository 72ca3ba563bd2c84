' Declares delegate signatures for the partial ctlHtmlEditor class: three follow the
' sender-and-arguments event handler pattern, and two are callbacks that supply text types and
' text.
#Region "Imports"
Imports Velvotro
Imports Velvotro.Enums
Imports AxTXTextControlArray
Imports TXTextControl
#End Region

Partial Friend Class ctlHtmlEditor
    Inherits UserControl

#Region "Members"
    Public Delegate Sub RequestEntityEventHandler(ByVal Sender As Object, ByVal e As RequestEntityEventArgs)

    Public Delegate Sub DisplayChangedEventHandler(ByVal Sender As Object, ByVal e As DisplayChangedEventArgs)

    Public Delegate Sub DeletePanelEventEventHandler(ByVal Sender As Object, ByVal e As DeletePanelEventArgs)

    Public Delegate Function GetTextTypes() As Dictionary(Of String, String)

    ''' <summary>
    ''' Try-style signature: the Boolean reports whether text was found, and the text itself comes
    ''' back through the ByRef argument.
    ''' </summary>
    Public Delegate Function GetTextFromTextType(ByVal textType As String, ByRef text As String) As Boolean

#End Region

End Class
