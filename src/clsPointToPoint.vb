''' <summary>
''' Buffers curve points and draws them three ways. Plot draws the curve and keeps a thin band
''' around it as a Region for GetCurveRegion. WrapCurve draws the points shifted left by a track
''' width over a filled polygon, and PlotAnnotations fills annotation boxes against the area between
''' x = 0 and the curve. Each drawing call first repeats the last point. Only Plot empties the
''' buffer, so WrapCurve and PlotAnnotations must run before it or they draw nothing.
''' </summary>
<Serializable()> Public Class clsPointToPoint
    Implements IPlotType
    Private tmpPtsArray(100000) As System.Drawing.PointF
    Private PtsCounter As Integer
    Private LastY As Double
    Private LastX As Double
    Private CurveRegion As Region

    ''' <summary>
    ''' The buffer holds indices 0 to 100000; adding a point past that before Plot empties it raises
    ''' IndexOutOfRangeException.
    ''' </summary>
    Public Sub AddPoint(ByVal x1 As Double, ByVal y1 As Double) Implements IPlotType.AddPoint
        tmpPtsArray(PtsCounter).X = CType(x1, System.Single)
        tmpPtsArray(PtsCounter).Y = CType(y1, System.Single)

        PtsCounter = PtsCounter + 1
        LastY = y1
        LastX = x1
    End Sub
    Public Sub Plot(ByVal objGraphics As IGraphicsObject) Implements IPlotType.Plot
        Dim PtCount As Integer
        If PtsCounter <= 0 Then Exit Sub
        AddPoint(LastX, LastY)
        Dim RevPtsArray(PtsCounter - 1) As System.Drawing.PointF
        ' CurvePts traces the points shifted 0.075 left, then back in reverse shifted 0.075 right,
        ' closing a band 0.15 wide; with 3 points, indices 3, 4 and 5 take points 2, 1 and 0.
        Dim CurvePts(2 * PtsCounter - 1) As System.Drawing.PointF
        Dim GPath As New System.Drawing.Drawing2D.GraphicsPath
        'Set up an array of values to be plotted
        For PtCount = 0 To PtsCounter - 1
            RevPtsArray(PtCount) = tmpPtsArray(PtCount)
            CurvePts(PtCount) = tmpPtsArray(PtCount)
            CurvePts(PtCount).X = CurvePts(PtCount).X - 0.075F
        Next
        For PtCount = PtsCounter To 2 * PtsCounter - 1

            CurvePts(PtCount) = tmpPtsArray(2 * PtsCounter - 1 - PtCount)
            CurvePts(PtCount).X = CurvePts(PtCount).X + 0.075F
        Next

        GPath.AddPolygon(CurvePts)
        CurveRegion = New Region(GPath)

        objGraphics.Curve(RevPtsArray)
        PtsCounter = 0
        LastY = 0
        LastX = 0

    End Sub
    Public Sub WrapCurve(ByVal objGraphics As IGraphicsObject, ByVal TrackWidth As Double)
        Dim PtCount As Integer
        If PtsCounter <= 0 Then Exit Sub
        AddPoint(LastX, LastY)
        Dim RevPtsArray(PtsCounter - 1) As System.Drawing.PointF
        ' The polygon starts and ends at x = -16 at the first and last point's heights, enclosing
        ' the left side of the shifted curve; a point at x 5.2 with TrackWidth 4 lands at 1.2.
        Dim CurvePts(PtsCounter + 1) As System.Drawing.PointF
        'Set up an array of values to be plotted

        CurvePts(0).X = -16
        CurvePts(0).Y = tmpPtsArray(0).Y
        For PtCount = 0 To PtsCounter - 1

            CurvePts(PtCount + 1).X = tmpPtsArray(PtCount).X - CType(TrackWidth, Single)
            CurvePts(PtCount + 1).Y = tmpPtsArray(PtCount).Y
        Next
        CurvePts(PtsCounter + 1).X = -16
        CurvePts(PtsCounter + 1).Y = tmpPtsArray(PtsCounter - 1).Y
        objGraphics.Polygon(CurvePts, True)
        For PtCount = 1 To PtsCounter

            RevPtsArray(PtCount - 1) = CurvePts(PtCount)
        Next


        objGraphics.Curve(RevPtsArray)

    End Sub
    Public Sub PlotAnnotations(ByVal objgraphics As IGraphicsObject, _
    ByRef Annotations As Hashtable)
        Dim PtCount As Integer
        If PtsCounter <= 0 Then Exit Sub
        If Annotations.Count = 0 Then Exit Sub
        AddPoint(LastX, LastY)
        ' The polygon runs from x = 0 at the first height, along the curve, and back to x = 0 at
        ' the last height, giving the area left of the curve that each annotation box is combined
        ' with.
        Dim RevPtsArray(PtsCounter + 1) As System.Drawing.PointF
        Dim CurvePts(PtsCounter - 1) As System.Drawing.PointF
        Dim cEn As DictionaryEntry
        Dim clsAnnot As clsAnnotationItem
        Dim GPTh As System.Drawing.Drawing2D.GraphicsPath
        Dim Reg As Region
        Dim reg2 As Region
        Dim Clr As Color

        RevPtsArray(0).X = 0
        RevPtsArray(0).Y = tmpPtsArray(0).Y
        For PtCount = 0 To PtsCounter - 1
            RevPtsArray(PtCount + 1).X = tmpPtsArray(PtCount).X
            RevPtsArray(PtCount + 1).Y = tmpPtsArray(PtCount).Y
        Next
        RevPtsArray(PtsCounter + 1).X = 0
        RevPtsArray(PtsCounter + 1).Y = LastY
        GPTh = New Drawing2D.GraphicsPath(Drawing2D.FillMode.Winding)
        GPTh.AddPolygon(RevPtsArray)
        GPTh.CloseFigure()
        reg2 = New Region(GPTh)
        Dim mEnumer As IDictionaryEnumerator = Annotations.GetEnumerator
        Do While mEnumer.MoveNext

            cEn = CType(mEnumer.Current, DictionaryEntry)
            clsAnnot = CType(cEn.Value, clsAnnotationItem)
            Reg = clsAnnot.RectRegion
            Clr = clsAnnot.FillColor
            ' The box is cut to the side of the curve its type shades.
            Select Case clsAnnot.AnnotationType
                Case AnnotationType.CurveAndAnnotation
                    Reg = CombineRegions(Reg, reg2, False)
                Case AnnotationType.WrapAnnotation
                    Reg = CombineRegions(Reg, reg2, True)
                Case AnnotationType.RectAnnotation
                        'No changes needed.
            End Select
            objgraphics.FillRegion(Reg, Clr, 80)

        Loop
        ' The caller's table is emptied, so the annotations are drawn only once.
        Annotations.Clear()

    End Sub
    Public Function GetCurveRegion() As Region Implements IPlotType.GetCurveRegion
        Return CurveRegion
    End Function

End Class
