''' <summary>
''' Draws one of the labels IA, IB, IC, ID, II or III as black text in a cell and returns it. The
''' digits 1 to 6 pick those labels by position. Any other input draws nothing and returns an empty
''' string.
''' </summary>
Module ModSNDR

    'Dimensions for Drift Cycle Name
    'such as I, II, III, IA, IB, IC, ID
    'Dimension for Internal Sequence Stratigraphic Features
    ' 1, 2, 3...

    Public Function DefSNDRNet(ByVal objGraphics As IGraphicsObject, ByVal Width As Double, _
    ByVal x As Double, ByVal y As Double, ByVal dy As Double, ByVal Sneider As String) As String


        Dim temp As String = ""
        Dim Symboles() As String = {"IA", "IB", "IC", "ID", "II", "III"}


        If Sneider Is Nothing Then Return ""

        'Width=Min(Width,dy)
        If Width > dy Then Width = dy
        objGraphics.DrawingUnits = GraphicsUnit.Inch
        objGraphics.LineStyle = Drawing2D.DashStyle.Solid
        objGraphics.LineWidth = 1
        objGraphics.PenColor = Color.Black
        objGraphics.BrushColor = Color.Black
        Select Case Sneider
            Case "IA", "IB", "IC", "ID", "II", "III"
                temp = Sneider
                ' The point size is 0.6 of the width in inches times 72, and the text starts a
                ' fifth of the cell height down.
                objGraphics.DrawString(x, y + 0.2 * dy, x + Width, y + dy, Sneider, 0.6 * Width * 72)
            Case "1", "2", "3", "4", "5", "6"
                ' For example "5" selects "II" and recurses to draw it.
                temp = DefSNDRNet(objGraphics, Width, x, y, dy, Symboles(CInt(Sneider) - 1))
        End Select
        Return temp
    End Function

End Module
