Imports System.Data.Common

''' <summary>
''' A transaction class which uses Thread Local Storage to make 
''' the current connection and transaction available to every function
''' on the current thread.
''' </summary>
Public Class TransactionScope
    Implements IDisposable

    ''' <summary>
    ''' ThreadStatic gives each thread its own current scope.
    ''' </summary>
    <ThreadStatic()> Private Shared mScope As TransactionScope
    Private mTransaction As DbTransaction
    Protected mConnection As DbConnection
    Private mComplete As Boolean = False
    Private disposedValue As Boolean = False        ' To detect redundant calls

    Public Sub New(ByVal connection As DbConnection)
        ' Scopes cannot nest on one thread. A second scope throws until the first is disposed.
        If Not (mScope Is Nothing) Then
            Throw New Exception("Transaction scope is already created")
        End If
        mConnection = connection
        mTransaction = connection.BeginTransaction
        mScope = Me
    End Sub

    ''' <summary>
    ''' Get access to current transaction for any nested scopes needing it.
    ''' </summary>
    Public ReadOnly Property Transaction() As DbTransaction
        Get
            Return mTransaction
        End Get
    End Property

    ''' <summary>
    ''' Get access to current scope variable for any nested scopes needing it.
    ''' </summary>
    Private Shared ReadOnly Property Scope() As TransactionScope
        Get
            Return mScope
        End Get
    End Property

    ''' <summary>
    ''' Get access to current connection variable for any nested scopes needing it.
    ''' </summary>
    Public ReadOnly Property Connection() As DbConnection
        Get
            Return mConnection
        End Get
    End Property

    ''' <summary>
    ''' Enlists current DbCommand into the ambient transaction. This is helper method
    ''' that checks for any active ambient transaction first. Use it with DevArt classes.
    ''' </summary>
    ''' <param name="command">The command to enlist.</param>
    Public Shared Sub Enlist(ByVal command As DbCommand)
        If Not (Scope Is Nothing) Then
            ' Commands only join the transaction through this call. Without an active scope,
            ' the command's transaction is left untouched.
            command.Transaction = Scope.mTransaction
        End If
    End Sub

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' nothing to dispose which hasn't been already disposed
            End If
            ' Cleared before commit, so a later scope can start on this thread even if the
            ' commit throws.
            mScope = Nothing
            ' Commits only when complete() was called. Any other disposal rolls back.
            Try
                If (mComplete) Then
                    mTransaction.Commit()
                Else
                    mTransaction.Rollback()
                End If
            Finally
                mTransaction.Dispose()
                If mConnection.State = ConnectionState.Open Then
                    mConnection.Close()
                End If
                ' The scope owns the connection passed to it and disposes it along with the
                ' transaction.
                mConnection.Dispose()
            End Try
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    ''' <summary>
    ''' Call this as the last step of a successful unit of work, before disposal.
    ''' </summary>
    Public Sub complete()
        mComplete = True
    End Sub
End Class
