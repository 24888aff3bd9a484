''' <summary>
''' DefOSNet sets a black, solid, width-1 pen in inch units and draws one of four circle symbols
''' centered at x, y. It returns that symbol's name, and the codes "1" to "4" are aliases for the
''' four names. Any other code draws nothing and returns "".
''' </summary>
Module ModOS
    Public Function DefOSNet(ByVal objGraphics As IGraphicsObject, ByVal Width As Double, ByVal x As Double, ByVal y As Double, ByVal dy As Double, _
                         ByVal OS As String) As String
        '**************************************************************************************************
        '   Draws the Oil Show symbol centered at x, y
        ' function returns the Symbol name of the Oil Show
        '**************************************************************************************************
        ' Expands width to fill desired amount
        Dim OSName As String = ""
        Dim dim_w As Double

        dim_w = 0.5 * Width

        objGraphics.DrawingUnits = System.Drawing.GraphicsUnit.Inch
        objGraphics.BrushColor = System.Drawing.Color.Black
        objGraphics.PenColor = System.Drawing.Color.Black
        objGraphics.LineWidth = 1
        objGraphics.LineStyle = System.Drawing.Drawing2D.DashStyle.Solid


        ' The radius is half the smaller of Width and dy, so the symbol fits the row: with Width
        ' 0.3 and dy 0.2, dim_w is 0.1.
        If dy < Width Then dim_w = 0.5 * dy

        Select Case OS

            Case "dead", "1" 'dead
                OSName = "dead"
                ' Every symbol uses the same bounding box and differs only in the two numeric
                ' arguments and the fill flag. "spot" pairs a filled 270/180 call with an open
                ' 90/180 call.
                objGraphics.Circle(x - dim_w, y - dim_w, x + dim_w, y + dim_w, 270, 180, False)
                objGraphics.Line(x, y - dim_w, x, y + dim_w)

            Case "ques", "2" ' question mark type
                OSName = "ques"
                objGraphics.Circle(x - dim_w, y - dim_w, x + dim_w, y + dim_w, 0, 360, False)

            Case "spot", "3" 'spotty
                OSName = "spot"
                objGraphics.Circle(x - dim_w, y - dim_w, x + dim_w, y + dim_w, 270, 180, True)
                objGraphics.Circle(x - dim_w, y - dim_w, x + dim_w, y + dim_w, 90, 180, False)

            Case "live", "4" 'live
                OSName = "live"
                objGraphics.Circle(x - dim_w, y - dim_w, x + dim_w, y + dim_w, 0, 360, True)

            Case Else

                OSName = ""
        End Select

        Return OSName
    End Function

End Module
