''' <summary>
''' Draws the hydrocarbon ratio plot header onto an inch-based canvas as three stacked blocks: a
''' logo and well-title block, two plot grids with fixed reference curves, and a colour-coded legend
''' table. RenderGPMRatioHeader reads the page scale and translation from the HeaderData lookup. It
''' then calls each block in turn, feeding one block's returned y into the next. After each block,
''' PageDone compares y with the canvas height; on overflow it records that in HeaderData and shifts
''' the stored vertical translation by one page height. The small drawing helpers leave the canvas
''' pen and brush colours changed, so callers set colours again afterwards.
''' </summary>
Module ModGPMRatioHeader

    'Printing/Rendering constants
    Private Const HEADER_BOX_WIDTH As Integer = 6

    ''' <summary>
    ''' These fields are module-level, so their values persist between calls; the font sizes are
    ''' filled from GetFontSizeByIndexInPoints when the module is first used.
    ''' </summary>
    Private HeaderSize As Double = GetFontSizeByIndexInPoints(1) '13.5 point font
    Private Legend As Double = GetFontSizeByIndexInPoints(2)
    Private Caption As Double = GetFontSizeByIndexInPoints(3)
    Private Index5 As Double = GetFontSizeByIndexInPoints(5) '18 point font
    Private Small As Double = GetFontSizeByIndexInPoints(6)
    Private Left As Double = 0.1875
    ''' <summary>
    ''' dy starts at 0.4063, but GPMRatioPlotBlock2 overwrites it with the 0.1425 row pitch, and
    ''' that value then stays for every later call.
    ''' </summary>
    Private dy As Double = 0.4063
    ''' <summary>
    ''' Running vertical position in inches; it is module state that survives between pages, which
    ''' is why RenderGPMRatioHeader resets it on every render.
    ''' </summary>
    Private y As Double = 0.0#

    Private BoxRight As Double = 10.875

    ''' <summary>
    ''' Serves as the left margin of both plot grids and the legend, and DrawRatioLegendBoxes also
    ''' reuses its 0.1875 as a vertical offset.
    ''' </summary>
    Private Const HEADER_TEXT_LEFT As Double = 0.1875
    Private Const HEADER_LINESPACING As Double = 0.4063
    ''' <summary>
    ''' Gap left below the legend box, also used to indent the formula denominators in the legend.
    ''' </summary>
    Private Const HEADER_BOXSPACING As Double = 0.25

    ''' <summary>
    ''' Renders the whole header for one page by running the three blocks in order and checking page
    ''' overflow after each; the result is left in HeaderData under Hdr_Done, Rndr_Trans_Y and
    ''' Hrd_LastY rather than returned.
    ''' </summary>
    Public Sub RenderGPMRatioHeader(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal HeaderData As IControlLookUp, ByVal Canvas As IGraphicsObject)
        Dim ThisPages_Scale As Double
        Dim ThisPages_translate_X, ThisPages_translate_Y As Double

        ' Scale and translation are supplied per page; Rndr_Trans_Y is also rewritten by PageDone
        ' when the header runs past the page height.
        ThisPages_Scale = HeaderData.Item("Rndr_Scale")
        ThisPages_translate_X = HeaderData.Item("Rndr_Trans_X")
        ThisPages_translate_Y = HeaderData.Item("Rndr_Trans_Y")
        Canvas.RenderInColor = True
        ' A scale below 10 draws nothing; colour rendering has already been switched on, but
        ' Hdr_Done and Hrd_LastY are left untouched.
        If ThisPages_Scale < 10.0# Then
            Exit Sub
        End If

        Canvas.Scale = ThisPages_Scale
        Canvas.DrawingUnits = System.Drawing.GraphicsUnit.Inch
        ' The fixed 0.4375 inch added to X moves the whole header right of the translation the
        ' caller supplied.
        Canvas.Translate(ThisPages_translate_X + 0.4375, ThisPages_translate_Y)
        ' Without this reset, the y left over from an earlier page would offset every block.
        y = 0.0#
        Canvas.PenColor = Color.Black
        Canvas.BrushColor = Color.Black
        Canvas.LineStyle = Drawing2D.DashStyle.Solid
        ' Wide line setting for the header; GPMRatioPlotBlock2 and DrawRatioLegendBoxes set their
        ' own widths before drawing.
        Canvas.LineWidth = HEADER_BOX_WIDTH
        'Block 1 -- logo, Company, Well name

        y = NarrowHeaderLogoBlock(Canvas, HeaderData, y + 0.05)
        ' Each block returns the y just below itself; as soon as PageDone reports overflow, the
        ' remaining blocks are skipped for this page.
        If PageDone(y, Canvas.Height, HeaderData) Then Exit Sub

        'Block 2 -- Ratio Header
        y = GPMRatioPlotBlock2(Canvas, HeaderData, y)
        If PageDone(y, Canvas.Height, HeaderData) Then Exit Sub

        'Block 3 -- Ratio legend
        y = GPMRatioPlotBlock3(Canvas, HeaderData, y)
        If PageDone(y, Canvas.Height, HeaderData) Then Exit Sub
        ' Reached only when all three blocks fit; the final y is stored as text.
        HeaderData.Add("Hrd_LastY", y.ToString)
    End Sub

    ''' <summary>
    ''' Draws the optional contractor logo with two title lines, then the well name and location.
    ''' Returns y + 0.1, because size is never assigned and stays zero.
    ''' </summary>
    Private Function NarrowHeaderLogoBlock(ByVal objgraphics As IGraphicsObject, ByVal HeaderData As IControlLookUp, ByVal y As Double) As Double
        Dim WellName As String
        Dim LegalDesc As String
        Dim License As String
        Dim pathname As String = My.Application.Info.DirectoryPath
        Dim size As Double
        Dim ClLogoWidth As Double = 3.25
        Dim MyHistoricFontStyle As Drawing.Font = New Font("ARIAL", 20, FontStyle.Bold)
        Dim ClLogo As Bitmap = Nothing
        Dim ClLogoHeight As Double
        Dim MyHardCodedTitle As String = "Sample Test Well  10-11-12-13W6"

        Dim UWI As String

        WellName = HeaderData.Item("txtWellName")
        LegalDesc = HeaderData.Item("txtLocation")
        UWI = HeaderData.Item("txtUWI")
        License = HeaderData.Item("txtLicense")
        objgraphics.BrushColor = System.Drawing.Color.FromArgb(0, 255, 0)
        objgraphics.PenColor = System.Drawing.Color.FromArgb(0, 255, 0)

        ' When both are blank the location text is kept. Otherwise it is replaced by the UWI and
        ' licence even if only one is present: a blank UWI with licence 123 gives "UWI:  LIC:123".
        If UWI.Trim = "" And License.Trim = "" Then
            'Do Nothing
        Else
            LegalDesc = "UWI:" & UWI.Trim & "  LIC:" & License.Trim
        End If
        'Render logo
        Try
            ' The logo file is optional; when it is missing, neither the logo nor the two title
            ' lines are drawn, only the well name below.
            If My.Computer.FileSystem.FileExists(pathname & "\Contractor\cllogo.bmp") Then
                ClLogo = New Bitmap(IO.Path.GetFullPath(pathname & "\Contractor\cllogo.bmp"))

                ' Logo height is fixed at 0.625 inch and the width follows the aspect ratio,
                ' capped at 3.25. Example: 400×100 gives 2.5 wide; 800×100 would give 5.0, so the
                ' width is capped at 3.25 and the height becomes 3.25×100/800 = 0.40625.
                ClLogoHeight = 0.625
                ClLogoWidth = ClLogoHeight * ClLogo.Width / ClLogo.Height
                If ClLogoWidth > 3.25 Then
                    ClLogoWidth = 3.25
                    ClLogoHeight = ClLogoWidth * ClLogo.Height / ClLogo.Width
                End If
                objgraphics.DrawImage(ClLogo, 0.1, y + 0.1, ClLogoWidth, ClLogoHeight)
                ' With size at zero, the two title lines sit at y + 0.1 and y + 0.475, 0.375 inch
                ' apart, in 20 point text with the green colours set above.
                objgraphics.DrawString(4.75, y + 0.1 + size, 10.0, y + 1.1 + size, "HYDROCARBON", 20.0)
                objgraphics.DrawString(4.75, y + 0.1 + 0.375 + size, 10.0, y + 1.5 + size, "RATIO PLOT", 20.0)
            End If
        Catch ex As Exception

        Finally
            ' Any failure while loading or drawing the logo is ignored and rendering continues;
            ' the bitmap is disposed on every path so the image file is released.
            If ClLogo IsNot Nothing Then ClLogo.Dispose()
        End Try

        ' The logo branch left the pen and brush green, so they go back to black before the title.
        objgraphics.PenColor = Color.Black
        objgraphics.BrushColor = Color.Black
        ' Well name and location are centred in 20 point bold Arial, starting 1.5 inch below the
        ' block top. This overload takes a font object, where the other calls pass only a size.
        objgraphics.DrawString(MyHistoricFontStyle, WellName.Trim & " " & LegalDesc.Trim, HEADER_TEXT_LEFT, y + 1.5, 672.0, 240.0, HorizontalAlignment.Center)
        MyHistoricFontStyle.Dispose()

        ' The returned y is only 0.1 below the start, even though the title is drawn at y + 1.5;
        ' GPMRatioPlotBlock2 leaves room by starting its plot 2.3125 below the y it receives.
        Return y + 0.1 + size
    End Function

    ''' <summary>
    ''' Draws the legend table at the current y. The 4.4375 step equals the box height drawn in
    ''' DrawRatioLegendBoxes, and the 0.25 gap comes after it; y is not changed despite being ByRef.
    ''' </summary>
    Private Function GPMRatioPlotBlock3(ByVal objgraphics As IGraphicsObject, ByVal HeaderData As IControlLookUp, ByRef y As Double) As Double
        DrawRatioLegendBoxes(objgraphics, HEADER_TEXT_LEFT, y)
        Return y + (4.4375) + HEADER_BOXSPACING
    End Function

    ''' <summary>
    ''' Draws a linear grid on the left (1.8125 wide) for the Ch curve and a five-decade log grid
    ''' from x = 2.75 (3.3125 wide) for the Wh and Bh curves. Both are 3.5625 tall with 25 rows,
    ''' plus axis and zone labels; it returns the plot bottom plus 0.1.
    ''' </summary>
    Private Function GPMRatioPlotBlock2(ByVal objgraphics As IGraphicsObject, ByVal HeaderData As IControlLookUp, ByRef y As Double) As Double
        Dim font As Double
        ' Thirteen equal divisions across 1.8125 inch, about 0.1394 inch each; the Ch curve and
        ' its labels are placed in multiples of this width.
        Dim dx As Double = (1.8125 + 0.0) / 13
        Dim i As Integer, j As Integer
        'The alice blue path is a list of points that I can pass to the CurveMethod to draw the Alice Blue line
        Dim AliceBlueLinePath() As System.Drawing.PointF
        Dim Lx As Double
        Dim LY1 As Double

        'The plot top starts after the box at the top of the header.
        Dim yTopOfPlot As Double = y + 2.3125

        font = 8.0  'font is the font size in points to pass to the drawing object.
        objgraphics.PenColor = GRID_COLOR
        objgraphics.BrushColor = Color.Black
        objgraphics.LineWidth = 1

        For i = 0 To 13
            ' Every fifth line is solid (i = 0, 5, 10), close to where the 0, 1 and 2 labels sit,
            ' so each division spans 0.2 on that scale.
            If (i Mod 5) = 0 Then
                objgraphics.LineStyle = Drawing2D.DashStyle.Solid
            Else
                objgraphics.LineStyle = Drawing2D.DashStyle.Dot
            End If
            Lx = HEADER_TEXT_LEFT + (i * dx)
            LY1 = yTopOfPlot
            objgraphics.Line(Lx, LY1, Lx, LY1 + 3.5625)
        Next

        objgraphics.PenColor = Color.Black
        objgraphics.BrushColor = Color.Black
        objgraphics.LineWidth = 1

        ' Axis labels sit 0.15 above the plot top so they clear the first grid line.
        objgraphics.DrawString(HEADER_TEXT_LEFT, yTopOfPlot - 0.15, 8.5, yTopOfPlot + 0.1, "0", font)
        objgraphics.DrawString(0.8675, yTopOfPlot - 0.15, 8.5, yTopOfPlot + 0.1, "1", font)
        objgraphics.DrawString(1.5625, yTopOfPlot - 0.15, 8.5, yTopOfPlot + 0.1, "2", font)

        objgraphics.DrawString(HEADER_TEXT_LEFT + 0.8 * dx, yTopOfPlot + 0.57, 8.5, yTopOfPlot + 0.57 + 0.2, "Ch", font)
        objgraphics.DrawString(HEADER_TEXT_LEFT + 2.0 * dx, yTopOfPlot + 1.71, 8.5, yTopOfPlot + 1.71 + 0.2, "Ch", font)
        objgraphics.DrawString(HEADER_TEXT_LEFT + 5.0 * dx, yTopOfPlot + 2.85, 8.5, yTopOfPlot + 2.85 + 0.2, "Ch", font)

        ' The points use this grid's dx and a 0.1425 row pitch, so the Ch curve lines up with the
        ' horizontal rules drawn next.
        AliceBlueLinePath = DrawCHLine(HEADER_TEXT_LEFT, dx, yTopOfPlot, 0.1425)

        ' Writes the shared module field, not a local; the rows below and every later call use
        ' 0.1425.
        dy = 0.1425

        objgraphics.PenColor = GRID_COLOR
        objgraphics.LineWidth = 1
        objgraphics.LineStyle = Drawing2D.DashStyle.Solid
        ' Twenty-six rules at 0.1425 spacing span 25 × 0.1425 = 3.5625 inch, exactly the height of
        ' the vertical grid lines.
        For i = 0 To 25
            Dim x1 As Double = HEADER_TEXT_LEFT
            Dim x2 As Double = x1 + 1.8125
            objgraphics.Line(x1, (i * dy) + yTopOfPlot, x2, (i * dy) + yTopOfPlot)
        Next
        ' The curve is drawn after the grid so it lies on top of the rules.
        objgraphics.PenColor = Color.FromArgb(0, 0, 255)   'current header value is blue
        objgraphics.LineWidth = 3
        objgraphics.Curve(AliceBlueLinePath)

        objgraphics.PenColor = GRID_COLOR
        objgraphics.BrushColor = Color.Black
        objgraphics.LineWidth = 1
        ' dx now means one decade of the log grid: 3.3125 / 5 = 0.6625 inch, giving five decades
        ' from x = 2.75 to 6.0625.
        dx = 3.3125 / 5
        For i = 0 To 4
            For j = 1 To 10 'Ten divisions in the log paper.
                ' j = 1 marks the start of a decade and j = 10 its end, which is the same x as the
                ' next decade's start; both are solid, and 2 to 9 are dotted.
                If (j = 1) Or (j Mod 10 = 0) Then
                    objgraphics.LineStyle = Drawing2D.DashStyle.Solid
                Else
                    objgraphics.LineStyle = Drawing2D.DashStyle.Dot
                End If
                ' The offset within a decade is log10(j) × dx. For i = 1 and j = 2: 2.75 + 0.6625
                ' + 0.30103 × 0.6625 ≈ 3.6119.
                Lx = ((2.75) + (i * dx)) + (System.Math.Log(j) / System.Math.Log(10) * dx)
                LY1 = yTopOfPlot
                objgraphics.Line(Lx, LY1, Lx, LY1 + 3.5625)
            Next
        Next

        objgraphics.LineStyle = Drawing2D.DashStyle.Solid
        For i = 0 To 25
            Lx = (2.75)
            Dim x2 As Double = Lx + 3.3125
            objgraphics.Line(Lx, (i * dy) + yTopOfPlot, x2, (i * dy) + yTopOfPlot)
        Next

        objgraphics.PenColor = Color.Black
        ' Labels 0.1 to 10000 mark the six decade lines; the longer labels are moved further left
        ' by offsets that grow with their width.
        objgraphics.DrawString((2.75), yTopOfPlot - 0.15, 8.5, yTopOfPlot + 0.2, "0.1", font)
        objgraphics.DrawString((2.75) + (1.0 * dx), yTopOfPlot - 0.15, 8.5, yTopOfPlot + 0.2, "1", font)
        objgraphics.DrawString((2.75) + (2.0 * dx) - 0.03937007874015748, yTopOfPlot - 0.15, 8.5, yTopOfPlot + 0.2, "10", font)
        objgraphics.DrawString((2.75) + (3.0 * dx) - 0.06850393700787402, yTopOfPlot - 0.15, 8.5, yTopOfPlot + 0.2, "100", font)
        objgraphics.DrawString((2.75) + (4.0 * dx) - 0.09133858267716535, yTopOfPlot - 0.15, 8.5, yTopOfPlot + 0.2, "1000", font)
        objgraphics.DrawString((2.75) + (5.0 * dx) - 0.1141732283464567, yTopOfPlot - 0.15, 8.5, yTopOfPlot + 0.2, "10000", font)
        j = 0
        ' Six labels, 2000 to 2025, go on every fifth horizontal rule: j steps 0, 5, …, 25 and j ×
        ' 3.5625 / 25 = j × 0.1425, so 2025 sits on the bottom rule.
        For i = 2000 To 2025 Step 5
            objgraphics.DrawString(2.46875, yTopOfPlot - 0.05 + (j * 3.5625 / 25), 8.5, yTopOfPlot - 0.05 + (j * 3.5625 / 25) + 0.2, i.ToString.Trim, font)

            j = j + 5
        Next


        ' Zone names sit right of the log grid at 2.75 + 3.3125 + 0.0625 = 6.125. Each y offset is
        ' a whole number of 0.1425 rows; for example 1.71 is 12 rows.
        objgraphics.DrawString((2.75) + (5.0 * dx) + 1.5 / 24, yTopOfPlot + 0.1425, 8.5, yTopOfPlot + 0.1425 + 0.2, "Very Light", font)
        objgraphics.DrawString((2.75) + (5.0 * dx) + 1.5 / 24, yTopOfPlot + 0.285, 8.5, yTopOfPlot + 0.285 + 0.2, "Dry Gas", font)
        objgraphics.DrawString((2.75) + (5.0 * dx) + 1.5 / 24, yTopOfPlot + 0.855, 8.5, yTopOfPlot + 0.855 + 0.2, "Light Gas", font)
        objgraphics.DrawString((2.75) + (5.0 * dx) + 1.5 / 24, yTopOfPlot + 1.5675, 8.5, yTopOfPlot + 1.5675 + 0.2, "Gas/Light", font)
        objgraphics.DrawString((2.75) + (5.0 * dx) + 1.5 / 24, yTopOfPlot + 1.71, 8.5, yTopOfPlot + 1.71 + 0.2, "Oil", font)
        objgraphics.DrawString((2.75) + (5.0 * dx) + 1.5 / 24, yTopOfPlot + 2.28, 8.5, yTopOfPlot + 2.28 + 0.2, "Medium", font)
        objgraphics.DrawString((2.75) + (5.0 * dx) + 1.5 / 24, yTopOfPlot + 2.4225, 8.5, yTopOfPlot + 2.4225 + 0.2, "Gravity Oil", font)
        objgraphics.DrawString((2.75) + (5.0 * dx) + 1.5 / 24, yTopOfPlot + 2.9925, 8.5, yTopOfPlot + 2.9925 + 0.2, "Residual Oil", font)
        ' Curve name labels are set beside their curves at fixed row and decade positions, so they
        ' must move if the curve points change.
        objgraphics.DrawString((2.75) + (0.3 * dx), yTopOfPlot + 0.7125, 8.5, yTopOfPlot + 0.7125 + 0.2, "Wh", font)
        objgraphics.DrawString((2.75) + (2.3 * dx), yTopOfPlot + 1.995, 8.5, yTopOfPlot + 1.995 + 0.2, "Wh", font)
        objgraphics.DrawString((2.75) + (3.0 * dx), yTopOfPlot + 3.2775, 8.5, yTopOfPlot + 3.2775 + 0.2, "Wh", font)
        objgraphics.DrawString((2.75) + (4.2 * dx), yTopOfPlot + 0.4275, 8.5, yTopOfPlot + 0.4275 + 0.2, "Bh", font)
        objgraphics.DrawString((2.75) + (1.5 * dx), yTopOfPlot + 1.995, 8.5, yTopOfPlot + 1.995 + 0.2, "Bh", font)
        objgraphics.DrawString((2.75) + (0.3 * dx), yTopOfPlot + 2.9925, 8.5, yTopOfPlot + 2.9925 + 0.2, "Bh", font)

        ' The Wh curve is drawn in green and the Bh curve in red, the same colours
        ' DrawRatioLegendBoxes uses for their legend sections.
        AliceBlueLinePath = DrawWhLine((2.75), dx, yTopOfPlot, 0.1425)
        objgraphics.PenColor = Color.FromArgb(0, 255, 0)
        objgraphics.LineWidth = 3
        objgraphics.Curve(AliceBlueLinePath)


        AliceBlueLinePath = DrawBhLine((2.75), dx, yTopOfPlot, 0.1425)
        objgraphics.PenColor = Color.FromArgb(255, 0, 0)
        objgraphics.LineWidth = 3
        objgraphics.Curve(AliceBlueLinePath)


        ' The bottom of the plot (3.5625 below its top) plus a 0.1 gap becomes the y for the
        ' legend block.
        Return yTopOfPlot + 3.5625 + 0.1
    End Function

    ''' <summary>
    ''' Reports whether y has passed the visible height. On overflow it sets Hdr_Done to "1" and
    ''' moves Rndr_Trans_Y up by one page height. Example: height 11, translation 0, y = 12 gives
    ''' overflow and a translation of −11; with −11 the limit becomes 11 − (−11) = 22.
    ''' </summary>
    Private Function PageDone(ByVal y As Double, ByVal Height As Double, ByVal HeaderData As IControlLookUp) As Boolean
        Dim ThisPages_translate_Y As Double
        ' top and bottom controlled by PageBreak parameter
        ThisPages_translate_Y = HeaderData.Item("Rndr_Trans_Y")
        ' Subtracting the translation makes the limit grow as earlier pages shift the header
        ' upward.
        If y > Height - ThisPages_translate_Y Then
            HeaderData.Add("Hdr_Done", "1")
            ' The new translation is stored as text in the same key that RenderGPMRatioHeader
            ' reads on its next call.
            HeaderData.Add("Rndr_Trans_Y", (ThisPages_translate_Y - Height).ToString)
            Return True
        Else
            HeaderData.Add("Hdr_Done", "0")
            Return False
        End If
    End Function

    ''' <summary>
    ''' Any index outside 1 to 6, including zero or negative values, falls through to 10 points.
    ''' </summary>
    Private Function GetFontSizeByIndexInPoints(ByVal index As Integer) As Double
        Select Case index
            Case 1
                Return 13.5 '13.5 point font
            Case 2
                Return 8.0 '8 point font
            Case 3
                Return 13.5 '13.5 point font
            Case 4
                Return 31.5 '31.5 point font
            Case 5
                Return 18.0 '18 point font
            Case 6
                Return 8.0 '8 point font
            Case Else
                Return 10.0 '10 point font
        End Select
    End Function

    ''' <summary>
    ''' Narrows both coordinates to Single because PointF stores Single values.
    ''' </summary>
    Private Function pt(ByVal x As Double, ByVal y As Double) As System.Drawing.PointF
        Return New System.Drawing.PointF(CSng(x), CSng(y))
    End Function

    ''' <summary>
    ''' Builds the fixed 25-point Bh curve for the log grid, with x = x + log10(v) × dx. Since x is
    ''' the grid's "0.1" line, v = 10000 lands 4 decades right, on the "1000" line. The last point
    ''' sits at y + 25 × dy, the plot bottom.
    ''' </summary>
    Private Function DrawBhLine(ByVal x As Single, ByVal dx As Single, ByVal y As Single, ByVal dy As Single) As System.Drawing.PointF()
        Dim p(0 To 24) As System.Drawing.PointF
        Dim i As Integer
        Dim L10 As Single
        Dim lx As Single
        Dim ly As Single
        i = 0
        ' Dividing the natural logs by ln 10 turns them into log10, which sets the number of
        ' decades from the left edge.
        L10 = Math.Log(10)
        lx = x + (Math.Log(10000) / L10 * dx)
        ly = y
        p(i) = pt(lx, ly)
        i += 1

        ' The first step is two rows, so row 1 has no vertex; this lets 25 points end exactly on
        ' row 25.
        ly += dy + dy
        lx = x + (Math.Log(10000) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(10000) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(10000) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(10000) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        ' The curve leaves the 10000 column here: log10(180) ≈ 2.255 decades, about 1.494 inch
        ' right of x.
        lx = x + (Math.Log(180) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(200) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(180) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(300) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(200) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(180) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(160) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(100) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(70) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(90) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(80) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(100) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(90) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(80) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(100) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(7) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(10) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(5) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(3) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        ' log10(1) = 0, so the final vertex sits exactly on the left edge x.
        lx = x + (Math.Log(1) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        Return p
    End Function

    ''' <summary>
    ''' Builds the fixed 25-point Wh curve with the same row layout and log spacing as DrawBhLine.
    ''' It starts at the left edge and moves right toward 700 at the plot bottom.
    ''' </summary>
    Private Function DrawWhLine(ByVal x As Single, ByVal dx As Single, ByVal y As Single, ByVal dy As Single) As System.Drawing.PointF()
        Dim p(0 To 24) As System.Drawing.PointF
        Dim i As Integer
        Dim L10 As Double
        Dim lx As Single
        Dim ly As Single
        i = 0
        L10 = Math.Log(10)
        ' The top vertex uses x itself, the same position log10(1) = 0 would give.
        lx = x
        ly = y
        p(i) = pt(lx, ly)
        i += 1

        ly += dy + dy
        lx = x + (Math.Log(3) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(3) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(3) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(6) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(6) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(80) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(50) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(70) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(50) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(100) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(130) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(130) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(150) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(130) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(200) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(300) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(280) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(300) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(300) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(400) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        ' Example: log10(600) ≈ 2.778, so with dx = 0.6625 this point lands at about 2.75 + 1.841
        ' = 4.591.
        lx = x + (Math.Log(600) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(650) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(700) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        lx = x + (Math.Log(700) / L10 * dx)
        p(i) = pt(lx, ly)
        i += 1

        Return p
    End Function

    ''' <summary>
    ''' Builds the fixed 25-point Ch curve for the linear grid with the same row layout, but x is a
    ''' plain multiple of dx with no logarithm. With dx ≈ 0.1394, 5 × dx is the solid "1" line.
    ''' </summary>
    Private Function DrawCHLine(ByVal x As Single, ByVal dx As Single, ByVal y As Single, ByVal dy As Single) As System.Drawing.PointF()
        Dim p(0 To 24) As System.Drawing.PointF
        Dim i As Integer
        i = 0
        Dim lx As Single
        Dim ly As Single
        ' The first five vertices stay on the left edge, the 0 line of the linear grid.
        lx = x
        ly = y
        p(i) = pt(lx, ly)
        i += 1

        ly += dy + dy
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        p(i) = pt(lx, ly)
        i += 1

        ly += dy
        p(i) = pt(lx, ly)
        i += 1

        lx = x + (0.4 * dx)
        ly += dy
        p(i) = pt(lx, ly)
        i += 1

        lx = x + (1.5 * dx)
        ly += dy
        p(i) = pt(lx, ly)
        i += 1

        lx = x + (dx)
        ly += dy
        p(i) = pt(lx, ly)
        i += 1

        lx = x + (1.5 * dx)
        ly += dy
        p(i) = pt(lx, ly)
        i += 1

        lx = x + (dx)
        ly += dy
        p(i) = pt(lx, ly)
        i += 1

        lx = x + (5 * dx)
        ly += dy
        p(i) = pt(lx, ly)
        i += 1

        lx = x + (4 * dx)
        ly += dy
        p(i) = pt(lx, ly)
        i += 1

        lx = x + (4 * dx)
        ly += dy
        p(i) = pt(lx, ly)
        i += 1

        lx = x + (4 * dx)
        ly += dy
        p(i) = pt(lx, ly)
        i += 1

        lx = x + (0.5 * dx)
        ly += dy
        p(i) = pt(lx, ly)
        i += 1

        lx = x + (4 * dx)
        ly += dy
        p(i) = pt(lx, ly)
        i += 1

        lx = x + (dx)
        ly += dy
        p(i) = pt(lx, ly)
        i += 1

        lx = x + (3 * dx)
        ly += dy
        p(i) = pt(lx, ly)
        i += 1

        lx = x + (3 * dx)
        ly += dy
        p(i) = pt(lx, ly)
        i += 1

        lx = x + (0.5 * dx)
        ly += dy
        p(i) = pt(lx, ly)
        i += 1

        lx = x + (6 * dx)
        ly += dy
        p(i) = pt(lx, ly)
        i += 1

        lx = x + (6 * dx)
        ly += dy
        p(i) = pt(lx, ly)
        i += 1

        lx = x + (4 * dx)
        ly += dy
        p(i) = pt(lx, ly)
        i += 1

        lx = x + (5 * dx)
        ly += dy
        p(i) = pt(lx, ly)
        i += 1

        lx = x + (4 * dx)
        ly += dy
        ' No increment follows because i already indexes p(24), the last slot of the array.
        p(i) = pt(lx, ly)

        Return p
    End Function

    ''' <summary>
    ''' Draws a 6.75 by 4.4375 inch table split into three sections: Wh in green, Bh in red and Ch
    ''' in blue. Each section has a header rule, rows of conditions and content text between two
    ''' vertical rules, and the ratio's name and formula in the left column. Section heights are
    ''' fixed, so text changes must keep within them.
    ''' </summary>
    Private Sub DrawRatioLegendBoxes(ByVal objGraphics As IGraphicsObject, ByVal XOffset As Single, ByVal YTop As Single)
        Dim Txt_Size As Double = 8.0
        Dim GasWet As Color = System.Drawing.Color.FromArgb(0, 255, 0)
        Dim OilGrowth As Color = System.Drawing.Color.FromArgb(255, 0, 0)
        Dim Conform As Color = System.Drawing.Color.FromArgb(0, 0, 255)
        Dim Boxcolor As Color = System.Drawing.Color.FromArgb(0, 0, 0)

        objGraphics.LineStyle = Drawing2D.DashStyle.Solid
        objGraphics.LineWidth = 2
        objGraphics.PenColor = Boxcolor
        objGraphics.BrushColor = Boxcolor
        Dim LeftEdge As Double = XOffset
        Dim w As Double
        ' Every horizontal rule in the table runs to this right edge.
        Dim SecondLineLeft As Double = XOffset + 6.75 ' 0.1875 + 6.7500
        Dim top As Double = YTop
        Dim bottom As Double = top + (4.4375)
        Dim L2 As Double
        ' The height 4.4375 must match the step GPMRatioPlotBlock3 adds to y.
        objGraphics.Rectangle(LeftEdge, top, SecondLineLeft, bottom, False)
        ' Dividers at top + 1 and top + 3.125 separate the Wh, Bh and Ch sections.
        HeaderLine(objGraphics, Boxcolor, LeftEdge, top + (1 * 1.0), SecondLineLeft, top + (1 * 1.0))
        HeaderLine(objGraphics, Boxcolor, LeftEdge, top + (1 * 25.0 / 8), SecondLineLeft, top + (1 * 25.0 / 8))
        objGraphics.LineWidth = 1
        objGraphics.LineStyle = Drawing2D.DashStyle.Solid

        'Go to top of Box ... first line
        bottom = top + HEADER_TEXT_LEFT
        ' The first header rule sits 0.1875 below the top; L2 keeps this y so the vertical column
        ' rules start there.
        L2 = bottom
        HeaderLine(objGraphics, Boxcolor, LeftEdge, bottom, SecondLineLeft, bottom)
        ' Text is set 1/32 inch below each rule; conditions start near 2.0 and content at 2.9375,
        ' on either side of the vertical rules drawn later.
        WriteToPrinter(objGraphics, GasWet, LeftEdge + 2.0, bottom + (1 * 0.25 / 8), "CONDITIONS", Txt_Size)
        WriteToPrinter(objGraphics, GasWet, LeftEdge + 4.125, bottom + (1 * 0.25 / 8), "HYDROCARBON CONTENT", Txt_Size)

        ' Rows are 1.25/8 = 0.15625 tall. In the Wh section the rules fall at 0.34375, 0.5,
        ' 0.65625 and 0.8125, so the last row ends at 0.96875, just above the divider at 1.0.
        bottom = bottom + (1.25 / 8)
        ' The column rules go at w = LeftEdge + 1.8125 and w + 1.0625 = LeftEdge + 2.875.
        w = LeftEdge + 1 + 0.8125
        HeaderLine(objGraphics, Boxcolor, w, bottom, SecondLineLeft, bottom)
        WriteToPrinter(objGraphics, GasWet, LeftEdge + 2.125, bottom + (1 * 0.25 / 8), "Wh<0.5", Txt_Size)
        WriteToPrinter(objGraphics, GasWet, LeftEdge + 2.9375, bottom + (1 * 0.25 / 8), "Extremely Light Nonassociated Gas", Txt_Size)

        bottom = bottom + (1.25 / 8)
        HeaderLine(objGraphics, Boxcolor, w, bottom, SecondLineLeft, bottom)
        WriteToPrinter(objGraphics, GasWet, LeftEdge + 2.0, bottom + (1 * 0.25 / 8), "0.5<Wh<17.5", Txt_Size)
        WriteToPrinter(objGraphics, GasWet, LeftEdge + 2.9375, bottom + (1 * 0.25 / 8), "Gas-Wetness increases with Wh", Txt_Size)

        bottom = bottom + (1.25 / 8)
        HeaderLine(objGraphics, Boxcolor, w, bottom, SecondLineLeft, bottom)
        WriteToPrinter(objGraphics, GasWet, LeftEdge + 2.0, bottom + (1 * 0.25 / 8), "17.5<Wh<40", Txt_Size)
        WriteToPrinter(objGraphics, GasWet, LeftEdge + 2.9375, bottom + (1 * 0.25 / 8), "Oil-Oil Gravity increases with Wh", Txt_Size)

        bottom = bottom + (1.25 / 8)
        HeaderLine(objGraphics, Boxcolor, w, bottom, SecondLineLeft, bottom)
        WriteToPrinter(objGraphics, GasWet, LeftEdge + 2.125, bottom + (1 * 0.25 / 8), "Wh>40", Txt_Size)
        WriteToPrinter(objGraphics, GasWet, LeftEdge + 2.9375, bottom + (1 * 0.25 / 8), "Heavy or Residual Oil", Txt_Size)
        ' The vertical rules run from the section header rule down to the section divider at top +
        ' 1.
        HeaderLine(objGraphics, Boxcolor, w, L2, w, top + (8 / 8))
        HeaderLine(objGraphics, Boxcolor, w + 1.0625, L2, w + 1.0625, top + (8 / 8))


        ' The Bh header rule sits one row below its divider, at top + 1.15625.
        bottom = top + (1 * 1.0) + (1.25 / 8)
        L2 = bottom
        HeaderLine(objGraphics, Boxcolor, LeftEdge, bottom, SecondLineLeft, bottom)
        WriteToPrinter(objGraphics, OilGrowth, LeftEdge + 2.0, bottom + (1 * 0.25 / 8), "CONDITIONS", Txt_Size)
        WriteToPrinter(objGraphics, OilGrowth, LeftEdge + 4.125, bottom + (1 * 0.25 / 8), "HYDROCARBON CONTENT", Txt_Size)

        bottom = bottom + (1.25 / 8)
        w = LeftEdge + 1 + 0.8125
        HeaderLine(objGraphics, Boxcolor, w, bottom, SecondLineLeft, bottom)
        WriteToPrinter(objGraphics, OilGrowth, LeftEdge + 2.125, bottom + (1 * 0.25 / 8), "Wh<0.5", Txt_Size)
        WriteToPrinter(objGraphics, OilGrowth, LeftEdge + 2.9375, bottom + (1 * 0.25 / 8), "Very Light Dry Gas", Txt_Size)
        WriteToPrinter(objGraphics, OilGrowth, LeftEdge + 2.125, bottom + (1 * 0.25 / 8) + (1.25 / 8), "Bh>100", Txt_Size)

        ' Two-line rows advance 2.5/8 = 0.3125. The advances in this section add up to 1.75, so
        ' the last row ends at 3.0625, inside the divider at 3.125.
        bottom = bottom + (2.5 / 8)
        HeaderLine(objGraphics, Boxcolor, w, bottom, SecondLineLeft, bottom)
        WriteToPrinter(objGraphics, OilGrowth, LeftEdge + 2.0, bottom + (1 * 0.25 / 8), "0.5<Wh<17.5", Txt_Size)
        WriteToPrinter(objGraphics, OilGrowth, LeftEdge + 2.9375, bottom + (1 * 0.25 / 8), "Gas-Gas increases in (True) Wetness and Density", Txt_Size)
        WriteToPrinter(objGraphics, OilGrowth, LeftEdge + 2.0, bottom + (1 * 0.25 / 8) + (1.25 / 8), "Wh<Bh<100.0", Txt_Size)
        WriteToPrinter(objGraphics, OilGrowth, LeftEdge + 2.9375, bottom + (1 * 0.25 / 8) + (1.25 / 8), "as the two curves converge", Txt_Size)

        bottom = bottom + (2.5 / 8)
        HeaderLine(objGraphics, Boxcolor, w, bottom, SecondLineLeft, bottom)
        WriteToPrinter(objGraphics, OilGrowth, LeftEdge + 2.0, bottom + (1 * 0.25 / 8), "17.5<Wh<40.0", Txt_Size)
        WriteToPrinter(objGraphics, OilGrowth, LeftEdge + 2.9375, bottom + (1 * 0.25 / 8), "Gas Condensate or a High Gravity Gas/Oil Ratio Oil", Txt_Size)
        WriteToPrinter(objGraphics, OilGrowth, LeftEdge + 2.125, bottom + (1 * 0.25 / 8) + (1.25 / 8), "Bh<Wh", Txt_Size)

        bottom = bottom + ((2 * 2) / 8)
        HeaderLine(objGraphics, Boxcolor, w, bottom, SecondLineLeft, bottom)
        WriteToPrinter(objGraphics, OilGrowth, LeftEdge + 2.0, bottom + (1 * 0.25 / 8), "17.5<Wh<40.0", Txt_Size)
        WriteToPrinter(objGraphics, OilGrowth, LeftEdge + 2.9375, bottom + (1 * 0.25 / 8), "Oil-Oil Gravity decreases (Density Increases) as the curves diverge", Txt_Size)
        WriteToPrinter(objGraphics, OilGrowth, LeftEdge + 2.125, bottom + (1 * 0.25 / 8) + (1.25 / 8), "Bh<Wh", Txt_Size)

        bottom = bottom + (2.5 / 8)
        HeaderLine(objGraphics, Boxcolor, w, bottom, SecondLineLeft, bottom)
        WriteToPrinter(objGraphics, OilGrowth, LeftEdge + 2.0, bottom + (1 * 0.25 / 8), "17.5<Wh<40.0", Txt_Size)
        WriteToPrinter(objGraphics, OilGrowth, LeftEdge + 2.9375, bottom + (1 * 0.25 / 8), "Residual Oil", Txt_Size)
        WriteToPrinter(objGraphics, OilGrowth, LeftEdge + 2.125, bottom + (1 * 0.25 / 8) + (1.25 / 8), "Bh<<Wh", Txt_Size)
        ' These column rules end at the Ch divider, top + 3.125.
        HeaderLine(objGraphics, Boxcolor, w, L2, w, top + 3.125)
        HeaderLine(objGraphics, Boxcolor, w + 1.0625, L2, w + 1.0625, top + 3.125)


        ' The Ch header rule sits at top + 3.28125; its rows hold three text lines at offsets of
        ' 0, 1.25/8 and 2.5/8.
        bottom = top + 3.125 + (1.25 / 8)
        L2 = bottom
        HeaderLine(objGraphics, Boxcolor, LeftEdge, bottom, SecondLineLeft, bottom)
        WriteToPrinter(objGraphics, Conform, LeftEdge + 2.0, bottom + (1 * 0.25 / 8), "CONDITIONS", Txt_Size)
        WriteToPrinter(objGraphics, Conform, LeftEdge + 4.125, bottom + (1 * 0.25 / 8), "HYDROCARBON CONTENT", Txt_Size)

        bottom = bottom + (1.25 / 8)
        w = LeftEdge + 1 + 0.8125
        HeaderLine(objGraphics, Boxcolor, w, bottom, SecondLineLeft, bottom)
        WriteToPrinter(objGraphics, Conform, LeftEdge + 2.0, bottom + (1 * 0.25 / 8), "0.5<Wh<17.5", Txt_Size)
        WriteToPrinter(objGraphics, Conform, LeftEdge + 2.9375, bottom + (1 * 0.25 / 8), "Wet Gas or Condensate", Txt_Size)
        WriteToPrinter(objGraphics, Conform, LeftEdge + 2.125, bottom + (1 * 0.25 / 8) + (1.25 / 8), "Bh<Wh", Txt_Size)
        WriteToPrinter(objGraphics, Conform, LeftEdge + 2.125, bottom + (1 * 0.25 / 8) + (2.5 / 8), "Ch<0.5", Txt_Size)

        bottom = bottom + ((2 * 2) / 8)
        HeaderLine(objGraphics, Boxcolor, w, bottom, SecondLineLeft, bottom)
        WriteToPrinter(objGraphics, Conform, LeftEdge + 2.0, bottom + (1 * 0.25 / 8), "0.5<Wh<17.5", Txt_Size)
        WriteToPrinter(objGraphics, Conform, LeftEdge + 2.9375, bottom + (1 * 0.25 / 8), "High Gravity and/or GOR Oil", Txt_Size)
        WriteToPrinter(objGraphics, Conform, LeftEdge + 2.125, bottom + (1 * 0.25 / 8) + (1.25 / 8), "Bh<Wh", Txt_Size)
        WriteToPrinter(objGraphics, Conform, LeftEdge + 2.125, bottom + (1 * 0.25 / 8) + (2.5 / 8), "Ch>0.5", Txt_Size)
        ' The Ch column rules run to top + 4.4375, the bottom of the outer box.
        HeaderLine(objGraphics, Boxcolor, w, L2, w, top + 4.0 + (7 / 16))
        HeaderLine(objGraphics, Boxcolor, w + 1.0625, L2, w + 1.0625, top + 4.0 + (7 / 16))

        ' The left column is written last. A short rule in the section colour forms the fraction
        ' bar at the denominator's y, for example top + 1/32 + 0.3125 + 0.125 for Wh.
        objGraphics.LineWidth = 2
        WriteToPrinter(objGraphics, GasWet, LeftEdge + 0.0625, top + (1 * 0.25 / 8), "WETNESS(Wh)", Txt_Size)
        WriteToPrinter(objGraphics, GasWet, LeftEdge + 0.0625, top + (1 * 0.25 / 8) + (2.5 / 8), "Wh = (c2+c3+c4+c5)   X   100", Txt_Size)
        WriteToPrinter(objGraphics, GasWet, LeftEdge + 0.0625 + HEADER_BOXSPACING, top + (1 * 0.25 / 8) + (2.5 / 8) + (1 * 0.25 / 2), "(c1+c2+c3+c4+c5)", Txt_Size)
        HeaderLine(objGraphics, GasWet, LeftEdge + 0.3125, top + (1 * 0.25 / 8) + (2.5 / 8) + (1 * 0.25 / 2), LeftEdge + 0.3125 + 0.75, top + (1 * 0.25 / 8) + (2.5 / 8) + (1 * 0.25 / 2))

        WriteToPrinter(objGraphics, OilGrowth, LeftEdge + 0.0625, (top + (1 * 1) + ((1 * 0.25 / 8) / 2)), "BALANCE(Bh)", Txt_Size)
        WriteToPrinter(objGraphics, OilGrowth, LeftEdge + 0.0625, (top + (1 * 1) + (1 * 0.25 / 8) + ((2 * 1) / 2)), "Bh = (c1+c2)", Txt_Size)
        WriteToPrinter(objGraphics, OilGrowth, LeftEdge + HEADER_BOXSPACING, (top + (1 * 1) + (1 * 0.25 / 8) + ((2 * 1) / 2)) + (1 * 0.25 / 2), "(c3+c4+c5)", Txt_Size)
        ' The Bh bar lies at top + 2.15625, the y of the "(c3+c4+c5)" text, one eighth of an inch
        ' under the numerator.
        HeaderLine(objGraphics, OilGrowth, LeftEdge + 0.3125, (top + (2 * 1) + (1 * 0.25 / 8) + (1 * 0.25 / 2)), LeftEdge + 0.3125 + 0.5 - 0.0625, (top + (2 * 1) + (1 * 0.25 / 8) + (1 * 0.25 / 2)))

        WriteToPrinter(objGraphics, Conform, LeftEdge + 0.0625, (top + 3.125 + ((1 * 0.25 / 8) / 2)), "CHARACTER(Ch)", Txt_Size)
        WriteToPrinter(objGraphics, Conform, LeftEdge + 0.0625, (top + 3.125 + (1 * 0.25 / 8) + (4.5 / 8)), "Ch = (c4+c5)", Txt_Size)
        WriteToPrinter(objGraphics, Conform, LeftEdge + 0.4375, (top + 3.125 + (1 * 0.25 / 8) + (5.5 / 8)), "c3", Txt_Size)
        HeaderLine(objGraphics, Conform, LeftEdge + HEADER_BOXSPACING + 0.08, (top + 3.125 + 0.0625 + 0.625 + (1 * 0.25 / 8)), LeftEdge + HEADER_BOXSPACING + 0.375 + 0.08, (top + 3.125 + 0.0625 + 0.625 + (1 * 0.25 / 8)))
        ' Restores black so the colour left by the last helper call does not carry into later
        ' drawing.
        objGraphics.PenColor = Boxcolor
        objGraphics.BrushColor = Boxcolor
    End Sub

    ''' <summary>
    ''' Sets both pen and brush to the colour and leaves them set; the text box runs from x to 8.5
    ''' across and 0.2 down.
    ''' </summary>
    Private Sub WriteToPrinter(ByVal objGraphics As IGraphicsObject, ByVal txtcolor As System.Drawing.Color, ByVal x As Double, ByVal y As Double, ByVal txt As String, ByVal Fontsize As Double)
        objGraphics.PenColor = txtcolor
        objGraphics.BrushColor = txtcolor
        objGraphics.DrawString(x, y, 8.5, y + 0.2, txt, Fontsize)
    End Sub

    ''' <summary>
    ''' Also leaves the pen and brush in the given colour, so the next drawing call inherits it.
    ''' </summary>
    Private Sub HeaderLine(ByVal objGraphics As IGraphicsObject, ByVal lncolor As System.Drawing.Color, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double)
        objGraphics.PenColor = lncolor
        objGraphics.BrushColor = lncolor
        objGraphics.Line(x1, y1, x2, y2)
    End Sub
End Module
