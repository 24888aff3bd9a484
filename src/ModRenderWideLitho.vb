Module ModRenderWideLitho
    ' Render the texture (can be used for any kind of lithology).
    Public Sub RenderWideLitho(ByVal gr As IGraphicsObject, _
                               ByVal ULitho As String, _
                               ByVal LLitho As String, _
                               ByVal x As Double, _
                               ByVal Width As Double, _
                               ByVal y As Double, _
                               ByVal dy As Double)

        Dim offset As Double
        ' The tile height covers dy plus one device pixel, so CInt rounding never leaves the tile
        ' shorter than the row.
        Dim bm As New Bitmap(CInt(0.7722222222222223 * gr.DPIx), CInt(dy * gr.DPIy + 1))
        Dim dr As clsGraphicOutput
        Dim region As Drawing.Region
        Dim p As Drawing2D.GraphicsPath
        Dim tb As TextureBrush
        Dim z As Double

        ' modImage creates images with the real size of 5x5 inches with resolution 720 DPI
        ' Therefore, on 300 dpi printer we get 1500x1500 bitmap. So the size of information
        ' 70 % of the bitmap, also the bitmap must be bigger in comparison to rendered part
        ' to avoid the reduced images because of the units of texture brush (100% = 1 unit).
        z = -0.005555555555555556
        offset = 0
        If ULitho Is Nothing Then ULitho = ""
        If LLitho Is Nothing Then LLitho = ""
        ' Two blank lithologies draw nothing.
        If ULitho.Trim = "" And LLitho.Trim = "" Then
            bm.Dispose()
            Exit Sub
        End If
        ' dy is snapped to a whole number of pixels so the tile period equals the bitmap height.
        ' At 300 DPI, 0.1 becomes 31/300 = 0.10333. The offset then keeps the tile phase fixed to
        ' the page: y 1.25 with dy 0.5 gives 0.25.
        dy = CInt(dy * gr.DPIy + 1) / gr.DPIy
        ' Check the litho to be rendered
        ' Determine the offset to render the tile
        offset = y - Fix(y / dy) * dy

        ' Create the bitmap
        bm.SetResolution(gr.DPIx, gr.DPIy)
        p = New Drawing2D.GraphicsPath
        p.AddPolygon(GetPolygon(x, y, x + Width, y + dy))
        region = New Drawing.Region(p)
        Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bm)
        dr = New clsGraphicOutput(g)
        dr.Clear(System.Drawing.Color.White)
        Call DefLithoNET(dr, ULitho, LLitho, 0, dy, z, True)
        g.Dispose()
        tb = New TextureBrush(bm)
        tb.WrapMode = Drawing2D.WrapMode.Tile
        ' Translate the matrix to draw the tile.
        tb.TranslateTransform(0, CSng(offset))
        ' Both transforms prepend, so pixels are scaled to drawing units first and the earlier
        ' translation stays in drawing units.
        tb.ScaleTransform(CSng(1 / gr.DPIx), CSng(1 / gr.DPIy))
        gr.FillRegion(region, tb)
        region.Dispose()
        p.Dispose()
        tb.Dispose()
        bm.Dispose()
    End Sub

    ' Get the polygon image.
    Private Function GetPolygon(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As PointF()
        ' Corners go in the order (x1,y1), (x1,y2), (x2,y2), (x2,y1), tracing the rectangle edge
        ' by edge.
        Dim p(3) As PointF

        p(0).X = CSng(x1)
        p(0).Y = CSng(y1)
        p(1).X = CSng(x1)
        p(1).Y = CSng(y2)
        p(2).X = CSng(x2)
        p(2).Y = CSng(y2)
        p(3).X = CSng(x2)
        p(3).Y = CSng(y1)
        GetPolygon = p
    End Function
End Module
