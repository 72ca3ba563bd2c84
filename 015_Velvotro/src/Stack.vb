Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
#Region "Documentation"
'Used to store level and current sequence numbers.
#End Region
''' <summary>
''' One-based stack: slot 0 is never written and the array is kept at mCount + 1 slots, so the top
''' item is always at index mCount.
''' </summary>
<System.Runtime.InteropServices.ProgId("Stack_NET.Stack")> Public Class Stack
    '------------------------------------------------------------------------------------------

#Region "Decleration"
    Private mStack() As Object
    Private mCount As Integer
    '------------------------------------------------------------------------------------------
#End Region
#Region "Usercontrols"
    '------------------------------------------------------------------------------------------
    Public ReadOnly Property Peek() As Object
        Get
            ' On an empty stack this reads slot 0, which is never assigned, so Peek returns
            ' Nothing instead of raising an error.
            If IsReference(mStack(mCount)) Then
                Peek = mStack(mCount)
            Else
                Peek = mStack(mCount)
            End If
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Count = mCount
        End Get
    End Property
#End Region
    '------------------------------------------------------------------------------------------

#Region "Methods"

    Public Sub Push(ByVal vData As Object)
        '------------------------------------------------------------------------------------------
        'Use:           Copies the value passed into internal array.
        'Method type:   PUBLIC
        '------------------------------------------------------------------------------------------
        mCount = mCount + 1
        ' ReDim Preserve copies the whole array on every push, so each push costs time in
        ' proportion to the stack depth.
        ReDim Preserve mStack(mCount)
        If IsReference(vData) Then
            mStack(mCount) = vData
        Else
            mStack(mCount) = vData
        End If

    End Sub


    Public Function Pop() As Object
        '------------------------------------------------------------------------------------------
        'Use:           Removes the latest value from the list.
        'Method type:   PUBLIC
        '------------------------------------------------------------------------------------------
        If mCount > 0 Then
            If IsReference(mStack(mCount)) Then
                Pop = mStack(mCount)
            Else
                Pop = mStack(mCount)
            End If
            mCount = mCount - 1
            ' Shrinking the array drops the popped slot, so the stack no longer holds a reference
            ' to the popped item.
            ReDim Preserve mStack(mCount)
        Else
            ' Popping an empty stack returns Nothing and leaves Count at zero. A caller cannot
            ' tell this from a pushed Nothing, so check Count first.
            Pop = Nothing
        End If

    End Function

    Private Sub Class_Initialize_Renamed()
        '------------------------------------------------------------------------------------------
        'Use:           Initializes the stack.
        'Method type:   PRIVATE
        '------------------------------------------------------------------------------------------
        ReDim mStack(1)
        ' ReDim mStack(1) gives two slots. The first Push grows the array to two slots and stores
        ' the item at index 1.
        mCount = 0
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        '------------------------------------------------------------------------------------------
        'Use:           This function is called just before the class object is
        '               destroyed and should therefore be used as a clean up.
        'Method type:   PRIVATE
        '------------------------------------------------------------------------------------------
        'DIMENSION ARRAY TO ZERO
        Erase mStack
    End Sub
#End Region

    ''' <summary>
    ''' The array is only erased when the garbage collector finalizes the object, not when the last
    ''' reference is dropped.
    ''' </summary>
    Protected Overrides Sub Finalize()
        Class_Terminate_Renamed()
        MyBase.Finalize()
    End Sub
    '*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*
End Class
