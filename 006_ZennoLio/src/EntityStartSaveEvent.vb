' Carries a database GUID, a DbConnection and a DbTransaction, and lets a receiver queue text to
' disk. WriteToCacheFile builds a per-database folder under the user's local application data and
' asks GetUniqueSequencialFilename for a base name no file there uses yet. It then writes the data
' under that name, with the operation string as the extension.
Imports System.IO

Public Class EntityStartSaveEvent
    Private mDatabaseGuid As String
    Private mConnection As Data.Common.DbConnection
    Private mTransaction As Data.Common.DbTransaction

    Public Sub New(ByVal databaseGuid As String, ByVal connection As Data.Common.DbConnection, ByVal transaction As Data.Common.DbTransaction)
        mDatabaseGuid = databaseGuid
        mConnection = connection
        mTransaction = transaction
    End Sub

    ''' <summary>
    ''' The folder is created on first use; the StreamWriter creates or overwrites the file, and the
    ''' Using block closes it even if Write throws.
    ''' </summary>
    Public Sub WriteToCacheFile(ByVal data As String, ByVal operation As String)
        Dim localAppDataPath As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)

        Dim cacheFolder As String = localAppDataPath + "/velvotro/indexingQueue/" + mDatabaseGuid
        If Not (Directory.Exists(cacheFolder)) Then
            Directory.CreateDirectory(cacheFolder)
        End If
        Dim uniqueFileName As String = GetUniqueSequencialFilename(cacheFolder)
        Dim file As String = String.Format("{0}/{1}.{2}", cacheFolder, uniqueFileName, operation)
        Using sw As StreamWriter = New StreamWriter(file)
            sw.Write(data)
        End Using
    End Sub

    Public Function GetUniqueSequencialFilename(ByVal folderName As String) As String
        Dim dirInfo As DirectoryInfo = New DirectoryInfo(folderName)
        ' Implicit conversion turns the tick count into its decimal digits, and the counter starts
        ' at 1000: if T-1000.x exists, the loop tries T-1001 and returns it once nothing matches
        ' T-1001.* under any extension.
        Dim uniqueStr As String = DateTime.Now.Ticks
        Dim uniqueFileName As String
        Dim i As Integer = 1000
        Dim isUnique As Boolean
        Dim filesCount As Integer
        isUnique = False
        uniqueFileName = ""
        While Not isUnique
            uniqueFileName = String.Format("{0}-{1}", uniqueStr, i)

            filesCount = dirInfo.GetFiles(uniqueFileName + ".*").Count()
            If filesCount = 0 Then
                isUnique = True
            Else
                i += 1
            End If
        End While

        Return uniqueFileName
    End Function

    Public ReadOnly Property DatabaseGuid() As String
        Get
            Return mDatabaseGuid
        End Get
    End Property

    ''' <summary>
    ''' Passed through unchanged; this class never opens, commits or disposes the connection or the
    ''' transaction.
    ''' </summary>
    Public ReadOnly Property Connection() As Data.Common.DbConnection
        Get
            Return mConnection
        End Get
    End Property

    Public ReadOnly Property Transaction() As Data.Common.DbTransaction
        Get
            Return mTransaction
        End Get
    End Property

End Class
