Option Strict On
Option Explicit On
Imports System.Net
Imports System.IO

Public Class Internet

    ''' <summary>
    ''' This function retrives the public ip address of the current machine
    ''' </summary>
    ''' <returns>A String that contains the public IP of the current machine</returns>
    Public Shared Function getPublicIP() As String
        ' Returned as "unknown" when the request fails; all exceptions are swallowed.
        Dim ipAddress As String = "unknown"
        Try
            Dim request As WebRequest = WebRequest.Create("http://checkip.dyndns.org/")
            Using response As WebResponse = request.GetResponse()
                Using stream As StreamReader = New StreamReader(response.GetResponseStream())
                    ipAddress = stream.ReadToEnd()
                End Using
            End Using

            ' 9 is the length of "Address: ". If the marker is missing or parsing throws after the read,
            ' "unknown" is returned.
            Dim first As Integer = ipAddress.IndexOf("Address: ") + 9
            Dim last As Integer = ipAddress.LastIndexOf("</body>")
            If first < 9 Then ipAddress = "unknown" Else ipAddress = ipAddress.Substring(first, (last - first))
        Catch ex As Exception
            ipAddress = "unknown"
        End Try

        Return ipAddress
    End Function

End Class
