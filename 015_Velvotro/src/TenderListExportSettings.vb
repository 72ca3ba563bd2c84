' Carries the choices for exporting a tender list: the target file path, two inclusion flags that
' start out True, and the enterprise node fixed at construction. It also relays export progress,
' because each assignment to ProgressStatus raises ProgressUpdateEvent so listeners can read the
' new value. Validation follows IDataErrorInfo, with every per-property check routed through
' GetValidationError.
Imports System.Runtime.CompilerServices

Public Class TenderListExportSettings
    Implements System.ComponentModel.IDataErrorInfo

    Public Property FilePath As String
    Public Property MedtagIkkePrisbaerende As Boolean = True
    Public Property MedtagIkkeAfsluttede As Boolean = True
    Private _enterpriseNode As EnprepriseNode
    Public ReadOnly Property EntrepriseNode As EnprepriseNode
        Get
            Return Me._enterpriseNode
        End Get
    End Property

    ''' <summary>
    ''' This is the only constructor, so every instance gets its enterprise node once and exposes it
    ''' read-only.
    ''' </summary>
    Public Sub New(enterpriseNode As EnprepriseNode)
        Me._enterpriseNode = enterpriseNode
    End Sub

    Private _progressStatus As Double = 0
    Public Property ProgressStatus As Double
        Set(value As Double)
            Me._progressStatus = value
            RaiseEvent ProgressUpdateEvent()
        End Set
        Get
            Return Me._progressStatus
        End Get
    End Property

#Region "PROPERTY VALIDATION METHODS"

    Public ReadOnly Property [Error] As String Implements System.ComponentModel.IDataErrorInfo.Error
        Get
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property Item(ByVal propertyName As String) As String Implements System.ComponentModel.IDataErrorInfo.Item
        Get
            Return GetValidationError(propertyName)
        End Get
    End Property

    ''' <summary>
    ''' Only names listed here count towards IsValid. With the array empty, the loop never runs and
    ''' IsValid returns True.
    ''' </summary>
    Private Shared ReadOnly ValidatedProperties As String() = {}
    Public ReadOnly Property IsValid As Boolean
        Get
            For Each [property] As String In ValidatedProperties
                If GetValidationError([property]) IsNot Nothing Then
                    Return False
                End If
            Next
            Return True
        End Get
    End Property

    ' Checks whether a property has an error (and what the error is)
    Private Function GetValidationError(ByVal propertyName As String) As String
        ' Returns Nothing, meaning no error, for any property name. IsValid and the IDataErrorInfo
        ' indexer both treat Nothing as the no-error value.
        Dim error_ As String = Nothing

        Return error_
    End Function

#End Region

#Region "EVENTS"
    ' ######################################################################################
    ' ######################################################################################
    Public Event ProgressUpdateEvent()
    ' ######################################################################################
    ' ######################################################################################
#End Region
End Class
