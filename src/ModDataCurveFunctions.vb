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

End Module
