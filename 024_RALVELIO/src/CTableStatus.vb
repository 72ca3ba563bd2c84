''' <summary>
''' Parser state for one open table in ELEMENT_FixTables. It records whether a row and a cell are
''' currently open, and keeps the table's start element so its TwinTag can be linked to the closing
''' /TABLE.
''' </summary>
<System.Runtime.InteropServices.ProgId("CTableStatus_NET.CTableStatus")> Public Class CTableStatus
    Private Structure udtCTableStatus
        Dim InRow As Boolean
        Dim InCell As Boolean
        Dim TableStartElement As cElement
    End Structure
    Private m As udtCTableStatus

    Public Property InRow() As Boolean
        Get
            InRow = m.InRow
        End Get
        Set(ByVal Value As Boolean)
            m.InRow = Value
        End Set
    End Property
    Public Property InCell() As Boolean
        Get
            InCell = m.InCell
        End Get
        Set(ByVal Value As Boolean)
            m.InCell = Value
        End Set
    End Property
    Public Property TableStartElement() As cElement
        Get
            TableStartElement = m.TableStartElement
        End Get
        Set(ByVal Value As cElement)
            m.TableStartElement = Value
        End Set
    End Property
End Class
