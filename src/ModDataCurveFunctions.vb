Module ModDataCurveFunctions
    Public Function DataCurveAtMouse(ByVal frm As Form1, ByVal x As Integer, ByVal y As Integer, ByVal Track As clsTrackItem, ByVal e As System.Windows.Forms.MouseEventArgs) As clsDataCurve
        Dim AllCurves() As clsDataCurve
        Dim gx As System.Drawing.Graphics
        Dim thisCurve As clsDataCurve
        Dim theCurve As clsDataCurve
        Dim TrackLeft As Double
        Dim CursorX As Double
        Dim CursorY As Double
        Dim IntScale As Double = CDbl(Track.Item("Rndr_Scale")) / 100
        TrackLeft = CDbl(Track.Item("Rndr_Trans_X"))
        Dim TrackWidth As Double = CDbl(Track.Item("Width"))
        Dim CursorRight As Double

        gx = frm.CreateGraphics()

        AllCurves = Track.GetAllDataCurves

        CursorX = x / (gx.DpiX * IntScale) - TrackLeft
        CursorY = y / (gx.DpiY * IntScale)
        CursorRight = CursorX + TrackWidth

        theCurve = Nothing
        gx.PageUnit = GraphicsUnit.Inch
        For Each thisCurve In AllCurves
            If thisCurve Is Nothing = False Then
                If thisCurve.IsCurveSelected(gx, CursorX, CursorY) = True Then
                    theCurve = thisCurve
                    Exit For
                End If
                If thisCurve.IsCurveSelected(gx, CursorRight, CursorY) = True Then
                    theCurve = thisCurve
                    Exit For
                End If

            End If

        Next

        gx.Dispose()
        Return theCurve
    End Function

    ''' <summary>
    ''' True when (x, y) lies in the region. libgdiplus (Mono) tests a region made from a path on
    ''' a grid of whole units, which in inches misses the 0.15-inch band of a curve or an arrow, so
    ''' the region is tested scaled up a hundred times. GDI+ gives the same answer either way.
    ''' </summary>
    Public Function IsPointInRegion(ByVal reg As Region, ByVal x As Double, ByVal y As Double) As Boolean
        Dim Fine As Region = reg.Clone()
        Fine.Transform(New Drawing2D.Matrix(100, 0, 0, 100, 0, 0))
        Return Fine.IsVisible(CSng(x * 100), CSng(y * 100))
    End Function

    ''' <summary>
    ''' The part of reg inside other, or outside it when Outside is set. libgdiplus (Mono) combines
    ''' a region made from a path on the same grid of whole units, which in inches loses the shape
    ''' of a curve, so the two are combined scaled up a hundred times and the result is read back
    ''' as rectangles of 1/100 inch. GDI+ gives the same area either way.
    ''' </summary>
    Public Function CombineRegions(ByVal reg As Region, ByVal other As Region, ByVal Outside As Boolean) As Region
        Dim Up As New Drawing2D.Matrix(100, 0, 0, 100, 0, 0)
        Dim Fine As Region = reg.Clone()
        Dim FineOther As Region = other.Clone()
        Fine.Transform(Up)
        FineOther.Transform(Up)
        If Outside Then Fine.Exclude(FineOther) Else Fine.Intersect(FineOther)
        CombineRegions = New Region
        CombineRegions.MakeEmpty()
        For Each Scan As RectangleF In Fine.GetRegionScans(New Drawing2D.Matrix)
            CombineRegions.Union(New RectangleF(Scan.X / 100, Scan.Y / 100, Scan.Width / 100, Scan.Height / 100))
        Next
    End Function

End Module
