' Maps the BufferTable and Users tables for LINQ to SQL and turns rich text into plain text for
' indexing. BufferTable reads rows with their database-generated id, while BufferTableWriter maps
' the same table keyed on docdata.
Imports System.Data.Linq.Mapping
<Table(Name:="BufferTable")> _
Public Class BufferTable
    <Column(IsPrimaryKey:=True, IsDbGenerated:=True, Name:="id")> Public id As Integer
    <Column(Name:="docdata")> Public docdata As String
    <Column(Name:="doccontent")> Public doccontent As String
    <Column(Name:="state")> Public state As String '(NEW,UPDATE,SYNC,DELETE)
End Class

<Table(Name:="BufferTable")> _
Public Class BufferTableWriter
    <Column(IsPrimaryKey:=True, Name:="docdata")> Public docdata As String
    <Column(Name:="doccontent")> Public doccontent As String
    <Column(Name:="state")> Public state As String '(NEW,UPDATE,SYNC,DELETE)
End Class
<Table(Name:="Users")> _
Public Class Users

    <Column(Name:="UserLogon")> Public userLogon As String
    <Column(Name:="UserPassword")> Public userPassword As String
    <Column(Name:="UserSecurityLevel")> Public userSecurityLevel As Object
End Class

Public Class TextExtractor
    Dim mRtfProcessor As Object
    Sub New()
        mRtfProcessor = New XSearch.XRTFProcessor
    End Sub

    Public Function ExtractText(ByVal text As String) As String
        Dim result As String = ""
        Try
            ' These are late-bound calls on the processor. Any failure, including input that is
            ' not rich text, returns the input unchanged.
            mRtfProcessor.LoadRichText(text)
            result = mRtfProcessor.PlainText
        Catch ex As Exception
            result = text
        End Try

        Return result
    End Function
End Class
