Module ModPOR
    Public Function DefPORNet(ByVal objgraphics As IGraphicsObject, ByVal Width As Double, ByVal x As Double, ByVal y As Double, ByVal dy As Double, _
             ByVal PORType As String) As String
        '******************************************************************************************************************************************************
        '   Purpose: Paints the porosity (and permability) type
        '   Inputs:
        '    Width - width of foot
        '    x - the left side x axis of the track
        '    y - top of foot to paint
        '    dy -height of foot
        '    PORType -Porosity Type
        '  Returns: Name of type
        ' History:
        '       Jan 2007 - Reviewed and ok for RAM
        '******************************************************************************************************************************************************
        Dim Pnames As String
        Dim r1() As String = New String() {"", "InterGran", "InterXln", "InterOol", "Vuggy", "Pinpoint", "Moldic", "Organic", "Fracture", "Earthy", "Fenestral"}
        ' s1 is indexed by the numeric codes 1 to 10, so its order must match them. Index 0 is
        ' never reached.
        Dim s1() As String = New String() {"", "ig", "x", "io", "v", "p", "m", "o", "f", "e", "fn"}
        ' This subroutine sets the symbols for porosity in lithofacies area.
        '   function returns the Symbol name (abbrev) of the porosity type passed into the function
        Pnames = ""

        ' Width is capped at dy so the text fits the row. The size argument is 0.8 * Width * 72,
        ' so Width 0.25 gives 14.4.
        If Width > dy Then Width = dy
        ' Nothing returns before any graphics state is changed.
        If PORType Is Nothing Then Return ""

        objgraphics.DrawingUnits = System.Drawing.GraphicsUnit.Inch
        objgraphics.LineStyle = System.Drawing.Drawing2D.DashStyle.Solid
        objgraphics.LineWidth = 1
        objgraphics.PenColor = System.Drawing.Color.Black
        objgraphics.BrushColor = System.Drawing.Color.Black

        If PORType.Trim = "" Then
            Pnames = ""
        Else
            Select Case PORType
                ' Digits map to the abbreviation through s1, and either form returns the
                ' abbreviation. Any other code draws nothing and returns "".
                Case "1", "2", "3", "4", "5", "6", "7", "8", "9", "10"
                    objgraphics.DrawString(x, y, x + 0.25, y + 0.2, s1(CInt(PORType)), 0.8 * Width * 72)

                    Pnames = s1(CInt(PORType))
                Case "ig", "x", "io", "v", "p", "m", "o", "f", "e", "fn"
                    objgraphics.DrawString(x, y, x + 0.25, y + 0.2, PORType, 0.8 * Width * 72)

                    Pnames = PORType

            End Select
        End If
        Return Pnames
    End Function

End Module
