' Copies an Entities collection into a singly linked list that starts with an empty head node,
' then enumerates it a single time. The object acts as both the enumerable and its own enumerator:
' every GetEnumerator call returns the same instance, and Reset throws, so the list can be walked
' only once. MoveNext moves one shared cursor along the list. A node whose entity is Nothing, or
' the end of the list, stops the walk.
Imports System.Collections.Generic
Imports System.Collections
Public Class MinimizedMemoryCollection
    Implements IEnumerable(Of Velvotro.IEntity), IEnumerator(Of Velvotro.IEntity)

    Public Class IEntityNode
        Public mIEntity As Velvotro.IEntity
        Public mNext As IEntityNode
    End Class

    Public Sub New(ByVal entities As Velvotro.Entities)
        ' The head holds no entity. The cursor starts on it so that the first MoveNext lands on
        ' the first real entity.
        Dim node As New IEntityNode()
        mCurrentNode = node
        Dim entity As Velvotro.IEntity
        For Each entity In entities
            node.mNext = New IEntityNode()
            ' Entities are copied in the order the source yields them, each one into a new node
            ' appended to the tail.
            node.mNext.mIEntity = entity
            node = node.mNext
        Next
    End Sub

    Private mCurrentNode As IEntityNode

    Public Function GetEnumeratorGeneric() As IEnumerator(Of IEntity) Implements IEnumerable(Of IEntity).GetEnumerator
        Return Me
    End Function

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return Me
    End Function

    Public Sub Reset() Implements IEnumerator.Reset
        Throw New Exception("Enumerator cannot be reset")
    End Sub

    Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
        If mCurrentNode Is Nothing Then Return False
        ' The cursor advances even when the result is False. For example, with two entities the
        ' calls return True, True, then False, and the cursor ends as Nothing, after which
        ' MoveNext keeps returning False.
        Dim moveOK As Boolean = (Not (mCurrentNode.mNext Is Nothing OrElse mCurrentNode.mNext.mIEntity Is Nothing))
        mCurrentNode = mCurrentNode.mNext
        Return moveOK
    End Function

    Private ReadOnly Property CurrentGeneric() As IEntity Implements IEnumerator(Of IEntity).Current
        Get
            ' Before the first MoveNext this returns the head's entity, which is Nothing.
            Return mCurrentNode.mIEntity
        End Get
    End Property

    Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
        Get
            Return mCurrentNode.mIEntity
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose

    End Sub
End Class
