''' <summary>
''' Draws one legend box, LEGEND_HEIGHT tall, for each track of a log, all starting at the same y so
''' the boxes sit side by side. RenderAllLegends picks a renderer per track. Numeric tracks list
''' their plotted curves, lithology tracks draw a column grid with scales and titles, wide lithology
''' and text tracks show their name, and depth tracks get an empty box. Each renderer sets its own
''' pen and takes Left and Width from the track, and none of them moves StartY. Tracks whose grid
''' matches none of the tested types get no legend.
''' </summary>
Module ModRenderLegends
    ' Height of one legend box (in inches).
    Public Const LEGEND_HEIGHT As Double = 1.5
    ' Length of the sample line of a curve legend (in inches).
    Public Const LEGEND_START As Double = 0.25
    ' Spacing between two legend lines (in inches).
    Public Const LEGEND_SPACING As Double = 0.167

    Public m_Drawlegend As Boolean

    ' Render the legends of all tracks, starting at StartY.
    Public Sub RenderAllLegends(ByVal objgraphics As IGraphicsObject, ByVal AllTracks As clsTrackObject, ByRef StartY As Double)
        Dim CurrentY As Double
        Dim Track As clsTrackItem
        Dim TrackItems() As clsTrackItem = AllTracks.AllTrackItems

        CurrentY = StartY
        For Each Track In TrackItems
            If Track IsNot Nothing Then
                ' Numeric is tested first, so a numeric track gets the curve legend whatever its
                ' grid type.
                If Track.IsNumeric Then
                    Call RenderDataTrackLegend(objgraphics, Track, CurrentY)
                ElseIf TypeOf Track.Grid Is clsDrawLitho Then
                    Call RenderLithologyTrackLegend(objgraphics, Track, CurrentY)
                ElseIf TypeOf Track.Grid Is clsDrawWideLitho Then
                    Call RenderTextTrackLegend(objgraphics, Track, CurrentY)
                ElseIf TypeOf Track.Grid Is clsDrawTextColumn Then
                    Call RenderTextTrackLegend(objgraphics, Track, CurrentY)
                ElseIf TypeOf Track.Grid Is clsDrawDepthColumn Then
                    Call RenderDepthTrackLegend(objgraphics, Track, CurrentY)
                End If
            End If
        Next
    End Sub

    ' Render the legend of a data track: the track name and one line per plotted curve.
    Private Sub RenderDataTrackLegend(ByVal objgraphics As IGraphicsObject, ByVal Track As clsTrackItem, ByRef StartY As Double)
        Dim Curve As clsDataCurve
        Dim Label As String, Unit As String
        Dim Curves() As clsDataCurve
        Dim ColumnWidth As Double, Spacing As Double
        Dim Left As Double = Track.Item("Left")
        Dim PlotThisCurve As Boolean
        Dim TopY As Double
        Dim Title As String
        Dim Width As Double = Track.Item("Width")

        Title = Track.Name.Trim
        TopY = StartY
        Spacing = LEGEND_SPACING
        ' Curve lines run in columns half the track wide, the first one 0.1 inch in from the left
        ' edge and 0.5 inch below the top, under the title.
        ColumnWidth = Width / 2
        Dim xOffset As Double = 0.1
        Dim yPos As Double = StartY + 0.5
        Curves = Track.GetAllDataCurves

        objgraphics.PenColor = Color.Black
        objgraphics.BrushColor = Color.Black
        objgraphics.LineStyle = Drawing2D.DashStyle.Solid
        objgraphics.LineWidth = 1
        objgraphics.Rectangle(Left, StartY, Left + Width, StartY + LEGEND_HEIGHT, False)
        Using TitleFont As New Font("Arial", 12.0!, FontStyle.Regular)
            ' This overload takes the title area as Width * 96 by 48 and centres the name across
            ' the track.
            objgraphics.DrawString(TitleFont, Title, Left, StartY + 0.2, Width * 96, 48, HorizontalAlignment.Center)
        End Using
        ' A track without curves still gets its box and title.
        If Curves Is Nothing Then Return

        For Each Curve In Curves
            If Curve IsNot Nothing Then
                ' The pen comes from the curve's attributes, so the sample line looks like the
                ' curve.
                objgraphics.PenColor = CType(Curve.CurveAttributes.Item("Color"), Color)
                objgraphics.LineStyle = CType(Curve.CurveAttributes.Item("LineStyle"), Drawing2D.DashStyle)
                objgraphics.LineWidth = CInt(Curve.CurveAttributes.Item("LineWidth"))
                Label = CStr(Curve.CurveAttributes.Item("Label")).Trim
                Unit = CStr(Curve.CurveAttributes.Item("Unit")).Trim
                PlotThisCurve = CBool(Curve.CurveAttributes.Item("PlotThisCurve"))
                ' Curves that are not plotted get no line and take no space in the list.
                If PlotThisCurve Then
                    objgraphics.Line(Left + xOffset, yPos, Left + xOffset + LEGEND_START, yPos)
                    ' The label starts 0.3 inch right of the sample line start and is raised 0.07
                    ' so it sits level with the line.
                    objgraphics.DrawString(Left + xOffset + 0.3, yPos - 0.07, Left + xOffset + 1.45, yPos + LEGEND_START - 0.07, Label & "(" & Unit & ")", 10)
                    yPos += Spacing
                    ' Continue in the next column when the box is full.
                    If yPos > StartY + LEGEND_HEIGHT - 0.2 Then
                        xOffset += ColumnWidth
                        yPos = StartY + 0.5
                    End If
                End If
            End If
        Next
    End Sub

    ' Render the legend of a lithology track: the column grid, the scales and the column titles.
    Private Sub RenderLithologyTrackLegend(ByVal objgraphics As IGraphicsObject, ByVal Track As clsTrackItem, ByRef StartY As Double)
        Dim ColStep As Double, ColWidth As Double
        Dim i As Integer
        Dim Left As Double = Track.Item("Left")
        Dim TopY As Double
        Dim Title As String
        Dim Width As Double = Track.Item("Width")

        Title = Track.Name.Trim
        TopY = StartY
        objgraphics.PenColor = Color.Black
        objgraphics.BrushColor = Color.Black
        objgraphics.LineStyle = Drawing2D.DashStyle.Solid
        objgraphics.LineWidth = 1
        objgraphics.Rectangle(Left, StartY, Left + Width, StartY + LEGEND_HEIGHT, False)

        ' Column separators.
        For i = 2 To 8
            Dim ColX As Double = Track.GridColumn(i)
            objgraphics.Line(ColX, StartY, ColX, StartY + LEGEND_HEIGHT)
        Next

        ' Porosity scale.
        ColWidth = Track.GridColumn(4) - Track.GridColumn(3)
        ColStep = ColWidth / 5
        For i = 0 To 4
            objgraphics.Rectangle(Track.GridColumn(3) + i * ColStep, StartY + LEGEND_HEIGHT - (i + 1) * 0.16, Track.GridColumn(4), StartY + LEGEND_HEIGHT - i * 0.16, True)
        Next

        ' Grain size scale.
        ColWidth = Track.GridColumn(6) - Track.GridColumn(5)
        ColStep = ColWidth / 6
        For i = 0 To 5
            objgraphics.Rectangle(Track.GridColumn(5), StartY + LEGEND_HEIGHT - (i + 1) * 0.16, Track.GridColumn(6) - i * ColStep, StartY + LEGEND_HEIGHT - i * 0.16, True)
        Next

        ColWidth = Track.GridColumn(2) - Track.GridColumn(1)
        ' Column titles scale with their column: the font size is ColWidth * 60, and the start
        ' height above the box bottom is a multiple of ColWidth. A ColWidth of 0.2 gives size 12
        ' and starts OILSTAIN about 1.52 inch above the bottom.
        objgraphics.DrawString(Track.GridColumn(1), StartY + LEGEND_HEIGHT - 7.583333333333333 * ColWidth, Track.GridColumn(2), StartY + LEGEND_HEIGHT, "OILSTAIN", ColWidth * 60)
        ColWidth = Track.GridColumn(3) - Track.GridColumn(2)
        objgraphics.DrawString(Track.GridColumn(2), StartY + LEGEND_HEIGHT - 7.5 * ColWidth, Track.GridColumn(3), StartY + LEGEND_HEIGHT, "POR", ColWidth * 60)
        objgraphics.DrawString(Track.GridColumn(2), StartY + LEGEND_HEIGHT - 3.75 * ColWidth, Track.GridColumn(3), StartY + LEGEND_HEIGHT, "TYPE", ColWidth * 60)
        ColWidth = Track.GridColumn(4) - Track.GridColumn(3)
        objgraphics.DrawString(Track.GridColumn(3) + ColWidth * 0.35, StartY + 0.6000000000000001, Track.GridColumn(4), StartY + LEGEND_HEIGHT, "%", 8)
        ' Six rows 0.164 apart, counted from the bottom, pair a porosity class and its percentage
        ' with a grain size code, level with the bars of both scales; the last row, silt, has only
        ' a grain size bar.
        objgraphics.DrawString(Track.GridColumn(4) + 0.01, StartY + LEGEND_HEIGHT - 0.164, Track.GridColumn(5), StartY + LEGEND_HEIGHT, "e(>24%)       vc", 8)
        objgraphics.DrawString(Track.GridColumn(4) + 0.01, StartY + LEGEND_HEIGHT - 0.328, Track.GridColumn(5), StartY + LEGEND_HEIGHT, "vg(24%)         c", 8)
        objgraphics.DrawString(Track.GridColumn(4) + 0.01, StartY + LEGEND_HEIGHT - 0.492, Track.GridColumn(5), StartY + LEGEND_HEIGHT, "g(18%)          m", 8)
        objgraphics.DrawString(Track.GridColumn(4) + 0.01, StartY + LEGEND_HEIGHT - 0.656, Track.GridColumn(5), StartY + LEGEND_HEIGHT, "f(12%)           f", 8)
        objgraphics.DrawString(Track.GridColumn(4) + 0.01, StartY + LEGEND_HEIGHT - 0.8200000000000001, Track.GridColumn(5), StartY + LEGEND_HEIGHT, "p(6%)            vf", 8)
        objgraphics.DrawString(Track.GridColumn(4) + 0.01, StartY + LEGEND_HEIGHT - 0.984, Track.GridColumn(5), StartY + LEGEND_HEIGHT, "                    silt", 8)
        ColWidth = Track.GridColumn(6) - Track.GridColumn(5)
        ' GR and S% sit at fixed heights, 0.2 and 0.5 inch below the top, over the grain size
        ' column.
        objgraphics.DrawString(Track.GridColumn(5) + ColWidth * 0.35, StartY + 0.2, Track.GridColumn(5) + ColWidth * 0.6, StartY + LEGEND_HEIGHT, "GR", 8)
        objgraphics.DrawString(Track.GridColumn(5) + ColWidth * 0.35, StartY + 0.5, Track.GridColumn(5) + ColWidth * 0.65, StartY + LEGEND_HEIGHT, "S%", 8)
        ColWidth = Track.GridColumn(7) - Track.GridColumn(6)
        objgraphics.DrawString(Track.GridColumn(6), StartY + LEGEND_HEIGHT - 8.583333333333334 * ColWidth, Track.GridColumn(7), StartY + LEGEND_HEIGHT, "ROUNDNESS", ColWidth * 60)
        ColWidth = Track.GridColumn(8) - Track.GridColumn(7)
        objgraphics.DrawString(Track.GridColumn(7), StartY + LEGEND_HEIGHT - 6.666666666666667 * ColWidth, Track.GridColumn(8), StartY + LEGEND_HEIGHT, "SORTING", ColWidth * 60)
        ' Column 9 bounds the last column, which holds ROCK at the top and INDEX lower down.
        ColWidth = Track.GridColumn(9) - Track.GridColumn(8)
        objgraphics.DrawString(Track.GridColumn(8), StartY + 0.2, Track.GridColumn(9), StartY + LEGEND_HEIGHT, "ROCK", ColWidth * 60)
        objgraphics.DrawString(Track.GridColumn(8), StartY + LEGEND_HEIGHT - 4.75 * ColWidth, Track.GridColumn(9), StartY + LEGEND_HEIGHT, "INDEX", ColWidth * 60)
    End Sub

    ' Render the legend of a text track: a box with the track name.
    Private Sub RenderTextTrackLegend(ByVal objgraphics As IGraphicsObject, ByVal Track As clsTrackItem, ByRef StartY As Double)
        ' Same box and centred title as a data track legend, without curves.
        Dim Left As Double = Track.Item("Left")
        Dim TopY As Double
        Dim Title As String
        Dim Width As Double = Track.Item("Width")

        Title = Track.Name.Trim
        TopY = StartY
        objgraphics.PenColor = Color.Black
        objgraphics.LineStyle = Drawing2D.DashStyle.Solid
        objgraphics.LineWidth = 1
        objgraphics.Rectangle(Left, StartY, Left + Width, StartY + LEGEND_HEIGHT, False)
        Using TitleFont As New Font("Arial", 12.0!, FontStyle.Regular)
            objgraphics.DrawString(TitleFont, Title, Left, StartY + 0.2, Width * 96, 48, HorizontalAlignment.Center)
        End Using
    End Sub

    ' Render the legend of a depth track: an empty box.
    Private Sub RenderDepthTrackLegend(ByVal objgraphics As IGraphicsObject, ByVal Track As clsTrackItem, ByRef StartY As Double)
        ' Only the outline is drawn; no title is written.
        Dim Left As Double = Track.Item("Left")
        Dim TopY As Double
        Dim Title As String
        Dim Width As Double = Track.Item("Width")

        Title = Track.Name.Trim
        TopY = StartY
        objgraphics.PenColor = Color.Black
        objgraphics.LineStyle = Drawing2D.DashStyle.Solid
        objgraphics.LineWidth = 1
        objgraphics.Rectangle(Left, StartY, Left + Width, StartY + LEGEND_HEIGHT, False)
    End Sub
End Module
