' Event payload naming the database that registration skipped for indexing.
Imports Velvotro

Public Class DatabaseCannotBeIndexed
    Public mDatabase As Database
    Public Sub New(ByVal database As Database)
        mDatabase = database
    End Sub
End Class
