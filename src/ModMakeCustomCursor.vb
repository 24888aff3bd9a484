''' <summary>
''' DrawPictureCursor keeps the given bitmap and makes a thumbnail of it at half its size, with each
''' side capped at 150 pixels. From two separate copies of that thumbnail it builds two cursors: one
''' with the arrow cursor drawn at pixel (63, 50), the other with the No cursor drawn there. The
''' three getters return whatever the last call stored, and Nothing before the first call. Each call
''' disposes the previous cursors, so a caller still holding an older cursor is left with a disposed
''' object.
''' </summary>
Module ModMakeCustomCursor

    Private m_ValidCursor As Cursor
    Private m_InvalidCursor As Cursor
    Private m_BitmapToDisplay As Bitmap

    Public Function GetValidCursor() As Cursor
        Return m_ValidCursor
    End Function

    Public Function GetInvalidCursor() As Cursor
        Return m_InvalidCursor
    End Function

    Public Function GetFullBitmap() As Bitmap
        Return m_BitmapToDisplay
    End Function

    Public Sub DrawPictureCursor(ByVal sender As Bitmap, ByVal Pointer As Cursor)
        ' Builds a valid and an invalid drag cursor from a thumbnail of the bitmap
        Dim CursorBitmap As Bitmap
        Dim ThumbHeight As Integer
        Dim Thumbnail As Image
        Dim ThumbWidth As Integer
        Dim ThumbAbort As Image.GetThumbnailImageAbort = Nothing

        ' Each side is halved and capped on its own, so a 400x200 bitmap gives 200x100, but
        ' 500x200 gives 150x100 and the aspect ratio changes.
        ThumbWidth = CInt(sender.Width / 2)
        ThumbHeight = CInt(sender.Height / 2)
        If ThumbWidth > 150 Then ThumbWidth = 150
        If ThumbHeight > 150 Then ThumbHeight = 150

        ' The bitmap is stored by reference, so GetFullBitmap returns the caller's own object.
        m_BitmapToDisplay = sender
        Thumbnail = sender.GetThumbnailImage(ThumbWidth, ThumbHeight, ThumbAbort, IntPtr.Zero)

        If m_ValidCursor IsNot Nothing Then m_ValidCursor.Dispose()
        If m_InvalidCursor IsNot Nothing Then m_InvalidCursor.Dispose()

        ' Each cursor is drawn on its own clone, so the arrow overlay never shows up in the
        ' invalid cursor.
        CursorBitmap = CType(Thumbnail.Clone(), Bitmap)
        DrawCursorImage(CursorBitmap, 63, 50, Cursors.Arrow)
        m_ValidCursor = New Cursor(CursorBitmap.GetHicon())
        CursorBitmap.Dispose()

        CursorBitmap = CType(Thumbnail.Clone(), Bitmap)
        DrawCursorImage(CursorBitmap, 63, 50, Cursors.No)
        m_InvalidCursor = New Cursor(CursorBitmap.GetHicon())
        CursorBitmap.Dispose()
        Thumbnail.Dispose()
    End Sub

    Private Sub DrawCursorImage(ByVal DestBitmap As Bitmap, ByVal x As Integer, ByVal y As Integer, ByVal BaseCursor As Cursor)
        ' Draws the base cursor onto the bitmap at position x, y
        Dim g As Graphics = Graphics.FromImage(DestBitmap)
        Dim CursorRect As Rectangle
        Dim CursorPos As New Point(x, y)

        CursorRect.Location = CursorPos
        CursorRect.Size = BaseCursor.Size
        BaseCursor.Draw(g, CursorRect)
        g.Dispose()
    End Sub

End Module
