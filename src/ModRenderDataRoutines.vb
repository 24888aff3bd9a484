Imports System.Math

''' <summary>
''' Helpers that draw depth-indexed data rows down the page, one row of height dy per depth step.
''' </summary>
Module ModRenderDataRoutines
    ' Return the fill hatch pattern by an index number.
    Private Function GetHatchBrushByIndex(ByVal HatchByIndex As Integer) As Drawing2D.HatchStyle
        ' Every index outside 0 to 4, including negatives, falls back to DiagonalCross, so 5 and
        ' any unknown index look the same.
        Select Case HatchByIndex
            Case 0
                GetHatchBrushByIndex = Drawing2D.HatchStyle.BackwardDiagonal
            Case 1
                GetHatchBrushByIndex = Drawing2D.HatchStyle.Vertical
            Case 2
                GetHatchBrushByIndex = Drawing2D.HatchStyle.ForwardDiagonal
            Case 3
                GetHatchBrushByIndex = Drawing2D.HatchStyle.Horizontal
            Case 4
                GetHatchBrushByIndex = Drawing2D.HatchStyle.Cross
            Case 5
                GetHatchBrushByIndex = Drawing2D.HatchStyle.DiagonalCross
            Case Else
                GetHatchBrushByIndex = Drawing2D.HatchStyle.DiagonalCross
        End Select
    End Function

    ' Return the width of the rendered string. Note: the exact width is impossible
    ' to calculate. The width is dependent on the printer being used. The function
    ' here just give close estimate.
    Private Function StringWidth(ByVal txt As String, ByVal Size As Double) As Double
        ' Linear estimate of 0.095 per character at size 12, scaled with the size: 10 characters
        ' at 12 give 0.95, and at 6 give 0.475.
        StringWidth = txt.Length * 0.095 * Size / 12
    End Function

    ''' <summary>Render the litho data</summary>
    ''' <param name="objgraphics"></param>
    ''' <param name="FromDepth">Top depth</param>
    ''' <param name="EndDepth">Bottom depth</param>
    ''' <param name="inc">The increment to render data with</param>
    ''' <param name="y">Rendering starts with this value</param>
    ''' <param name="dy">The height for rendering the data</param>
    ''' <param name="DataToRender">The litho data object to be rendered</param>
    ''' <remarks>
    ''' On input: "y" is the position on the paper where rendering should start.
    ''' On output: LastYRendered is the position of next data line behind the last rendered data.
    ''' </remarks>
    Public Sub RenderLithoData(ByVal objgraphics As IGraphicsObject, _
                                       ByVal FromDepth As Double, _
                                       ByVal EndDepth As Double, _
                                       ByVal inc As Double, _
                                       ByVal y As Double, _
                                       ByVal dy As Double, _
                                       ByVal DataToRender As clsDataCurve)
        Dim dbldepth As Double
        Dim objDataPoint As clsLithoData
        Dim TempY As Double
        Dim ymax As Double

        TempY = y
        ymax = objgraphics.Height
        ' Sentinel for "nothing rendered yet". It is overwritten once the loop ends.
        DataToRender.LastDepthRendered = -99999
        ' Depth advances by inc while y advances by dy, so the two must describe the same step. A
        ' negative inc only runs when FromDepth >= EndDepth.
        For dbldepth = FromDepth To EndDepth Step inc
            ' ContainsDepth tests for the depth before Item fetches the point.
            If DataToRender.ContainsDepth(dbldepth) Then
                objDataPoint = DataToRender.Item(dbldepth)
                If objDataPoint IsNot Nothing Then objDataPoint.RenderLitho(objgraphics, TempY, dy, DataToRender.Track)
            End If

            ' The bottom is tested after drawing, so the row that crosses the page edge is still
            ' drawn, and TempY is left at that row.
            If TempY > ymax Then
                Exit For
            End If

            TempY += dy
        Next dbldepth

        ' After a full run this is one step past EndDepth. After Exit For it is the depth of the
        ' row that crossed the bottom.
        DataToRender.LastDepthRendered = dbldepth
        DataToRender.LastYRendered = TempY
    End Sub

    ''' <summary>Render the depth data</summary>
    ''' <param name="objgraphics"></param>
    ''' <param name="FromDepth">Top depth</param>
    ''' <param name="EndDepth">Bottom depth</param>
    ''' <param name="inc">The increment to render data with</param>
    ''' <param name="y">Rendering starts with this value</param>
    ''' <param name="dy">The height for rendering the data</param>
    ''' <param name="DataToRender">The depth data object to be rendered</param>
    ''' <remarks>
    ''' On input: "y" is the position on the paper where rendering should start.
    ''' On output: LastYRendered is the position of next data line behind the last rendered data.
    ''' </remarks>
    Public Sub RenderDepth(ByVal objgraphics As IGraphicsObject, _
                                       ByVal FromDepth As Double, _
                                       ByVal EndDepth As Double, _
                                       ByVal inc As Double, _
                                       ByVal y As Double, _
                                       ByVal dy As Double, _
                                       ByVal DataToRender As clsDataCurve)
        Dim dbldepth As Double
        Dim objDataPoint As clsDepthData
        Dim TempY As Double
        Dim Label As String
        Dim ymax As Double
        Dim Left As Double
        Dim DepthStep As Double

        TempY = y
        ymax = objgraphics.Height
        Left = DataToRender.Track.Item("Left")
        DepthStep = DataToRender.Track.StepSize
        DataToRender.LastDepthRendered = -99999
        ' A zero StepSize would make the label test below divide by zero.
        If DepthStep = 0 Then DepthStep = 1
        For dbldepth = FromDepth To EndDepth Step inc
            Label = ""
            If DataToRender.ContainsDepth(dbldepth) Then
                objDataPoint = DataToRender.Item(dbldepth)
                If objDataPoint IsNot Nothing Then Label = objDataPoint.Item("Depth_FRM")
                If objDataPoint IsNot Nothing Then objDataPoint.RenderDepth(objgraphics, TempY, dy, DataToRender.Track)
            End If

            ' A plain label goes on every 25th step unless the point supplied its own Depth_FRM.
            ' The 0.0001 keeps quotients like 24.99999 from rounding wrongly. With StepSize 2,
            ' depths 0, 50 and 100 are labelled.
            If (CInt(dbldepth / DepthStep + 0.0001) Mod 25 = 0) And (Label = "") Then
                ' "####0" prints a whole number with no grouping, so 1234.6 gives "1235". The box
                ' starts 0.1 inside the track and is 0.9 wide and 0.25 tall.
                objgraphics.DrawString(Left + 0.1, TempY, Left + 1, TempY + 0.25, Format(dbldepth, "####0"), 10.8)
            End If

            If TempY > ymax Then
                Exit For
            End If

            TempY += dy
        Next dbldepth
        DataToRender.LastDepthRendered = dbldepth
        DataToRender.LastYRendered = TempY
    End Sub

    ''' <summary>Render a numeric data curve</summary>
    ''' <param name="objgraphics"></param>
    ''' <param name="FromDepth">Top depth</param>
    ''' <param name="EndDepth">Bottom depth</param>
    ''' <param name="inc">The increment to render data with</param>
    ''' <param name="y">Rendering starts with this value</param>
    ''' <param name="dy">The height for rendering the data</param>
    ''' <param name="DataToRender">The numeric data curve to be rendered</param>
    ''' <remarks>
    ''' On input: "y" is the position on the paper where rendering should start.
    ''' On output: LastYRendered is the position of next data line behind the last rendered data.
    ''' Values are read every tenth of inc, where numeric curves keep them, and placed across the
    ''' track by the scale band at their depth. Null values (-999.25) and depths without a band are
    ''' skipped; a stretch of them longer than inc ends a stretch of curve, so values kept at every
    ''' step join as well as values kept at every tenth of a step. Each stretch is drawn by its own
    ''' plotter run and its band becomes one hit region of the curve.
    ''' </remarks>
    Public Sub RenderData(ByVal objgraphics As IGraphicsObject, _
                                       ByVal FromDepth As Double, _
                                       ByVal EndDepth As Double, _
                                       ByVal inc As Double, _
                                       ByVal y As Double, _
                                       ByVal dy As Double, _
                                       ByVal DataToRender As clsDataCurve)
        Dim dbldepth As Double
        Dim TempY As Double
        Dim ymax As Double
        Dim Track As clsTrackItem = DataToRender.Track
        Dim Attributes As clsAttributes = DataToRender.CurveAttributes
        Dim Left As Double = Track.Item("Left")
        Dim Width As Double = Track.Item("Width")
        Dim UnitWidth As Double = Track.Item("UnitWidth")
        Dim Scaling As ICalcFromScale = DataToRender.Scaling
        Dim PlotThisCurve As Boolean = CBool(Attributes.Item("PlotThisCurve"))
        Dim Wrap As Boolean = CBool(Attributes.Item("Wrap"))
        Dim PlotAnnotation As Boolean = CBool(Attributes.Item("PlotAnnotation"))
        Dim Caption As String = CStr(Attributes.Item("Label")) & " (" & CStr(Attributes.Item("Unit")) & ")"
        Dim CaptionRows As Long
        Dim CaptionDue As Boolean
        Dim Row As Integer
        Dim Plotter As Object
        Dim Points As Integer
        Dim Annotations As New Hashtable
        Dim Note As clsAnnotationItem
        Dim Band As clsScaleItem
        Dim Depth As Double
        Dim Value As Double
        Dim LastDepth As Double
        Dim i As Integer

        TempY = y
        ymax = objgraphics.Height
        DataToRender.LastDepthRendered = -99999
        DataToRender.ClearRegions()
        ' A log grid spaces its decades UnitWidth apart, so its curves are placed by decades too,
        ' whatever scaling the curve was made with.
        If TypeOf Track.Grid Is clsDrawLog Then Scaling = New clsCalcLog
        If CInt(Attributes.Item("PlotType")) = DataPlotType.Hatch Then
            Plotter = New clsBlock
        Else
            Plotter = New clsPointToPoint
        End If
        objgraphics.PenColor = CType(Attributes.Item("Color"), Color)
        objgraphics.LineStyle = CType(Attributes.Item("LineStyle"), Drawing2D.DashStyle)
        objgraphics.LineWidth = CInt(Attributes.Item("LineWidth"))
        objgraphics.HatchStyle = GetHatchBrushByIndex(CInt(Attributes.Item("HatchStyle")))
        ' PlotFreq is the caption spacing in inches (1, 2, 5 or 10); unset reads as every inch.
        ' Captions sit on rows a whole number of spacings below depth 0, so they keep their depth
        ' while scrolling.
        CaptionRows = CLng(Max(1, CInt(Attributes.Item("PlotFreq"))) / dy)
        If CaptionRows < 1 Then CaptionRows = 1
        For dbldepth = FromDepth To EndDepth Step inc
            If PlotThisCurve Then
                For i = 0 To 9
                    Depth = dbldepth + i * inc / 10
                    Band = Nothing
                    If DataToRender.ContainsDepth(Depth) Then Band = DataToRender.Scales.ScaleAtDepth(Depth)
                    Value = -999.25
                    If Band IsNot Nothing Then Value = CDbl(DataToRender.Item(Depth))
                    ' Values at or below -990 are empty, as in clsDataCurve.ExportNumber.
                    If Value > -990 Then
                        If Points > 0 And Depth - LastDepth > inc * 1.001 Then
                            PlotPoints(objgraphics, Plotter, DataToRender, Annotations, Wrap, Width)
                            Points = 0
                        End If
                        LastDepth = Depth
                        Plotter.AddPoint(Scaling.CalcScale(Left, Width, UnitWidth, Band.ScaleHigh, Band.ScaleLow, Value), TempY + i * dy / 10)
                        Points += 1
                        If PlotAnnotation And DataToRender.Annotations IsNot Nothing Then
                            Note = DataToRender.Annotations.RetrieveByDepth(Depth)
                            If Note IsNot Nothing AndAlso Not Annotations.ContainsKey(Note.Key) Then
                                ' The annotation box spans its two values across the track and its
                                ' two depths down it.
                                Note.x1 = Scaling.CalcScale(Left, Width, UnitWidth, Band.ScaleHigh, Band.ScaleLow, Note.ValueLow)
                                Note.x2 = Scaling.CalcScale(Left, Width, UnitWidth, Band.ScaleHigh, Band.ScaleLow, Note.ValueHigh)
                                Note.y1 = y + (Note.StartDepth - FromDepth) / inc * dy
                                Note.y2 = y + (Note.EndDepth - FromDepth) / inc * dy
                                Annotations.Add(Note.Key, Note)
                            End If
                        End If
                    End If
                Next

                ' A row that already holds a caption of another curve of this track pushes this
                ' caption down to the next free row.
                If CLng(dbldepth / inc) Mod CaptionRows = 0 Then CaptionDue = True
                Band = DataToRender.Scales.ScaleAtDepth(dbldepth)
                If CaptionDue And Band IsNot Nothing AndAlso Track.ToScaleLocation(Row) = 0 Then
                    RenderCaption(objgraphics, Caption, Band, Left, Width, TempY)
                    Track.FromScaleLocation(Row) = Left
                    Track.ToScaleLocation(Row) = Left + Width
                    CaptionDue = False
                End If
            End If

            If TempY > ymax Then
                Exit For
            End If

            TempY += dy
            Row += 1
        Next dbldepth
        If Points > 0 Then PlotPoints(objgraphics, Plotter, DataToRender, Annotations, Wrap, Width)

        DataToRender.LastDepthRendered = dbldepth
        DataToRender.LastYRendered = TempY
    End Sub

    ' Draws the points a plotter (clsBlock or clsPointToPoint) has gathered. Plot empties the
    ' plotter, so the wrapped part and the annotations go first. The band Plot leaves around the
    ' curve is what the right-click hit test of the curve reads.
    Private Sub PlotPoints(ByVal objgraphics As IGraphicsObject, ByVal Plotter As Object, ByVal DataToRender As clsDataCurve, ByVal Annotations As Hashtable, ByVal Wrap As Boolean, ByVal TrackWidth As Double)
        If Wrap Then Plotter.WrapCurve(objgraphics, TrackWidth)
        Plotter.PlotAnnotations(objgraphics, Annotations)
        Plotter.Plot(objgraphics)
        DataToRender.AddRegion(Plotter.GetCurveRegion)
    End Sub

    ' Writes a curve's scale caption across its track at y: the low scale value at the left edge,
    ' "Label (Unit)" in the middle and the high scale value at the right edge.
    Private Sub RenderCaption(ByVal objgraphics As IGraphicsObject, ByVal Caption As String, ByVal Band As clsScaleItem, ByVal Left As Double, ByVal Width As Double, ByVal y As Double)
        Const SIZE As Double = 8
        Dim High As String = CStr(Band.ScaleHigh)
        objgraphics.DrawString(Left + 0.02, y, Left + Width, y + 0.2, CStr(Band.ScaleLow), SIZE)
        objgraphics.DrawString(Left + (Width - StringWidth(Caption, SIZE)) / 2, y, Left + Width, y + 0.2, Caption, SIZE)
        objgraphics.DrawString(Left + Width - StringWidth(High, SIZE) - 0.02, y, Left + Width, y + 0.2, High, SIZE)
    End Sub
End Module
