' Draws a rounding code as one letter in a log cell and returns the matching class name. Digits 1
' to 4 are mapped to letters through a recursive call, and unknown codes draw nothing and return
' an empty string.
Imports pi = System.Math

Module ModRND
    ''' <summary>
    ''' Fraction of dy by which the letter starts below y; dy 0.2 puts it 0.02 inch down.
    ''' </summary>
    Const MICRO_Y As Double = 0.1

    Public Function DefRNDNet(ByVal objgraphics As IGraphicsObject, ByVal Width As Double, ByVal x As Double, ByVal y As Double, ByVal dy As Double, ByVal Rounding As String) As String
        ' exact code for rendering the rounding
        ' Note: Width is an estimation; exact width will vary according
        ' to the rounding index.
        Dim res As String = ""
        Dim LongTxt() As String = New String() {"R", "r", "A", "a"}
        If Rounding Is Nothing Then Return ""

        ' Capping Width at dy keeps the font, 0.8 * Width * 72 points, inside the cell: Width 0.3
        ' and dy 0.2 give 11.52 points.
        If Width > dy Then Width = dy

        objgraphics.DrawingUnits = Drawing.GraphicsUnit.Inch
        objgraphics.LineStyle = System.Drawing.Drawing2D.DashStyle.Solid
        objgraphics.LineWidth = 1
        objgraphics.PenColor = System.Drawing.Color.Black
        objgraphics.BrushColor = System.Drawing.Color.Black

        Select Case Rounding
            Case "R", "Rounded"
                res = "Rounded"
                objgraphics.DrawString(x, y + MICRO_Y * dy, x + Width, y + dy, LongTxt(0), 0.8 * Width * 72)
            Case "r", "Subrounded"
                res = "Subrounded"
                objgraphics.DrawString(x, y + MICRO_Y * dy, x + Width, y + dy, LongTxt(1), 0.8 * Width * 72)
            Case "A", "Angular"
                res = "Angular"
                objgraphics.DrawString(x, y + MICRO_Y * dy, x + Width, y + dy, LongTxt(2), 0.8 * Width * 72)
            Case "a", "Subangular"
                res = "Subangular"
                objgraphics.DrawString(x, y + MICRO_Y * dy, x + Width, y + dy, LongTxt(3), 0.8 * Width * 72)
            Case "1", "2", "3", "4"
                ' "2" selects LongTxt(1) = "r", so the recursive call draws r and returns
                ' Subrounded.
                res = DefRNDNet(objgraphics, Width, x, y, dy, LongTxt(CInt(Rounding) - 1))
            Case Else
                res = ""
        End Select

        Return res
    End Function
End Module
