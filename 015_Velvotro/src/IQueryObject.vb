Imports System.Runtime.InteropServices

''' <summary>
''' QueryObject here is a public member of its own and is not bound to the _IQueryObject interface.
''' </summary>
<ProgId("IQueryObject_NET.IQueryObject")> _
Public Class IQueryObject
    Implements Velvotro._IQueryObject

    '------------------------------------------------------------------
    'PURPOSE: This object contains a query object to assist in 
    '         iterative search of the ActiveXs.
    '------------------------------------------------------------------

#Region "Implementation of Interfaces"

    'Return the queryobject with the given key
    Public ReadOnly Property QueryObject(ByVal strKey As String) As Query
        Get

        End Get
    End Property
    'Recheck a query upon a deleted entity - reason for this is found in
    'Query/deletelink (May cause problems but cleans dirty entities - when we
    'Remove a link from an entity which is caught by the query - DOUBTFUL)
    Public Sub EntityDeleted(ByVal refEntity As Velvotro.IEntity) Implements Velvotro._IQueryObject.EntityDeleted

    End Sub

    'Enters any entity - should give it attributes so it is apparent what
    'entity needs to be entered
    Public Sub AddEntity(ByVal refEntity As Velvotro.IEntity) Implements Velvotro._IQueryObject.AddEntity

    End Sub
    'Delete the entire query
    Public Sub DeleteQuery(ByVal strKey As String) Implements Velvotro._IQueryObject.DeleteQuery

    End Sub

#End Region

End Class
