''' <summary>
''' Declares Winsock and kernel32 entry points, the error codes and record layouts they use, and
''' helpers for working with their results. The native calls hand back raw Integer addresses and
''' signed 16- and 32-bit numbers. The four conversion functions map such numbers to and from their
''' unsigned meaning. StringFromPointer reads an ANSI string found at a returned address. The module
''' keeps no state between calls.
''' </summary>
Module modWinsock
    ''' <summary>
    ''' INADDR_NONE widens to the Integer -1, the same bits inet_addr returns when it cannot parse
    ''' an address.
    ''' </summary>
    Public Const INADDR_NONE As Short = -1
    Public Const SOCKET_ERROR As Short = -1
    Public Const WSABASEERR As Short = 10000
    Public Const WSAEFAULT As Integer = 10014
    Public Const WSAEINVAL As Integer = 10022
    Public Const WSAEINPROGRESS As Integer = 10036
    Public Const WSAENETDOWN As Integer = 10050
    Public Const WSASYSNOTREADY As Integer = 10091
    Public Const WSAVERNOTSUPPORTED As Integer = 10092
    Public Const WSANOTINITIALISED As Integer = 10093
    Public Const WSAHOST_NOT_FOUND As Short = 11001
    Public Const WSADESCRIPTION_LEN As Short = 257
    Public Const WSASYS_STATUS_LEN As Short = 129
    Public Const WSATRY_AGAIN As Short = 11002
    Public Const WSANO_RECOVERY As Short = 11003
    Public Const WSANO_DATA As Short = 11004
    ''' <summary>
    ''' OFFSET_4 is 2^32 and MAXINT_4 the largest Integer; OFFSET_2 and MAXINT_2 are the 16-bit
    ''' counterparts used by the Short conversions.
    ''' </summary>
    Private Const OFFSET_4 As Double = 4294967296.0#
    Private Const MAXINT_4 As Double = 2147483647
    Private Const OFFSET_2 As Integer = 65536
    Private Const MAXINT_2 As Short = 32767
    ' структура WSADATA
    Public Structure WSAData
        Dim wVersion As Short
        Dim wHighVersion As Short
        ''' <summary>
        ''' The fixed sizes make the two character arrays occupy exactly 257 and 129 slots inline,
        ''' so the fields after them land at the offsets WSAStartup writes to.
        ''' </summary>
        <VBFixedString(WSADESCRIPTION_LEN), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=WSADESCRIPTION_LEN)> _
            Public szDescription() As Char
        <VBFixedString(WSASYS_STATUS_LEN), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=WSASYS_STATUS_LEN)> _
            Public szSystemStatus() As Char
        Dim iMaxSockets As Short
        Dim iMaxUdpDg As Short
        Dim lpVendorInfo As Integer
    End Structure
    'структура HOSTENT
    Public Structure HOSTENT
        ''' <summary>
        ''' Pointer-valued fields are held as Integer addresses; hAddrList points to a list of
        ''' address pointers, each address hLength bytes long.
        ''' </summary>
        Dim hName As Integer
        Dim hAliases As Integer
        Dim hAddrType As Short
        Dim hLength As Short
        Dim hAddrList As Integer
    End Structure
    'структура PROTOENT
    Public Structure protoent
        Dim p_name As String
        Dim p_aliases As Integer 'указатель на массив указателей на строки
        Dim p_proto As Integer 'текущий номер протокола
    End Structure
    'структура SERVENT
    Public Structure servent
        Dim s_name As Integer
        Dim s_aliases As Integer
        Dim s_port As Short
        Dim s_proto As Integer
    End Structure
    ''' <summary>
    ''' WSAStartup fills lpWSAD; the Winsock lookup functions below expect it to have succeeded
    ''' first, and WSACleanup releases what it set up.
    ''' </summary>
    Public Declare Function WSAStartup Lib "ws2_32.dll" ( _
                       ByVal wVR As Integer, _
                       ByRef lpWSAD As WSAData) As Integer
    Public Declare Function WSACleanup Lib "ws2_32.dll" () As Integer
    Public Declare Function gethostbyaddr Lib "ws2_32.dll" ( _
                       ByRef addr As Integer, _
                       ByVal addr_len As Integer, _
                       ByVal addr_type As Integer) As Integer
    ''' <summary>
    ''' Returns the address of a HOSTENT record, or 0 when the lookup fails.
    ''' </summary>
    Public Declare Function gethostbyname Lib "ws2_32.dll" ( _
                       ByVal host_name As String) As Integer
    Public Declare Function gethostname Lib "ws2_32.dll" ( _
                       ByVal host_name As String, _
                       ByVal namelen As Integer) As Integer
    Public Declare Function getservbyname Lib "ws2_32.dll" ( _
                            ByVal serv_name As String, ByVal proto As String) As Integer
    Public Declare Function getprotobynumber Lib "ws2_32.dll" ( _
                           ByVal proto As Integer) As Integer
    Public Declare Function getprotobyname Lib "ws2_32.dll" ( _
                           ByVal proto_name As String) As Integer
    Public Declare Function getservbyport Lib "ws2_32.dll" ( _
                           ByVal port As Short, _
                           ByVal proto As Integer) As Integer
    Public Declare Function inet_addr Lib "ws2_32.dll" ( _
               ByVal cp As String) As Integer
    ''' <summary>
    ''' Returns the address of a dotted-decimal ANSI string, which StringFromPointer can turn into a
    ''' String.
    ''' </summary>
    Public Declare Function inet_ntoa Lib "ws2_32.dll" ( _
               ByVal inn As Integer) As Integer
    Public Declare Function htons Lib "ws2_32.dll" ( _
               ByVal hostshort As Short) As Short
    Public Declare Function htonl Lib "ws2_32.dll" ( _
               ByVal hostlong As Integer) As Integer
    Public Declare Function ntohl Lib "ws2_32.dll" ( _
               ByVal netlong As Integer) As Integer
    Public Declare Function ntohs Lib "ws2_32.dll" ( _
               ByVal netshort As Short) As Short
    Public Declare Sub RtlMoveMemory Lib "kernel32" ( _
               ByRef hpvDest As IntPtr, _
               ByVal hpvSource As Integer, _
               ByVal cbCopy As Integer)
    Public Declare Function lstrcpy Lib "kernel32" Alias "lstrcpyA" ( _
               ByVal lpString1 As String, _
               ByVal lpString2 As Integer) As Integer
    Public Declare Function lstrlen Lib "kernel32" Alias "lstrlenA" ( _
               ByVal lpString As String) As Integer
    ''' <summary>
    ''' Maps an unsigned 32-bit value held in a Double onto the Integer with the same bits:
    ''' 3000000000 exceeds MAXINT_4, so it becomes 3000000000 - 4294967296 = -1294967296. Values
    ''' below 0 or at or above 2^32 raise runtime error 6 (overflow).
    ''' </summary>
    Public Function UnsignedToLong(ByRef Value As Double) As Integer
        If Value < 0 Or Value >= OFFSET_4 Then Error 6 ' overflow
        If Value <= MAXINT_4 Then
            UnsignedToLong = Value
        Else
            UnsignedToLong = Value - OFFSET_4
        End If
    End Function
    ''' <summary>
    ''' Inverse of UnsignedToLong: -1 becomes -1 + 4294967296 = 4294967295, while non-negative
    ''' values pass through unchanged.
    ''' </summary>
    Public Function LongToUnsigned(ByRef Value As Integer) As Double
        If Value < 0 Then
            LongToUnsigned = Value + OFFSET_4
        Else
            LongToUnsigned = Value
        End If
    End Function
    ''' <summary>
    ''' Same mapping for 16 bits: 40000 becomes 40000 - 65536 = -25536; values outside 0 to 65535
    ''' raise error 6.
    ''' </summary>
    Public Function UnsignedToInteger(ByRef Value As Integer) As Short
        If Value < 0 Or Value >= OFFSET_2 Then Error 6 ' overflow
        If Value <= MAXINT_2 Then
            UnsignedToInteger = Value
        Else
            UnsignedToInteger = Value - OFFSET_2
        End If
    End Function
    ''' <summary>
    ''' Reads a Short as unsigned, so -25536 yields -25536 + 65536 = 40000.
    ''' </summary>
    Public Function IntegerToUnsigned(ByRef Value As Short) As Integer
        If Value < 0 Then
            IntegerToUnsigned = Value + OFFSET_2
        Else
            IntegerToUnsigned = Value
        End If
    End Function
    Public Function StringFromPointer(lPointer As Integer) As String
        Dim sReturn As String
        Dim lRtn As Integer
        Dim lChar As Integer = 0
        ' The string is first read with the managed marshaller only to measure it; lstrlen of that
        ' copy sizes a buffer of that many NUL characters, which lstrcpy then fills from the raw
        ' address.
        Dim sString As String = System.Runtime.InteropServices.Marshal.PtrToStringAnsi(New IntPtr(lPointer))
        sReturn = New String(ChrW(lChar), lstrlen(sString))
        lRtn = lstrcpy(sReturn, lPointer)
        ' lstrcpy returns 0 on failure; in that case the function returns Nothing, so callers must
        ' allow for a missing result.
        If lRtn <> 0 Then StringFromPointer = sReturn
    End Function
End Module
