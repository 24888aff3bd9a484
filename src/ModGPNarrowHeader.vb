''' <summary>
''' Draws a well-log header onto an IGraphicsObject in inches, as a stack of boxed blocks from top
''' to bottom, using text pulled by key from an IControlLookUp. RenderGPNarrowHeader calls the logo
''' block and blocks 2 to 15 in a fixed order. Each block takes the current y, draws its rows, and
''' returns the y where the next block starts; a block with nothing to show hands back the y it was
''' given. After every block, PageDone compares y with the room left on the page; on overflow it
''' stops the render, records Hdr_Done and moves Rndr_Trans_Y up by one page height.
''' RenderGPNarrowCoreHeader draws a shorter one-box header for a single core. Font sizes, Left and
''' dy are module fields set once, and the module field y is reset by each render sub.
''' </summary>
Module ModGPNarrowHeader

    ''' <summary>
    ''' Pen width given to Canvas.LineWidth before any box is drawn. Blocks 13 to 15 set it again
    ''' just before their own box.
    ''' </summary>
    Const HEADER_BOX_WIDTH As Integer = 6
    ''' <summary>
    ''' Distances here are in inches, because both render subs set DrawingUnits to
    ''' GraphicsUnit.Inch. This one is the x of the label column, copied into Left.
    ''' </summary>
    Const HEADER_TEXT_LEFT As Double = 0.1875
    ''' <summary>
    ''' Height of one text row, copied into dy. For example, four rows take 4 × 0.4063 = 1.6252 in.
    ''' </summary>
    Const HEADER_LINESPACING As Double = 0.4063
    ''' <summary>
    ''' Used three ways: as the gap above each block's box, as the layout height of most text rows,
    ''' and, doubled, as the distance from a box top to its first row.
    ''' </summary>
    Const HEADER_BOXSPACING As Double = 0.25
    ''' <summary>
    ''' These sizes are worked out once, when the module's fields are first initialised, so they
    ''' never change during a render. HeaderSize is 13.5 pt, Legend 8, Caption 13.5, Index5 36 and
    ''' Small 8.
    ''' </summary>
    Dim HeaderSize As Double = GetFontSizeByIndexInPoints(FONT_SIZE.fsHeader)
    Dim Legend As Double = GetFontSizeByIndexInPoints(FONT_SIZE.fsLegend)
    Dim Caption As Double = GetFontSizeByIndexInPoints(FONT_SIZE.fsCaption)
    Dim Index5 As Double = GetFontSizeByIndexInPoints(FONT_SIZE.fs5Index)
    Dim Small As Double = GetFontSizeByIndexInPoints(FONT_SIZE.fsSmall)

    ''' <summary>
    ''' Every label x and value x in blocks 1 to 14 is an offset from this left edge.
    ''' </summary>
    Dim Left As Double = HEADER_TEXT_LEFT
    Dim dy As Double = HEADER_LINESPACING
    ''' <summary>
    ''' Running vertical position for the render subs. Each render sets it back to 0. Inside the
    ''' block functions, y is a parameter of the same name, so those functions never touch this
    ''' field.
    ''' </summary>
    Dim y As Double = 0

    ''' <summary>
    ''' The rendered header can span several pages. On each call, Rndr_Scale, Rndr_Trans_X and
    ''' Rndr_Trans_Y are read from HeaderData. Rndr_Trans_Y may have been lowered by PageDone on an
    ''' earlier call, which shifts the drawing up so the part that did not fit lands on this page.
    ''' CDbl throws if any of these keys holds text that cannot be converted.
    ''' </summary>
    Public Sub RenderGPNarrowHeader(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal HeaderData As IControlLookUp, Canvas As IGraphicsObject)
        Dim Scale As Double = CDbl(HeaderData.Item("Rndr_Scale"))
        Dim Trans_X As Double = CDbl(HeaderData.Item("Rndr_Trans_X"))
        Dim Trans_Y As Double = CDbl(HeaderData.Item("Rndr_Trans_Y"))

        ' Colour mode is set before the scale check, so it holds on the canvas even when nothing
        ' is drawn.
        Canvas.RenderInColor = True

        ' A scale below 10 leaves the canvas undrawn and HeaderData unchanged.
        If Scale < 10 Then Exit Sub

        Canvas.Scale = Scale

        Canvas.DrawingUnits = GraphicsUnit.Inch

        ' The translation comes before any drawing, so every block coordinate below is relative to
        ' the translated origin. A negative Trans_Y left by PageDone moves the whole header up.
        Canvas.Translate(Trans_X, Trans_Y)

        y = 0

        Canvas.PenColor = Color.Black
        Canvas.LineStyle = Drawing2D.DashStyle.Solid
        Canvas.LineWidth = HEADER_BOX_WIDTH


        ' The sequence below is always the same: draw one block, then check the page. The first
        ' check that reports overflow ends the sub, so later blocks are not drawn on this call.
        y = NarrowHeaderLogoBlock(Canvas, HeaderData, y)
        If PageDone(y, Canvas.Height, HeaderData) Then Exit Sub
        y = GPNarrowHeaderBlock2(Canvas, HeaderData, y)
        If PageDone(y, Canvas.Height, HeaderData) Then Exit Sub
        y = GPNarrowHeaderBlock3(Canvas, HeaderData, y)
        If PageDone(y, Canvas.Height, HeaderData) Then Exit Sub
        y = GPNarrowHeaderBlock4(Canvas, HeaderData, y)
        If PageDone(y, Canvas.Height, HeaderData) Then Exit Sub
        ' The mud summary block returns its input y when the mud company is blank, so the check
        ' after it sees the same position as before.
        y = GPNarrowHeaderBlock5(Canvas, HeaderData, y)

        If PageDone(y, Canvas.Height, HeaderData) Then Exit Sub
        y = GPNarrowHeaderBlock6(Canvas, HeaderData, y)
        If PageDone(y, Canvas.Height, HeaderData) Then Exit Sub
        y = GPNarrowHeaderBlock7(Canvas, HeaderData, y)
        If PageDone(y, Canvas.Height, HeaderData) Then Exit Sub
        y = GPNarrowHeaderBlock8(Canvas, HeaderData, y)
        If PageDone(y, Canvas.Height, HeaderData) Then Exit Sub
        y = GPNarrowHeaderBlock9(Canvas, HeaderData, y)
        If PageDone(y, Canvas.Height, HeaderData) Then Exit Sub
        y = GPNarrowHeaderBlock10(Canvas, HeaderData, y)
        If PageDone(y, Canvas.Height, HeaderData) Then Exit Sub
        y = GPNarrowHeaderBlock11(Canvas, HeaderData, y)
        If PageDone(y, Canvas.Height, HeaderData) Then Exit Sub
        y = GPNarrowHeaderBlock12(Canvas, HeaderData, y)
        If PageDone(y, Canvas.Height, HeaderData) Then Exit Sub
        y = GPNarrowHeaderBlock13(Canvas, HeaderData, y)
        If PageDone(y, Canvas.Height, HeaderData) Then Exit Sub
        y = GPNarrowHeaderBlock14(Canvas, HeaderData, y)
        If PageDone(y, Canvas.Height, HeaderData) Then Exit Sub
        y = GPNarrowHeaderBlock15(Canvas, HeaderData, y)
        If PageDone(y, Canvas.Height, HeaderData) Then Exit Sub


        ' Reached only when every block fits. On an early exit Hrd_LastY is not written on this
        ' call. The value is y formatted with the current culture's ToString.
        HeaderData.Add("Hrd_LastY", y.ToString)
    End Sub

    ''' <summary>
    ''' Decides whether the stacked blocks have passed the bottom of the printable area for this
    ''' page. The limit is Height minus Trans_Y, with Trans_Y read back from HeaderData. For
    ''' example, Height 11 and Trans_Y 0 give a limit of 11; y = 12 is over it, so Rndr_Trans_Y
    ''' becomes -11. On the next call the limit is 11 - (-11) = 22 and the drawing is shifted up 11.
    ''' Each call also writes Hdr_Done, as "1" when over and "0" otherwise.
    ''' </summary>
    Private Function PageDone(ByVal y As Double, Height As Double, ByVal HeaderData As IControlLookUp) As Boolean
        Dim Trans_Y As Double = CDbl(HeaderData.Item("Rndr_Trans_Y"))

        ' The test is strict, so a y exactly equal to the limit still counts as fitting.
        If y > Height - Trans_Y Then
            HeaderData.Add("Hdr_Done", "1")
            ' Lowers the stored translation by one page height. The next RenderGPNarrowHeader call
            ' then translates by this value, which moves the whole header up one page.
            HeaderData.Add("Rndr_Trans_Y", (Trans_Y - Height).ToString)

            Return True
        Else
            HeaderData.Add("Hdr_Done", "0")
            Return False
        End If
    End Function

    ''' <summary>
    ''' Builds the location text shown in the logo block and the core header. When txtLatDeg is
    ''' empty, the free-text txtLocation is returned as it is. Otherwise the result is latitude
    ''' degrees, minutes and seconds followed by longitude degrees, minutes and seconds. Each degree
    ''' value is followed by the Chr(248) character, each minute value by an apostrophe, and each
    ''' seconds value by two apostrophes, with a comma between latitude and longitude. Only
    ''' txtLatDeg is tested, so the other five parts are joined in even if some are empty.
    ''' </summary>
    Public Function WellLocation(ByVal HeaderData As IControlLookUp) As String
        If HeaderData.Item("txtLatDeg") = "" Then
            Return HeaderData.Item("txtLocation")
        Else
            ' From here on, the result is built in the function's own return variable and returned
            ' at End Function.
            WellLocation = HeaderData.Item("txtLatDeg") & Chr(248) & " "
            WellLocation &= HeaderData.Item("txtLatMin") & "' "
            WellLocation &= HeaderData.Item("txtLatSec") & "'', "
            WellLocation &= HeaderData.Item("txtLongDeg") & Chr(248) & " "
            WellLocation &= HeaderData.Item("txtLongMin") & "' "
            WellLocation &= HeaderData.Item("txtLongSec") & "''"
        End If

    End Function

    ''' <summary>
    ''' Maps a FONT_SIZE value to a size in points. Any value not listed here, including any other
    ''' FONT_SIZE member, gets 10 points. The module fields call this at initialisation.
    ''' </summary>
    Private Function GetFontSizeByIndexInPoints(ByVal index As Integer) As Double
        Select Case index
            Case FONT_SIZE.fsHeader
                Return 13.5
            Case FONT_SIZE.fsLegend
                Return 8
            Case FONT_SIZE.fsCaption
                Return 13.5
            Case FONT_SIZE.fs4Index
                Return 31.5
            Case FONT_SIZE.fs5Index
                Return 36
            Case FONT_SIZE.fsSmall
                Return 8
            Case Else
                Return 10
        End Select
    End Function

    ''' <summary>
    ''' Draws the top block: two logos, the well name in large type, then the location, bottom-hole,
    ''' UWI, company, licence, field, well-type, country, file-number and comments rows. It returns
    ''' the y below the box. Label/value pairs on the right half share a row with a left-hand pair,
    ''' so these rows advance y only once. The box spans from the incoming y to one inch below the
    ''' last row.
    ''' </summary>
    Private Function NarrowHeaderLogoBlock(ByVal objgraphics As IGraphicsObject, ByVal HeaderData As IControlLookUp, ByVal y As Double) As Double
        Dim wellname As String = HeaderData.Item("txtWellName")

        Dim location As String = WellLocation(HeaderData)
        Dim BottomHole As String = HeaderData.Item("txtBottomHoleLocation")
        Dim Company As String = HeaderData.Item("txtCompany")
        Dim UWI As String = HeaderData.Item("txtUWI")
        Dim License As String = HeaderData.Item("txtLicense")
        Dim AFE As String = HeaderData.Item("txtAFE")
        Dim Field As String = HeaderData.Item("txtField")
        Dim Country As String = HeaderData.Item("txtCountry")

        Dim WellType As String = HeaderData.Item("cmbWellType")

        Dim Comments As String = HeaderData.Item("txtWellComments")
        Dim FileNum As String = HeaderData.Item("txtCLFileNo")
        Dim OldY As Double = y

        Dim ClientLogo As String = HeaderData.Item("hdrClientname")
        Dim ContractorLogo As String = HeaderData.Item("hdrContractor")
        ' Logo file names from HeaderData are joined to the application folder plus a ClientLogos
        ' or Contractor subfolder.
        Dim BasePath As String = My.Application.Info.DirectoryPath & "\"


        Dim LogoWidth As Double = 1.75
        Dim Ratiowellname As Double
        ' The name gets full size up to 20 characters and shrinks in proportion beyond that. For
        ' example, 40 characters give 20 / 40 = 0.5, and an empty name keeps 1.
        If wellname.Length > 0 Then
            Ratiowellname = 20 / wellname.Length
        Else
            Ratiowellname = 1
        End If
        ' The ratio is capped at 1 so a short name is never drawn larger than Index5.
        If Ratiowellname > 1 Then Ratiowellname = 1
        Dim RatioLocation As Double
        If location.Length > 0 Then
            RatioLocation = 20 / location.Length
        Else
            RatioLocation = 1
        End If
        If RatioLocation > 1 Then RatioLocation = 1

        Dim RatioBHLocation As Double
        ' Same scaling with a 40-character threshold. An 80-character bottom-hole location gives
        ' 0.5, so it is drawn at 13.5 × 0.5 = 6.75 pt.
        If BottomHole.Length > 0 Then
            RatioBHLocation = 40 / BottomHole.Length
        Else
            RatioBHLocation = 1
        End If
        If RatioBHLocation > 1 Then RatioBHLocation = 1

        ' Any exception while loading or drawing the client logo is caught and ignored, so the
        ' rest of the header is still drawn.
        Try
            If My.Computer.FileSystem.FileExists(BasePath & "\ClientLogos\" & ClientLogo) Then
                Using bmp As New Bitmap(IO.Path.GetFullPath(BasePath & "\ClientLogos\" & ClientLogo))
                ' The logo is sized to a 1-inch height, and the width follows the image's aspect
                ' ratio. Widths over 3.25 in are capped, and the height is then recomputed to keep
                ' the aspect. For example, an 800×200 image gives a width of 4, which is capped to
                ' 3.25, with a height of 3.25 × 200 / 800 = 0.8125.
                Dim LogoHeight As Double = 1
                LogoWidth = LogoHeight * bmp.Width / bmp.Height
                If LogoWidth > 3.25 Then
                    LogoWidth = 3.25
                    LogoHeight = LogoWidth * bmp.Height / bmp.Width

                End If
                ' The client logo is right-aligned so that it ends 0.1 in inside the 7.98 box
                ' edge.
                objgraphics.DrawImage(bmp, 7.98 - LogoWidth - 0.1, 0.1, LogoWidth, LogoHeight)
                End Using
            End If
        Catch ex As Exception

        End Try

        Try
            ' The contractor logo sits at the top left. When its file is not found, the text
            ' SAMPLE LOG is drawn at 36 pt in its place. The client logo has no such fallback.
            If My.Computer.FileSystem.FileExists(BasePath & "\Contractor\" & ContractorLogo) Then
                Using bmp As New Bitmap(IO.Path.GetFullPath(BasePath & "\Contractor\" & ContractorLogo))
                Dim LogoHeight As Double = 1
                LogoWidth = LogoHeight * bmp.Width / bmp.Height

                If LogoWidth > 3.25 Then
                    LogoWidth = 3.25
                    LogoHeight = LogoWidth * bmp.Height / bmp.Width
                End If
                objgraphics.DrawImage(bmp, 0.1, 0.1, LogoWidth, LogoHeight)
                End Using
            Else
                objgraphics.DrawString(4.0, HEADER_BOXSPACING, 8, 1.25, "SAMPLE LOG", 36)
            End If
        Catch ex As Exception
        End Try

        ' Reserves a 1.5-inch band for the logos before the first text row.
        y += 1.5

        objgraphics.DrawString(Left, y, Left + 2.5, y + HEADER_BOXSPACING, "WELL NAME:", Caption)
        ' The value is drawn 0.29 in above the label row. The offset Index5 × (1 − ratio) / 72
        ' turns the saved points into inches and pushes shrunken text down. With a ratio of 0.5,
        ' the shift is 36 × 0.5 / 72 = 0.25, so the text starts at y − 0.04 at 18 pt.
        objgraphics.DrawString(Left + 1.9, y - 0.29 + Index5 * (1 - Ratiowellname) / 72, Left + 8, y + 0.5, wellname, CSng(Index5 * Ratiowellname))
        y += dy
        ' Adds 0.2 in on top of the normal row step, leaving room for the large well-name type.
        y += 0.2
        objgraphics.DrawString(Left, y, Left + 2.5, y + HEADER_BOXSPACING, "LOCATION:", Caption)
        objgraphics.DrawString(Left + 2, y, Left + 8, y + HEADER_BOXSPACING, location, Caption)
        y += dy


        objgraphics.DrawString(Left, y, Left + 3, y + HEADER_BOXSPACING, "BOTTOM HOLE LOCATION:", Caption)


        ' The bottom-hole value starts 0.375 in left of the label's right edge. It is scaled and
        ' shifted the same way as the well name, with HeaderSize as the full size.
        objgraphics.DrawString(Left + 3 - 0.375, y + HeaderSize * (1 - RatioBHLocation) / 72, Left + 7, y + 0.5, BottomHole, CSng(HeaderSize * RatioBHLocation))

        ' UWI is placed at y + dy, the next row. It therefore ends up on the right half of the
        ' COMPANY row, because y is only advanced once below.
        objgraphics.DrawString(Left + 4.5 + 0.5, y + dy, Left + 2.5 + 4.5, y + dy + HEADER_BOXSPACING, "UWI:", Caption)
        objgraphics.DrawString(Left + 4.5 + 1, y + dy, Left + 5.5 + 4.5, y + dy + HEADER_BOXSPACING, UWI, HeaderSize)
        y += dy

        objgraphics.DrawString(Left, y, Left + 2.5, y + HEADER_BOXSPACING, "COMPANY:", Caption)
        objgraphics.DrawString(Left + 2, y, Left + 7, y + HEADER_BOXSPACING, Company, HeaderSize)
        y += dy
        objgraphics.DrawString(Left, y, Left + 2.5, y + HEADER_BOXSPACING, "WELL LICENCE:", Caption)
        objgraphics.DrawString(Left + 2, y, Left + 5.5, y + HEADER_BOXSPACING, License, HeaderSize)
        y += dy
        objgraphics.DrawString(Left, y, Left + 2.5, y + HEADER_BOXSPACING, "FIELD/POOL:", Caption)
        objgraphics.DrawString(Left + 2, y, Left + 5.5, y + HEADER_BOXSPACING, Field, HeaderSize)


        ' Drawn on the FIELD/POOL row, on its right half. FILE# below shares the COUNTRY row the
        ' same way.
        objgraphics.DrawString(Left + 4.5 + 0.5, y, Left + 2.5 + 4.5, y + HEADER_BOXSPACING, "WELLTYPE:", Caption)
        objgraphics.DrawString(Left + 4.5 + 2.5 - 0.875, y, Left + 5.5 + 4.5, y + HEADER_BOXSPACING, WellType, HeaderSize)

        y += dy
        objgraphics.DrawString(Left, y, Left + 2.5, y + HEADER_BOXSPACING, "COUNTRY:", Caption)
        objgraphics.DrawString(Left + 2, y, Left + 5.5, y + HEADER_BOXSPACING, Country, HeaderSize)

        objgraphics.DrawString(Left + 5, y, Left + 2.5 + 5, y + HEADER_BOXSPACING, "FILE#:", Caption)
        objgraphics.DrawString(Left + 5 + 0.5, y, Left + 10, y + HEADER_BOXSPACING, FileNum, HeaderSize)
        y += dy
        objgraphics.DrawString(Left, y, Left + 2.5, y + HEADER_BOXSPACING, "COMMENTS:", Caption)
        ' Comments get a 1.25-inch layout height so they can wrap over several lines, while y
        ' itself only moves one dy past this row.
        objgraphics.DrawString(Left + 2, y, Left + 5.5, y + 1.25, Comments, HeaderSize)

        y += dy
        'Adjust box to include white space on sides
        objgraphics.Rectangle(0, OldY, 7.98, y + 1, False)

        ' Returns one inch below the last row's dy step, matching the bottom of the box just
        ' drawn. The next block's box begins HEADER_BOXSPACING below this.
        NarrowHeaderLogoBlock = y + 1
    End Function

    ''' <summary>
    ''' Elevation block. It shows G.L., K.B.-CSG, K.B. and RT, each with a unit, in a two-column
    ''' grid that keeps only the non-blank values.
    ''' </summary>
    Private Function GPNarrowHeaderBlock2(ByVal objgraphics As IGraphicsObject, ByVal HeaderData As IControlLookUp, ByVal y As Double) As Double
        Dim GL As String = HeaderData.Item("txtGL")
        Dim KBCSG As String = HeaderData.Item("txtKBCSG")
        Dim KB As String = HeaderData.Item("txtKB")
        Dim RT As String = HeaderData.Item("txtRT")
        ' OldY is the box top, one spacing below the incoming y. The first row sits one more
        ' spacing below that. Blocks 2 to 12 all use this layout.
        Dim OldY As Double = y + HEADER_BOXSPACING
        ' ColShift is 0 for the left column and 3.5 for the right. Each present field takes the
        ' next free slot, and y advances after the right column is filled or after a last row that
        ' holds only a left column. Example: with G.L. and K.B. present and K.B.-CSG absent, G.L.
        ' goes left, K.B. goes right, then y advances one row.
        Dim ColShift As Double = 0
        Dim skip As Boolean
        Dim Unit As String = HeaderData.Item("hdrUnit")
        ' Only hdrUnit equal to meter, in any letter case, gives "m". Any other value, including
        ' empty, gives "ft".
        If LCase(Unit) = "meter" Then
            Unit = "m"
        Else
            Unit = "ft"
        End If

        y += HEADER_BOXSPACING + HEADER_BOXSPACING
        skip = False
        If (Not GL.Trim = "") Then
            objgraphics.DrawString(Left, y, Left + 2.5, y + HEADER_BOXSPACING, "G.L.:", Caption)
            objgraphics.DrawString(Left + 1.5, y, Left + 5.5, y + HEADER_BOXSPACING, GL.Trim & " " & Unit, HeaderSize)
            ColShift = 3.5
        End If

        If (Not KBCSG.Trim = "") Then
            objgraphics.DrawString(Left + ColShift, y, Left + ColShift + 2, y + HEADER_BOXSPACING, "K.B.-CSG:", Caption)
            objgraphics.DrawString(Left + ColShift + 1.5, y, Left + ColShift + 4, y + HEADER_BOXSPACING, KBCSG.Trim & " " & Unit, HeaderSize)
            If ColShift < 0.1 Then
                ColShift = 3.5
                skip = False
            Else
                ColShift = 0
                skip = True
            End If
        End If

        ' skip is true only when the value just drawn filled the right column, so the next value
        ' starts a new row.
        If skip = True Then
            y += dy
        End If
        skip = False

        If (Not KB.Trim = "") Then
            objgraphics.DrawString(Left + ColShift, y, Left + ColShift + 2.5, y + HEADER_BOXSPACING, "K.B.:", Caption)
            objgraphics.DrawString(Left + ColShift + 1.5, y, Left + ColShift + 5.5, y + HEADER_BOXSPACING, KB.Trim & " " & Unit, HeaderSize)
            If ColShift < 0.1 Then
                ColShift = 3.5
                skip = False
            Else
                ColShift = 0
                skip = True
            End If
        End If

        If skip = True Then
            y += dy
        End If
        skip = False

        If (Not RT.Trim = "") Then
            objgraphics.DrawString(Left + ColShift, y, Left + ColShift + 5.5, y + HEADER_BOXSPACING, "RT:", Caption)
            objgraphics.DrawString(Left + ColShift + 1.5, y, Left + ColShift + 7.5, y + HEADER_BOXSPACING, RT.Trim & " " & Unit, HeaderSize)
            If ColShift < 0.1 Then
                ColShift = 3.5
                skip = False
            Else
                ColShift = 0
                skip = True
            End If
        End If
        ' ColShift above 0.1 means the last row holds only a left-column value, and that row still
        ' needs its step. With all four values present: G.L. and K.B.-CSG fill row one, K.B. and
        ' RT fill row two, giving two steps.
        If skip = True Or ColShift > 0.1 Then
            y += dy
        End If

        ' Blocks 2 to 15 all end this way. A box is drawn only when the rows took more than 0.3 in
        ' past the box top; otherwise y goes back to the incoming value. For example, input y = 5
        ' gives OldY = 5.25 and a first row at 5.5. With nothing drawn, 5.5 − 5.25 = 0.25, so y
        ' returns to 5. With one row, 5.9063 − 5.25 = 0.6563, and a box is drawn.
        If y - OldY > 0.3 Then
            'Adjust box to include white space on sides
            objgraphics.Rectangle(0, OldY, 7.98, y, False)
        Else
            y = OldY - HEADER_BOXSPACING
        End If

        GPNarrowHeaderBlock2 = y
    End Function

    ''' <summary>
    ''' Depth block. It shows Top of Data and Top of Samples on one shared row, then up to two Total
    ''' Depth rows, one marked SAMPLES and one LOGS.
    ''' </summary>
    Private Function GPNarrowHeaderBlock3(ByVal objgraphics As IGraphicsObject, ByVal HeaderData As IControlLookUp, ByVal y As Double) As Double
        Dim EndMarker As String
        Dim Unit As String = HeaderData.Item("hdrUnit")
        If LCase(Unit) = "meter" Then
            Unit = "m"
        Else
            Unit = "ft"
        End If
        ' Measured-depth values get " m MD" or " ft MD". The TVD suffix is added only to the Total
        ' Depth TVD values.
        EndMarker = " " & Unit & " MD"
        Dim MaxDepTVDEndMarker As String = " " & Unit & " TVD"

        Dim TOD_MD As String = HeaderData.Item("txtTOD_MD")
        Dim TOS_MD As String = HeaderData.Item("txtTOS_MD")
        Dim TOD_TVD As String = HeaderData.Item("txtTOD_TVD")
        Dim TOS_TVD As String = HeaderData.Item("txtTOS_TVD")
        Dim TD_MD_1 As String = HeaderData.Item("txtTDMD1")
        Dim TD_TVD_1 As String = HeaderData.Item("txtTDTVD1")
        Dim TD_MD_2 As String = HeaderData.Item("txtTDMD2")
        Dim TD_TVD_2 As String = HeaderData.Item("txtTDTVD2")
        Dim line2 As Boolean
        Dim OldY As Double = y + HEADER_BOXSPACING

        y += HEADER_BOXSPACING + HEADER_BOXSPACING
        line2 = False
        ' A value needs at least two characters after trimming to be shown, so a one-character
        ' entry such as "5" is left out. The TVD text beside it is printed as entered, with no
        ' unit.
        If TOD_MD.Trim.Length > 1 Then
            TOD_MD += EndMarker
            objgraphics.DrawString(Left, y, Left + 2.5, y + HEADER_BOXSPACING, "Top of Data:", Caption)
            objgraphics.DrawString(Left + 1.2, y, Left + 5.5, y + HEADER_BOXSPACING, TOD_MD & " " & TOD_TVD, HeaderSize)
            line2 = True
        End If


        If TOS_MD.Trim.Length > 1 Then
            TOS_MD += EndMarker
            objgraphics.DrawString(Left + 4, y, Left + 2.5 + 4, y + HEADER_BOXSPACING, "Top of Samples:", Caption)
            objgraphics.DrawString(Left + 4 + 1.5, y, Left + 4 + 5.5, y + HEADER_BOXSPACING, TOS_MD & " " & TOS_TVD, HeaderSize)
            line2 = True
        End If

        ' Both top values share one row, so y steps once if either is shown.
        If line2 = True Then
            y += dy
        End If
        line2 = False

        If TD_MD_1.Trim.Length > 1 Then
            TD_MD_1 += EndMarker
            ' The TVD unit is appended only when a TVD value exists. A blank TVD leaves just the
            ' spacing between MD and SAMPLES.
            If Not TD_TVD_1.Trim = "" Then TD_TVD_1 = TD_TVD_1 + MaxDepTVDEndMarker
            objgraphics.DrawString(Left, y, Left + 2.5, y + HEADER_BOXSPACING, "Total Depth:", Caption)
            objgraphics.DrawString(Left + 1.2, y, Left + 5.5, y + HEADER_BOXSPACING, TD_MD_1 & " " & TD_TVD_1 & " SAMPLES", HeaderSize)
            y += dy

        End If
        If TD_MD_2.Trim.Length > 1 Then
            TD_MD_2 += EndMarker
            If Not TD_TVD_2.Trim = "" Then TD_TVD_2 = TD_TVD_2 + MaxDepTVDEndMarker
            objgraphics.DrawString(Left, y, Left + 2.5, y + HEADER_BOXSPACING, "Total Depth:", Caption)
            objgraphics.DrawString(Left + 1.2, y, Left + 5.5, y + HEADER_BOXSPACING, TD_MD_2 & " " & TD_TVD_2 & " LOGS", HeaderSize)
            y += dy
        End If

        If y - OldY > 0.3 Then
            'Adjust box to include white space on sides
            objgraphics.Rectangle(0, OldY, 7.98, y, False)
        Else
            y = OldY - HEADER_BOXSPACING
        End If
        GPNarrowHeaderBlock3 = y
    End Function

    ''' <summary>
    ''' Coordinates block. Each coordinate set has a labelled first line and an unlabelled second
    ''' line placed under it.
    ''' </summary>
    Private Function GPNarrowHeaderBlock4(ByVal objgraphics As IGraphicsObject, ByVal HeaderData As IControlLookUp, ByVal y As Double) As Double
        Dim WC1 As String = HeaderData.Item("txtWC1")
        Dim WC2 As String = HeaderData.Item("txtWC2")
        Dim BC1 As String = HeaderData.Item("txtBC1")
        Dim BC2 As String = HeaderData.Item("txtBC2")
        Dim OldY As Double = y + HEADER_BOXSPACING

        y += HEADER_BOXSPACING + HEADER_BOXSPACING

        If (Not WC1.Trim = "") Then
            objgraphics.DrawString(Left, y, Left + 2.5, y + HEADER_BOXSPACING, "Well Location Coordinates:", Caption)
            objgraphics.DrawString(Left + 3, y, Left + 7.5, y + HEADER_BOXSPACING, WC1, HeaderSize)
            ' The first line steps only 0.25 in rather than a full row, so the second line sits
            ' close below it. If the second line is blank, the next heading starts just 0.25 in
            ' lower.
            y += HEADER_BOXSPACING
        End If

        If Not WC2.Trim = "" Then
            objgraphics.DrawString(Left + 3, y, Left + 7.5, y + HEADER_BOXSPACING, WC2, HeaderSize)
            y += dy
        End If


        If (Not BC1.Trim = "") Then
            objgraphics.DrawString(Left, y, Left + 2.5, y + HEADER_BOXSPACING, "Bottom Hole Coordinates:", Caption)
            objgraphics.DrawString(Left + 3, y, Left + 7.5, y + HEADER_BOXSPACING, BC1, HeaderSize)
            y += HEADER_BOXSPACING
        End If


        If Not BC2.Trim = "" Then
            objgraphics.DrawString(Left + 3, y, Left + 7.5, y + HEADER_BOXSPACING, BC2, HeaderSize)
            y += dy
        End If

        If y - OldY > 0.3 Then
            'Adjust box to include white space on sides
            objgraphics.Rectangle(0, OldY, 7.98, y, False)
        Else
            y = OldY - HEADER_BOXSPACING
        End If

        GPNarrowHeaderBlock4 = y
    End Function

    ''' <summary>
    ''' Mud summary block: a centred title, the mud company, and up to three mud-type rows, each
    ''' with from and to depths.
    ''' </summary>
    Private Function GPNarrowHeaderBlock5(ByVal objgraphics As IGraphicsObject, ByVal HeaderData As IControlLookUp, ByVal y As Double) As Double
        Dim Mud As String
        Dim i As Integer
        Dim txtDLLFrom As String
        Dim txtDLLTo As String

        Dim Unit As String = HeaderData.Item("hdrUnit")
        If LCase(Unit) = "meter" Then
            ' The unit here carries a leading space, because it is appended directly to the depth
            ' text.
            Unit = " m"
        Else
            Unit = " ft"
        End If

        Dim txtMudCompany As String = HeaderData.Item("txtMudCompany")

        Dim OldY As Double = y + HEADER_BOXSPACING

        y += HEADER_BOXSPACING + HEADER_BOXSPACING
        ' A blank mud company skips the whole block, including the mud types, and returns the
        ' incoming y.
        If txtMudCompany.Trim = "" Then
            Return OldY - HEADER_BOXSPACING
        End If

        objgraphics.DrawString(3.25, y, 7.5, y + HEADER_BOXSPACING, "Mud Type Summary", Caption)
        y += dy
        objgraphics.DrawString(Left, y, 7.5, y + HEADER_BOXSPACING, "Mud Company:", Caption)
        objgraphics.DrawString(Left + 2 - 0.75, y, 7.5, y + HEADER_BOXSPACING, txtMudCompany, HeaderSize)
        y += dy
        For i = 1 To 3
            Mud = HeaderData.Item("txtMudType" & i.ToString.Trim)
            ' The unit is appended even when the depth is empty, so an empty depth prints as the
            ' unit alone.
            txtDLLFrom = HeaderData.Item("txtMudFrom" & i.ToString.Trim) & Unit
            txtDLLTo = HeaderData.Item("txtMudTo" & i.ToString.Trim) & Unit
            If Not Mud.Trim = "" Then
                objgraphics.DrawString(Left, y, Left + 2, y + HEADER_BOXSPACING, "Mud Type:", Caption)
                objgraphics.DrawString(Left + 2 - 0.75, y, Left + 7.5, y + HEADER_BOXSPACING, Mud & " " & txtDLLFrom & " " & txtDLLTo, HeaderSize)
                y += dy
            End If
        Next

        If y - OldY > 0.3 Then
            'Adjust box to include white space on sides
            objgraphics.Rectangle(0, OldY, 7.98, y, False)
        Else
            y = OldY - HEADER_BOXSPACING
        End If

        GPNarrowHeaderBlock5 = y
    End Function

    ''' <summary>
    ''' Dates and intervals block. It shows spud and TD dates, consulting periods, and sample-data,
    ''' gas-data and sample-quality intervals. Interval rows hold two entries each.
    ''' </summary>
    Private Function GPNarrowHeaderBlock6(ByVal objgraphics As IGraphicsObject, ByVal HeaderData As IControlLookUp, ByVal y As Double) As Double
        Dim From As String
        Dim T_To As String
        Dim Interval As String

        Dim i As Integer

        ' Holds the service-start values already seen, so a second consulting period with the same
        ' start text is left out even if its end differs.
        Dim unique As New Hashtable

        Dim Unit As String = HeaderData.Item("hdrUnit")
        If LCase(Unit) = "meter" Then
            Unit = " m"
        Else
            Unit = " ft"
        End If

        Dim SpudDate As String = HeaderData.Item("dtpSpudDate1")
        Dim SpudTime As String = HeaderData.Item("dtpSpudTime1")

        Dim TdDate As String = HeaderData.Item("dtpTDDate1")
        Dim TdTime As String = HeaderData.Item("dtpTDTime1")

        Dim PreviousStr As String = ""
        Dim First As Boolean = True
        Dim wanted As String = ""

        Dim OldY As Double = y + HEADER_BOXSPACING


        y += HEADER_BOXSPACING + HEADER_BOXSPACING

        ' The time is printed after the date whenever the date is not blank, whether or not a time
        ' is given.
        If SpudDate.Trim <> "" Then
            objgraphics.DrawString(Left, y, Left + 2, y + HEADER_BOXSPACING, "Spud Date:", Caption)
            objgraphics.DrawString(Left + 2, y, Left + 7.5, y + HEADER_BOXSPACING, SpudDate + " " + SpudTime, HeaderSize)
            y += dy
        End If

        If TdDate.Trim <> "" Then
            objgraphics.DrawString(Left, y, Left + 2, y + HEADER_BOXSPACING, "TD Date:", Caption)
            objgraphics.DrawString(Left + 2, y, Left + 7.5, y + HEADER_BOXSPACING, TdDate + " " + TdTime, HeaderSize)
            y += dy
        End If

        ' --- in some cases we have more then 1 row with exact dates for geologist working in field
        First = True
        For i = 1 To 2
            ' The raw start text is recorded before the blank check. Two blank starts therefore
            ' record one key and print nothing.
            PreviousStr = HeaderData.Item("dtServiceFrom" & i.ToString.Trim)
            If Not unique.ContainsKey(PreviousStr) Then
                unique.Add(PreviousStr, "1")
                PreviousStr &= " to " & HeaderData.Item("dtServiceTo" & i.ToString.Trim)
                If (Not HeaderData.Item("dtServiceFrom" & i.ToString.Trim).Trim = "") Then
                    ' The caption is drawn only beside the first consulting row. Later rows carry
                    ' just the value.
                    If First = True Then
                        objgraphics.DrawString(Left, y, Left + 2.5, y + HEADER_BOXSPACING, "Consulting From:", Caption)
                    End If
                    First = False
                    objgraphics.DrawString(Left + 2, y, Left + 7.5, y + HEADER_BOXSPACING, PreviousStr, HeaderSize)
                    y += dy
                End If
            End If
        Next

        unique.Clear()
        First = True
        For i = 1 To 6
            From = HeaderData.Item("txtDataFrom" & i.ToString.Trim)
            T_To = HeaderData.Item("txtDataTo" & i.ToString.Trim)
            Interval = HeaderData.Item("txtDataInterval" & i.ToString.Trim)
            ' Only entries whose start depth is numeric are collected. Entries are joined with ";
            ' " and the row is printed on each even i. For example, numeric rows 1 and 2 in metres
            ' with interval 5 print "100 m to 200 m 5 ; 200 m to 300 m 5 ". An entry at an odd i
            ' waits for the next even i.
            If IsNumeric(From) Then
                If wanted <> "" Then wanted &= "; "
                wanted &= From & Unit & " to " & T_To & Unit & " " & Interval & " "
            End If

            ' Six slots checked at every even i give at most three rows. Since the loop ends on i
            ' = 6, no collected entry is left unprinted.
            If (i Mod 2) = 0 And (Not wanted = "") Then
                If First = True Then
                    objgraphics.DrawString(Left, y, Left + 2.5, y + HEADER_BOXSPACING, "Sample Data:", Caption)
                End If
                First = False
                objgraphics.DrawString(Left + 2, y, Left + 7.5, y + HEADER_BOXSPACING, wanted, HeaderSize)
                wanted = ""
                y += dy
            End If
        Next
        wanted = ""
        First = True
        For i = 1 To 4
            From = HeaderData.Item("txtGasFrom" & i.ToString.Trim)
            T_To = HeaderData.Item("txtGasTo" & i.ToString.Trim)
            If IsNumeric(From) Then
                ' Gas entries have no interval column. Four slots give at most two rows.
                If wanted <> "" Then wanted &= "; "
                wanted &= From & Unit & " to " & T_To & Unit
            End If

            If (i Mod 2) = 0 And (Not wanted = "") Then
                If First = True Then
                    objgraphics.DrawString(Left, y, Left + 2.5, y + HEADER_BOXSPACING, "Gas Data:", Caption)
                End If
                First = False
                objgraphics.DrawString(Left + 2, y, Left + 7.5, y + HEADER_BOXSPACING, wanted, HeaderSize)
                wanted = ""
                y += dy
            End If
        Next

        wanted = ""
        First = True
        For i = 1 To 4
            From = HeaderData.Item("txtSQFrom" & i.ToString.Trim)
            T_To = HeaderData.Item("txtSQTo" & i.ToString.Trim)
            Dim VarSQ As String = HeaderData.Item("txtSQ" & i.ToString.Trim)
            If IsNumeric(From) Then
                If wanted <> "" Then wanted &= "; "
                ' Sample-quality entries add the quality text from txtSQ after the depth range.
                wanted &= From & Unit & " to " & T_To & Unit & " " & VarSQ
            End If
            If (i Mod 2) = 0 And (Not wanted = "") Then
                If First = True Then
                    objgraphics.DrawString(Left, y, Left + 2.5, y + HEADER_BOXSPACING, "Sample Quality:", Caption)
                End If
                First = False
                objgraphics.DrawString(Left + 2, y, Left + 7.5, y + HEADER_BOXSPACING, wanted, HeaderSize)
                wanted = ""
                y += dy
            End If
        Next

        If y - OldY > 0.3 Then
            'Adjust box to include white space on sides
            objgraphics.Rectangle(0, OldY, 7.98, y, False)
        Else
            y = OldY - HEADER_BOXSPACING
        End If

        GPNarrowHeaderBlock6 = y
    End Function

    ''' <summary>
    ''' Personnel block: the consulting firm, then up to four geologists with depth ranges, then
    ''' remarks.
    ''' </summary>
    Private Function GPNarrowHeaderBlock7(ByVal objgraphics As IGraphicsObject, ByVal HeaderData As IControlLookUp, ByVal y As Double) As Double
        Dim ConsultFirm As String

        Dim Name As String
        Dim From As String
        Dim T_To As String
        Dim i As Integer
        Dim FirstLine As Boolean
        Dim Wanted As String

        Dim txtPersonnelComments As String

        Dim Unit As String = HeaderData.Item("hdrUnit")
        If LCase(Unit) = "meter" Then
            Unit = " m"
        Else
            Unit = " ft"
        End If

        ConsultFirm = HeaderData.Item("txtConsultingFirm")
        txtPersonnelComments = HeaderData.Item("txtPersonnelComments")

        FirstLine = True

        Dim OldY As Double = y + HEADER_BOXSPACING

        ' A blank consulting firm skips the whole block, including the geologists and remarks, and
        ' returns the incoming y.
        If ConsultFirm.Trim = "" Then
            Return OldY - HEADER_BOXSPACING
        End If

        ' This block starts its first row one dy below the incoming y, not two spacings like the
        ' other blocks.
        y += dy

        objgraphics.DrawString(Left, y, Left + 5.5, y + HEADER_BOXSPACING, "Wellsite Consulting Firm:", Caption)
        objgraphics.DrawString(Left + 3, y, Left + 7.5, y + HEADER_BOXSPACING, ConsultFirm, Caption)
        y += dy


        Wanted = ""

        FirstLine = True
        For i = 1 To 4
            Name = HeaderData.Item("txtPersonnel" & i.ToString.Trim)
            From = HeaderData.Item("txtPersonnelFrom" & i.ToString.Trim) & Unit
            T_To = HeaderData.Item("txtPersonnelTo" & i.ToString.Trim) & Unit

            If Not Name.Trim = "" Then
                If FirstLine = True Then
                    objgraphics.DrawString(Left, y, Left + 5.5, y + HEADER_BOXSPACING, "Wellsite Geologist:", Caption)
                End If
                FirstLine = False
                ' Each geologist is numbered by their slot, not by count. With slot 2 blank, the
                ' rows read 1) and 3).
                Wanted = i.ToString.Trim + ") " + Name
                objgraphics.DrawString(Left + 2.2, y, Left + 7.5, y + HEADER_BOXSPACING, Wanted, Caption)
                ' Depths always get the unit and MD, even when From or To is empty.
                Wanted = "From " & From & " to " & T_To & " MD"
                objgraphics.DrawString(Left + 4.5, y, Left + 7.5, y + HEADER_BOXSPACING, Wanted, Caption)
                y += dy
            End If
        Next

        If txtPersonnelComments.Trim <> "" Then
            objgraphics.DrawString(Left, y, Left + 5, y + HEADER_BOXSPACING, "Remarks:", Caption)
            objgraphics.DrawString(Left + 2, y, Left + 7.5, y + HEADER_BOXSPACING, txtPersonnelComments, Caption)
            y += dy
        End If

        If y - OldY > 0.3 Then
            'Adjust box to include white space on sides
            objgraphics.Rectangle(0, OldY, 7.98, y, False)
        Else
            y = OldY - HEADER_BOXSPACING
        End If

        GPNarrowHeaderBlock7 = y
    End Function

    ''' <summary>
    ''' Hole-size and casing block. Each list has up to eight rows, and only entries with a numeric
    ''' size are drawn. Sizes use the hdrSubUnit text, while depths use the main unit.
    ''' </summary>
    Private Function GPNarrowHeaderBlock8(ByVal objgraphics As IGraphicsObject, ByVal HeaderData As IControlLookUp, ByVal y As Double) As Double
        Dim Size As String
        Dim SizeFrom As String
        Dim SizeTo As String
        Dim SubUnit As String
        ' The sub-unit gets a leading space so it can be appended straight after the size.
        SubUnit = " " & HeaderData.Item("hdrSubUnit")
        Dim i As Integer
        Dim FirstLine As Boolean

        Dim Interval As String

        Dim Unit As String = HeaderData.Item("hdrUnit")
        If LCase(Unit) = "meter" Then
            Unit = " m"
        Else
            Unit = " ft"
        End If

        Dim OldY As Double = y + HEADER_BOXSPACING

        y += HEADER_BOXSPACING + HEADER_BOXSPACING

        FirstLine = True
        For i = 1 To 8
            Size = HeaderData.Item("txtHoleSize" & i.ToString.Trim)
            SizeFrom = HeaderData.Item("txtHoleSizeFrom" & i.ToString.Trim)
            SizeTo = HeaderData.Item("txtHoleSizeTo" & i.ToString.Trim)
            ' IsNumeric gates on the size alone; the from and to depths are printed as entered.
            If IsNumeric(Size) Then
                If FirstLine = True Then
                    objgraphics.DrawString(Left, y, Left + 5, y + HEADER_BOXSPACING, "Hole Size:", Caption)
                End If
                FirstLine = False
                objgraphics.DrawString(Left + 2, y, Left + 7.5, y + HEADER_BOXSPACING, Size + SubUnit, Caption)
                Interval = "From: " & SizeFrom & Unit & " to " & SizeTo & Unit & " MD"
                objgraphics.DrawString(Left + 3.5, y, Left + 7.5, y + HEADER_BOXSPACING, Interval, Caption)
                y += dy
            End If
        Next

        FirstLine = True
        For i = 1 To 8
            Size = HeaderData.Item("txtCasingSize" & i.ToString.Trim)
            SizeFrom = HeaderData.Item("txtCasingFrom" & i.ToString.Trim)
            SizeTo = HeaderData.Item("txtCasingTo" & i.ToString.Trim)
            If IsNumeric(Size) Then
                If FirstLine = True Then
                    objgraphics.DrawString(Left, y, Left + 5, y + HEADER_BOXSPACING, "Casing:", Caption)
                End If
                FirstLine = False
                objgraphics.DrawString(Left + 2, y, Left + 7.5, y + HEADER_BOXSPACING, Size & SubUnit, Caption)
                Interval = "From: " & SizeFrom & Unit & " to " & SizeTo & Unit & " MD"
                objgraphics.DrawString(Left + 3.5, y, Left + 7.5, y + HEADER_BOXSPACING, Interval, Caption)
                y += dy
            End If
        Next

        If y - OldY > 0.3 Then
            'Adjust box to include white space on sides
            objgraphics.Rectangle(0, OldY, 7.98, y, False)
        Else
            y = OldY - HEADER_BOXSPACING
        End If

        GPNarrowHeaderBlock8 = y
    End Function

    ''' <summary>
    ''' Formation block. Bottom formation and well status share the first row, followed by up to
    ''' three producing formations, each with its age in parentheses.
    ''' </summary>
    Private Function GPNarrowHeaderBlock9(ByVal objgraphics As IGraphicsObject, ByVal HeaderData As IControlLookUp, ByVal y As Double) As Double
        Dim Output As String

        Dim OldY As Double
        Dim BottomFormation As String = HeaderData.Item("txtBF")
        Dim BottomFormationAge As String = HeaderData.Item("cmbAge1")
        Dim ProducingFormation1 As String = HeaderData.Item("txtPD1")
        Dim ProducingFormation1Age As String = HeaderData.Item("cmbAge2")
        Dim ProducingFormation2 As String = HeaderData.Item("txtPD2")
        Dim ProducingFormation2Age As String = HeaderData.Item("cmbAge3")
        Dim ProducingFormation3 As String = HeaderData.Item("txtPD3")
        Dim ProducingFormation3Age As String = HeaderData.Item("cmbAge4")
        Dim WellStatus As String = HeaderData.Item("cmbWS")

        OldY = y + HEADER_BOXSPACING

        Dim FirstLine As Boolean

        FirstLine = True
        y += HEADER_BOXSPACING + HEADER_BOXSPACING
        If Not BottomFormation.Trim = "" Then
            objgraphics.DrawString(Left, y, Left + 7.5, y + HEADER_BOXSPACING, "Bottom Formation:", Caption)
            ' The age is always wrapped in parentheses, so an empty age prints as "()".
            Output = BottomFormation & " (" & BottomFormationAge & ")"
            objgraphics.DrawString(Left + 2, y, Left + 7.5, y + HEADER_BOXSPACING, Output, HeaderSize)
        End If
        If Not WellStatus.Trim = "" Then
            objgraphics.DrawString(Left + 4.5, y, Left + 7.5, y + HEADER_BOXSPACING, "Well Status:", Caption)
            Output = WellStatus
            objgraphics.DrawString(Left + 4.5 + 1, y, Left + 7.75, y + HEADER_BOXSPACING, Output, HeaderSize)
        End If
        ' The shared row steps once if either value is present.
        If Not WellStatus.Trim = "" Or Not BottomFormation.Trim = "" Then
            y += dy
        End If


        Dim i As Integer


        ' Producing formations are numbered by a running count, not by slot. With only PD2 and PD3
        ' filled, they print as 1) and 2).
        If Not ProducingFormation1.Trim = "" Then
            If FirstLine = True Then
                objgraphics.DrawString(Left, y, Left + 7.5, y + HEADER_BOXSPACING, "Producing zones/formations:", Caption)
            End If
            FirstLine = False
            ' i starts at the Integer default of 0, so the first shown formation is 1.
            i += 1
            Output = i.ToString + ") " + ProducingFormation1 & " (" & ProducingFormation1Age & ")"
            objgraphics.DrawString(Left + 3, y, Left + 7.5, y + HEADER_BOXSPACING, Output, HeaderSize)
            y += dy
        End If

        If Not ProducingFormation2.Trim = "" Then
            If FirstLine = True Then
                objgraphics.DrawString(Left, y, Left + 7.5, y + HEADER_BOXSPACING, "Producing zones/formations:", Caption)
            End If
            FirstLine = False
            i += 1
            Output = i.ToString + ") " + ProducingFormation2 & " (" & ProducingFormation2Age & ")"
            objgraphics.DrawString(Left + 3, y, Left + 7.5, y + HEADER_BOXSPACING, Output, HeaderSize)
            y += dy
        End If

        If Not ProducingFormation3.Trim = "" Then
            If FirstLine = True Then
                objgraphics.DrawString(Left, y, Left + 7.5, y + HEADER_BOXSPACING, "Producing zones/formations:", Caption)
            End If
            FirstLine = False
            i += 1
            Output = i.ToString + ") " + ProducingFormation3 & " (" & ProducingFormation3Age & ")"
            objgraphics.DrawString(Left + 3, y, Left + 7.5, y + HEADER_BOXSPACING, Output, HeaderSize)
            y += dy
        End If

        If y - OldY > 0.3 Then
            'Adjust box to include white space on sides
            objgraphics.Rectangle(0, OldY, 7.98, y, False)
        Else
            y = OldY - HEADER_BOXSPACING
        End If

        GPNarrowHeaderBlock9 = y
    End Function

    ''' <summary>
    ''' Core summary block. It has a title, then four rows per core: type, formation with depth
    ''' range, cut and recovered, and comments.
    ''' </summary>
    Private Function GPNarrowHeaderBlock10(ByVal objgraphics As IGraphicsObject, ByVal HeaderData As IControlLookUp, ByVal y As Double) As Double
        Dim FirstLine As Boolean
        Dim Output As String
        Dim From As String
        Dim To_ As String
        Dim Cut As String
        Dim Recovered As String
        Dim i As Integer

        Dim Unit As String = HeaderData.Item("hdrUnit")
        If LCase(Unit) = "meter" Then
            Unit = " m"
        Else
            Unit = " ft"
        End If

        Dim OldY As Double = y + HEADER_BOXSPACING
        Dim CoreType As String
        Dim CoreFormation As String
        Dim CoreComments As String

        FirstLine = True

        y += HEADER_BOXSPACING + HEADER_BOXSPACING

        ' Cores are read in slot order up to 60. The first slot with a blank formation ends the
        ' loop, so any core after a gap is not shown.
        For i = 1 To 60
            CoreType = HeaderData.Item("txtCoreType" & i.ToString.Trim)
            CoreFormation = HeaderData.Item("txtCoreFormation" & i.ToString.Trim)
            From = HeaderData.Item("txtCoreFrom" & i.ToString.Trim)
            To_ = HeaderData.Item("txtCoreTo" & i.ToString.Trim)
            Cut = HeaderData.Item("txtCoreCut" & i.ToString.Trim)
            Recovered = HeaderData.Item("txtCoreRecovered" & i.ToString.Trim)
            CoreComments = HeaderData.Item("txtCoreComments" & i.ToString.Trim)
            If CoreFormation.Trim = "" Then Exit For

            ' The title row appears only once, before the first core, and takes its own dy.
            If FirstLine = True Then
                objgraphics.DrawString(Left + 3.25, y, Left + 7.5, y + HEADER_BOXSPACING, "Core Summary:", Caption)
                FirstLine = False
                y += dy
            End If

            objgraphics.DrawString(Left, y, Left + 7.5, y + HEADER_BOXSPACING, "Core Type:", Caption)
            objgraphics.DrawString(Left + 2, y, Left +
            7.5, y + HEADER_BOXSPACING, CoreType, HeaderSize)
            y += dy

            objgraphics.DrawString(Left, y, Left + 7.5, y + HEADER_BOXSPACING, "Formation:", Caption)
            ' The formation row is numbered by the core's slot number i.
            Output = i.ToString & ") " & CoreFormation & " From " & From & Unit & " To " & To_ & Unit
            objgraphics.DrawString(Left + 2, y, Left + 7.5, y + HEADER_BOXSPACING, Output, HeaderSize)
            y += dy

            objgraphics.DrawString(Left, y, Left + 7.5, y + HEADER_BOXSPACING, "Cut:", Caption)
            ' Cut and recovered share one row: the cut value at Left + 2, the recovered value at
            ' Left + 5.
            objgraphics.DrawString(Left + 2, y, Left + 7.5, y + HEADER_BOXSPACING, Cut & Unit, HeaderSize)
            objgraphics.DrawString(Left + 3.5, y, Left + 7.5, y + HEADER_BOXSPACING, "Recovered:", Caption)
            objgraphics.DrawString(Left + 5, y, Left + 7.5, y + HEADER_BOXSPACING, Recovered & Unit, HeaderSize)
            y += dy

            objgraphics.DrawString(Left, y, Left + 7.5, y + HEADER_BOXSPACING, "Comments:", Caption)
            ' Comments get a 0.5-inch layout height but advance only one dy. Each core therefore
            ' adds 4 × 0.4063 = 1.6252 in.
            objgraphics.DrawString(Left + 2, y, Left + 7.5, y + 0.5, CoreComments, HeaderSize)
            y += dy
        Next

        If y - OldY > 0.3 Then
            'Adjust box to include white space on sides
            objgraphics.Rectangle(0, OldY, 7.98, y, False)
        Else
            y = OldY - HEADER_BOXSPACING
        End If

        GPNarrowHeaderBlock10 = y
    End Function

    ''' <summary>
    ''' Drill stem test block. It covers up to ten tests, and a test is shown only when its From
    ''' depth is numeric after trimming.
    ''' </summary>
    Private Function GPNarrowHeaderBlock11(ByVal objgraphics As IGraphicsObject, ByVal HeaderData As IControlLookUp, ByVal y As Double) As Double
        Dim FirstLine As Boolean
        Dim Output As String
        Dim From As String
        Dim To_ As String
        Dim i As Integer

        Dim Unit As String = HeaderData.Item("hdrUnit")
        If LCase(Unit) = "meter" Then
            Unit = " m"
        Else
            Unit = " ft"
        End If

        Dim OldY As Double = y + HEADER_BOXSPACING
        Dim DSTCompany As String
        Dim DSTFormation As String
        Dim DSTType As String
        Dim DSTFlow As String
        Dim DSTRecovery As String

        FirstLine = True

        y += HEADER_BOXSPACING + HEADER_BOXSPACING

        For i = 1 To 10
            From = HeaderData.Item("txtDSTFrom" & i.ToString.Trim)
            To_ = HeaderData.Item("txtDSTTo" & i.ToString.Trim)
            DSTCompany = HeaderData.Item("txtDSTCompany" & i.ToString.Trim)
            DSTType = HeaderData.Item("txtDSTType" & i.ToString.Trim)
            DSTFormation = HeaderData.Item("txtDSTFormation" & i.ToString.Trim)
            DSTFlow = HeaderData.Item("txtDSTFlow" & i.ToString.Trim)
            DSTRecovery = HeaderData.Item("txtDSTRecovery" & i.ToString.Trim)
            ' Slots are not required to be contiguous: each is checked on its own, unlike the core
            ' loop above.
            If IsNumeric(From.Trim) Then


                If FirstLine = True Then
                    objgraphics.DrawString(Left + 2.5, y, Left + 7.5, y + HEADER_BOXSPACING, "Drill Stem Test Summary", Caption)
                    FirstLine = False
                    y += dy
                End If

                Output = "Company:"
                objgraphics.DrawString(Left, y, Left + 7.5, y + HEADER_BOXSPACING, Output, Caption)
                Output = DSTCompany
                objgraphics.DrawString(Left + 2, y, Left + 7.5, y + HEADER_BOXSPACING, Output, HeaderSize)
                y += dy

                Output = "Type:"
                objgraphics.DrawString(Left, y, Left + 7.5, y + HEADER_BOXSPACING, Output, Caption)
                Output = DSTType
                objgraphics.DrawString(Left + 2, y, Left + 7.5, y + HEADER_BOXSPACING, Output, HeaderSize)
                y += dy

                Output = "Formation:"
                objgraphics.DrawString(Left, y, Left + 7.5, y + HEADER_BOXSPACING, Output, Caption)
                Output = DSTFormation & "  From:" & From & Unit & " To: " & To_ & Unit
                objgraphics.DrawString(Left + 2, y, Left + 7.5, y + HEADER_BOXSPACING, Output, HeaderSize)
                y += dy

                Output = "Flow:"
                objgraphics.DrawString(Left, y, Left + 7.5, y + 0.5, Output, Caption)
                Output = DSTFlow
                objgraphics.DrawString(Left + 2, y, Left + 7.5, y + HEADER_BOXSPACING, Output, HeaderSize)

                ' Flow and recovery each take 0.5 in instead of dy, so each test adds 3 × 0.4063 +
                ' 1 = 2.2189 in.
                y += 0.5
                Output = "Recovery:"
                objgraphics.DrawString(Left, y, Left + 7.5, y + HEADER_BOXSPACING, Output, Caption)
                Output = DSTRecovery
                objgraphics.DrawString(Left + 2, y, Left + 7.5, y + 0.5, Output, HeaderSize)
                y += 0.5
            End If
        Next

        If y - OldY > 0.3 Then
            'Adjust box to include white space on sides
            objgraphics.Rectangle(0, OldY, 7.98, y, False)
        Else
            y = OldY - HEADER_BOXSPACING
        End If

        GPNarrowHeaderBlock11 = y
    End Function

    ''' <summary>
    ''' Wireline log block. It covers up to 20 runs, and a run is shown only when its log suite is
    ''' not blank.
    ''' </summary>
    Private Function GPNarrowHeaderBlock12(ByVal objgraphics As IGraphicsObject, ByVal HeaderData As IControlLookUp, ByVal y As Double) As Double
        Dim FirstLine As Boolean
        Dim Output As String

        Dim Unit As String = HeaderData.Item("hdrUnit")
        If LCase(Unit) = "meter" Then
            Unit = " m"
        Else
            Unit = " ft"
        End If

        Dim OldY As Double = y + HEADER_BOXSPACING

        FirstLine = True

        Dim RunCompany As String

        Dim RunFrom As String
        Dim RunTo As String
        Dim RunLogSuite As String
        Dim RunComment As String

        y += HEADER_BOXSPACING + HEADER_BOXSPACING

        For io As Integer = 1 To 20
            RunCompany = HeaderData.Item("txtRunCompany" & io.ToString.Trim)
            RunFrom = HeaderData.Item("txtRunFrom" & io.ToString.Trim)
            RunTo = HeaderData.Item("txtRunTo" & io.ToString.Trim)
            RunLogSuite = HeaderData.Item("txtRunLogSuite" & io.ToString.Trim)
            RunComment = HeaderData.Item("txtRunComment" & io.ToString.Trim)

            If RunLogSuite.Trim <> "" Then


                If FirstLine = True Then
                    objgraphics.DrawString(Left + 3, y, Left + 7.5, y + HEADER_BOXSPACING, "Wireline Log Summary", Caption)
                    FirstLine = False
                    y += dy
                End If

                Output = "Company:"
                objgraphics.DrawString(Left, y, Left + 7.5, y + HEADER_BOXSPACING, Output, Caption)
                Output = RunCompany
                objgraphics.DrawString(Left + 2, y, Left + 7.5, y + HEADER_BOXSPACING, Output, HeaderSize)
                y += dy

                Output = "Interval:"
                objgraphics.DrawString(Left, y, Left + 7.5, y + HEADER_BOXSPACING, Output, Caption)
                ' The unit is appended to both ends whether or not they hold a value.
                Output = "From: " + RunFrom + Unit & " To: " & RunTo + Unit
                objgraphics.DrawString(Left + 2, y, Left + 7.5, y + HEADER_BOXSPACING, Output, HeaderSize)
                y += dy


                Output = "Log Suite:"
                objgraphics.DrawString(Left, y, Left + 7.5, y + HEADER_BOXSPACING, Output, Caption)
                Output = RunLogSuite
                objgraphics.DrawString(Left + 2, y, Left + 7.5, y + HEADER_BOXSPACING, Output, HeaderSize)
                y += dy

                Output = "Remarks:"
                objgraphics.DrawString(Left, y, Left + 7.5, y + HEADER_BOXSPACING, Output, Caption)
                Output = RunComment
                objgraphics.DrawString(Left + 2, y, Left + 7.5, y + HEADER_BOXSPACING, Output, HeaderSize)
                y += dy
            End If
        Next

        If y - OldY > 0.3 Then
            'Adjust box to include white space on sides
            objgraphics.Rectangle(0, OldY, 7.98, y, False)
        Else
            y = OldY - HEADER_BOXSPACING
        End If

        GPNarrowHeaderBlock12 = y
    End Function

    ''' <summary>
    ''' Lithology legend. It has a title and 43 symbols, keyed "1" to "43", laid out three per row.
    ''' </summary>
    Private Function GPNarrowHeaderBlock13(ByVal objgraphics As IGraphicsObject, ByVal HeaderData As IControlLookUp, ByVal y As Double) As Double
        Dim FirstLine As Boolean
        Dim Key As String
        Dim Output As String
        Dim Width As Double
        Dim OldY As Double = y + HEADER_BOXSPACING

        FirstLine = True

        ' The title is always drawn, so y − OldY always exceeds 0.3 and this block always gets a
        ' box.
        y += dy + HEADER_BOXSPACING
        objgraphics.DrawString(Left + 2.75, y, Left + 7.5, y + HEADER_BOXSPACING, "LITHOLOGY SYMBOLS", HeaderSize)
        y += dy
        For i As Integer = 0 To 42

            Key = (i + 1).ToString.Trim
            ' The column x is 0.625, 2.925 or 5.225 for i mod 3 = 0, 1, 2. The label is drawn one
            ' inch right of the symbol.
            Width = (i Mod 3) * 2.3 + 0.625
            ' The symbol is drawn by DefLithoNET using the key for both key arguments. Its
            ' returned text becomes the label, and a blank label is not drawn.
            Output = DefLithoNET(objgraphics, Key, Key, y, 0.16404, Width, objgraphics.RenderInColor)
            If Not Output.Trim = "" Then
                objgraphics.DrawString(Width + 1, y, Width + 2.5, y + HEADER_BOXSPACING, Output, Legend)
            End If
            ' y steps after every third symbol. The 43rd symbol, at i = 42, starts a row of its
            ' own, and the step after the loop closes that row.
            If (i + 1) Mod 3 = 0 Then y += dy
        Next
        y += dy

        If y - OldY > 0.3 Then
            'Adjust box to include white space on sides
            objgraphics.LineWidth = HEADER_BOX_WIDTH
            ' The width is set again here, so the box uses HEADER_BOX_WIDTH whatever width the
            ' symbol calls left on the shared canvas.
            objgraphics.Rectangle(0, OldY, 7.98, y, False)
        Else
            y = OldY - HEADER_BOXSPACING
        End If

        GPNarrowHeaderBlock13 = y
    End Function

    ''' <summary>
    ''' Accessory legend. It draws symbols in four columns across three sections: keys 1 to 36, then
    ''' 51 to 67 under STRINGERS AND TEXTURES, then 101 to 127 under FOSSIL SYMBOLS. That makes 36 +
    ''' 17 + 27 = 80 symbols.
    ''' </summary>
    Private Function GPNarrowHeaderBlock14(ByVal objgraphics As IGraphicsObject, ByVal HeaderData As IControlLookUp, ByVal y As Double) As Double
        Dim Key As String
        Dim AccessoryText As String

        Dim LineSpace As Double
        Dim JJ As Integer
        Dim i As Integer = 0
        Dim FirstLine As Boolean
        Dim Width As Double

        Dim OldY As Double = y + HEADER_BOXSPACING

        FirstLine = True

        LineSpace = 0.2


        y += dy + HEADER_BOXSPACING
        objgraphics.DrawString(Left + 2.75, y, Left + 7.5, y + HEADER_BOXSPACING, "ACCESSORY SYMBOLS", HeaderSize)
        y += dy

        ' The loop ends once the key 127 has been drawn, since i is incremented before use.
        While i < 127
            ' A new 0.2-inch row starts whenever JJ is a multiple of 4. This includes the first
            ' symbol, and the first one after each section reset.
            If JJ Mod 4 = 0 Then
                y += LineSpace
            End If

            ' The column x is 0.625, 2.375, 4.125 or 5.875.
            Width = (JJ Mod 4) * 1.75 + 0.625

            i += 1
            JJ += 1
            Key = i.ToString.Trim

            ' The symbol is drawn at y + 0.09. The text drawn beside it comes from
            ' ReturnAccessoryText, placed 0.325 in right of the symbol and starting 0.2 in above
            ' y.
            AccessoryText = DefAccsNET(objgraphics, Key, "0", "0", "0", "0", "0", Width, y + 0.09, HEADER_BOXSPACING, objgraphics.RenderInColor)
            AccessoryText = ReturnAccessoryText(i)
            objgraphics.DrawString(Width + 0.325, y - 0.2, Width + 2.5, y + HEADER_BOXSPACING, AccessoryText, Legend)
            ' After key 36 and after key 67, a section title is drawn, JJ goes back to 0 so the
            ' section starts on a new row, and i jumps so the next key is 51 or 101.
            Select Case i
                Case 36
                    y += dy
                    objgraphics.DrawString(Left + 2.5, y, Left + 7.5, y + HEADER_BOXSPACING, "STRINGERS AND TEXTURES", HeaderSize)
                    JJ = 0
                    i = 50
                    y += dy
                Case 67
                    y += dy
                    objgraphics.DrawString(Left + 2.9, y, Left + 7.5, y + HEADER_BOXSPACING, "FOSSIL SYMBOLS", HeaderSize)
                    JJ = 0
                    i = 100
                    y += dy
            End Select
        End While
        y += dy
        If y - OldY > 0.3 Then
            'Adjust box to include white space on sides
            objgraphics.LineWidth = HEADER_BOX_WIDTH
            objgraphics.Rectangle(0, OldY, 7.98, y, False)
        Else
            y = OldY - HEADER_BOXSPACING
        End If

        GPNarrowHeaderBlock14 = y
    End Function

    ''' <summary>
    ''' Abbreviation legend with fixed positions: porosity, grain size, sorting and other symbols,
    ''' then oil stain, texture and rock index. None of its content comes from HeaderData.
    ''' </summary>
    Private Function GPNarrowHeaderBlock15(ByVal objgraphics As IGraphicsObject, ByVal HeaderData As IControlLookUp, ByVal y As Double) As Double
        Dim OldY As Double = y + HEADER_BOXSPACING


        ' Fixed text means the box is always drawn.
        y += dy + HEADER_BOXSPACING
        objgraphics.DrawString(0.5, y, 1.5, y + HEADER_BOXSPACING, "POROSITY", 12)
        objgraphics.DrawString(2.5, y, 3.5, y + HEADER_BOXSPACING, "GRAINSIZE", 12)
        objgraphics.DrawString(4.125, y, 5.1, y + HEADER_BOXSPACING, "SORTING", 12)
        objgraphics.DrawString(5.75, y, 7.75, y + HEADER_BOXSPACING, "OTHER SYMBOLS", 12)
        ' Keeps the first title row's y, so the OTHER SYMBOLS column can still be placed from it
        ' after y has moved down to the oil-stain section.
        Dim SmallFontY As Double = y
        y += HEADER_BOXSPACING
        objgraphics.DrawString(3 / 8, y, 1.5, y + HEADER_BOXSPACING, "ig - intergranular", Small)
        ' Rows in each column are 2/16 = 0.125 in apart, and the 0.25 spacing constant stands in
        ' for the 4/16 row.
        objgraphics.DrawString(3 / 8, y + 2 / 16, 1.5, y + 2 / 16 + HEADER_BOXSPACING, "x - intercrystalline", Small)
        objgraphics.DrawString(3 / 8, y + HEADER_BOXSPACING, 1.5, y + HEADER_BOXSPACING + HEADER_BOXSPACING, "v - vuggy", Small)
        objgraphics.DrawString(3 / 8, y + 6 / 16, 1.5, y + 6 / 16 + HEADER_BOXSPACING, "o - organic", Small)
        objgraphics.DrawString(3 / 8, y + 8 / 16, 1.5, y + 8 / 16 + HEADER_BOXSPACING, "fn- fenestral", Small)
        objgraphics.DrawString(1.275, y, 1.875, y + HEADER_BOXSPACING, "p - pinpoint", Small)
        objgraphics.DrawString(1.275, y + 2 / 16, 1.875, y + 2 / 16 + HEADER_BOXSPACING, "f - fracture", Small)
        objgraphics.DrawString(1.275, y + HEADER_BOXSPACING, 1.875, y + HEADER_BOXSPACING + HEADER_BOXSPACING, "m - moldic", Small)
        objgraphics.DrawString(1.275, y + 6 / 16, 1.875, y + 6 / 16 + HEADER_BOXSPACING, "e - earthy", Small)
        objgraphics.DrawString(1.275, y + 8 / 16, 2.875, y + 8 / 16 + HEADER_BOXSPACING, "io- interoolitic", Small)
        objgraphics.DrawString(2.25, y, 3.75, y + HEADER_BOXSPACING, "slt - silt", Small)
        objgraphics.DrawString(2.25, y + 2 / 16, 3.75, y + 2 / 16 + HEADER_BOXSPACING, "vf - very fine", Small)
        objgraphics.DrawString(2.25, y + HEADER_BOXSPACING, 3.75, y + HEADER_BOXSPACING + HEADER_BOXSPACING, "f - fine", Small)
        objgraphics.DrawString(2.25, y + 6 / 16, 3.75, y + 6 / 16 + HEADER_BOXSPACING, "m - medium", Small)
        objgraphics.DrawString(3.25, y, 4, y + HEADER_BOXSPACING, "c - coarse", Small)
        objgraphics.DrawString(3.25, y + 2 / 16, 4, y + 2 / 16 + HEADER_BOXSPACING, "vc - very coarse", Small)
        objgraphics.DrawString(4.25, y, 1.5 + 3.5, y + HEADER_BOXSPACING, "p - poorly", Small)
        objgraphics.DrawString(4.25, y + 2 / 16, 1.5 + 3.5, y + 2 / 16 + HEADER_BOXSPACING, "m - moderately", Small)
        objgraphics.DrawString(4.25, y + HEADER_BOXSPACING, 1.5 + 3.5, y + HEADER_BOXSPACING + HEADER_BOXSPACING, "w - well", Small)
        ' Moves down 0.75 in to the second group of titles.
        y += 0.75


        objgraphics.DrawString(0.5, y, 1.5, y + HEADER_BOXSPACING, "OILSTAIN", 12)
        objgraphics.DrawString(2.5, y, 3.5, y + HEADER_BOXSPACING, "TEXTURE", 12)
        objgraphics.DrawString(4.125, y, 6, y + HEADER_BOXSPACING, "ROCK INDEX", 12)
        y += HEADER_BOXSPACING
        ' Oil-stain swatches "1" to "4" are drawn by DefOSNet, 0.15 in apart, each beside its
        ' text.
        DefOSNet(objgraphics, 0.08, 0.425, y + 0.01, 0.08, "1")
        objgraphics.DrawString(0.525, y - 0.05, 2.5, y + HEADER_BOXSPACING, "- dead", Small)
        DefOSNet(objgraphics, 0.08, 0.425, y + 0.15 + 0.01, 0.08, "2")
        objgraphics.DrawString(0.525, y + 0.1, 3.5, y + 0.35, "- questionable (no fluorescence in solvent)", Small)
        DefOSNet(objgraphics, 0.08, 0.425, y + 0.3 + 0.01, 0.08, "3")
        objgraphics.DrawString(0.525, y + HEADER_BOXSPACING, 2.5, y + 0.45, "- spotty (fluorescense in solvent)", Small)
        DefOSNet(objgraphics, 0.08, 0.425, y + 0.45 + 0.01, 0.08, "4")
        objgraphics.DrawString(0.525, y + 0.4, 2.5, y + 0.55, "- live", Small)
        objgraphics.DrawString(2.6, y - 0.05, 4.1, y + HEADER_BOXSPACING, "C - chalky", Small)
        objgraphics.DrawString(2.6, y + 0.1, 4.1, y + 2 / 16 + HEADER_BOXSPACING, "cx - cryptocrystalline", Small)
        objgraphics.DrawString(2.6, y + HEADER_BOXSPACING, 4.1, y + HEADER_BOXSPACING + HEADER_BOXSPACING, "e - earthy", Small)
        objgraphics.DrawString(2.6, y + 0.4, 4.1, y + 6 / 16 + HEADER_BOXSPACING, "L - lithographic", Small)
        objgraphics.DrawString(3.875, y - 0.05, 5.375, y + HEADER_BOXSPACING, "IA > 100md", Small)
        objgraphics.DrawString(3.875, y + 0.1, 5.375, y + 2 / 16 + HEADER_BOXSPACING, "IB 10md - 100md", Small)
        objgraphics.DrawString(3.875, y + HEADER_BOXSPACING, 5.375, y + HEADER_BOXSPACING + HEADER_BOXSPACING, "IC 1md - 10md", Small)
        objgraphics.DrawString(4.875, y - 0.05, 6.375, y + HEADER_BOXSPACING, "ID 0.5md - 1md", Small)
        objgraphics.DrawString(4.875, y + 0.1, 6.375, y + 2 / 16 + HEADER_BOXSPACING, "II 0.07md - 0.5md", Small)
        objgraphics.DrawString(4.875, y + HEADER_BOXSPACING, 6.375, y + HEADER_BOXSPACING + HEADER_BOXSPACING, "III < 0.07md", Small)


        ' The marker codes are passed to DefLSNet and DefRSNet as given. Rows in these columns
        ' step 3.2/16 = 0.2 in from SmallFontY.
        DefLSNet(objgraphics, 5.6, SmallFontY + 6.4 / 16, 2.4 / 16, 2.4 / 16, 0, "NF", "")
        objgraphics.DrawString(6, SmallFontY + HEADER_BOXSPACING, 8.4, SmallFontY + 8 / 16, "Normal Fault", Small)
        DefLSNet(objgraphics, 5.6, SmallFontY + 9.6 / 16, 2.4 / 16, 2.4 / 16, 0, "RF", "")
        objgraphics.DrawString(6, SmallFontY + 7.2 / 16, 8.4, SmallFontY + 14.4 / 16, "Reverse Fault", Small)
        DefLSNet(objgraphics, 5.6, SmallFontY + 12.8 / 16, 2.4 / 16, 2.4 / 16, 0, "CO1111122223", "")
        objgraphics.DrawString(6, SmallFontY + 10.4 / 16, 8.4, SmallFontY + 17.6 / 16, "Cores", Small)
        DefLSNet(objgraphics, 5.6, SmallFontY + 16 / 16, 2.4 / 16, 2.4 / 16, 0, "SI", "")
        objgraphics.DrawString(6, SmallFontY + 13.6 / 16, 8.4, SmallFontY + 20.8 / 16, "Sidewall Core", Small)
        DefRSNet(objgraphics, 7, SmallFontY + 6.4 / 16, 2.4 / 16, 2.4 / 16, 0, "C")
        objgraphics.DrawString(7.15, SmallFontY + HEADER_BOXSPACING, 9.9, SmallFontY + 8 / 16, "Casing", Small)
        DefRSNet(objgraphics, 7, SmallFontY + 9.6 / 16, 2.4 / 16, 2.4 / 16, 0, "DST122222223")
        objgraphics.DrawString(7.15, SmallFontY + 7.2 / 16, 9.9, SmallFontY + 14.4 / 16, "DST", Small)
        DefRSNet(objgraphics, 7, SmallFontY + 12.8 / 16, 2.4 / 16, 2.4 / 16, 0, "S1111111")
        objgraphics.DrawString(7.15, SmallFontY + 10.4 / 16, 9.9, SmallFontY + 17.6 / 16, "Slide", Small)
        DefRSNet(objgraphics, 7, SmallFontY + 16 / 16, 2.4 / 16, 2.4 / 16, 0, "W")
        objgraphics.DrawString(7.15, SmallFontY + 13.6 / 16, 9.9, SmallFontY + 20.8 / 16, "RTF", Small)
        DefRSNet(objgraphics, 7, SmallFontY + 19.2 / 16, 2.4 / 16, 2.4 / 16, 0, "P")
        objgraphics.DrawString(7.15, SmallFontY + 16.8 / 16, 9.9, SmallFontY + 27.2 / 16, "Perforated", Small)
        objgraphics.DrawString(6.15, SmallFontY + 20.8 / 16, 9.9, SmallFontY + 33.6 / 16, "P - MDT Pressure Point", Small)
        ' Adds the 0.5 in used by the oil-stain rows, plus one dy of padding, before the box.
        y += 8 / 16
        y += dy
        If y - OldY > 0.3 Then
            'Adjust box to include white space on sides
            objgraphics.LineWidth = HEADER_BOX_WIDTH
            objgraphics.Rectangle(0, OldY, 7.98, y, False)
        Else
            y = OldY - HEADER_BOXSPACING
        End If

        GPNarrowHeaderBlock15 = y
    End Function


    ''' <summary>
    ''' Draws a one-box header for one core, picked by the CoreNumber entry in HeaderData. It shows
    ''' well name, location, K.B. and G.L. rows, then a single core line. It does not page: Hdr_Done
    ''' is always "0", and Hrd_LastY is set to the box bottom.
    ''' </summary>
    Public Sub RenderGPNarrowCoreHeader(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal HeaderData As IControlLookUp, Canvas As IGraphicsObject)
        Dim Scale As Double = CDbl(HeaderData.Item("Rndr_Scale"))
        Dim Trans_X As Double = CDbl(HeaderData.Item("Rndr_Trans_X"))
        Dim Trans_Y As Double = CDbl(HeaderData.Item("Rndr_Trans_Y"))
        ' CInt throws when CoreNumber is not convertible to an integer. The value selects which
        ' numbered core keys are read below.
        Dim CoreNumber As Integer = CInt(HeaderData.Item("CoreNumber"))

        Dim CoreType As String = ""
        Dim CoreFormation As String = ""
        Dim CoreCutFrom As String = ""
        Dim CoreCutTo As String = ""
        Dim CoreCut As String = ""
        Dim CoreRecAmount As String = ""
        Dim CoreComments As String = ""
        Dim PageHeight As Double = Canvas.Height
        Dim bottom As Double

        Dim wellname As String = HeaderData.Item("txtWellName")
        Dim location As String = WellLocation(HeaderData)
        Dim GroundLevel As String = HeaderData.Item("txtGL")
        ' This variable holds the txtKB value, which is drawn under the label "K.B.:".
        Dim KBCSG As String = HeaderData.Item("txtKB")
        Dim LineTextOut As String = ""
        Dim Unit As String
        Unit = HeaderData.Item("hdrUnit")
        If LCase(Unit) = "meter" Then
            Unit = " m"
        Else
            Unit = " ft"
        End If

        CoreType = HeaderData.Item("txtCoreType" & CoreNumber.ToString.Trim)
        CoreFormation = HeaderData.Item("txtCoreFormation" & CoreNumber.ToString.Trim)
        CoreCutFrom = HeaderData.Item("txtCoreFrom" & CoreNumber.ToString.Trim)
        CoreCutTo = HeaderData.Item("txtCoreTo" & CoreNumber.ToString.Trim)
        CoreCut = HeaderData.Item("txtCoreCut" & CoreNumber.ToString.Trim)
        CoreRecAmount = HeaderData.Item("txtCoreRecovered" & CoreNumber.ToString.Trim)
        CoreComments = HeaderData.Item("txtCoreComments" & CoreNumber.ToString.Trim)

        Canvas.RenderInColor = True
        ' As in the main render, a scale below 10 draws nothing and writes nothing to HeaderData.
        If Scale < 10 Then Exit Sub

        Canvas.Scale = Scale

        Canvas.DrawingUnits = GraphicsUnit.Inch

        Canvas.Translate(Trans_X, Trans_Y)

        y = 0

        Canvas.PenColor = Color.Black
        Canvas.BrushColor = Color.Black
        Canvas.LineStyle = Drawing2D.DashStyle.Solid
        Canvas.LineWidth = HEADER_BOX_WIDTH

        ' The rows start 0.25 in from the translated top and step 0.4063 in. Each blank field is
        ' skipped, so the rows close up.
        bottom = HEADER_BOXSPACING


        If Not wellname.Trim = "" Then
            ' 12 × 1.5 gives 18 pt text throughout this header.
            Canvas.DrawString(0.25, bottom, 2, bottom + 0.5, "Wellname:", 12 * 1.5)
            Canvas.DrawString(2, bottom, 8, bottom + 0.5, wellname, 12 * 1.5)
            bottom += HEADER_LINESPACING
        End If
        If Not location.Trim = "" Then
            Canvas.DrawString(0.25, bottom, 2, bottom + 0.5, "Location:", 12 * 1.5)
            Canvas.DrawString(2, bottom, 8, bottom + 0.5, location, 12 * 1.5)
            bottom += HEADER_LINESPACING
        End If
        If Not KBCSG.Trim = "" Then
            Canvas.DrawString(0.25, bottom, 2, bottom + 0.5, "K.B.:", 12 * 1.5)
            Canvas.DrawString(2, bottom, 8, bottom + 0.5, KBCSG & Unit, 12 * 1.5)
            bottom += HEADER_LINESPACING
        End If
        If Not GroundLevel.Trim = "" Then
            Canvas.DrawString(0.25, bottom, 2, bottom + 0.5, "G.L.:", 12 * 1.5)
            Canvas.DrawString(2, bottom, 8, bottom + 0.5, GroundLevel & Unit, 12 * 1.5)
            bottom += HEADER_LINESPACING
        End If


        ' The core line is always drawn, even when the core's fields are empty.
        LineTextOut = "CORE#" & CoreNumber.ToString.Trim & "   -   Formation: " & CoreFormation.Trim & "  Cut: " & CoreCut.Trim & Unit & "  Recovered: " & CoreRecAmount.Trim & Unit
        Canvas.DrawString(0.25, bottom, 8, bottom + 0.5, LineTextOut, 12 * 1.5)

        'Adjust box to include white space on sides
        Canvas.Rectangle(0, 0.1, 7.95, bottom + 0.5, False)
        ' With all four fields present, bottom = 0.25 + 4 × 0.4063 = 1.8752, so the box ends at
        ' 2.3752 and Hrd_LastY stores "2.3752".
        HeaderData.Add("Hdr_Done", "0")
        HeaderData.Add("Hrd_LastY", (bottom + 0.5).ToString)
    End Sub


End Module
