Imports System.IO
Imports System.Security.Cryptography
Imports System.Text


''' <summary>
''' Stores a reservation date in the current user's registry as AES-encrypted text and reads it
''' back, overriding the base persister's two methods. PersistReservedDate turns the date into a
''' string, encrypts it with a fixed key and IV and writes the bytes. ReadReservedDate reverses
''' this, or returns the minimum Date when nothing is stored.
''' </summary>
Public Class LicenseReservedPersister
    Inherits SolveRa.LicenseReservedPersister

    ''' <summary>
    ''' Both constants must encode to 16 UTF-8 bytes, giving a 128-bit key and the 16-byte IV that
    ''' Rijndael's default 128-bit block size requires.
    ''' </summary>
    Private Const mKey = "YOUR_AES_KEY_16B"
    Private Const mIv = "YOUR_AES_IV_16BY"

    Private Function Encrypt(plainText As String) As Byte()
        Dim encrypted As Byte()
        Using aes As New RijndaelManaged()
            aes.Key = Encoding.UTF8.GetBytes(mKey)
            aes.IV = Encoding.UTF8.GetBytes(mIv)

            Dim encryptor As ICryptoTransform = aes.CreateEncryptor(aes.Key, aes.IV)

            Using msEncrypt As New MemoryStream()
                Using csEncrypt As New CryptoStream(msEncrypt, encryptor, CryptoStreamMode.Write)
                    Using swEncrypt As New StreamWriter(csEncrypt)
                        swEncrypt.Write(plainText)
                    End Using
                    ' Disposing the StreamWriter also closes the CryptoStream, which writes the
                    ' final padded block, so the array read here holds the complete ciphertext.
                    encrypted = msEncrypt.ToArray()
                End Using
            End Using
        End Using

        Return encrypted
    End Function

    Private Function Decrypt(cipherText As Byte()) As String
        Dim plainText As String = Nothing
        Using aes As New RijndaelManaged()
            aes.Key = Encoding.UTF8.GetBytes(mKey)
            aes.IV = Encoding.UTF8.GetBytes(mIv)

            Dim encryptor As ICryptoTransform = aes.CreateDecryptor(aes.Key, aes.IV)

            Using msDecrypt As New MemoryStream(cipherText)
                Using csDecrypt As New CryptoStream(msDecrypt, encryptor, CryptoStreamMode.Read)
                    Using srDecrypt As New StreamReader(csDecrypt)
                        plainText = srDecrypt.ReadToEnd()
                    End Using
                End Using
            End Using
        End Using

        Return plainText
    End Function

    Public Overrides Sub PersistReservedDate(reservedTo As Date)
        ' The date is stored as its current-culture string, which ReadReservedDate later hands to
        ' Date.Parse under the current culture rules.
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Velvotro\settings", "reservation", Encrypt(reservedTo.ToString))
    End Sub

    Public Overrides Function ReadReservedDate() As Date
        Dim bytArr As Byte() = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Velvotro\settings", "reservation", New Byte(0) {}), Byte())
        ' A missing value comes back as the default one-byte array, so a length of 0 or 1 means
        ' nothing is stored and yields Date with zero ticks, the minimum Date value.
        If (bytArr.Length <= 1) Then
            Dim dateRet As New Date(0)
            Return dateRet
        End If

        Return Date.Parse(Decrypt(bytArr))
    End Function
End Class
