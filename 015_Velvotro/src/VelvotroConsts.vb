''' <summary>
''' Entity type and property keys that the client names as constants; each holds its own key.
''' </summary>
Public NotInheritable Class VelvotroConsts
    ''' <summary>
    ''' As Public Const values, these strings are copied into each assembly that uses them when it
    ''' is compiled, so changing one means those assemblies must be rebuilt too.
    ''' </summary>
    Public Const ET_BUILDINGPART As String = "ET_BUILDINGPART"
    Public Const ET_DETAIL As String = "ET_DETAIL"
    Public Const ET_DOCUMENT As String = "ET_DOCUMENT"
    Public Const ET_WORK As String = "ET_WORK"
    Public Const ET_ROOM As String = "ET_ROOM"
    Public Const ET_CONTACT As String = "ET_CONTACT"
    Public Const ET_COMPANY As String = "ET_COMPANY"
    Public Const ET_FILE As String = "ET_FILE"
    Public Const ET_TILLAEGFRADRAG As String = "ET_TILLAEGFRADRAG"
    Public Const ET_VARIABLEYDELSER As String = "ET_VARIABLEYDELSER"
    ''' <summary>
    ''' From here on the keys carry the PROP_ prefix and name properties, while the ones above carry
    ''' ET_ and name entity types.
    ''' </summary>
    Public Const PROP_REVISION_NO As String = "PROP_REVISION_NO"
    Public Const PROP_REVISION_STATUS As String = "PROP_REVISION_STATUS"
    Public Const PROP_PARTIALLYREVIDED As String = "PROP_PARTIALLYREVIDED"
    Public Const PROP_GLOBALLYREVIDED As String = "PROP_GLOBALLYREVIDED"
End Class
