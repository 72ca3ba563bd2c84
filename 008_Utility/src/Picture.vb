Imports System.Drawing
Imports System.Drawing.Imaging

Public Class Picture
    Public Shared Function BitmapToBytes(ByVal bitmap As Bitmap) As Byte()
        ' Locks the whole bitmap read-only in its own pixel format.
        Dim bmD = bitmap.LockBits(New Rectangle(0, 0, bitmap.Width, bitmap.Height), ImageLockMode.ReadOnly, bitmap.PixelFormat)
        Dim sample(0) As Byte
        ' The lock is released before returning, so callers can still use the bitmap.
        bitmap.UnlockBits(bmD)
        Return sample
    End Function

End Class
