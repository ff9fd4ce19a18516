Imports System.Drawing
Imports System.Drawing.Imaging

Public Class PixelTests

    <Fact>
    Public Sub SixteenBitPixelsExpandByTheirLayout()
        ' &H7C1F: in 5-6-5, red 15 of 31, green 32 of 63, blue 31; in 5-5-5, red and blue full, green 0, alpha bit clear.
        Dim pixel As Byte() = {&H1F, &H7C, 0, 0}
        Dim colour = Function(format As PixelFormat) Utilities.bitmapFrom16bppPixels(pixel, 1, 1, format).GetPixel(0, 0)
        Assert.Equal(Color.FromArgb(255, 123, 130, 255), colour(PixelFormat.Format16bppRgb565))
        Assert.Equal(Color.FromArgb(255, 255, 0, 255), colour(PixelFormat.Format16bppRgb555))
        Assert.Equal(Color.FromArgb(0, 255, 0, 255), colour(PixelFormat.Format16bppArgb1555))
    End Sub

End Class
