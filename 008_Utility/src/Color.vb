''' <summary>
''' Converts between Drawing.Color and an integer with red in the lowest byte, green in the next and
''' blue in the third; alpha is dropped.
''' </summary>
Public Class Color
    Public Shared Function ColorToUint(ByVal color As Drawing.Color) As UInt32
        Dim lngColor As UInt32
        ' For R=1, G=2, B=3 this gives 3*65536 + 2*256 + 1 = 196609.
        lngColor = color.B * (2 ^ 16) + color.G * (2 ^ 8) + color.R
        Return lngColor
    End Function

    Public Shared Function LongToRGB(ByVal lngColor As ULong) As System.Drawing.Color
        Dim Red, Green, Blue As UInt32

        ' Bits above the third byte are ignored, and three-component FromArgb yields an opaque
        ' color.
        Red = Convert.ToUInt32(lngColor Mod 256)
        lngColor = lngColor \ 256
        Green = Convert.ToUInt32(lngColor Mod 256)
        lngColor = lngColor \ 256
        Blue = Convert.ToUInt32(lngColor Mod 256)

        Return Drawing.Color.FromArgb(Red, Green, Blue)
    End Function
End Class
