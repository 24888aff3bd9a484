''' <summary>
''' Draws a single-letter sorting code W, M or P as black text in a cell and returns the matching
''' full word. The letters, the full words and the digits 1 to 3 are all accepted. Any other input
''' draws nothing and returns an empty string.
''' </summary>
Module ModSRT
    'Dimensions for SRT
    'Verify sorting >Well, Moderate, Poor

    Const MICRO_Y As Double = 0.1


    Public Function DefSRTNet(ByVal objgraphics As IGraphicsObject, _
    ByVal Width As Double, ByVal x As Double, ByVal y As Double, ByVal dy As Double, ByVal Sorting As String) As String

        Dim Symboles() As String = {"W", "M", "P"}
        Dim temp As String = ""

        If Sorting Is Nothing Then Return ""
        'Width=Min(Width,dy)
        If Width > dy Then Width = dy

        'Draw options
        objgraphics.DrawingUnits = GraphicsUnit.Inch
        objgraphics.LineStyle = Drawing2D.DashStyle.Solid
        objgraphics.LineWidth = 1
        objgraphics.PenColor = Color.Black
        objgraphics.BrushColor = Color.Black

        Select Case Sorting
            Case "W", "Well"
                temp = "Well"
                ' The text starts a tenth of the cell height down, and its point size is 80
                ' percent of the width in inches times 72.
                objgraphics.DrawString(x, y + MICRO_Y * dy, x + Width, y + dy, _
                  Symboles(0), 0.8 * Width * 72)
            Case "M", "Moderate"
                temp = "Moderate"
                objgraphics.DrawString(x, y + MICRO_Y * dy, x + Width, y + dy, _
                  Symboles(1), 0.8 * Width * 72)
            Case "P", "Poor"
                temp = "Poor"
                objgraphics.DrawString(x, y + MICRO_Y * dy, x + Width, y + dy, _
                  Symboles(2), 0.8 * Width * 72)
            Case "1", "2", "3"
                ' For example "2" becomes "M" and recurses, which draws M and returns "Moderate".
                temp = DefSRTNet(objgraphics, Width, x, y, dy, Symboles(CInt(Sorting) - 1))
            Case Else
                temp = ""
        End Select
        Return temp
    End Function

End Module
