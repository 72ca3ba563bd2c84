Imports System.Runtime.InteropServices

''' <summary>
''' Holds the query objects of an entity for iterative searches.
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
    Public ReadOnly Property QueryObject(ByVal strKey As String) As Query Implements Velvotro._IQueryObject.QueryObject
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
