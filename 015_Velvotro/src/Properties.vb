' Holds a collection of Property_Renamed objects keyed by each property's Key, and offers filtered
' views and array snapshots of it. Most members work by enumerating this class itself, which walks
' the underlying Microsoft.VisualBasic.Collection in insertion order. GetSearchItems and
' GetSortItems build new Properties instances from the matching members. GetCompareData and
' x_BuildVariantArray pack per-property data into arrays and return DBNull.Value when nothing
' qualifies.
Imports KernelData.Enums
Imports Microsoft.VisualBasic.Compatibility
Imports System.Runtime.InteropServices
<ProgId("Properties_NET.Properties")> Public Class Properties
    Implements System.Collections.IEnumerable

    Private mCol As Collection
    ''' <summary>
    ''' Cached count of non-hidden properties; -1 means not yet counted.
    ''' </summary>
    Private mVisibleCount As Integer

    ''' <summary>
    ''' Reset properties and recreate collection
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub x_Reset()
        Dim o As Property_Renamed

        '//Reset properties
        For Each o In Me
            o.x_Reset()
        Next

        ' The properties are reset before the collection is replaced, so afterwards they are no
        ' longer reachable through this instance.
        mCol = New Microsoft.VisualBasic.Collection
    End Sub

    Function GetCompareData() As Object
        Dim n As Integer, p As Property_Renamed, x() As Object
        For Each p In Me
            If Not p.CompareType Is Nothing Then
                n = n + 1
                ' ReDim Preserve x(n) grows the array to n+1 slots, so slot 0 stays empty and data
                ' starts at 1. Two comparable properties give a three-slot array with entries in
                ' slots 1 and 2.
                ReDim Preserve x(n)
                x(n) = p.x_GetCompareVariantArray
            End If
        Next
        ' Turn the dynamic array into a fixed length array.
        If n = 0 Then
            GetCompareData = DBNull.Value
            Exit Function
        End If
        GetCompareData = VB6.CopyArray(x) ' Use the Copy function of VB6.
    End Function

    Function ClearBlobData()
        Dim o As Property_Renamed

        '//Reset properties
        For Each o In Me
            ' Only blob properties that already hold data are cleared; empty ones are skipped.
            If o.IsBlob And Not o.IsEmpty Then
                o.x_ClearBlobData()
            End If
        Next
    End Function

    Function GetSearchItems() As Properties
        Dim rtnProps As Properties
        Dim objProp As Property_Renamed

        ' The result holds the matching members in the same order, added under their existing
        ' keys.
        rtnProps = New Properties
        For Each objProp In Me
            If objProp.Searchable Then
                rtnProps.x_Add(objProp)
            End If
        Next
        GetSearchItems = rtnProps
    End Function

    Function GetSortItems() As Properties
        Dim rtnProps As Properties
        Dim objProp As Property_Renamed

        rtnProps = New Properties
        For Each objProp In Me
            If objProp.Sortable Then
                rtnProps.x_Add(objProp)
            End If
        Next
        GetSortItems = rtnProps
    End Function

    ''' <summary>
    ''' Kill reference between this propertiesCollection and
    ''' the held propertyTypes, to make the Garbage Collector clean up
    ''' </summary>
    ''' <remarks>Please note: An instance of Data.PropertiesCollection is NO LONGER USABLE after this Sub has been called.</remarks>
    Friend Sub x_KillReferences()
        Dim o As Property_Renamed

        For Each o In Me
            o.x_KillReferences()
        Next
    End Sub

    Default ReadOnly Property Contains(ByVal key As Object) As Boolean
        Get
            ' As the default property, instance(key) answers whether a property with that key
            ' exists, after converting the key to a String.
            Contains = mCol.Contains(CType(key, String))
        End Get
    End Property

    ReadOnly Property SearchableCount() As Integer
        Get
            Dim objProp As Property_Renamed
            Dim intTmp As Integer

            For Each objProp In Me
                If objProp.Searchable Then
                    intTmp = intTmp + 1
                End If
            Next

            Return intTmp
        End Get
    End Property

    ReadOnly Property item(ByVal vKey As Object) As Property_Renamed
        Get
            ' vKey may be a string key or a 1-based position; an unknown key raises an error from
            ' the collection rather than returning Nothing.
            item = CType(mCol.Item(vKey), Property_Renamed)
        End Get
    End Property

    ReadOnly Property visibleCount() As Integer
        Get
            Dim Prop As Property_Renamed


            '//Cache? Not dirty?
            If mVisibleCount = -1 Then
                mVisibleCount = 0
                For Each Prop In Me
                    If Prop.PropertyType.Hidden = False Then
                        mVisibleCount = mVisibleCount + 1
                    End If
                Next
            End If
            
            Return mVisibleCount

        End Get
        
    End Property

    ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count
        End Get
    End Property

    Friend Sub x_Add(ByVal refProperty As Property_Renamed)
        ' Adding a property whose Key is already present raises an error from the collection.
        mCol.Add(refProperty, refProperty.Key)
    End Sub

    Friend Sub x_Remove(ByRef vKey As Object)
        mCol.Remove(vKey)
    End Sub

    Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.GetEnumerator
    End Function

    Friend Sub x_Clear()
        ' Unlike x_Reset, this drops the held properties without resetting them.
        mCol = Nothing
        mCol = New Microsoft.VisualBasic.Collection
    End Sub

    Private Sub Class_Initialize_Renamed()
        mCol = New Microsoft.VisualBasic.Collection
        mVisibleCount = -1
    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        mCol = Nothing
    End Sub

    'NOCODETRANSLATION!!! - Problemer med GUIDS
    Friend Function x_BuildVariantArray(ByRef dwByteCount As Integer) As Object
        Dim varTmp() As Object
        Dim lngIdx As Integer, o As Property_Renamed

        '//Run through properties
        For Each o In Me
            ' Only persistable properties contribute, in the same 1-based layout as
            ' GetCompareData. dwByteCount is passed by reference to each x_PropertyData call in
            ' turn, so whatever each call does to it carries on to the next call and back to the
            ' caller.
            If o.Persistable Then
                With o
                    lngIdx = lngIdx + 1
                    ReDim Preserve varTmp(lngIdx)
                    varTmp(lngIdx) = .x_PropertyData(dwByteCount)
                End With
            End If
        Next
        If lngIdx = 0 Then
            x_BuildVariantArray = DBNull.Value
            Exit Function
        End If
        x_BuildVariantArray = VB6.CopyArray(varTmp)
    End Function

End Class
