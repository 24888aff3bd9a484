Module ModTiffData
    ''' <summary>
    ''' Holds the first page between calls. A bitmap starts a new file, later bitmaps add pages, and
    ''' Nothing flushes and ends the file.
    ''' </summary>
    Private Multi As Bitmap = Nothing

    Public Sub ClearMulti()
        Multi = Nothing
    End Sub

    Public Function GetBitmap(ByVal objgraphics As IGraphicsObject) As Bitmap

        Dim TmpBitmap As Bitmap
        Dim W As Double
        Dim H As Double
        Dim dx As Double
        Dim dy As Double

        dx = objgraphics.DPIx
        dy = objgraphics.DPIy
        objgraphics.DrawingUnits = GraphicsUnit.Inch
        W = objgraphics.Width
        H = objgraphics.Height

        ' Pixel size is inches times DPI; 8.5 inches at 300 dpi gives 2550 px.
        TmpBitmap = New Bitmap(CInt(W * dx), CInt(H * dy))
        ' The stored resolution lets the TIFF page size read back in inches.
        TmpBitmap.SetResolution(CInt(dx), CInt(dy))
        'Be sure to set the correct resolutions of bitmap to get page sizes 
        '**defined correctly***
        Return TmpBitmap

    End Function

    Public Sub SaveBitmapAsTIFF(ByVal MyBitmap As Bitmap, ByVal Filename As String)

        Dim myEncoderParameters As Imaging.EncoderParameters
        ' Nothing when no TIFF encoder is installed.
        Dim tiffCodecInfo As Imaging.ImageCodecInfo = GetEncoderInfo("image/tiff")

        ' The first call must pass a bitmap; with Nothing here, Save is called on Nothing.
        If Multi Is Nothing Then
            'Open save as new file and save the first page
            Multi = MyBitmap
            myEncoderParameters = New System.Drawing.Imaging.EncoderParameters(3)
            myEncoderParameters.Param(0) = GetColorDepthParameter()
            myEncoderParameters.Param(1) = GetCompressionParameter()
            myEncoderParameters.Param(2) = GetMultiframeParameter()
            ' The MultiFrame flag keeps the file open for later SaveAdd calls.
            Multi.Save(Filename, tiffCodecInfo, myEncoderParameters)
        ElseIf MyBitmap Is Nothing Then
            myEncoderParameters = New System.Drawing.Imaging.EncoderParameters(3)
            myEncoderParameters.Param(0) = GetColorDepthParameter()
            myEncoderParameters.Param(1) = GetCompressionParameter()
            ' Flush writes out and ends the file. Resetting Multi makes the next call start a new
            ' file.
            myEncoderParameters.Param(2) = GetFlushParameter()
            'Close Muti file because null is specified
            Try
                Multi.SaveAdd(myEncoderParameters)
            Catch ex As NotImplementedException
                ' libgdiplus (Mono) has no SaveAdd: each page is already a file of its own.
            End Try
            Multi = Nothing
        Else
            'Add pages to Multi file
            myEncoderParameters = New System.Drawing.Imaging.EncoderParameters(3)
            myEncoderParameters.Param(0) = GetColorDepthParameter()
            myEncoderParameters.Param(1) = GetCompressionParameter()
            myEncoderParameters.Param(2) = GetPageDimensionParameter()
            ' FrameDimensionPage appends MyBitmap as a new page.
            Try
                Multi.SaveAdd(MyBitmap, myEncoderParameters)
            Catch ex As NotImplementedException
                ' libgdiplus (Mono) has no SaveAdd: the page goes to a file of its own, under the name
                ' given for it.
                MyBitmap.Save(Filename, tiffCodecInfo, myEncoderParameters)
            End Try
        End If

    End Sub
    Private Function GetFlushParameter() As Imaging.EncoderParameter
        Dim myEncoder As System.Drawing.Imaging.Encoder = Imaging.Encoder.SaveFlag
        Dim myEncoderParameter As New Imaging.EncoderParameter(myEncoder, CLng(Fix(Imaging.EncoderValue.Flush)))

        Return myEncoderParameter
    End Function
    Private Function GetPageDimensionParameter() As Imaging.EncoderParameter
        Dim myEncoder As System.Drawing.Imaging.Encoder = Imaging.Encoder.SaveFlag
        Dim myEncoderParameter As New Imaging.EncoderParameter(myEncoder, CLng(Fix(Imaging.EncoderValue.FrameDimensionPage)))

        Return myEncoderParameter
    End Function

    Private Function GetMultiframeParameter() As Imaging.EncoderParameter
        Dim myEncoder As System.Drawing.Imaging.Encoder = Imaging.Encoder.SaveFlag
        Dim myEncoderParameter As New Imaging.EncoderParameter(myEncoder, CLng(Fix(Imaging.EncoderValue.MultiFrame)))

        Return myEncoderParameter
    End Function

    Private Function GetColorDepthParameter() As Imaging.EncoderParameter
        Dim myEncoder As System.Drawing.Imaging.Encoder = Imaging.Encoder.ColorDepth
        Dim myEncoderParameter As New Imaging.EncoderParameter(myEncoder, 24L)


        Return myEncoderParameter
    End Function

    Private Function GetCompressionParameter() As Imaging.EncoderParameter
        Dim myEncoder As System.Drawing.Imaging.Encoder = Imaging.Encoder.Compression
        Dim myEncoderParameter As New Imaging.EncoderParameter(myEncoder, CLng(Fix(Imaging.EncoderValue.CompressionLZW)))

        'CCITT3 works!, CCITT4, and LZW work with PhotoShop 7
        'CCITT3 will fail due to ArgumentException if size of bitmap >65535 in any dimension
        'CCITT3 will also reject bit-depths <24bpp

        'CCITT3 works in Lighting Scan Park (ugly, but works)
        'CCITT4 works in Photoshop 7

        'LZW works in MS-Office Suite 2k7 (if multiframe disabled for single-page export)
        'LZW works in Photoshop 7 (compatibility = IBM PC for Windows)
        'LZW works in MIcrosoft Visio
        'LZW works in  MS-Office Suite 2k7
        Return myEncoderParameter
    End Function

    Private Function GetEncoderInfo(ByVal mimeType As String) As Imaging.ImageCodecInfo
        Dim j As Integer
        Dim encoders As Imaging.ImageCodecInfo()
        encoders = Imaging.ImageCodecInfo.GetImageEncoders()
        For j = 0 To encoders.Length - 1
            If encoders(j).MimeType = mimeType Then
                Return encoders(j)
            End If
        Next j
        ' Nothing when no encoder has that MIME type.
        Return Nothing
    End Function
    ''' <summary>
    ''' A file counts as valid only if it loads and re-encodes to memory in its own format. Any
    ''' exception gives False.
    ''' </summary>
    Public Function LegalImage(ByVal Filename As String) As Boolean
        Dim Img As System.Drawing.Image = Nothing
        Dim fstream As New System.IO.MemoryStream
        Try
            Img = System.Drawing.Image.FromFile(Filename)
            Img.Save(fstream, Img.RawFormat)
            fstream.Close()
        Catch
            fstream.Close()
            Return False
        Finally
            If Img IsNot Nothing Then Img.Dispose()
        End Try
        Return True
    End Function


End Module
