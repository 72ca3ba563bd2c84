''' <summary>
''' Summarises a TABLE start element: its border width, its row count, the cell count of its widest
''' row and the number of nested tables it holds. x_Init fills these values and the properties
''' expose them read-only. Valid is True only after x_Init is given a TABLE start tag whose scan
''' finds at least one cell.
''' </summary>
<System.Runtime.InteropServices.ProgId("CTableInfo_NET.CTableInfo")> Public Class CTableInfo
    Private Structure udtCTableInfo
        Dim Rows As Integer
        Dim Cols As Integer
        Dim Valid As Boolean
        Dim BorderSize As Integer
        Dim NoNestedTables As Integer
    End Structure
    Private m As udtCTableInfo

    Public ReadOnly Property Valid() As Boolean
        Get
            Valid = m.Valid
        End Get
    End Property

    Public ReadOnly Property BorderSize() As Integer
        Get
            BorderSize = m.BorderSize
        End Get
    End Property

    Public ReadOnly Property Rows() As Integer
        Get
            Rows = m.Rows
        End Get
    End Property
    Public ReadOnly Property Cols() As Integer
        Get
            Cols = m.Cols
        End Get
    End Property

    Public ReadOnly Property NoNestedTables() As Integer
        Get
            NoNestedTables = m.NoNestedTables
        End Get
    End Property

    ''' <summary>
    ''' Only Valid and NoNestedTables are reset at the start. When refTableElement is Nothing, is
    ''' not TABLE or is an end tag, BorderSize, Rows and Cols keep their earlier values.
    ''' </summary>
    Friend Sub x_Init(ByVal refTableElement As cElement)
        Dim tmpBorder As Object
        Dim tmpP As cElement
        Dim delX As Boolean

        Dim J As Integer
        Dim MaxCol As Integer
        Dim MaxRow As Integer


        m.NoNestedTables = 0
        m.Valid = False
        If refTableElement Is Nothing = False Then
            If refTableElement.TAG = "TABLE" Then
                If refTableElement.IsEndTag = False Then
                    'GET BORDER SIZE
                    tmpBorder = refTableElement.GetProperty("Border")
                    ' A missing Border attribute (DBNull) means a border of 1. Otherwise quotes
                    ' are stripped and Val reads the leading number, so '2' gives 2, 3px gives 3,
                    ' and none or a negative number gives 0.
                    If IsDBNull(tmpBorder) Then
                        m.BorderSize = 1
                    Else
                        tmpBorder = Replace(CStr(tmpBorder), """", "", 1, -1, CompareMethod.Binary)
                        tmpBorder = Replace(CStr(tmpBorder), "'", "", 1, -1, CompareMethod.Binary)
                        tmpBorder = Val(tmpBorder)
                        If tmpBorder > 0 Then
                            m.BorderSize = CInt(tmpBorder)
                        Else
                            m.BorderSize = 0
                        End If
                    End If

                    tmpP = refTableElement.NextElement
                    delX = False
                    Do While (delX = False)
                        'GET NO OF NESTED TABLES
                        If tmpP.TAG = "TABLE" And tmpP.IsEndTag = False Then m.NoNestedTables = m.NoNestedTables + 1

                        'GET TABLE DIMENSIONS
                        If tmpP.TwinTag Is Nothing = False Then
                            tmpP = tmpP.TwinTag
                        ElseIf tmpP.IsEndTag = False Then
                            Select Case tmpP.TAG
                                ' Each TR restarts the cell counter, and MaxCol keeps the widest
                                ' row. Rows of 2 and 3 TD give Rows 2 and Cols 3.
                                Case "TR"
                                    J = 0
                                    MaxRow = MaxRow + 1
                                Case "TD"
                                    J = J + 1
                                    If J > MaxCol Then MaxCol = J
                            End Select
                        ElseIf tmpP.TAG = "TABLE" Then
                            delX = True
                        End If
                        tmpP = tmpP.NextElement
                    Loop

                    m.Rows = MaxRow
                    m.Cols = MaxCol
                    m.Valid = (m.Cols > 0)
                End If
            End If
        End If
    End Sub
End Class
