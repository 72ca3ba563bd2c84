''' <summary>
''' Entry points that parse HTML through CHTML. FixHTML returns the repaired markup as text, and
''' GetHTML returns the CHTML object so its elements can be walked from StartElement. GetTableInfo
''' hands its work to HTML_GetTableInfo.
''' </summary>
<System.Runtime.InteropServices.ProgId("Global_Renamed_NET.Global_Renamed")> Public Class Global_Renamed
    Public Function FixHTML(ByRef strHTML As String, Optional ByVal IgonoreHeadingStyles As Boolean = False) As String
        Dim sHTML As CHTML
        sHTML = New CHTML
        ' The flag is set before HTML is assigned, and it takes effect when HTML is read back.
        sHTML.IgnoreHeadingStyles = IgonoreHeadingStyles
        sHTML.HTML = strHTML
        FixHTML = sHTML.HTML
    End Function
    Public Function GetTableInfo(ByVal refElement As cElement) As CTableInfo
        GetTableInfo = HTML_GetTableInfo(refElement)
    End Function
    Public Function GetHTML(ByRef strHTML As String, Optional ByVal IgnoreHeadingStyles As Boolean = False) As CHTML
        Dim sHTML As CHTML
        sHTML = New CHTML
        sHTML.IgnoreHeadingStyles = IgnoreHeadingStyles
        sHTML.HTML = strHTML
        GetHTML = sHTML
    End Function
End Class
