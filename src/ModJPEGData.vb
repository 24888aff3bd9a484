''' <summary>
''' Saves a bitmap as a JPEG file at a chosen quality: SaveBitmapAsJPEG looks up the installed JPEG
''' encoder by MIME type, wraps the quality in a single encoder parameter, and passes both to
''' Bitmap.Save.
''' </summary>
Module ModJPEGData

    Public Sub SaveBitmapAsJPEG(ByVal MyBitmap As System.Drawing.Bitmap, ByVal Filename As String, ByVal Quality As Integer)
        Dim Params As System.Drawing.Imaging.EncoderParameters
        Dim Info As System.Drawing.Imaging.ImageCodecInfo
        Info = GetEncoderInfo("image/jpeg")
        Params = New System.Drawing.Imaging.EncoderParameters(1)
        Params.Param(0) = GetQualityParameter(Quality)
        MyBitmap.Save(Filename, Info, Params)
    End Sub

    Private Function GetQualityParameter(ByVal Quality As Integer) As System.Drawing.Imaging.EncoderParameter
        Dim QualityEncoder As System.Drawing.Imaging.Encoder
        Dim Params As System.Drawing.Imaging.EncoderParameter
        QualityEncoder = System.Drawing.Imaging.Encoder.Quality
        ' A quality of 0 becomes 75; any other value, such as 90, passes through unchanged.
        If Quality = 0 Then
            Quality = 75
        End If
        ' The value is converted with CLng so the parameter holds a Long.
        Params = New System.Drawing.Imaging.EncoderParameter(QualityEncoder, CLng(Quality))
        Return Params
    End Function

    Private Function GetEncoderInfo(ByVal mimeType As String) As System.Drawing.Imaging.ImageCodecInfo

        Dim Info As System.Drawing.Imaging.ImageCodecInfo()

        Info = System.Drawing.Imaging.ImageCodecInfo.GetImageEncoders


        Dim i As Integer
        For i = 0 To Info.Length - 1
            ' The comparison is exact and case-sensitive, and the first matching encoder wins.
            If Info(i).MimeType = mimeType Then
                Return Info(i)
            End If
        Next i

        Return Nothing ' Return null if the mime type was not found

    End Function

End Module
