' Holds a database's languages in a VB Collection keyed by language code and presents them as a
' node whose sub-nodes are itself. The fill path is x_PopulateFromRecordset, which turns each
' reader row into an initialized Language and adds it through x_Add. Lookups go through the
' default Item property, which passes its argument straight to Collection.Item. The node key is
' "LANGUAGES" followed by a suffix taken from Key.GetKey when the instance is created.
Imports System.Data
Imports System.Runtime.InteropServices
Imports Utility
Imports NodeLib

<ProgId("Languages_NET.Languages")> _
Public Class Languages : Implements INode, INodes, System.Collections.IEnumerable
    ''' <summary>
    ''' Key.GetKey runs once per instance during field initialization, and both node keys reuse the
    ''' result.
    ''' </summary>
    Private mMyKey As String = Key.GetKey
    Private mCol As Collection

    Default Public ReadOnly Property Item(ByVal vKey As Object) As Language
        Get
            ' vKey may be a string key or a 1-based position, as Collection.Item accepts either. A
            ' key that is missing throws instead of returning Nothing.
            Return CType(mCol.Item(vKey), Language)
        End Get
    End Property


    Private ReadOnly Property INode_Key() As String Implements INode.Key
        Get
            Return "LANGUAGES" & mMyKey
        End Get
    End Property

    Private ReadOnly Property INode_SecondaryKey() As String Implements INode.SecondaryKey
        Get
            Return "LANGUAGES" & mMyKey
        End Get
    End Property

    Private ReadOnly Property INode_NodeName(Optional ByVal UseLongName As Boolean = False) As String Implements INode.Name
        Get
            ' The display name is read from the resource named str163.
            Return My.Resources.ResourceManager.GetString("str" & CStr(163))
        End Get
    End Property

    Private ReadOnly Property INode_DefaultAction() As Integer Implements INode.DefaultAction
        Get

        End Get
    End Property

    Private ReadOnly Property INode_SubNodes(Optional ByVal strRole As String = "") As INodes Implements INode.SubNodes
        Get
            ' Returning itself lets node browsers list the languages as children of this node.
            Return Me
        End Get
    End Property


    Public ReadOnly Property Count() As Integer
        Get
            Return mCol.Count
        End Get
    End Property

    Private ReadOnly Property INodes_Count() As Integer Implements INodes.Count
        Get
            Return Count
        End Get
    End Property

    Public ReadOnly Property GetGuidMatch(ByVal vKey As Object) As INode Implements NodeLib.INodes.GetGuidMatch
        Get
            Dim LoopCount As Integer

            ' Exit Property with no value set returns Nothing when the collection is empty.
            If Me.Count = 0 Then Exit Property

            ' loop through all the objects
            ' until we find a match or the
            ' end of the collection
            For LoopCount = 1 To mCol.Count
                ' when we find a match exit the function
                If TypeOf mCol.Item(LoopCount) Is IEntity AndAlso CType(mCol.Item(LoopCount), IEntity).Key.Contains(CStr(vKey)) Then
                    ' The match is a substring test on the key. The first entry in insertion order
                    ' that is an IEntity and whose key contains vKey as text wins, even if a later
                    ' entry matches exactly.
                    Return CType(mCol.Item(LoopCount), INode)
                End If
            Next

            Return Nothing

        End Get
    End Property

    Public ReadOnly Property Contains(ByVal vKey As Object) As Boolean Implements NodeLib.INodes.Contains
        Get
            ' vKey is converted to a string, so this checks keys only and never positions.
            Return mCol.Contains(CStr(vKey))
        End Get
    End Property


    Private ReadOnly Property INodes_Item(ByVal vKey As Object) As INode Implements INodes.Item
        Get
            Return Item(vKey)
        End Get
    End Property

    Friend Sub x_Add(ByVal refLanguage As Language)

        ' The language code becomes the key, so adding a second language with the same code makes
        ' Collection.Add throw.
        mCol.Add(refLanguage, refLanguage.Key)
    End Sub

    Friend Sub x_Remove(ByRef vKey As Object)
        ' vKey may be a key or a 1-based position. Removing by position shifts the positions of
        ' later entries down by one.
        mCol.Remove(vKey)

    End Sub

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        ' Enumeration follows insertion order, which is the order of the rows read.
        Return mCol.GetEnumerator
    End Function

    Private Sub Class_Initialize_Renamed()
        'creates the collection when this class is created
        mCol = New Collection
    End Sub

    Public Sub New()
        MyBase.New()
        ' The collection is created in the constructor, so Count and Item work before any language
        ' has been added.
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        'destroys collection when this class is terminated
        mCol = Nothing
    End Sub

    Friend Sub x_PopulateFromRecordset(ByVal oRs As DataTableReader, _
                                        ByVal refDatabase As Database)
        Dim refLanguage As Language
        ' Reads rows until the reader is exhausted and then closes it, so the caller cannot reuse
        ' the reader afterwards.
        Do While oRs.Read = True
            refLanguage = New Language
            refLanguage.x_Initialize(refDatabase, _
                                    CType(oRs("LanguageCode"), String), _
                                    CType(oRs("LanguageName"), String), _
                                    CType(oRs("LanguageNameUK"), String))
            Me.x_Add(refLanguage)
        Loop
        oRs.Close()
    End Sub

    Private Function INode_QueryFunctionality(ByVal dwActionCode As Integer) As NodeLib.Enums.enmButtonStatus Implements INode.QueryFunctionality

    End Function

    Private Function INodes_Exists(ByVal refItem As INode) As Boolean Implements INodes.Exists

    End Function


End Class
