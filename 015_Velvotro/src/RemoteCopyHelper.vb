''' <summary>
''' Keeps one shared, lazily created instance that caches text values read in bulk for a set of
''' entities, so later reads are answered from memory. CollectRemoteDataForCopy queries the data
''' source once and stores each row's ValueTextBlob under a key of project, entity, property tag and
''' language joined by #. ReadTextStream rebuilds the same key and returns the cached value, or
''' Nothing. Nothing here removes entries.
''' </summary>
Public Class RemoteCopyHelper
    Private Shared sharedInstance As RemoteCopyHelper
    Private data As Hashtable = New Hashtable

    Public Shared Function Instance() As RemoteCopyHelper
        ' Uses lazy initialization.
        ' Note: this is not thread-safe.
        If sharedInstance Is Nothing Then
            sharedInstance = New RemoteCopyHelper
        End If
        Return sharedInstance
    End Function

    Public Sub CollectRemoteDataForCopy(ByVal _entitiesToCollect As Entities)

        Dim indexArray(_entitiesToCollect.Count) As String
        Dim index As Integer
        Dim _location As Location = Nothing
        Dim _project As Project = Nothing
        ' The query uses the location and project of the last entity enumerated, so all entities
        ' are expected to share them. An empty collection leaves both Nothing, and nothing is
        ' read.
        For Each ent As IEntity In _entitiesToCollect
            index += 1
            indexArray(index) = ent.EntityGUID
            _location = ent.Location
            _project = ent.Project
        Next

        If (_location Is Nothing = False) And (_project Is Nothing = False) Then
            Using rdr As System.Data.Common.DbDataReader = _location.CollectData(_project, indexArray)

            While rdr.Read

                Dim key As String
                Dim _projectGUID As String = ""
                Dim _entityGUID As String = ""
                Dim _propertyTagCode As String = ""
                Dim _languageCode As String = ""

                _projectGUID = rdr("ProjectGUID")
                _entityGUID = rdr("EntityGUID")
                _propertyTagCode = rdr("PropertyTagCode")
                _languageCode = rdr("LanguageCode")
                key = String.Format("{0}#{1}#{2}#{3}", _projectGUID, _entityGUID, _propertyTagCode, _languageCode)
                ' Hashtable.Add raises an error if the key is already cached, for example when a
                ' second row or call produces P#E#NAME#EN again.
                data.Add(key, rdr("ValueTextBlob"))

            End While
            End Using


        End If


    End Sub
    Private Shared hitCount As Integer = 0
    Public Function ReadTextStream(ByVal strProjectGUID As String, ByVal strEntityGUID As String, ByVal strPropertyTagCode As String, ByVal strLanguageCode As String, Optional ByVal fPublicCall As Boolean = False) As Object
        Dim result As Object
        Dim key As String = String.Format("{0}#{1}#{2}#{3}", strProjectGUID, strEntityGUID, strPropertyTagCode, strLanguageCode)
        If data.ContainsKey(key) Then
            hitCount += 1
            result = data.Item(key)
        Else
            result = Nothing
        End If
        Return result
    End Function

End Class
