' Builds a stepped curve from added points and hands it to an IGraphicsObject. It can also draw a
' filled copy shifted one track to the left, and annotation fills combined with the area between x
' = 0 and the curve. Points collect in tmpPtsArray until Plot, which stores a thin band around the
' curve as the region GetCurveRegion returns and then resets the buffer. WrapCurve and
' PlotAnnotations must therefore be called before Plot for the same points.
Option Strict On


<Serializable()> _
Public Class clsBlock
    Implements IPlotType

    ''' <summary>
    ''' Each AddPoint stores two points, so the 100001 slots hold 50000 calls between resets.
    ''' </summary>
    Private tmpPtsArray(100000) As PointF
    Private PtsCounter As Integer
    ''' <summary>
    ''' A value below -1 marks that no point has been added yet.
    ''' </summary>
    Private LastY As Double = -3 'Flag value
    Private CurveRegion As Region

    Public Sub AddPoint(ByVal x1 As Double, ByVal y1 As Double) Implements IPlotType.AddPoint
        ' The first non-negative y starts the previous y at itself, so each call adds a segment at
        ' x1 from the previous y to y1. Points (2,10) then (5,12) store (2,10), (2,10), (5,10),
        ' (5,12).
        If LastY < -1 And y1 >= 0 Then LastY = y1
        tmpPtsArray(PtsCounter).X = CSng(x1)
        tmpPtsArray(PtsCounter).Y = CSng(LastY)
        PtsCounter += 1
        tmpPtsArray(PtsCounter).X = CSng(x1)
        tmpPtsArray(PtsCounter).Y = CSng(y1)
        PtsCounter += 1
        LastY = y1
    End Sub

    Public Sub Plot(ByVal objGraphics As IGraphicsObject) Implements IPlotType.Plot

        If PtsCounter <= 0 Then Exit Sub

        Dim PtsArray(PtsCounter - 1) As PointF
        Dim PathPtsArr(2 * PtsCounter - 1) As PointF
        Dim i As Integer
        Dim PlotPath As Drawing2D.GraphicsPath


        PlotPath = New Drawing2D.GraphicsPath
        If PtsCounter = 0 Then
            System.Diagnostics.Debugger.Break()
        End If

        For i = 0 To PtsCounter - 1
            PtsArray(i) = tmpPtsArray(i)
            PathPtsArr(i) = tmpPtsArray(i)
            ' The band is the curve shifted 0.075 left, followed by the curve reversed and shifted
            ' 0.075 right, closing a polygon 0.15 wide that becomes CurveRegion.
            PathPtsArr(i).X = PathPtsArr(i).X - 0.075!
        Next
        For i = PtsCounter To 2 * PtsCounter - 1
            PathPtsArr(i) = tmpPtsArray(2 * PtsCounter - 1 - i)
            PathPtsArr(i).X = PathPtsArr(i).X + 0.075!
        Next
        PlotPath.AddPolygon(PathPtsArr)
        CurveRegion = New Region(PlotPath)
        objGraphics.Curve(PtsArray)

        ' Resetting here makes the next AddPoint start a new curve.
        PtsCounter = 0
        LastY = -3

    End Sub

    Public Sub WrapCurve(ByVal objGraphics As IGraphicsObject, ByVal TrackWidth As Double)

        If PtsCounter <= 0 Then Exit Sub

        Dim PointsArray(PtsCounter + 1) As PointF
        Dim YPointsArray(PtsCounter - 1) As PointF
        Dim kount As Integer

        ' The shifted curve is closed with points at x = -16 at the first and last y. It is drawn
        ' as a filled polygon, and then its outline is drawn again as a curve.
        PointsArray(0).X = -16
        PointsArray(0).Y = tmpPtsArray(0).Y
        For kount = 0 To PtsCounter - 1
            PointsArray(kount + 1).X = tmpPtsArray(kount).X - CSng(TrackWidth)
            PointsArray(kount + 1).Y = tmpPtsArray(kount).Y
        Next
        PointsArray(PtsCounter + 1).X = -16
        PointsArray(PtsCounter + 1).Y = tmpPtsArray(PtsCounter - 1).Y

        objGraphics.Polygon(PointsArray, True)

        For kount = 1 To PtsCounter
            YPointsArray(kount - 1) = PointsArray(kount)
        Next
        objGraphics.Curve(YPointsArray)
    End Sub

    Public Sub PlotAnnotations(ByVal objgraphics As IGraphicsObject, ByRef Annotations As Hashtable)

        ' Fill with solid color on the left of the curve (negative numbers).
        ' Fill with transparent choice color on the right (positive numbers)

        If PtsCounter <= 0 Then Exit Sub
        If Annotations.Count = 0 Then Exit Sub

        Dim YPointsArray(PtsCounter + 1) As PointF
        Dim XPointsArray(PtsCounter - 1) As PointF

        Dim file As DictionaryEntry
        Dim i As Integer
        Dim Anno As clsAnnotationItem

        ' The polygon runs from x = 0 at the first y along the curve and back to x = 0 at LastY,
        ' enclosing the area between x = 0 and the curve.
        YPointsArray(0).X = 0
        YPointsArray(0).Y = tmpPtsArray(0).Y

        For i = 0 To PtsCounter - 1
            YPointsArray(i + 1).X = tmpPtsArray(i).X
            YPointsArray(i + 1).Y = tmpPtsArray(i).Y
        Next


        YPointsArray(PtsCounter + 1).X = 0
        YPointsArray(PtsCounter + 1).Y = CSng(LastY)
        Dim CurvePath As Drawing2D.GraphicsPath
        CurvePath = New Drawing2D.GraphicsPath(Drawing2D.FillMode.Winding)
        CurvePath.AddPolygon(YPointsArray)
        CurvePath.CloseFigure()
        Dim CurveRegion As Region = New Region(CurvePath)


        Dim i1 As IDictionaryEnumerator = Annotations.GetEnumerator
        Do While i1.MoveNext = True


            Dim ar As Region
            Dim AnnoColor As Color

            file = CType(i1.Current, DictionaryEntry)
            Anno = CType(file.Value, clsAnnotationItem)
            ' RectRegion returns a new region each time, so cutting it here does not affect other
            ' annotations.
            ar = Anno.RectRegion
            AnnoColor = Anno.FillColor


            ' Types 0 and 1 pass the rectangle and that area to CombineRegions, with False and
            ' True respectively. Type 2 and any other type fill the whole rectangle.
            Select Case Anno.AnnotationType
                    Case 0
                        ar = CombineRegions(ar, CurveRegion, False)
                    Case 1
                        ar = CombineRegions(ar, CurveRegion, True)
                    Case 2
                        ' do nothing
            End Select

            objgraphics.FillRegion(ar, AnnoColor, 80)
        Loop

        ' Now erase.
        Annotations.Clear()

    End Sub

    Public Function GetCurveRegion() As Region Implements IPlotType.GetCurveRegion

        Return CurveRegion

    End Function

End Class
