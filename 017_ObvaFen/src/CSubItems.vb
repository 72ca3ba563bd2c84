Option Explicit On

Imports System.Drawing
Imports NodeLib.modCommon

''' <summary>
''' Ordered list of CSubItem for one list row, tied to its owner by ViewKey.
''' </summary>
Friend Class CSubItems
    Implements System.Collections.IEnumerable

    '*****************************************************************************
    '*  Member variables. mCol holds the subitem instances while
    '*  mKey holds the owner item key.
    '*****************************************************************************
    Private mCol As Collection
    ''' <summary>
    ''' Stays Nothing until SetViewKey is called.
    ''' </summary>
    Private mKey As String

    ' The property is used to associate the subitems with the owner view.
    Public ReadOnly Property ViewKey() As String
        Get
            ViewKey = mKey
        End Get
    End Property

    '*****************************************************************************
    '*  Allow viewing and reading of the collection.
    '*****************************************************************************
    Default Public ReadOnly Property Item(ByVal vKey As Object) As CSubItem
        Get
            ' Add stores no keys, so only a 1-based position finds an item. Any other key raises
            ' an error from Collection.
            Item = CType(mCol.Item(vKey), CSubItem)
        End Get
    End Property
    Public ReadOnly Property Count() As Integer
        Get
            ' Zero after construction, since the collection is created empty.
            Count = mCol.Count()
        End Get
    End Property

    '*****************************************************************************
    '*  Set the owner item key (necessary to use when later instructing the
    '*  control to insert the subitems).
    '*****************************************************************************
    Public Sub SetViewKey(ByVal NewKey As String)

        ' The key is not checked and replaces any earlier one.
        mKey = NewKey
    End Sub

    '*****************************************************************************
    '*  Add creates a new CSubItem instance and inserts it into the collection.
    '*****************************************************************************
    Public Sub Add(Optional ByRef initCaption As String = "", Optional ByRef initWidth As Integer = 1000, Optional ByRef initAlignment As ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft, Optional ByRef initForeColor As Integer = &H80000008, Optional ByRef initFontBold As Boolean = False)

        ' Create temporary subitem object.
        Dim subitem As New CSubItem

        ' Initialise its properties.
        subitem.x_Initialize(initCaption, initWidth, initAlignment, initForeColor, initFontBold)

        ' Add the subitem to the collection.
        mCol.Add(subitem)

    End Sub

    '*****************************************************************************
    '*  Enable the client to use a "For...Each" loop with the collection.
    '*****************************************************************************
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator

        '*****************************************************************************
        '*  Return the enumerator representing the collection.
        '*****************************************************************************
        GetEnumerator = mCol.GetEnumerator()

    End Function

    ''' <summary>
    ''' Must run before Add, Item, Count or enumeration, which all use mCol.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        ' Create the collection.
        mCol = New Microsoft.VisualBasic.Collection
    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        ' Destroy the collection.
        mCol = Nothing

    End Sub
End Class
