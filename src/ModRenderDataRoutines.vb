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
                Label = objDataPoint.Item("Depth_FRM")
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
End Module
