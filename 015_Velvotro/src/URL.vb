' Splits a typed address into a protocol part and the rest, and exposes the host part and whether
' that host looks local. Setting Address runs FillData, which moves the protocol into mType,
' normalises the remainder, and derives mBaseAddress and mIsLAN. The getters only read those
' results. As a node it is keyed by "URL" plus a per-instance key and named by the
' protocol-qualified address.
Option Strict Off
Option Explicit On
'Represents name, description and address of a primary relation or an resource object with a unique value

Imports VB = Microsoft.VisualBasic
Imports NodeLib
<System.Runtime.InteropServices.ProgId("URL_NET.URL")> Public Class URL
    Implements INode
    '---------------------------------------------------------------------------------
    'Fields, business rules... 
    Private mAddress As String
    Private mVelvotroServerFound As Boolean
    Private mIsFavorite As Boolean
    Private mType As String
    Private mBaseAddress As String
    Private mIsLAN As Boolean
    Private mMyKey As String = Utility.Key.GetKey


#Region "Decleration"
    ''' <summary>
    ''' The getter returns the normalised address without its protocol, not the text that was set.
    ''' </summary>
    Public Property Address() As String
        Get
            Address = mAddress
        End Get
        Set(ByVal Value As String)
            mAddress = Trim(Value)
            FillData()
        End Set
    End Property

    ''' <summary>
    ''' True only until Address is first set, because FillData always leaves at least "/".
    ''' </summary>
    Public ReadOnly Property EmptyAddress() As Boolean
        Get
            EmptyAddress = VB.Len(mAddress) = 0
        End Get
    End Property

    ReadOnly Property FullAddress As String
        Get
            ' While no address is set, this returns Nothing.
            If EmptyAddress = False Then
                FullAddress = mType & "://" & mAddress
            End If
        End Get
    End Property

    Public ReadOnly Property BaseAddress() As String
        Get
            BaseAddress = mBaseAddress
        End Get
    End Property

    Public ReadOnly Property IsLAN() As Boolean
        Get
            IsLAN = mIsLAN
        End Get
    End Property
#End Region
    Private ReadOnly Property DefaultAction As Integer Implements INode.DefaultAction
        Get

        End Get
    End Property

    Private ReadOnly Property Key() As String Implements INode.Key
        Get
            Key = "URL" & mMyKey
        End Get
    End Property

    Private ReadOnly Property SecondaryKey() As String Implements INode.SecondaryKey
        Get
            SecondaryKey = "URL" & mMyKey
        End Get
    End Property

    Private ReadOnly Property Text(Optional ByVal UseLongName As Boolean = False) As String Implements INode.Name
        Get
            Text = FullAddress
        End Get
    End Property

    Private ReadOnly Property SubNodes(Optional ByVal strRole As String = "") As NodeLib.INodes Implements INode.SubNodes
        Get

        End Get
    End Property

    Private Sub FillData()
        'Does what it says, just for recurring functions:
        '--------
        mAddress = Trim(mAddress)
        Dim mLngPos As Integer
        If InStr(mAddress, "://") Then
            mLngPos = InStr(mAddress, "://")
            mType = VB.Left(mAddress, mLngPos - 1)
            mAddress = VB.Mid(mAddress, mLngPos + 3)
        ElseIf InStr(mAddress, ":/") Then
            mLngPos = InStr(mAddress, ":/")
            mType = VB.Left(mAddress, mLngPos - 1)
            mAddress = VB.Mid(mAddress, mLngPos + 2)
        ElseIf InStr(mAddress, ":") Then
            mLngPos = InStr(mAddress, ":")
            mType = VB.Left(mAddress, mLngPos - 1)
            mAddress = VB.Mid(mAddress, mLngPos + 1)
        Else
            'This means that we have no indication of protocol, thereby default to the http protocol.
            mType = "http"
        End If
        Do While InStr(mType, "/")
            mType = Replace(mType, "/", "")
        Loop
        Do While InStr(mType, " ")
            mType = Replace(mType, " ", "")
        Loop

        ' Replace swaps every space in one call, so this loop ends after one pass.
        Do While InStr(mAddress, " ")
            mAddress = Replace(mAddress, " ", "%20")
        Loop
        ' Replacing "//" in "///" leaves "//" again, so the loop repeats until only single slashes
        ' remain.
        Do While InStr(mAddress, "//")
            mAddress = Replace(mAddress, "//", "/")
        Loop
        ' The trailing slash guarantees that InStr below finds a "/", so Left never gets a
        ' negative length.
        If VB.Right(mAddress, 1) <> "/" Then
            mAddress = mAddress & "/"
        End If

        mLngPos = InStr(mAddress, "/")
        mBaseAddress = VB.Left(mAddress, mLngPos - 1)
        mIsLAN = InStr(mBaseAddress, ".") = 0
    End Sub
#Region "Methods"
    '---------------------------------------------------------------------------------
    Public Sub New()
        MyBase.New()

    End Sub

    Private Function QueryFunctionality(ByVal dwActionCode As Integer) As NodeLib.Enums.enmButtonStatus Implements INode.QueryFunctionality
    End Function
#End Region
    '*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*
End Class
