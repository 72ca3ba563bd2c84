Option Strict Off
Option Explicit On

Imports System.Data.Common

Module modKernelDataMacros
    ''' <summary>
    ''' Tells whether the connection is a MySQL connection, by its type alone.
    ''' </summary>
    Public Function MACRO_ISMYSQL(ByVal refConn As DbConnection) As Boolean
        MACRO_ISMYSQL = TypeOf refConn Is CoreLab.MySql.MySqlConnection
    End Function

    ''' <summary>
    ''' Returns a new GUID in its standard hyphenated text form.
    ''' </summary>
    Function MACRO_CREATEGUID() As String
        MACRO_CREATEGUID = System.Guid.NewGuid().ToString
    End Function

    ''' <summary>
    ''' Cuts off the folder part by finding the last backslash from the end: "C:\dir\file.txt"
    ''' reversed puts "\" at position 9, so the right 8 characters "file.txt" are kept.
    ''' </summary>
    Function MACRO_REMOVEFOLDERS(ByVal strFileName As String) As String
        Dim lngLastSlash As Integer

        lngLastSlash = InStr(StrReverse(strFileName), "\")

        If lngLastSlash > 0 Then
            MACRO_REMOVEFOLDERS = Right(strFileName, lngLastSlash - 1)
        Else
            MACRO_REMOVEFOLDERS = strFileName
        End If

    End Function

    ''' <summary>
    ''' Strips folders and then only the last extension, so "archive.tar.gz" becomes "archive.tar".
    ''' </summary>
    Function MACRO_FILENAMEONLY(ByVal strLongFileName As String) As String

        strLongFileName = MACRO_REMOVEFOLDERS(strLongFileName)

        If InStr(strLongFileName, ".") > 0 Then
            strLongFileName = Left(strLongFileName, InStrRev(strLongFileName, ".") - 1)

            MACRO_FILENAMEONLY = strLongFileName
        Else
            MACRO_FILENAMEONLY = strLongFileName
        End If
    End Function
End Module
