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

    <Fact>
    Public Sub YV12FrameGivesEachTwoByTwoBlockItsOwnChroma()
        ' A 720x480 frame of format 1067: mid grey, and the chroma samples alternate between neutral and reddish.
        Dim frame(720 * 480 * 3 \ 2 - 1) As Byte
        For i = 0 To frame.Length - 1
            Dim c As Integer = (i - 720 * 480) Mod (360 * 240)
            frame(i) = If(i < 720 * 480, 128, If(i >= 720 * 480 * 5 \ 4 AndAlso (c Mod 360 + c \ 360) Mod 2 = 1, 200, 128))
        Next
        Dim rgb As Byte() = YUVImageConverter.convertBytesIfNeeded(frame, 480, 720, 1067)
        Dim pixel = Function(x As Integer, y As Integer) BitConverter.ToString(rgb, (y * 720 + x) * 3, 3)
        For Each xy In {({1, 0}), ({3, 0}), ({719, 0}), ({0, 479}), ({719, 479}), ({5, 7})}
            Assert.Equal(pixel(xy(0) - xy(0) Mod 2, xy(1) - xy(1) Mod 2), pixel(xy(0), xy(1)))
        Next
        Assert.NotEqual(pixel(0, 0), pixel(2, 0))
    End Sub

End Class
