' Supplies database connections and LINQ DataContexts for a database GUID, always passing the
' "Velvotro" application name and the public-call flag fixed when the provider is constructed.
Imports System.Data.Common
Imports System.Data.Linq

Public Class DBConnectionProvider

    Private mPublicCall As Boolean

    Public Sub New(ByVal publicCall As Boolean)
        mPublicCall = publicCall
    End Sub

    Public Function GetConnection(ByVal databaseGuid As String) As DbConnection
        Return modDataLayerFunctions.GetConnection("Velvotro", databaseGuid, "", "", "", False, "", "", -1, "", mPublicCall)
    End Function

    Public Function GetDataContext(ByVal databaseGuid As String) As DataContext

        Return New DataContext(CType(GetConnection(databaseGuid), IDbConnection))

    End Function
End Class
