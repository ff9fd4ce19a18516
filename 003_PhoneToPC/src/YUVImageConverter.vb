Option Explicit On

Public Class YUVImageConverter

    Public Shared Function convertBytesIfNeeded(ByRef rawByteArrays() As Byte, height As Integer, width As Integer, ByVal correlationID As Integer) As Byte()
        Select Case correlationID
            Case 1067
                Return YV12toRGB(width, height, rawByteArrays)
            Case 1019, 1020
                Return Yuy2toRgb(width, height, rawByteArrays)
            Case Else
                Return rawByteArrays
        End Select
    End Function

    Private Shared Function fixValue(thisInt As Integer)
        If thisInt < 0 Then
            Return 0
        ElseIf thisInt > 255 Then
            Return 255
        Else
            Return thisInt
        End If
    End Function

    Public Shared Function outputHeight(ByVal corID As Integer, ByRef h As Integer)
        If corID = 1067 Or corID = 1019 Then Return 480
        Return h
    End Function

    Public Shared Function outputWidth(ByVal corID As Integer, ByRef w As Integer)
        If corID = 1067 Or corID = 1019 Then Return 720
        Return w
    End Function

    Private Shared Function YV12toRGB(width As Integer, height As Integer, ByRef rawByteArrays() As Byte) As Byte()
        Dim jpgByteArray As Byte()

        Try
            width = 720
            height = 480

            'use different width and height to change the split level
            Dim i, j As Integer
            Dim frameSize As Integer
            frameSize = width * height

            'separate out the Y values from the image
            Dim YArrays(width, height) As Byte
            For j = 0 To height - 1
                For i = 0 To width - 1
                    YArrays(i, j) = rawByteArrays(j * width + i)
                Next
            Next

            'separate out the U values from the image
            Dim UArrays(width / 2, height / 2) As Byte
            For j = 0 To (height / 2 - 1)
                For i = 0 To (width / 2 - 1)
                    UArrays(i, j) = rawByteArrays((j * width / 2 + i + frameSize))
                Next
            Next

            'separate out the V values from the image
            Dim VArrays(width / 2, height / 2) As Byte
            For j = 0 To (height / 2 - 1)
                For i = 0 To (width / 2 - 1)
                    VArrays(i, j) = rawByteArrays((j * width / 2 + i + width * height + (((width / 2) * height) / 2)))
                Next
            Next

            'create a new array to hold all of the rgb image
            Dim rgbArray(width * height * 3 - 1) As Byte

            'conversion vars
            Dim yVal, uVal, vVal As Byte
            Dim half_width, half_height As Integer
            Dim index As Integer

            'convert the bytes into RGB bytes
            index = 0
            For j = 0 To height - 1
                For i = 0 To width - 1
                    Try
                        yVal = YArrays(i, j)
                        half_width = i \ 2
                        half_height = j \ 2
                        uVal = UArrays(half_width, half_height)
                        vVal = VArrays(half_width, half_height)

                        'convert each yuv pixel into rgb pixels
                        rgbArray(index) = CByte(fixValue(CInt(1.164383 * (yVal - 16) + 2.017232 * (uVal - 128))))
                        index = index + 1
                        rgbArray(index) = CByte(fixValue(CInt(1.164383 * (yVal - 16) - 0.391762 * (uVal - 128) - 0.812968 * (vVal - 128))))
                        index = index + 1
                        rgbArray(index) = CByte(fixValue(CInt(1.164383 * (yVal - 16) + 1.596027 * (vVal - 128))))
                        index = index + 1
                    Catch ex As Exception
                        Dim i2 As Integer = 0
                    End Try

                Next
            Next

            Return rgbArray

        Catch ex As Exception
            Dim retByteArray(0) As Byte
            jpgByteArray = retByteArray

        End Try

        Return jpgByteArray

    End Function

    ''' <summary>
    ''' Takes in a YUY2 byte array representing an image and returns it as an RGB byte array
    ''' </summary>
    Private Shared Function Yuy2toRgb(width As Integer, height As Integer, ByRef YUV2byteArray() As Byte) As Byte()
        Dim jpgByteArray As Byte()

        Try
            Dim i, j, yuvIndex As Integer
            Dim width2, height2 As Integer
            width2 = width
            height2 = height
            Dim frameSize As Integer = height2 * width2 * 3 / 2
            Dim YUVArrayTemp(frameSize) As Byte
            Dim YUVArrayTemp2(frameSize) As Byte

            'create an array to hold the Array of Arrays of converted pixels
            Dim rgbArray(height2 * width2 * 3) As Byte


            Dim R, G, B, C, D, E As Byte
            Dim y, u, v, cVal As Integer

            'Pull out One Row of YUV and convert it into a Row in YUVArrayTemp
            For j = 0 To (height2 / 2) - 1
                For i = 0 To width2 - 2 Step 2
                    yuvIndex = (j * width2 * 2) + (i * 2)    'the starting position of the current pixel
                    'Handle annoying corner case of dimensions not working out
                    If yuvIndex + 3 >= YUV2byteArray.Length Then Exit For
                    y = YUV2byteArray(yuvIndex)
                    u = YUV2byteArray(yuvIndex + 1)
                    v = YUV2byteArray(yuvIndex + 2)

                    cVal = YUV2byteArray(yuvIndex + 3)

                    'calculate the three rgb values for each pixel, based on the 4 yuv values
                    R = fixValue(CInt((1.164383 * (u - 16)) + (2.017232 * (y - 128))))
                    G = fixValue(CInt((1.164383 * (u - 16)) - (0.391762 * (y - 128)) - (0.812968 * (v - 128))))
                    B = fixValue(CInt((1.164383 * (u - 16)) + (1.596027 * (v - 128))))

                    C = fixValue(CInt((1.164383 * (cVal - 16)) + (2.017232 * (y - 128))))
                    D = fixValue(CInt((1.164383 * (cVal - 16)) - (0.391762 * (y - 128)) - (0.812968 * (v - 128))))
                    E = fixValue(CInt((1.164383 * (cVal - 16)) + (1.596027 * (v - 128))))

                    'place the three converted bytes into the output array
                    YUVArrayTemp(CInt(yuvIndex * 3 / 2 + 0)) = R
                    YUVArrayTemp(CInt(yuvIndex * 3 / 2 + 1)) = G
                    YUVArrayTemp(CInt(yuvIndex * 3 / 2 + 2)) = B
                    YUVArrayTemp(CInt(yuvIndex * 3 / 2 + 3)) = C
                    YUVArrayTemp(CInt(yuvIndex * 3 / 2 + 4)) = D
                    YUVArrayTemp(CInt(yuvIndex * 3 / 2 + 5)) = E
                Next
            Next

            'Pull out Second Row of YUV and convert it into a Row in YUVArrayTemp2
            For j = height2 / 2 To height2 - 1
                For i = 0 To width2 - 2 Step 2
                    yuvIndex = (j * width2 * 2) + (i * 2)    'the starting position of the current pixel
                    'Handle annoying corner case of dimensions not working out
                    If yuvIndex + 3 >= YUV2byteArray.Length Then Exit For
                    Dim yuvIndexY As Integer = CInt(((j - (height2 / 2)) * width2 * 2) + (i * 2))    'Index for second down of ARRAY

                    y = YUV2byteArray(yuvIndex)
                    u = YUV2byteArray(yuvIndex + 1)
                    v = YUV2byteArray(yuvIndex + 2)

                    cVal = YUV2byteArray(yuvIndex + 3)


                    'calculate the three rgb values for each pixel, based on the 4 yuv values
                    R = fixValue(CInt((1.164383 * (u - 16)) + (2.017232 * (y - 128))))
                    G = fixValue(CInt((1.164383 * (u - 16)) - (0.391762 * (y - 128)) - (0.812968 * (v - 128))))
                    B = fixValue(CInt((1.164383 * (u - 16)) + (1.596027 * (v - 128))))

                    C = fixValue(CInt((1.164383 * (cVal - 16)) + (2.017232 * (y - 128))))
                    D = fixValue(CInt((1.164383 * (cVal - 16)) - (0.391762 * (y - 128)) - (0.812968 * (v - 128))))
                    E = fixValue(CInt((1.164383 * (cVal - 16)) + (1.596027 * (v - 128))))

                    'place the three converted bytes into the output array
                    YUVArrayTemp2(CInt(yuvIndexY * 3 / 2 + 0)) = R
                    YUVArrayTemp2(CInt(yuvIndexY * 3 / 2 + 1)) = G
                    YUVArrayTemp2(CInt(yuvIndexY * 3 / 2 + 2)) = B
                    YUVArrayTemp2(CInt(yuvIndexY * 3 / 2 + 3)) = C
                    YUVArrayTemp2(CInt(yuvIndexY * 3 / 2 + 4)) = D
                    YUVArrayTemp2(CInt(yuvIndexY * 3 / 2 + 5)) = E
                Next
            Next

            'Build The rest of the final array
            For j = 0 To (height2 / 2 - 1)
                For i = 0 To (width2 * 3 - 1)
                    rgbArray(j * 2 * width2 * 3 + i) = YUVArrayTemp(j * width2 * 3 + i)
                    rgbArray(j * 2 * width2 * 3 + i + width2 * 3) = YUVArrayTemp2(j * width2 * 3 + i)
                Next
            Next

            Return rgbArray

        Catch ex As Exception
            Dim retByteArray(0) As Byte
            jpgByteArray = retByteArray
        End Try

        Return jpgByteArray

    End Function

End Class
