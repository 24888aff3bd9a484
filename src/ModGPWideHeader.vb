' Draws a wide well-log header onto an IGraphicsObject canvas, using named string values read from
' an IControlLookUp. RenderGPWideHeader sets the scale, inch units, translation and a width
' stretch, then calls NarrowHeaderLogoBlock and GPNarrowHeaderBlock2 through GPNarrowHeaderBlock15
' in a fixed order. Each call takes the running vertical position y in inches, draws labelled rows
' inside a box, and returns the y where the next block begins. After each block, PageDone decides
' whether the page is full and records Hdr_Done and a new Rndr_Trans_Y in the same lookup. The
' module-level fields hold the font sizes, margins, spacing and the shared y.
' RenderGPWideCoreHeader draws a separate compact box for one core.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO

Module ModGPWideHeader

    ''' <summary>
    ''' Pen width assigned to Canvas.LineWidth before any box is drawn. Blocks 13 to 15 assign it
    ''' again just before their own rectangles.
    ''' </summary>
    Private Const HEADER_BOX_WIDTH As Integer = 6
    ''' <summary>
    ''' X position in inches of the label column in every block. Values are drawn at Left plus a
    ''' fixed offset, such as Left + 2 or Left + 3.
    ''' </summary>
    Private Const HEADER_TEXT_LEFT As Double = 0.1875
    ''' <summary>
    ''' Vertical step in inches between text rows. It is copied into dy, which is what the block
    ''' functions actually add.
    ''' </summary>
    Private Const HEADER_LINESPACING As Double = 0.4063
    ''' <summary>
    ''' Has three uses. It is the gap from the previous block to a box top (yOrigin = y + 0.25), the
    ''' gap from the box top to its first row, and the height of most text rectangles. An empty
    ''' block therefore ends with y - yOrigin = 0.25, which stays under the 0.3 test that decides
    ''' whether a box is drawn.
    ''' </summary>
    Private Const HEADER_BOXSPACING As Double = 0.25

    ''' <summary>
    ''' Horizontal shrink factor, recomputed on each RenderGPWideHeader call from the canvas width.
    ''' A value of 1 means the header is not shrunk.
    ''' </summary>
    Private Stretch As Double
    ''' <summary>
    ''' These font fields are filled once, when the module initialises, from
    ''' GetFontSizeByIndexInPoints. HeaderSize and Caption get 13.5, Legend gets 8, Caption's table
    ''' entry is index 3, Index5 gets 36 and Small gets 8. HeaderSize is generally used for values
    ''' and Caption for their labels.
    ''' </summary>
    Private HeaderSize As Double = GetFontSizeByIndexInPoints(1)
    Private Legend As Double = GetFontSizeByIndexInPoints(2)
    Private Caption As Double = GetFontSizeByIndexInPoints(3)
    Private Index5 As Double = GetFontSizeByIndexInPoints(5)
    Private Small As Double = GetFontSizeByIndexInPoints(6)

    ''' <summary>
    ''' These fields are shared by every function in the module. y in particular persists between
    ''' calls, so each public render routine sets it back to 0 before drawing.
    ''' </summary>
    Dim Left As Double = HEADER_TEXT_LEFT
    Dim dy As Double = HEADER_LINESPACING
    Dim y As Double = 0 'Vertical start of next text element.
    ''' <summary>
    ''' Right edge in inches of every box. The same value is compared with the canvas width to
    ''' choose Stretch, places the client logo, and sets the column unit in GPNarrowHeaderBlock15.
    ''' </summary>
    Dim BoxRight As Double = 10.4

    ''' <summary>
    ''' Lays out the whole header from the lookup values and writes paging results back into the
    ''' same lookup. Rndr_Scale, Rndr_Trans_X and Rndr_Trans_Y are read first. The later blocks run
    ''' only while PageDone reports room left on the page.
    ''' </summary>
    Public Sub RenderGPWideHeader(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal HeaderData As IControlLookUp, ByVal Canvas As IGraphicsObject)
        ' The lookup values are converted to Double implicitly at run time, which Option Strict
        ' Off allows. A value that cannot be converted raises an exception before anything is
        ' drawn.
        Dim Scale As Double = HeaderData.Item("Rndr_Scale")
        Dim tX As Double = HeaderData.Item("Rndr_Trans_X")
        Dim tY As Double = HeaderData.Item("Rndr_Trans_Y")

        Canvas.RenderInColor = True

        '---Position (if called 1st) or Reset (if called more than once for some reason)
        If Scale < 10 Then Return
        ' Reached only when Scale is at least 10. With a smaller scale the sub returns after
        ' setting RenderInColor, draws nothing, and writes neither Hdr_Done nor Hrd_LastY.
        Canvas.ResetTransform()
        Canvas.Scale = Scale
        Canvas.DrawingUnits = Drawing.GraphicsUnit.Inch
        Canvas.Translate(tX, tY)
        ' y is a module field, so without this reset a repeat call would start below where the
        ' previous call ended.
        y = 0
        Canvas.PenColor = Color.Black
        Canvas.LineStyle = Drawing2D.DashStyle.Solid
        Canvas.LineWidth = HEADER_BOX_WIDTH

        ' Example: a canvas 8.5 wide is narrower than BoxRight of 10.4, so Stretch = (8.5 - 0.5) /
        ' 10.4 ≈ 0.769. A canvas 11 wide gets Stretch = 1.
        If Canvas.Width < BoxRight Then 'window is smaller than access report (need 3 pixels edge for width selected)
            Stretch = (Canvas.Width - 0.5) / BoxRight 'therefore ensure that our window contents also fits within
        Else
            Stretch = 1
        End If

        ' The first argument is Stretch as a percentage, so 0.769 becomes about 76.9. The second
        ' argument is fixed at 100, so only the first one varies with the canvas width.
        Canvas.Stretch(Stretch * 100, 100)

        'Now ready to output your lines and text blocks...
        y = NarrowHeaderLogoBlock(Canvas, HeaderData, y)
        ' Each block returns the y for the next one, so the call order here is the vertical order
        ' on the page. PageDone runs after every block. On the first block that ends past the page
        ' limit, the remaining blocks are skipped and Hrd_LastY is left unwritten.
        If PageDone(y, Canvas.Height, HeaderData) Then Exit Sub  'Remove/Edit as needed

        y = GPNarrowHeaderBlock2(Canvas, HeaderData, y)
        If PageDone(y, Canvas.Height, HeaderData) Then Exit Sub  'Remove/Edit as needed

        y = GPNarrowHeaderBlock3(Canvas, HeaderData, y)
        If PageDone(y, Canvas.Height, HeaderData) Then Exit Sub  'Remove/Edit as needed

        y = GPNarrowHeaderBlock4(Canvas, HeaderData, y)
        If PageDone(y, Canvas.Height, HeaderData) Then Exit Sub  'Remove/Edit as needed

        y = GPNarrowHeaderBlock5(Canvas, HeaderData, y)
        If PageDone(y, Canvas.Height, HeaderData) Then Exit Sub  'Remove/Edit as needed

        y = GPNarrowHeaderBlock6(Canvas, HeaderData, y)
        If PageDone(y, Canvas.Height, HeaderData) Then Exit Sub  'Remove/Edit as needed

        y = GPNarrowHeaderBlock7(Canvas, HeaderData, y)
        If PageDone(y, Canvas.Height, HeaderData) Then Exit Sub  'Remove/Edit as needed

        y = GPNarrowHeaderBlock8(Canvas, HeaderData, y)
        If PageDone(y, Canvas.Height, HeaderData) Then Exit Sub  'Remove/Edit as needed

        y = GPNarrowHeaderBlock9(Canvas, HeaderData, y)
        If PageDone(y, Canvas.Height, HeaderData) Then Exit Sub  'Remove/Edit as needed

        y = GPNarrowHeaderBlock10(Canvas, HeaderData, y)
        If PageDone(y, Canvas.Height, HeaderData) Then Exit Sub  'Remove/Edit as needed

        y = GPNarrowHeaderBlock11(Canvas, HeaderData, y)
        If PageDone(y, Canvas.Height, HeaderData) Then Exit Sub  'Remove/Edit as needed

        y = GPNarrowHeaderBlock12(Canvas, HeaderData, y)
        If PageDone(y, Canvas.Height, HeaderData) Then Exit Sub  'Remove/Edit as needed

        y = GPNarrowHeaderBlock13(Canvas, HeaderData, y)
        If PageDone(y, Canvas.Height, HeaderData) Then Exit Sub  'Remove/Edit as needed

        y = GPNarrowHeaderBlock14(Canvas, HeaderData, y)
        If PageDone(y, Canvas.Height, HeaderData) Then Exit Sub  'Remove/Edit as needed

        y = GPNarrowHeaderBlock15(Canvas, HeaderData, y)
        If PageDone(y, Canvas.Height, HeaderData) Then Exit Sub  'Remove/Edit as needed

        ' Written only when every block fits. Its value is the y returned by the last block, in
        ' header units.
        HeaderData.Add("Hrd_LastY", y.ToString)

    End Sub

    ''' <summary>
    ''' Decides whether y has passed the bottom of the page, taking the current vertical translation
    ''' into account, and stores the result in the lookup. It returns True when the page is full,
    ''' which makes the caller stop. In that case it also shifts Rndr_Trans_Y up by one page height
    ''' for the next render.
    ''' </summary>
    Private Function PageDone(ByVal y As Double, ByVal Height As Double, ByVal HeaderData As IControlLookUp) As Boolean
        Dim transY As Double = HeaderData.Item("Rndr_Trans_Y") 'has to be used to take into account any translation carried out by PrintControlCanvas
        ' Example with Rndr_Trans_Y = 0 and Height = 11: y = 11.5 exceeds 11, so Hdr_Done becomes
        ' "1" and Rndr_Trans_Y becomes -11. A render using that translation then tests against 11
        ' - (-11) = 22.
        If y > Height - transY Then
            HeaderData.Add("Hdr_Done", "1")
            HeaderData.Add("Rndr_Trans_Y", (transY - Height).ToString)
            Return True
        Else
            HeaderData.Add("Hdr_Done", "0")
            Return False
        End If
    End Function

    ''' <summary>
    ''' Prints the well location and bottom hole coordinate pairs. Each pair has a caption on its
    ''' first line and, optionally, a second line that holds only a value. A blank first coordinate
    ''' suppresses its caption, but the second line still prints if it has text.
    ''' </summary>
    Private Function GPNarrowHeaderBlock4(ByVal objgraphics As IGraphicsObject, ByVal HeaderData As IControlLookUp, ByVal y As Double) As Double
        Dim WellCoordinateOne As String = HeaderData.Item("txtWC1")
        Dim WellCoordinateTwo As String = HeaderData.Item("txtWC2")
        Dim BottomCoordinateOne As String = HeaderData.Item("txtBC1")
        Dim BottomCoordinateTwo As String = HeaderData.Item("txtBC2")
        Dim str As String
        ' Follows the box rule used by every GPNarrowHeaderBlock function. yOrigin is the box top,
        ' 0.25 below the incoming y, and the first row starts 0.25 below that.
        Dim yOrigin As Double = y + HEADER_BOXSPACING
        y = y + HEADER_BOXSPACING + HEADER_BOXSPACING

        If WellCoordinateOne.Trim <> "" Then
            objgraphics.DrawString(Left, y, Left + 2.5, y + HEADER_BOXSPACING, "Well Location Coordinates:", Caption)
            objgraphics.DrawString(Left + 3, y, Left + 7.5, y + HEADER_BOXSPACING, WellCoordinateOne, HeaderSize)
            ' After a first coordinate y moves down only 0.25 rather than dy, so its second
            ' coordinate sits just under it. The second line then advances by the full dy.
            y = y + HEADER_BOXSPACING
        End If

        If WellCoordinateTwo.Trim <> "" Then
            objgraphics.DrawString(Left + 3, y, Left + 7.5, y + HEADER_BOXSPACING, WellCoordinateTwo, HeaderSize)
            y = y + dy
        End If

        If BottomCoordinateOne.Trim <> "" Then
            objgraphics.DrawString(Left, y, Left + 2.5, y + HEADER_BOXSPACING, "Bottom Hole Coordinates:", Caption)
            objgraphics.DrawString(Left + 3, y, Left + 7.5, y + HEADER_BOXSPACING, BottomCoordinateOne, HeaderSize)
            y = y + HEADER_BOXSPACING
        End If

        If BottomCoordinateTwo.Trim <> "" Then
            objgraphics.DrawString(Left + 3, y, Left + 7.5, y + HEADER_BOXSPACING, BottomCoordinateTwo, HeaderSize)
            y = y + dy
        End If

        ' Example: with only WellCoordinateOne set, y ends at yOrigin + 0.25 + 0.25 = yOrigin +
        ' 0.5, which passes 0.3, so the box is drawn. With nothing set, y ends at yOrigin + 0.25
        ' and the function returns the incoming y, so the block takes no space.
        If y - yOrigin > 0.3 Then
            objgraphics.Rectangle(0, yOrigin, BoxRight, y, False)
        Else
            y = yOrigin - HEADER_BOXSPACING
        End If

        Return y
    End Function

    ''' <summary>
    ''' Prints a mud summary: a title, the mud company, then up to three mud type rows. Each row
    ''' shows its type followed by the from and to depths with the length unit.
    ''' </summary>
    Private Function GPNarrowHeaderBlock5(ByVal objgraphics As IGraphicsObject, ByVal HeaderData As IControlLookUp, ByVal y As Double) As Double
        Dim MudCompany As String
        Dim unit As String = HeaderData.Item("hdrUnit")

        Dim Index As Integer
        Dim str As String
        Dim MudFrom As String
        Dim MudTo As String
        Dim MudType As String
        Dim yOrigin As Double

        If unit.ToLower = "meter" Then
            unit = " m"
        Else
            unit = " ft"
        End If

        MudCompany = HeaderData.Item("txtMudCompany")
        yOrigin = y + HEADER_BOXSPACING
        y = y + HEADER_BOXSPACING + HEADER_BOXSPACING

        ' A blank mud company skips the whole block, even when mud types are filled in. The value
        ' returned equals the incoming y.
        If MudCompany.Trim = "" Then Return yOrigin - HEADER_BOXSPACING

        objgraphics.DrawString(4.31, y, 8.31, y + HEADER_BOXSPACING, "Mud Type Summary", Caption)
        y = y + dy
        objgraphics.DrawString(Left, y, 7.5, y + HEADER_BOXSPACING, "Mud Company:", Caption)
        objgraphics.DrawString(Left + 2 - 0.75, y, 7.5, y + HEADER_BOXSPACING, MudCompany, HeaderSize)
        y = y + dy

        ' Keys are built as txtMudType1 to txtMudType3, with the same numbering for From and To. A
        ' row is printed only when its type is not blank.
        For Index = 1 To 3

            '---Mud Type
            MudType = HeaderData.Item("txtMudType" & Index.ToString.Trim)
            '---Mud Depth From
            MudFrom = HeaderData.Item("txtMudFrom" & Index.ToString.Trim) & unit
            '---Mud Depth To
            MudTo = HeaderData.Item("txtMudTo" & Index.ToString.Trim) & unit

            ' The unit is appended before this test, so a row with a type but empty depths prints
            ' a bare unit, such as "Water  ft  ft".
            If MudType.Trim <> "" Then
                objgraphics.DrawString(Left, y, Left + 2, y + HEADER_BOXSPACING, "Mud Type:", Caption)
                objgraphics.DrawString(Left + 2 - 0.75, y, Left + 7.5, y + HEADER_BOXSPACING, MudType & " " & MudFrom & " " & MudTo, HeaderSize)
                y = y + dy
            End If

        Next Index

        If y - yOrigin > 0.3 Then
            objgraphics.Rectangle(0, yOrigin, BoxRight, y, False)
        Else
            y = yOrigin - HEADER_BOXSPACING
        End If

        Return y
    End Function

    ''' <summary>
    ''' Prints dates and depth ranges. These are the spud and TD dates with their times, up to two
    ''' consulting date ranges, and paired lines of sample data, gas data and sample quality. In
    ''' each group, the caption is drawn only on that group's first printed line; the
    ''' ServiceFromDate flag is set back to True before each group.
    ''' </summary>
    Private Function GPNarrowHeaderBlock6(ByVal objgraphics As IGraphicsObject, ByVal HeaderData As IControlLookUp, ByVal y As Double) As Double

        Dim unit As String = HeaderData.Item("hdrUnit")   'Unit of length (ft/m)
        Dim PItem3 As Integer
        Dim From As String
        Dim _To As String
        Dim _Date As String
        Dim ServiceFromDate As Boolean
        Dim Samples As String
        Dim GasDataStr As String
        Dim SampleQualityStr As String
        Dim GasFrom As String
        Dim GasTo As String
        Dim SQFrom As String
        Dim SQTo As String
        Dim SQ As String
        Dim yOrigin As Double
        Dim SpudTimeDate As String
        Dim spudTime As String
        Dim TDDate As String
        Dim TDTime As String
        Dim PermitFrom As String

        If unit.ToLower = "meter" Then
            unit = " m"
        Else
            unit = " ft"
        End If

        SpudTimeDate = HeaderData.Item("dtpSpudDate1")
        spudTime = HeaderData.Item("dtpSpudTime1")
        TDDate = HeaderData.Item("dtpTDDate1")
        TDTime = HeaderData.Item("dtpTDTime1")
        PermitFrom = ""
        ServiceFromDate = True
        Samples = ""
        yOrigin = y + HEADER_BOXSPACING
        y = y + HEADER_BOXSPACING + HEADER_BOXSPACING
        If SpudTimeDate.Trim <> "" Then
            objgraphics.DrawString(Left, y, Left + 2, y + HEADER_BOXSPACING, "Spud Date:", Caption)
            objgraphics.DrawString(Left + 2, y, Left + 7.5, y + HEADER_BOXSPACING, SpudTimeDate & " " & spudTime, HeaderSize)
            y = y + dy
        End If
        If TDDate.Trim <> "" Then
            objgraphics.DrawString(Left, y, Left + 2, y + HEADER_BOXSPACING, "TD Date:", Caption)
            objgraphics.DrawString(Left + 2, y, Left + 7.5, y + HEADER_BOXSPACING, TDDate & " " & TDTime, HeaderSize)
            y = y + dy
        End If

        ServiceFromDate = True
        ' The Hashtable holds the raw dtServiceFrom values already seen. A second range whose
        ' start value equals the first one is skipped entirely, even if its end value differs.
        Dim ServiceDateDictionary As Hashtable = New Hashtable

        For PItem3 = 1 To 2

            PermitFrom = HeaderData.Item("dtServiceFrom" & PItem3.ToString.Trim)

            If Not ServiceDateDictionary.ContainsKey(PermitFrom) Then
                ServiceDateDictionary.Add(PermitFrom, "1")

                PermitFrom += " to " + HeaderData.Item("dtServiceTo" & PItem3.ToString.Trim)
                ' The key is added before this blank check. So a blank first start value still
                ' blocks a blank second one, while neither is printed.
                If HeaderData.Item("dtServiceFrom" & PItem3.ToString.Trim).Trim <> "" Then
                    If ServiceFromDate Then
                        objgraphics.DrawString(Left, y, Left + 2.5, y + HEADER_BOXSPACING, "Consulting From:", Caption)
                    End If

                    ServiceFromDate = False
                    objgraphics.DrawString(Left + 2, y, Left + 7.5, y + HEADER_BOXSPACING, PermitFrom, HeaderSize)
                    y = y + dy

                End If
            End If
        Next PItem3
        ServiceDateDictionary.Clear()

        'DataFrom_DataTo_Interval
        ServiceFromDate = True
        ' Six sample ranges are read. Only a range whose From value IsNumeric accepts is added, so
        ' blank or text values are dropped. Kept entries are joined with "; ".
        For PItem3 = 1 To 6

            From = HeaderData.Item("txtDataFrom" & PItem3.ToString.Trim)
            _To = HeaderData.Item("txtDataTo" & PItem3.ToString.Trim)
            _Date = HeaderData.Item("txtDataInterval" & PItem3.ToString.Trim)

            If IsNumeric(From) Then
                If Samples <> "" Then Samples += "; "
                Samples += From & unit & " to " & _To & unit & " " & _Date & " "
            End If

            ' The text is flushed on indexes 2, 4 and 6, so at most two entries share a line.
            ' Example: ranges 1 and 2 numeric and 3 blank gives a single line such as "100 ft to
            ' 200 ft 5 ; 200 ft to 300 ft 10 " for ranges 1 and 2. If range 4 is numeric, it gets
            ' its own line on the next flush.
            If PItem3 Mod 2 = 0 And Samples <> "" Then
                If ServiceFromDate Then
                    objgraphics.DrawString(Left, y, Left + 2.5, y + HEADER_BOXSPACING, "Sample Data:", Caption)
                End If
                ServiceFromDate = False
                objgraphics.DrawString(Left + 2, y, Left + 7.5, y + HEADER_BOXSPACING, Samples, HeaderSize)
                Samples = ""
                y = y + dy
            End If

        Next PItem3

        GasDataStr = ""
        ServiceFromDate = True
        ' Up to four gas ranges are read, using the same two-per-line flushing as the sample data.
        ' No interval text is added here.
        For PItem3 = 1 To 4
            GasFrom = HeaderData.Item("txtGasFrom" & PItem3.ToString.Trim)
            GasTo = HeaderData.Item("txtGasTo" & PItem3.ToString.Trim)

            If IsNumeric(GasFrom) Then
                If GasDataStr <> "" Then GasDataStr += "; "
                GasDataStr += GasFrom & unit & " to " & GasTo & unit

            End If

            If PItem3 Mod 2 = 0 And GasDataStr <> "" Then
                If ServiceFromDate Then
                    objgraphics.DrawString(Left, y, Left + 2.5, y + HEADER_BOXSPACING, "Gas Data:", Caption)
                End If
                ServiceFromDate = False
                objgraphics.DrawString(Left + 2, y, Left + 7.5, y + HEADER_BOXSPACING, GasDataStr, HeaderSize)
                GasDataStr = ""
                y = y + dy

            End If
        Next PItem3

        SampleQualityStr = ""
        ServiceFromDate = True
        ' Up to four sample-quality ranges, flushed two per line. Each entry ends with its txtSQ
        ' text.
        For PItem3 = 1 To 4

            SQFrom = HeaderData.Item("txtSQFrom" & PItem3.ToString.Trim)
            SQTo = HeaderData.Item("txtSQTo" & PItem3.ToString.Trim)
            SQ = HeaderData.Item("txtSQ" & PItem3.ToString.Trim)

            If IsNumeric(SQFrom) Then
                If SampleQualityStr <> "" Then SampleQualityStr += "; "
                SampleQualityStr += SQFrom & unit & " to " & SQTo & unit & " " & SQ

            End If

            If PItem3 Mod 2 = 0 And SampleQualityStr <> "" Then
                If ServiceFromDate Then
                    objgraphics.DrawString(Left, y, Left + 2.5, y + HEADER_BOXSPACING, "Sample Quality:", Caption)
                End If
                ServiceFromDate = False
                objgraphics.DrawString(Left + 2, y, Left + 7.5, y + HEADER_BOXSPACING, SampleQualityStr, HeaderSize)
                SampleQualityStr = ""
                y = y + dy

            End If
        Next PItem3

        If y - yOrigin > 0.3 Then
            objgraphics.Rectangle(0, yOrigin, BoxRight, y, False)
        Else
            y = yOrigin - HEADER_BOXSPACING
        End If

        Return y
    End Function

    ''' <summary>
    ''' Prints the consulting firm, up to four numbered geologist rows with depth ranges, and a
    ''' remarks line. The whole block depends on the firm name being present.
    ''' </summary>
    Private Function GPNarrowHeaderBlock7(ByVal objgraphics As IGraphicsObject, ByVal HeaderData As IControlLookUp, ByVal y As Double) As Double
        Dim Index As Integer
        Dim ConsultingFirm As String
        Dim Personnel As String

        Dim Unit As String = HeaderData.Item("hdrUnit")
        Dim PersonnelStr As String
        Dim PersonnelFrom As String
        Dim PersonnelTo As String
        Dim ServiceFromDate As Boolean
        Dim yOrigin As Double
        Dim Remark As String

        If Unit.ToLower = "meter" Then
            Unit = " m"
        Else
            Unit = " ft"
        End If

        ConsultingFirm = HeaderData.Item("txtConsultingFirm")
        Remark = HeaderData.Item("txtPersonnelComments")
        ServiceFromDate = True
        yOrigin = y + HEADER_BOXSPACING
        ' A blank firm name returns the incoming y unchanged. In that case the personnel and
        ' remarks values are never drawn.
        If ConsultingFirm.Trim = "" Then Return yOrigin - HEADER_BOXSPACING

        ' Unlike the other blocks, the first row is placed dy (0.4063) below the incoming y. That
        ' puts it about 0.156 under the box top at yOrigin, instead of 0.25.
        y = y + dy
        objgraphics.DrawString(Left, y, Left + 5.5, y + HEADER_BOXSPACING, "Wellsite Consulting Firm:", Caption)
        objgraphics.DrawString(Left + 3, y, Left + 7.5, y + HEADER_BOXSPACING, ConsultingFirm, Caption)
        y = y + dy

        '---Wellsite Geologist(S)
        PersonnelStr = ""
        ServiceFromDate = True
        ' Rows keep their slot number in the printed prefix. For example, if slot 1 is blank and
        ' slot 2 is "Smith", the row reads "2) Smith". The from and to depths get the unit even
        ' when empty.
        For Index = 1 To 4
            Personnel = HeaderData.Item("txtPersonnel" & Index.ToString.Trim)
            PersonnelFrom = HeaderData.Item("txtPersonnelFrom" & Index.ToString.Trim) & Unit
            PersonnelTo = HeaderData.Item("txtPersonnelTo" & Index.ToString.Trim) & Unit

            If Personnel.Trim <> "" Then
                If ServiceFromDate Then
                    objgraphics.DrawString(Left, y, Left + 5.5, y + HEADER_BOXSPACING, "Wellsite Geologist:", Caption)
                End If
                ServiceFromDate = False
                PersonnelStr = Index.ToString.Trim & ") " & Personnel
                objgraphics.DrawString(Left + 2.2, y, Left + 7.5, y + HEADER_BOXSPACING, PersonnelStr, Caption)
                PersonnelStr = "From " & PersonnelFrom & " to " & PersonnelTo & " MD"
                objgraphics.DrawString(Left + 4.5, y, Left + 7.5, y + HEADER_BOXSPACING, PersonnelStr, Caption)
                y = y + dy

            End If

        Next Index

        ' Remarks are printed only when not blank, after all personnel rows and inside the same
        ' box.
        If Remark.Trim <> "" Then
            objgraphics.DrawString(Left, y, Left + 5, y + HEADER_BOXSPACING, "Remarks:", Caption)
            objgraphics.DrawString(Left + 2, y, Left + 7.5, y + HEADER_BOXSPACING, Remark, Caption)
            y = y + dy
        End If


        If y - yOrigin > 0.3 Then
            objgraphics.Rectangle(0, yOrigin, BoxRight, y, False)
        Else
            y = yOrigin - HEADER_BOXSPACING
        End If

        Return y

    End Function

    ''' <summary>
    ''' Prints up to eight hole sizes and then up to eight casing sizes. Each line shows the size
    ''' with hdrSubUnit and its from and to depths with the length unit. Each group prints its
    ''' caption once.
    ''' </summary>
    Private Function GPNarrowHeaderBlock8(ByVal objgraphics As IGraphicsObject, ByVal HeaderData As IControlLookUp, ByVal y As Double) As Double

        Dim HoleSize As String
        Dim HoleSizeFrom As String
        Dim HoleSizeTo As String
        Dim CasingSizeFrom As String
        Dim CasingSizeTo As String
        Dim CasingSize As String
        Dim str As String
        ' The sub-unit is used exactly as stored, with a leading space. It is not mapped the way
        ' hdrUnit is mapped to " m" or " ft".
        Dim subunit As String = " " + HeaderData.Item("hdrSubUnit")
        Dim unit As String = HeaderData.Item("hdrUnit")
        Dim yOrigin As Double
        Dim ServiceFromDate As Boolean
        Dim Index As Integer

        If unit.ToLower = "meter" Then
            unit = " m"
        Else
            unit = " ft"
        End If

        yOrigin = y + HEADER_BOXSPACING
        y = y + HEADER_BOXSPACING + HEADER_BOXSPACING

        ServiceFromDate = True

        For Index = 1 To 8
            '---CSG HoleSize
            HoleSize = HeaderData.Item("txtHoleSize" & Index.ToString.Trim)
            HoleSizeFrom = HeaderData.Item("txtHoleSizeFrom" & Index.ToString.Trim)
            HoleSizeTo = HeaderData.Item("txtHoleSizeTo" & Index.ToString.Trim)

            ' Only sizes that IsNumeric accepts are printed, so a blank or text size hides its row
            ' even when depths are filled in. The depths themselves are not checked.
            If IsNumeric(HoleSize) Then
                If ServiceFromDate Then
                    objgraphics.DrawString(Left, y, Left + 5, y + HEADER_BOXSPACING, "Hole Size:", Caption)
                End If
                ServiceFromDate = False
                objgraphics.DrawString(Left + 2, y, Left + 7.5, y + HEADER_BOXSPACING, HoleSize & subunit, Caption)
                str = "From: " & HoleSizeFrom & unit & " to " & HoleSizeTo & unit & " MD"
                objgraphics.DrawString(Left + 3.5, y, Left + 7.5, y + HEADER_BOXSPACING, str, Caption)

                y = y + dy
            End If
        Next Index

        ServiceFromDate = True
        ' The casing loop continues below the last hole-size row. ServiceFromDate is set back to
        ' True first so that the Casing caption appears once.
        For Index = 1 To 8
            '---CSG Casing Size
            CasingSize = HeaderData.Item("txtCasingSize" & Index.ToString.Trim)
            CasingSizeFrom = HeaderData.Item("txtCasingFrom" & Index.ToString.Trim)
            CasingSizeTo = HeaderData.Item("txtCasingTo" & Index.ToString.Trim)

            If IsNumeric(CasingSize) Then
                If ServiceFromDate Then
                    objgraphics.DrawString(Left, y, Left + 5, y + HEADER_BOXSPACING, "Casing:", Caption)
                End If
                ServiceFromDate = False

                objgraphics.DrawString(Left + 2, y, Left + 7.5, y + HEADER_BOXSPACING, CasingSize & subunit, Caption)
                str = "From: " & CasingSizeFrom & unit & " to " & CasingSizeTo & unit & " MD"
                objgraphics.DrawString(Left + 3.5, y, Left + 7.5, y + HEADER_BOXSPACING, str, Caption)

                y = y + dy
            End If

        Next Index

        If y - yOrigin > 0.3 Then
            objgraphics.Rectangle(0, yOrigin, BoxRight, y, False)
        Else
            y = yOrigin - HEADER_BOXSPACING
        End If

        Return y

    End Function

    ''' <summary>
    ''' Prints the bottom formation with its age, the well status, and up to three producing zones.
    ''' Each part is skipped when its main value is blank.
    ''' </summary>
    Private Function GPNarrowHeaderBlock9(ByVal objgraphics As IGraphicsObject, ByVal HeaderData As IControlLookUp, ByVal y As Double) As Double
        'NarrowHeaderBottomFormationTVD
        Dim BottomFormation As String = HeaderData.Item("txtBF")
        Dim BottomFormationAge As String = HeaderData.Item("cmbAge1")

        'NarrowHeaderPayZoneFormation
        Dim ProducingZones1 As Boolean
        Dim pzCount As Integer
        Dim PayZone1 As String = HeaderData.Item("txtPD1")
        Dim PayZoneFormation2 As String = HeaderData.Item("cmbAge2")
        Dim PayZone2 As String = HeaderData.Item("txtPD2")
        Dim PayZoneFormation3 As String = HeaderData.Item("cmbAge3")
        Dim PayZone3 As String = HeaderData.Item("txtPD3")
        Dim PayZoneFormation4 As String = HeaderData.Item("cmbAge4")
        Dim PayZoneFormation As String
        Dim str As String

        'NarrowHeaderWellStatus
        Dim WellStatus As String = HeaderData.Item("cmbWS")

        Dim Unit As String

        Dim yOrigin As Double


        '*******   Bottom Formation/TVD


        yOrigin = y + HEADER_BOXSPACING
        ProducingZones1 = True
        y = y + HEADER_BOXSPACING + HEADER_BOXSPACING
        If BottomFormation.Trim <> "" Then
            objgraphics.DrawString(Left, y, Left + 7.5, y + HEADER_BOXSPACING, "Bottom Formation:", Caption)
            ' The age in cmbAge1 is printed in parentheses even when blank, which produces "()"
            ' after the formation.
            PayZoneFormation = BottomFormation & " (" & BottomFormationAge & ")"
            objgraphics.DrawString(Left + 2, y, Left + 7.5, y + HEADER_BOXSPACING, PayZoneFormation, HeaderSize)
            y = y + dy
        End If

        'NarrowHeaderWellStatus
        If WellStatus.Trim <> "" Then
            objgraphics.DrawString(Left, y, Left + 7.5, y + HEADER_BOXSPACING, "Well Status:", Caption)
            PayZoneFormation = WellStatus
            objgraphics.DrawString(Left + 2, y, Left + 7.5, y + HEADER_BOXSPACING, PayZoneFormation, HeaderSize)
            y = y + dy
        End If

        ' Each pay zone uses the next age field: txtPD1 with cmbAge2, txtPD2 with cmbAge3, and
        ' txtPD3 with cmbAge4. pzCount numbers only the printed zones, so if txtPD1 is blank,
        ' txtPD2 is shown as "1)". The caption goes on the first printed zone's line.
        If PayZone1.Trim <> "" Then
            If ProducingZones1 Then
                objgraphics.DrawString(Left, y, Left + 7.5, y + HEADER_BOXSPACING, "Producing zones/formations:", Caption)
            End If
            ProducingZones1 = False
            pzCount += 1
            PayZoneFormation = pzCount.ToString & ") " & PayZone1 & " (" & PayZoneFormation2 & ")"
            objgraphics.DrawString(Left + 3, y, Left + 7.5, y + HEADER_BOXSPACING, PayZoneFormation, HeaderSize)
            y = y + dy
        End If

        If PayZone2.Trim <> "" Then
            If ProducingZones1 Then
                objgraphics.DrawString(Left, y, Left + 7.5, y + HEADER_BOXSPACING, "Producing zones/formations:", Caption)
            End If
            ProducingZones1 = False
            pzCount += 1
            PayZoneFormation = pzCount.ToString & ") " & PayZone2 & " (" & PayZoneFormation3 & ")"
            objgraphics.DrawString(Left + 3, y, Left + 7.5, y + HEADER_BOXSPACING, PayZoneFormation, HeaderSize)
            y = y + dy
        End If

        If PayZone3.Trim <> "" Then
            If ProducingZones1 Then
                objgraphics.DrawString(Left, y, Left + 7.5, y + HEADER_BOXSPACING, "Producing zones/formations:", Caption)
            End If
            ProducingZones1 = False
            pzCount += 1
            PayZoneFormation = pzCount.ToString & ") " & PayZone3 & " (" & PayZoneFormation4 & ")"
            objgraphics.DrawString(Left + 3, y, Left + 7.5, y + HEADER_BOXSPACING, PayZoneFormation, HeaderSize)
            y = y + dy
        End If

        If y - yOrigin > 0.3 Then
            objgraphics.Rectangle(0, yOrigin, BoxRight, y, False)
        Else
            y = yOrigin - HEADER_BOXSPACING
        End If


        Return y

    End Function

    ''' <summary>
    ''' Prints a core summary of up to 60 cores. Each core uses four rows: type, numbered formation
    ''' with depth range, cut and recovered, and comments. The title is drawn once, above the first
    ''' core.
    ''' </summary>
    Private Function GPNarrowHeaderBlock10(ByVal objgraphics As IGraphicsObject, ByVal HeaderData As IControlLookUp, ByVal y As Double) As Double

        Dim yOrigin As Double
        Dim CoreType As String
        Dim coreFrom As String
        Dim CoreTo As String
        Dim CoreCut As String
        Dim CoreRecovered As String
        Dim CoreFormation As String
        Dim CoreNo As Integer
        Dim CoreComment As String
        Dim str As String
        Dim FF As Boolean
        Dim Unit As String = HeaderData.Item("hdrUnit")
        If Unit.ToLower = "meter" Then
            Unit = " m"
        Else
            Unit = " ft"
        End If

        Dim CoreString As String
        Dim CoreRemarks As String
        yOrigin = y + HEADER_BOXSPACING
        FF = True

        y = y + HEADER_BOXSPACING + HEADER_BOXSPACING

        For CoreNo = 1 To 60

            CoreType = HeaderData.Item("txtCoreType" & CoreNo.ToString.Trim)
            CoreFormation = HeaderData.Item("txtCoreFormation" & CoreNo.ToString.Trim)
            coreFrom = HeaderData.Item("txtCoreFrom" & CoreNo.ToString.Trim)
            CoreTo = HeaderData.Item("txtCoreTo" & CoreNo.ToString.Trim)
            CoreCut = HeaderData.Item("txtCoreCut" & CoreNo.ToString.Trim)
            CoreRecovered = HeaderData.Item("txtCoreRecovered" & CoreNo.ToString.Trim)
            CoreComment = HeaderData.Item("txtCoreComments" & CoreNo.ToString.Trim)

            ' The loop stops at the first core whose formation is blank. Later cores are not
            ' printed even if filled in. A blank first formation leaves the block empty, so it
            ' collapses.
            If CoreFormation.Trim = "" Then Exit For

            If FF Then
                objgraphics.DrawString(Left + 4.3, y, Left + 8.5, y + HEADER_BOXSPACING, "Core Summary:", Caption)
                FF = False
                y = y + dy
            End If

            objgraphics.DrawString(Left, y, Left + 7.5, y + HEADER_BOXSPACING, "Core Type:", Caption)
            objgraphics.DrawString(Left + 2, y, Left + 7.5, y + HEADER_BOXSPACING, CoreType, HeaderSize)
            y = y + dy

            objgraphics.DrawString(Left, y, Left + 7.5, y + HEADER_BOXSPACING, "Formation:", Caption)
            CoreString = CoreNo.ToString & ") " &
                CoreFormation & " From " & coreFrom & Unit & " To " & CoreTo & Unit
            objgraphics.DrawString(Left + 2, y, Left + 7.5, y + HEADER_BOXSPACING, CoreString, HeaderSize)
            y = y + dy

            objgraphics.DrawString(Left, y, Left + 7.5, y + HEADER_BOXSPACING, "Cut:", Caption)
            objgraphics.DrawString(Left + 2, y, Left + 7.5, y + HEADER_BOXSPACING, CoreCut & Unit, HeaderSize)
            objgraphics.DrawString(Left + 3.5, y, Left + 7.5, y + HEADER_BOXSPACING, "Recovered:", Caption)
            objgraphics.DrawString(Left + 5, y, Left + 7.5, y + HEADER_BOXSPACING, CoreRecovered & Unit, HeaderSize)
            y = y + dy

            objgraphics.DrawString(Left, y, Left + 7.5, y + HEADER_BOXSPACING, "Comments:", Caption)
            ' The comment rectangle is 0.5 tall, but y advances only by dy. A wrapped comment can
            ' therefore reach into the next core's first row.
            objgraphics.DrawString(Left + 2, y, Left + 7.5, y + 0.5, CoreComment, HeaderSize)
            y = y + dy

        Next CoreNo

        If y - yOrigin > 0.3 Then
            objgraphics.Rectangle(0, yOrigin, BoxRight, y, False)
        Else
            y = yOrigin - HEADER_BOXSPACING
        End If
        Return y

    End Function

    ''' <summary>
    ''' Lays out up to ten drill stem tests in two columns. Odd-numbered tests go at the left, and
    ''' even-numbered tests go 5 inches to the right, starting at the same height as their odd
    ''' partner. Only tests whose trimmed txtDSTFrom is numeric are drawn.
    ''' </summary>
    Private Function GPNarrowHeaderBlock11(ByVal objgraphics As IGraphicsObject, ByVal HeaderData As IControlLookUp, ByVal y As Double) As Double
        Dim DSTTo As String
        Dim DSTFrom As String
        Dim DSTCompany As String
        Dim DSTRecovery As String
        Dim DSTFlow As String
        Dim DSTType As String
        Dim DSTFormation As String
        Dim DSTIndex As Integer
        Dim DSTString As String
        Dim FF As Boolean
        Dim Unit As String = HeaderData.Item("hdrUnit")
        If Unit.ToLower = "meter" Then
            Unit = " m"
        Else
            Unit = " ft"
        End If

        Dim Toff As Double
        Dim yOrigin As Double

        Dim yOff As Double
        Dim Column2Y As Double

        yOrigin = y + HEADER_BOXSPACING
        FF = True

        y = y + HEADER_BOXSPACING + HEADER_BOXSPACING
        ' Column2Y is where the next pair starts. It moves down only after an even-numbered test
        ' is drawn, so each odd test begins where the previous pair ended.
        Column2Y = y
        For DSTIndex = 1 To 10

            DSTFrom = HeaderData.Item("txtDSTFrom" & DSTIndex.ToString.Trim)
            DSTTo = HeaderData.Item("txtDSTTo" & DSTIndex.ToString.Trim)
            DSTCompany = HeaderData.Item("txtDSTCompany" & DSTIndex.ToString.Trim)
            DSTType = HeaderData.Item("txtDSTType" & DSTIndex.ToString.Trim)
            DSTFormation = HeaderData.Item("txtDSTFormation" & DSTIndex.ToString.Trim)
            DSTFlow = HeaderData.Item("txtDSTFlow" & DSTIndex.ToString.Trim)
            DSTRecovery = HeaderData.Item("txtDSTRecovery" & DSTIndex.ToString.Trim)

            If IsNumeric(DSTFrom.Trim) Then
                y = Column2Y
                ' The title takes one dy above whichever test is drawn first. When test 1 was
                ' drawn, test 2 is shifted down by dy so that both columns line up under the
                ' title. When test 1 is missing, test 2 draws the title itself.
                If DSTIndex Mod 2 = 0 Then
                    If DSTIndex = 2 And Not FF Then
                        y += dy
                    End If
                    Toff = 5
                Else
                    Toff = 0
                End If

                If FF Then
                    objgraphics.DrawString(Left + 3.7, y, Left + 7.5, y + HEADER_BOXSPACING, "Drill Stem Test Summary", Caption)
                    FF = False
                    y = y + dy
                End If

                DSTString = "Company:"
                objgraphics.DrawString(Left + Toff, y, BoxRight, y + HEADER_BOXSPACING, DSTString, Caption)
                DSTString = DSTCompany
                objgraphics.DrawString(Left + 1.5 + Toff, y, BoxRight, y + HEADER_BOXSPACING, DSTString, HeaderSize)
                y = y + dy

                DSTString = "Type:"
                objgraphics.DrawString(Left + Toff, y, BoxRight, y + HEADER_BOXSPACING, DSTString, Caption)
                DSTString = DSTType
                objgraphics.DrawString(Left + 1.5 + Toff, y, BoxRight, y + HEADER_BOXSPACING, DSTString, HeaderSize)
                y = y + dy

                DSTString = "Formation:"
                objgraphics.DrawString(Left + Toff, y, BoxRight, y + HEADER_BOXSPACING, DSTString, Caption)
                DSTString = DSTFormation & "  From:" & DSTFrom & Unit & " To: " & DSTTo & Unit
                objgraphics.DrawString(Left + 1.5 + Toff, y, BoxRight, y + HEADER_BOXSPACING, DSTString, HeaderSize)
                y = y + dy

                DSTString = "Flow:"
                objgraphics.DrawString(Left + Toff, y, BoxRight, y + 0.5, DSTString, Caption)
                DSTString = DSTFlow
                objgraphics.DrawString(Left + 1.5 + Toff, y, BoxRight, y + HEADER_BOXSPACING, DSTString, HeaderSize)
                ' The flow and recovery rows each advance by 0.5 instead of dy, to leave room for
                ' longer text. Each test is therefore 3 × 0.4063 + 1.0 ≈ 2.219 tall.
                y = y + 0.5

                DSTString = "Recovery:"
                objgraphics.DrawString(Left + Toff, y, BoxRight, y + HEADER_BOXSPACING, DSTString, Caption)
                DSTString = DSTRecovery
                objgraphics.DrawString(Left + 1.5 + Toff, y, BoxRight, y + 0.5, DSTString, HeaderSize)
                y = y + 0.5

                ' Example: Column2Y starts at Y0. Test 1 draws the title at Y0 and its rows from
                ' Y0 + dy. Test 2 starts at Y0 + dy as well. Both end at Y0 + dy + 2.219, which
                ' becomes Column2Y for tests 3 and 4.
                If DSTIndex Mod 2 = 0 Then
                    Column2Y = y
                End If
            End If
        Next DSTIndex

        If y - yOrigin > 0.3 Then
            objgraphics.Rectangle(0, yOrigin, BoxRight, y, False)
        Else
            y = yOrigin - HEADER_BOXSPACING
        End If
        Return y

    End Function

    ''' <summary>
    ''' Lays out up to twenty wireline log runs in the same two-column scheme as the drill stem
    ''' tests. A run is drawn only when txtRunLogSuite is not blank, and each run takes four dy
    ''' rows, about 1.625.
    ''' </summary>
    Private Function GPNarrowHeaderBlock12(ByVal objgraphics As IGraphicsObject, ByVal HeaderData As IControlLookUp, ByVal y As Double) As Double
        Dim FF As Boolean
        Dim Unit As String = HeaderData.Item("hdrUnit")
        If Unit.ToLower = "meter" Then
            Unit = " m"
        Else
            Unit = " ft"
        End If

        Dim Toff As Double
        Dim yOrigin As Double
        Dim str As String

        Dim RunLogSuite As String
        Dim RunComment As String
        Dim RunCompany As String
        Dim RunFrom As String
        Dim RunTo As String
        Dim Y2 As Double
        Dim RunLogSuiteIndex As Integer

        yOrigin = y + HEADER_BOXSPACING
        FF = True

        y = y + HEADER_BOXSPACING + HEADER_BOXSPACING
        Y2 = y
        For RunLogSuiteIndex = 1 To 20

            RunCompany = HeaderData.Item("txtRunCompany" & RunLogSuiteIndex.ToString.Trim)
            RunFrom = HeaderData.Item("txtRunFrom" & RunLogSuiteIndex.ToString.Trim)
            RunTo = HeaderData.Item("txtRunTo" & RunLogSuiteIndex.ToString.Trim)
            RunLogSuite = HeaderData.Item("txtRunLogSuite" & RunLogSuiteIndex.ToString.Trim)
            RunComment = HeaderData.Item("txtRunComment" & RunLogSuiteIndex.ToString.Trim)

            ' The pairing works as in GPNarrowHeaderBlock11. y restarts at Y2 for every run, the
            ' even run 2 is shifted by dy when run 1 already drew the title, and Y2 moves down
            ' only after an even run.
            If RunLogSuite.Trim <> "" Then
                y = Y2
                If RunLogSuiteIndex Mod 2 = 0 Then
                    If RunLogSuiteIndex = 2 And Not FF Then
                        y += dy
                    End If
                    Toff = 5
                Else
                    Toff = 0
                End If

                If FF Then
                    objgraphics.DrawString(Left + 4.2, y, BoxRight, y + HEADER_BOXSPACING, "Wireline Log Summary", Caption)
                    FF = False
                    y = y + dy
                End If

                str = "Company:"
                objgraphics.DrawString(Left + Toff, y, BoxRight, y + HEADER_BOXSPACING, str, Caption)
                str = RunCompany
                objgraphics.DrawString(Left + 1.5 + Toff, y, BoxRight, y + HEADER_BOXSPACING, str, HeaderSize)
                y = y + dy

                str = "Interval:"
                objgraphics.DrawString(Left + Toff, y, BoxRight, y + HEADER_BOXSPACING, str, Caption)
                str = "From: " & RunFrom & Unit & " To: " & RunTo & Unit
                objgraphics.DrawString(Left + 1.5 + Toff, y, BoxRight, y + HEADER_BOXSPACING, str, HeaderSize)
                y = y + dy

                str = "Log Suite:"
                objgraphics.DrawString(Left + Toff, y, BoxRight, y + HEADER_BOXSPACING, str, Caption)
                str = RunLogSuite
                objgraphics.DrawString(Left + 1.5 + Toff, y, BoxRight, y + HEADER_BOXSPACING, str, HeaderSize)
                y = y + dy

                str = "Remarks:"
                objgraphics.DrawString(Left + Toff, y, BoxRight, y + HEADER_BOXSPACING, str, Caption)
                str = RunComment
                objgraphics.DrawString(Left + 1.5 + Toff, y, BoxRight, y + HEADER_BOXSPACING, str, HeaderSize)
                y = y + dy

                If RunLogSuiteIndex Mod 2 = 0 Then
                    Y2 = y
                End If
            End If
        Next RunLogSuiteIndex

        If y - yOrigin > 0.3 Then
            objgraphics.Rectangle(0, yOrigin, BoxRight, y, False)
        Else
            y = yOrigin - HEADER_BOXSPACING
        End If
        Return y

    End Function

    ''' <summary>
    ''' Draws the lithology legend. It shows a title, then symbols 1 to 43 in rows of four, each
    ''' drawn by DefLithoNET with its returned label beside it. The lookup values are not read.
    ''' </summary>
    Private Function GPNarrowHeaderBlock13(ByVal objgraphics As IGraphicsObject, ByVal HeaderData As IControlLookUp, ByVal y As Double) As Double
        Dim str As String

        Dim yOrigin As Double
        Dim CounterStr As String
        Dim Counter As Integer
        Dim xPos As Double
        Dim FF As Boolean

        yOrigin = y + HEADER_BOXSPACING
        FF = True

        ' The title row starts dy + 0.25 below the incoming y, so this block always ends well past
        ' the 0.3 box test.
        y = y + dy + HEADER_BOXSPACING

        objgraphics.DrawString(Left + 4.14, y, BoxRight, y + HEADER_BOXSPACING, "LITHOLOGY SYMBOLS", HeaderSize)
        y = y + dy

        ' Counter starts at 0, and the loop ends when Counter reaches 43. CounterStr therefore
        ' runs from "1" to "43", and the last row holds three symbols.
        Do
            CounterStr = (Counter + 1).ToString.Trim
            ' The four columns are at x = 0.825, 3.025, 5.225 and 7.425, given by (Counter mod 4)
            ' × 2.2 + 0.825. y moves down by dy after every fourth symbol.
            xPos = ((Counter Mod 4) * 2.2) + 0.75 + 0.075
            str = DefLithoNET(objgraphics, CounterStr, CounterStr, y, 0.16404, xPos, objgraphics.RenderInColor)

            If str.Trim <> "" Then objgraphics.DrawString(xPos + 1, y, xPos + 2.5, y + HEADER_BOXSPACING, str, Legend)
            Counter = Counter + 1
            If Counter Mod 4 = 0 Then y = y + dy
        Loop Until Counter + 1 = 44

        y = y + dy

        If y - yOrigin > 0.3 Then
            ' The width is assigned again here, so the box uses HEADER_BOX_WIDTH whatever width
            ' the symbol calls above left on the canvas.
            objgraphics.LineWidth = HEADER_BOX_WIDTH
            objgraphics.Rectangle(0, yOrigin, BoxRight, y, False)
        Else
            y = yOrigin - HEADER_BOXSPACING
        End If

        Return y

    End Function

    ''' <summary>
    ''' Draws the accessory legend in three titled groups, five symbols per row. Each symbol is
    ''' drawn by DefAccsNET, and its label comes from ReturnAccessoryText.
    ''' </summary>
    Private Function GPNarrowHeaderBlock14(ByVal objgraphics As IGraphicsObject, ByVal HeaderData As IControlLookUp, ByVal y As Double) As Double

        'Accessory Legend
        Dim str As String
        Dim AccsIndex As Integer = 0
        Dim strIndex As String
        Dim yOrigin As Double
        Dim xPos As Double
        Dim FF As Boolean
        Dim Dif As Double
        Dim n As Integer

        yOrigin = y + HEADER_BOXSPACING
        FF = True
        Dif = 0.2
        y = y + dy + HEADER_BOXSPACING

        objgraphics.DrawString(Left + 3.95, y, Left + 10, y + HEADER_BOXSPACING, "ACCESSORY SYMBOLS", HeaderSize)
        y = y + dy

        ' The drawn indexes are 1 to 36, then 51 to 67, then 101 to 127, for 80 symbols in all.
        ' AccsIndex is raised before drawing, and the jumps at 36 and 67 skip the ranges in
        ' between. The loop ends after index 127.
        Do While AccsIndex < 127
            ' n counts the position within the current group. Each new row of five first moves y
            ' down by Dif (0.2), and n is reset to 0 at each group title, so every group starts on
            ' a fresh row.
            If n Mod 5 = 0 Then y = y + Dif
            ' The five columns are at x = 0.625, 2.325, 4.025, 5.725 and 7.425.
            xPos = (n Mod 5) * 1.7 + 0.625

            AccsIndex += 1
            n += 1
            strIndex = AccsIndex.ToString.Trim
            str = DefAccsNET(objgraphics, strIndex, "0", "0", "0", "0", "0", xPos, y + 0.09, HEADER_BOXSPACING, objgraphics.RenderInColor)
            ' The label drawn beside the symbol is the text returned for AccsIndex. Its rectangle
            ' starts 0.2 above y, which lines the label up with the symbol drawn at y + 0.09.
            str = ReturnAccessoryText(AccsIndex)

            objgraphics.DrawString(xPos + 0.325, y - 0.2, xPos + 2.5, y + HEADER_BOXSPACING, str, Legend)

            ' After the last symbol of a group, these cases add a gap, draw the next group title,
            ' reset n, and move AccsIndex to just below the next group's first index.
            Select Case AccsIndex
                Case 36

                    y = y + dy
                    objgraphics.DrawString(Left + 3.75, y, Left + 8.45, y + HEADER_BOXSPACING, "STRINGERS AND TEXTURES", HeaderSize)
                    n = 0
                    AccsIndex = 50
                    y = y + dy

                Case 67

                    y = y + dy
                    objgraphics.DrawString(Left + 4.2, y, Left + 10, y + HEADER_BOXSPACING, "FOSSIL SYMBOLS", HeaderSize)
                    n = 0
                    AccsIndex = 100
                    y = y + dy

            End Select

        Loop

        y = y + dy

        If y - yOrigin > 0.3 Then
            objgraphics.LineWidth = HEADER_BOX_WIDTH
            objgraphics.Rectangle(0, yOrigin, BoxRight, y, False)
        Else
            y = yOrigin - HEADER_BOXSPACING
        End If

        Return y

    End Function


    ''' <summary>
    ''' Draws a fixed legend of abbreviations and symbol samples. It has four columns on top
    ''' (porosity, grain size, sorting, other symbols) and three below (oil stain, texture, rock
    ''' index). It uses no lookup values, and the same block is always drawn.
    ''' </summary>
    Private Function GPNarrowHeaderBlock15(ByVal objgraphics As IGraphicsObject, ByVal HeaderData As IControlLookUp, ByVal y As Double) As Double
        Dim d As Double
        Dim yOrigin As Double
        Dim x As Double
        Const Offset As Double = 1.0
        Const font As Integer = 12
        Const fontInterval As Double = 0.125

        yOrigin = y + HEADER_BOXSPACING
        ' x ≈ 1.3033 for a BoxRight of 10.4. All horizontal positions here are multiples of x, so
        ' the columns scale with BoxRight.
        x = BoxRight / 7.98
        y = y + dy + HEADER_BOXSPACING
        objgraphics.DrawString(0.5 * x, y, 1.5 * x, y + HEADER_BOXSPACING, "POROSITY", font)
        objgraphics.DrawString(2.5 * x, y, 3.5 * x, y + HEADER_BOXSPACING, "GRAINSIZE", font)
        objgraphics.DrawString(4.125 * x, y, 5.1 * x, y + HEADER_BOXSPACING, "SORTING", font)
        objgraphics.DrawString(5.75 * x, y, 7.75 * x, y + HEADER_BOXSPACING, "OTHER SYMBOLS", font)

        ' d keeps the y of the top heading row. The "other symbols" column is positioned from d,
        ' so the later changes to y do not move it.
        d = y 'not incremented

        ' The abbreviation rows are spaced by fontInterval (0.125). The third row uses
        ' HEADER_BOXSPACING, which equals 2 × 0.125.
        y += HEADER_BOXSPACING

        objgraphics.DrawString(0.375 * x, y, 1.5 * x, y + HEADER_BOXSPACING, "ig - intergranular", Small)
        objgraphics.DrawString(0.375 * x, y + fontInterval, 1.5 * x, y + fontInterval + HEADER_BOXSPACING, "x - intercrystalline", Small)
        objgraphics.DrawString(0.375 * x, y + HEADER_BOXSPACING, 1.5 * x, y + HEADER_BOXSPACING + HEADER_BOXSPACING, "v - vuggy", Small)
        objgraphics.DrawString(0.375 * x, y + fontInterval * 3, 1.5 * x, y + fontInterval * 3 + HEADER_BOXSPACING, "o - organic", Small)
        objgraphics.DrawString(0.375 * x, y + fontInterval * 4, 1.5 * x, y + fontInterval * 4 + HEADER_BOXSPACING, "fn- fenestral", Small)

        objgraphics.DrawString(1.275 * x, y, 1.875 * x, y + HEADER_BOXSPACING, "p - pinpoint", Small)
        objgraphics.DrawString(1.275 * x, y + fontInterval, 1.875 * x, y + fontInterval + HEADER_BOXSPACING, "f - fracture", Small)
        objgraphics.DrawString(1.275 * x, y + HEADER_BOXSPACING, 1.875 * x, y + HEADER_BOXSPACING + HEADER_BOXSPACING, "m - moldic", Small)
        objgraphics.DrawString(1.275 * x, y + fontInterval * 3, 1.875 * x, y + fontInterval * 3 + HEADER_BOXSPACING, "e - earthy", Small)
        objgraphics.DrawString(1.275 * x, y + fontInterval * 4, 2.875 * x, y + fontInterval * 4 + HEADER_BOXSPACING, "io- interoolitic", Small)

        objgraphics.DrawString(2.25 * x, y, 3.75 * x, y + HEADER_BOXSPACING, "slt - silt", Small)
        objgraphics.DrawString(2.25 * x, y + fontInterval, 3.75 * x, y + fontInterval + HEADER_BOXSPACING, "vf - very fine", Small)
        objgraphics.DrawString(2.25 * x, y + HEADER_BOXSPACING, 3.75 * x, y + HEADER_BOXSPACING + HEADER_BOXSPACING, "f - fine", Small)
        objgraphics.DrawString(2.25 * x, y + fontInterval * 3, 3.75 * x, y + fontInterval * 3 + HEADER_BOXSPACING, "m - medium", Small)

        objgraphics.DrawString(3.25 * x, y, 4 * x, y + HEADER_BOXSPACING, "c - coarse", Small)
        objgraphics.DrawString(3.25 * x, y + fontInterval, 4 * x, y + fontInterval + HEADER_BOXSPACING, "vc - very coarse", Small)
        objgraphics.DrawString(4.25 * x, y, 5 * x, y + HEADER_BOXSPACING, "p - poorly", Small)
        objgraphics.DrawString(4.25 * x, y + fontInterval, 5 * x, y + fontInterval + HEADER_BOXSPACING, "m - moderately", Small)
        objgraphics.DrawString(4.25 * x, y + HEADER_BOXSPACING, 5 * x, y + HEADER_BOXSPACING + HEADER_BOXSPACING, "w - well", Small)

        ' This moves down 0.75 past the first abbreviation row to the second heading row, leaving
        ' room for the five rows above.
        y += Offset - HEADER_BOXSPACING
        objgraphics.DrawString(0.5 * x, y, 1.5 * x, y + HEADER_BOXSPACING, "OILSTAIN", font)
        objgraphics.DrawString(2.5 * x, y, 3.5 * x, y + HEADER_BOXSPACING, "TEXTURE", font)
        objgraphics.DrawString(4.125 * x, y, 6 * x, y + HEADER_BOXSPACING, "ROCK INDEX", font)
        y += HEADER_BOXSPACING
        ' Each DefOSNet call draws one sample symbol for the code passed last, at 0.15 steps
        ' matching the text lines beside it. Each text line starts 0.05 higher than its symbol.
        DefOSNet(objgraphics, 0.08, 0.425 * x, y + 0.01, 0.08, "1")
        objgraphics.DrawString(0.525 * x, y - 0.05, 2.5 * x, y + HEADER_BOXSPACING, "- dead", Small)
        DefOSNet(objgraphics, 0.08, 0.425 * x, y + 0.15 + 0.01, 0.08, "2")
        objgraphics.DrawString(0.525 * x, y + 0.1, 3.5 * x, y + 0.35, "- questionable (no fluorescence in solvent)", Small)
        DefOSNet(objgraphics, 0.08, 0.425 * x, y + 0.3 + 0.01, 0.08, "3")
        objgraphics.DrawString(0.525 * x, y + HEADER_BOXSPACING, 2.5 * x, y + 0.45, "- spotty (fluorescense in solvent)", Small)
        DefOSNet(objgraphics, 0.08, 0.425 * x, y + 0.45 + 0.01, 0.08, "4")
        objgraphics.DrawString(0.525 * x, y + 0.4, 2.5 * x, y + 0.55, "- live", Small)

        objgraphics.DrawString(2.6 * x, y - 0.05, 4.1 * x, y + HEADER_BOXSPACING, "C - chalky", Small)
        objgraphics.DrawString(2.6 * x, y + 0.1, 4.1 * x, y + fontInterval + HEADER_BOXSPACING, "cx - cryptocrystalline", Small)
        objgraphics.DrawString(2.6 * x, y + HEADER_BOXSPACING, 4.1 * x, y + HEADER_BOXSPACING + HEADER_BOXSPACING, "e - earthy", Small)
        objgraphics.DrawString(2.6 * x, y + 0.4, 4.1 * x, y + 0.375 + HEADER_BOXSPACING, "L - lithographic", Small)

        objgraphics.DrawString(3.875 * x, y - 0.05, 5.375 * x, y + HEADER_BOXSPACING, "IA > 100md", Small)
        objgraphics.DrawString(3.875 * x, y + 0.1, 5.375 * x, y + fontInterval + HEADER_BOXSPACING, "IB 10md - 100md", Small)
        objgraphics.DrawString(3.875 * x, y + HEADER_BOXSPACING, 5.375 * x, y + HEADER_BOXSPACING + HEADER_BOXSPACING, "IC 1md - 10md", Small)

        objgraphics.DrawString(4.875 * x, y - 0.05, 6.375 * x, y + HEADER_BOXSPACING, "ID 0.5md - 1md", Small)
        objgraphics.DrawString(4.875 * x, y + 0.1, 6.375 * x, y + fontInterval + HEADER_BOXSPACING, "II 0.07md - 0.5md", Small)
        objgraphics.DrawString(4.875 * x, y + HEADER_BOXSPACING, 6.375 * x, y + HEADER_BOXSPACING + HEADER_BOXSPACING, "III < 0.07md", Small)

        ' These symbol samples run down from d + 0.4 in steps of 0.2, beside the heading "OTHER
        ' SYMBOLS". DefLSNet samples sit at 5.6 × x and DefRSNet samples at 7.0 × x.
        DefLSNet(objgraphics, 5.6 * x, d + 0.4, 0.15, 0.15, 0, "NF", "")
        objgraphics.DrawString(6 * x, d + HEADER_BOXSPACING, 8.4 * x, d + 0.5, "Normal Fault", Small)
        DefLSNet(objgraphics, 5.6 * x, d + 0.6, 0.15, 0.15, 0, "RF", "")
        objgraphics.DrawString(6 * x, d + 0.45, 8.4 * x, d + 0.9, "Reverse Fault", Small)
        DefLSNet(objgraphics, 5.6 * x, d + 0.8, 0.15, 0.15, 0, "CO1111122223", "")
        objgraphics.DrawString(6 * x, d + 0.65, 8.4 * x, d + 1.1, "Cores", Small)
        DefLSNet(objgraphics, 5.6 * x, d + 1.0, 0.15, 0.15, 0, "SI", "")
        objgraphics.DrawString(6 * x, d + 0.85, 8.4 * x, d + 1.3, "Sidewall Core", Small)

        DefRSNet(objgraphics, 7.0 * x, d + 0.4, 0.15, 0.15, 0, "C")
        objgraphics.DrawString(7.15 * x, d + HEADER_BOXSPACING, 9.9 * x, d + 0.5, "Casing", Small)
        DefRSNet(objgraphics, 7.0 * x, d + 0.6, 0.15, 0.15, 0, "DST122222223")
        objgraphics.DrawString(7.15 * x, d + 0.45, 9.9 * x, d + 0.9, "DST", Small)
        DefRSNet(objgraphics, 7.0 * x, d + 0.8, 0.15, 0.15, 0, "S1111111")
        objgraphics.DrawString(7.15 * x, d + 0.65, 9.9 * x, d + 1.1, "Slide", Small)
        DefRSNet(objgraphics, 7.0 * x, d + 1.0, 0.15, 0.15, 0, "W")
        objgraphics.DrawString(7.15 * x, d + 0.85, 9.9 * x, d + 1.3, "RTF", Small)
        DefRSNet(objgraphics, 7.0 * x, d + 1.2, 0.15, 0.15, 0, "P")
        objgraphics.DrawString(7.15 * x, d + 1.05, 9.9 * x, d + 1.7, "Perforated", Small)
        objgraphics.DrawString(6.15 * x, d + 1.3, 9.9 * x, d + 2.1, "P - MDT Pressure Point", Small)

        ' Overall the block is 2.0 + 2 × dy ≈ 2.8126 below the incoming y. That ends about 0.056
        ' below the lowest "other symbols" label, whose bottom is at d + 2.1.
        y = y + (Offset / 2)
        y = y + dy

        If y - yOrigin > 0.3 Then
            objgraphics.LineWidth = HEADER_BOX_WIDTH
            objgraphics.Rectangle(0, yOrigin, BoxRight, y, False)
        Else
            y = yOrigin - HEADER_BOXSPACING
        End If
        Return y

    End Function

    ''' <summary>
    ''' Prints the top of data and top of samples on one shared row, then two total depth rows
    ''' tagged SAMPLES and LOGS. Depths get the MD and TVD unit suffixes.
    ''' </summary>
    Private Function GPNarrowHeaderBlock3(ByVal objgraphics As IGraphicsObject, ByVal HeaderData As IControlLookUp, ByVal y As Double) As Double
        'Like [Start of logging : 4390.68 m MD ( 3248.2 m TVD )]
        'NarrowHeaderStartEndLogging
        Dim PermitDrilling As Boolean
        Dim StartEndLogging As String
        Dim yOrigin As Double
        Dim DataMD As String
        Dim DataTVD As String
        Dim LoggingMD As String
        Dim LoggingTVD As String
        Dim SamplesMD As String
        Dim SamplesTVD As String
        Dim LogsMD As String
        Dim LogsTVD As String
        Dim TVDString As String

        Dim Unit As String = HeaderData.Item("hdrUnit")
        If Unit.ToLower = "meter" Then
            Unit = "m"
        Else
            Unit = "ft"
        End If
        ' The unit has no leading space here, unlike the other blocks. These suffixes add the
        ' space themselves, giving " m MD" and " m TVD".
        StartEndLogging = " " & Unit & " MD"
        TVDString = " " & Unit & " TVD"

        DataMD = HeaderData.Item("txtTOD_MD")
        LoggingMD = HeaderData.Item("txtTOS_MD")
        DataTVD = HeaderData.Item("txtTOD_TVD")
        LoggingTVD = HeaderData.Item("txtTOS_TVD")
        LogsMD = HeaderData.Item("txtTDMD1")
        LogsTVD = HeaderData.Item("txtTDTVD1")
        SamplesMD = HeaderData.Item("txtTDMD2")
        SamplesTVD = HeaderData.Item("txtTDTVD2")

        yOrigin = y + HEADER_BOXSPACING
        PermitDrilling = False

        y = y + HEADER_BOXSPACING + HEADER_BOXSPACING
        PermitDrilling = False
        'NarrowHeaderStartEndLogging
        If DataMD.Trim.Length > 1 Then
            ' Reached only when the trimmed value has more than one character, so a one-character
            ' depth such as "5" is not printed. The TVD value on this row is printed without a
            ' unit suffix.
            DataMD = DataMD & StartEndLogging
            objgraphics.DrawString(Left, y, Left + 2.5, y + HEADER_BOXSPACING, "Top of Data:", Caption)
            objgraphics.DrawString(Left + 1.2, y, Left + 5.5, y + HEADER_BOXSPACING, DataMD & " " & DataTVD, HeaderSize)
            PermitDrilling = True
        End If

        If LoggingMD.Trim.Length > 1 Then
            LoggingMD = LoggingMD & StartEndLogging
            objgraphics.DrawString(Left + 4.5, y, Left + 4.5 + 2.5, y + HEADER_BOXSPACING, "Top of Samples:", Caption)
            objgraphics.DrawString(Left + 4.5 + 1.5, y, Left + 4.5 + 5.5, y + HEADER_BOXSPACING, LoggingMD & " " & LoggingTVD, HeaderSize)
            PermitDrilling = True
        End If
        ' Both values share this row, with top of samples at Left + 4.5. y advances once if either
        ' was printed.
        If PermitDrilling Then y = y + dy

        PermitDrilling = False

        'TotalDepth_Sample
        If LogsMD.Trim.Length > 1 Then
            LogsMD = LogsMD & StartEndLogging
            ' The TVD suffix is added only to a non-blank TVD. The depth line still gets its
            ' trailing tag when the TVD is blank.
            If LogsTVD.Trim <> "" Then LogsTVD = LogsTVD & TVDString
            objgraphics.DrawString(Left, y, Left + 2.5, y + HEADER_BOXSPACING, "Total Depth:", Caption)
            objgraphics.DrawString(Left + 1.2, y, Left + 5.5, y + HEADER_BOXSPACING, LogsMD & " " &
                LogsTVD & " " & "SAMPLES", HeaderSize)
            y = y + dy
        End If

        'TotalDepth_Logs
        If SamplesMD.Trim.Length > 1 Then
            SamplesMD = SamplesMD & StartEndLogging
            If SamplesTVD.Trim <> "" Then SamplesTVD = SamplesTVD & TVDString
            objgraphics.DrawString(Left, y, Left + 2.5, y + HEADER_BOXSPACING, "Total Depth:", Caption)
            objgraphics.DrawString(Left + 1.2, y, Left + 5.5, y + HEADER_BOXSPACING, SamplesMD & " " &
                SamplesTVD & " " & "LOGS", HeaderSize)
            y = y + dy
        End If
        If y - yOrigin > 0.3 Then
            objgraphics.Rectangle(0, yOrigin, BoxRight, y, False)
        Else
            y = yOrigin - HEADER_BOXSPACING
        End If
        Return y
    End Function

    ''' <summary>
    ''' Places the G.L., K.B.-CSG, K.B. and RT values two per row. Offset holds the x of the next
    ''' free slot, either 0 for the left column or 3.5 for the right. FirstOccur marks that a row
    ''' was just completed. A value goes into whichever slot is free, so blank entries do not leave
    ''' gaps.
    ''' </summary>
    Private Function GPNarrowHeaderBlock2(ByVal objgraphics As IGraphicsObject, ByVal HeaderData As IControlLookUp, ByVal y As Double) As Double
        Dim GLItem As String = HeaderData.Item("txtGL")
        Dim FirstOccur As Boolean
        Dim DiffStr As String
        Dim CSGItem As String = HeaderData.Item("txtKBCSG")
        Dim KBItem As String = HeaderData.Item("txtKB")
        Dim RTItem As String = HeaderData.Item("txtRT")
        Dim Offset As Double
        Dim yOrigin As Double
        Dim unit As String = HeaderData.Item("hdrUnit")
        If unit.ToLower = "meter" Then
            unit = "m"
        Else
            unit = "ft"
        End If

        yOrigin = y + HEADER_BOXSPACING
        Offset = 0
        y = y + HEADER_BOXSPACING + HEADER_BOXSPACING
        FirstOccur = False
        If GLItem.Trim <> "" Then
            objgraphics.DrawString(Left, y, Left + 2.5, y + HEADER_BOXSPACING, "G.L.:", Caption)
            objgraphics.DrawString(Left + 1.5, y, Left + 5.5, y + HEADER_BOXSPACING, GLItem.Trim & " " & unit, HeaderSize)
            ' Once G.L. is drawn in the left slot, the next value that is present goes in the
            ' right slot.
            Offset = 3.5
        End If
        If CSGItem.Trim <> "" Then
            objgraphics.DrawString(Left + Offset, y, Left + Offset + 2, y + HEADER_BOXSPACING, "K.B.-CSG:", Caption)
            objgraphics.DrawString(Left + Offset + 1.5, y, Left + Offset + 5.5, y + HEADER_BOXSPACING, CSGItem.Trim & " " & unit, HeaderSize)
            ' Example with all four present: G.L. goes left and K.B.-CSG goes right, then y
            ' advances. K.B. goes left and RT goes right, then y advances again, giving two rows.
            If Offset < 0.1 Then
                Offset = 3.5
                FirstOccur = False
            Else
                Offset = 0
                FirstOccur = True
            End If
        End If
        If FirstOccur Then y = y + dy

        'NarrowHeaderSameLine
        FirstOccur = False
        If KBItem.Trim <> "" Then
            objgraphics.DrawString(Left + Offset, y, Left + Offset + 2.5, y + HEADER_BOXSPACING, "K.B.:", Caption)
            objgraphics.DrawString(Left + Offset + 1.5, y, Left + Offset + 5.5, y + HEADER_BOXSPACING, KBItem.Trim & " " & unit, HeaderSize)
            If Offset < 0.1 Then
                Offset = 3.5
                FirstOccur = False
            Else
                Offset = 0
                FirstOccur = True
            End If
        Else
            FirstOccur = False
        End If
        If FirstOccur Then y = y + dy

        If RTItem.Trim <> "" Then
            objgraphics.DrawString(Left + Offset, y, Left + Offset + 5.5, y + HEADER_BOXSPACING, "RT:", Caption)
            objgraphics.DrawString(Left + Offset + 1.5, y, Left + Offset + 7.5, y + HEADER_BOXSPACING, RTItem.Trim & " " & unit, HeaderSize)
            If Offset < 0.1 Then
                Offset = 3.5
                FirstOccur = Not FirstOccur
            Else
                Offset = 0
                FirstOccur = Not FirstOccur
            End If
        Else
            FirstOccur = False
        End If
        ' y also advances when the last value drawn sits alone in the left slot, which leaves
        ' Offset at 3.5. For example, with only G.L. present, this adds the single row.
        If FirstOccur Or Offset > 0.1 Then y = y + dy

        If y - yOrigin > 0.3 Then
            objgraphics.Rectangle(0, yOrigin, BoxRight, y, False)
        Else
            y = yOrigin - HEADER_BOXSPACING
        End If
        Return y
    End Function

    ''' <summary>
    ''' Draws the top identity box, which is always shown. Logos are drawn at fixed positions near
    ''' the top. A fixed set of labelled rows starts 1.5 below the incoming y. The box extends 1
    ''' inch below the last row so that the comments have room.
    ''' </summary>
    Private Function NarrowHeaderLogoBlock(ByVal objgraphics As IGraphicsObject, ByVal HeaderData As IControlLookUp, ByVal y As Double) As Double
        Dim WellName As String = HeaderData.Item("txtWellName")
        Dim WellLoc As String = WellLocation(HeaderData)
        Dim BottomHoleLocation As String = HeaderData.Item("txtBottomHoleLocation")
        Dim CoHead As String = HeaderData.Item("txtCompany")
        Dim UWI As String = HeaderData.Item("txtUWI")
        Dim Lic As String = HeaderData.Item("txtLicense")
        Dim AFE As String = HeaderData.Item("txtAFE")
        Dim FiPo As String = HeaderData.Item("txtField")
        Dim WT5 As String = HeaderData.Item("cmbWellType")
        Dim CountryAB As String = HeaderData.Item("txtCountry")
        Dim WtComment As String = HeaderData.Item("txtWellComments")
        Dim FileNumber As String = HeaderData.Item("txtCLFileNo")
        Dim yOrigin As Double = y
        Dim ClientLogo As System.Drawing.Bitmap
        Dim LogoSize As Double
        Dim LogoClientName As String = HeaderData.Item("hdrClientname")
        Dim LogoContractorName As String = HeaderData.Item("hdrContractor")
        ' Logos are looked up by file name in the ClientLogos and Contractor folders under the
        ' application directory. The names come from hdrClientname and hdrContractor.
        Dim Logopath As String = My.Application.Info.DirectoryPath + "\"

        LogoSize = 1.75

        Try
            If My.Computer.FileSystem.FileExists(Logopath + "\ClientLogos\" + LogoClientName) Then
                ClientLogo = New System.Drawing.Bitmap(IO.Path.GetFullPath(Logopath + "\ClientLogos\" + LogoClientName))
                Dim Yscale As Double = 1
                ' A logo is drawn 1 inch tall with its aspect ratio kept, and its width is capped
                ' at 3.25. Example: an 800 × 200 image has a ratio of 4, so it is drawn 3.25 wide
                ' and 3.25 × 200 / 800 = 0.8125 tall.
                LogoSize = Yscale * ClientLogo.Width / ClientLogo.Height
                If LogoSize > 3.25 Then
                    LogoSize = 3.25
                    Yscale = LogoSize * ClientLogo.Height / ClientLogo.Width
                End If

                ' The client logo is right-aligned 0.1 inside BoxRight, and the contractor logo is
                ' left-aligned at x 0.1.
                objgraphics.DrawImage(ClientLogo, BoxRight - LogoSize - 0.1, 0.1, LogoSize, Yscale)
            End If
        Catch ex As Exception
        Finally
            ' Any exception while loading or drawing a logo is caught and ignored, so a bad image
            ' file only leaves that logo out. The bitmap is disposed in either case.
            If ClientLogo IsNot Nothing Then ClientLogo.Dispose()
        End Try

        Try
            If My.Computer.FileSystem.FileExists(Logopath + "\Contractor\" + LogoContractorName) Then
                ClientLogo = New System.Drawing.Bitmap(IO.Path.GetFullPath(Logopath + "\Contractor\" + LogoContractorName))
                Dim Yscale As Double = 1
                LogoSize = Yscale * ClientLogo.Width / ClientLogo.Height
                If LogoSize > 3.25 Then
                    LogoSize = 3.25
                    Yscale = LogoSize * ClientLogo.Height / ClientLogo.Width
                End If

                objgraphics.DrawImage(ClientLogo, 0.1, 0.1, LogoSize, Yscale)
            Else 'if non-contractor then print SAMPLE LOG
                ' "SAMPLE LOG" is drawn at size 36 in place of a contractor logo whenever no
                ' contractor file is found. This includes a blank contractor name.
                objgraphics.DrawString(5.25, 0.25, 10, 1.25, "SAMPLE LOG", 36)
            End If
        Catch ex As Exception
        Finally
            If ClientLogo IsNot Nothing Then ClientLogo.Dispose()
        End Try


        y = y + 1.5
        objgraphics.DrawString(Left, y, Left + 2.5, y + HEADER_BOXSPACING, "WELL NAME:", Caption)
        ' The well name and location use the 36-point Index5 font. Their rectangles start 0.27
        ' higher and reach 1 inch down to fit that size, and the location row is pushed down an
        ' extra 0.2.
        objgraphics.DrawString(Left + 2, y - 0.27, Left + 10, y + 1, WellName, Index5)
        y = y + dy + 0.2
        objgraphics.DrawString(Left, y, Left + 2.5, y + HEADER_BOXSPACING, "LOCATION:", Caption)
        objgraphics.DrawString(Left + 2, y - 0.27, Left + 10, y + 1, WellLoc, Index5)
        y = y + dy
        objgraphics.DrawString(Left, y, Left + 3, y + HEADER_BOXSPACING, "BOTTOM HOLE LOCATION:", Caption)
        objgraphics.DrawString(Left + 3 - 0.375, y, Left + 7, y + HEADER_BOXSPACING, BottomHoleLocation, HeaderSize)
        objgraphics.DrawString(Left + 4.5 + 0.5, y, Left + 2.5 + 4.5, y + HEADER_BOXSPACING, "UWI:", Caption)
        objgraphics.DrawString(Left + 4.5 + 1, y, Left + 5.5 + 4.5, y + HEADER_BOXSPACING, UWI, HeaderSize)
        y = y + dy
        objgraphics.DrawString(Left, y, Left + 2.5, y + HEADER_BOXSPACING, "COMPANY:", Caption)
        objgraphics.DrawString(Left + 2, y, Left + 5.5, y + HEADER_BOXSPACING, CoHead, HeaderSize)
        y = y + dy
        objgraphics.DrawString(Left, y, Left + 2.5, y + HEADER_BOXSPACING, "WELL LICENCE:", Caption)
        objgraphics.DrawString(Left + 2, y, Left + 5.5, y + HEADER_BOXSPACING, Lic, HeaderSize)
        y = y + dy
        objgraphics.DrawString(Left, y, Left + 2.5, y + HEADER_BOXSPACING, "FIELD/POOL:", Caption)
        objgraphics.DrawString(Left + 2, y, Left + 5.5, y + HEADER_BOXSPACING, FiPo, HeaderSize)
        objgraphics.DrawString(Left + 4.5 + 0.5, y, Left + 4.5 + 2.5, y + HEADER_BOXSPACING, "WELLTYPE:", Caption)
        objgraphics.DrawString(Left + 4.5 + 2.5 - 0.875, y, Left + 4.5 + 5.5, y + HEADER_BOXSPACING, WT5, HeaderSize)
        y = y + dy
        objgraphics.DrawString(Left, y, Left + 2.5, y + HEADER_BOXSPACING, "COUNTRY:", Caption)
        objgraphics.DrawString(Left + 2, y, Left + 5.5, y + HEADER_BOXSPACING, CountryAB, HeaderSize)
        objgraphics.DrawString(Left + 4.5 + 0.5, y, Left + 2.5 + 4.5, y + HEADER_BOXSPACING, "FILE#:", Caption)
        objgraphics.DrawString(Left + 4.5 + 1, y, Left + 10, y + HEADER_BOXSPACING, FileNumber, HeaderSize)
        y = y + dy
        objgraphics.DrawString(Left, y, Left + 2.5, y + HEADER_BOXSPACING, "COMMENTS:", Caption)
        objgraphics.DrawString(Left + 2, y, Left + 5.5, y + 1.25, WtComment, HeaderSize)
        y = y + dy
        '******
        objgraphics.Rectangle(0, yOrigin, BoxRight, y + 1, False)
        ' Returns the box bottom, 1 inch below the row after COMMENTS, so the next block starts
        ' under the comment area.
        Return y + 1

    End Function

    ''' <summary>
    ''' Maps a font index to a point size: 1 and 3 give 13.5, 2 and 6 give 8, 4 gives 31.5, and 5
    ''' gives 36.
    ''' </summary>
    Private Function GetFontSizeByIndexInPoints(ByVal index As Integer) As Double
        Select Case index
            Case 1 : Return 13.5
            Case 2 : Return 8
            Case 3 : Return 13.5
            Case 4 : Return 31.5
            Case 5 : Return 36
            Case 6 : Return 8
        End Select

        ' Any other index, including 0 and negative values, falls back to 10 points.
        Return 10
    End Function

    ''' <summary>
    ''' Draws a single box for one core. The box holds the well name, location, K.B. and G.L. rows,
    ''' followed by a summary line for the core chosen by CoreNumber. It writes Hdr_Done as "0" and
    ''' writes Hrd_LastY.
    ''' </summary>
    Public Sub RenderGPWideCoreHeader(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal HeaderData As IControlLookUp, ByVal Canvas As IGraphicsObject)
        Dim Scale As Double = HeaderData.Item("Rndr_Scale") : Dim tX As Double = HeaderData.Item("Rndr_Trans_X") : Dim tY As Double = HeaderData.Item("Rndr_Trans_Y")
        ' CoreNumber is converted from the lookup value implicitly at run time. It selects which
        ' numbered txtCore keys are read below.
        Dim CoreNumber As Integer = HeaderData.Item("CoreNumber")

        Dim CoreType As String = ""
        Dim CoreFormation As String = ""
        Dim coreFrom As String = ""
        Dim CoreTo As String = ""
        Dim CoreCut As String = ""
        Dim CoreRecovered As String = ""
        Dim CoreComment As String = ""
        Dim PageHeight As Double = Canvas.Height
        Dim yMarginBottom As Double
        Dim WellCoordinateOne As String

        Dim WellName As String = HeaderData.Item("txtWellName")
        Dim Location As String = WellLocation(HeaderData)

        Dim GLItem As String = HeaderData.Item("txtGL")
        Dim KBItem As String = HeaderData.Item("txtKB")

        'CoreNA
        Dim DString As String
        yMarginBottom = 0
        WellCoordinateOne = ""
        DString = HeaderData.Item("hdrUnit")
        If DString.ToLower = "meter" Then
            DString = " m"
        Else
            DString = " ft"
        End If

        ' Keys are formed like txtCoreFormation2 for CoreNumber 2. A number with no matching
        ' entries still produces the summary line, with empty fields.
        CoreType = HeaderData.Item("txtCoreType" & CoreNumber.ToString.Trim)
        CoreFormation = HeaderData.Item("txtCoreFormation" & CoreNumber.ToString.Trim)
        coreFrom = HeaderData.Item("txtCoreFrom" & CoreNumber.ToString.Trim)
        CoreTo = HeaderData.Item("txtCoreTo" & CoreNumber.ToString.Trim)
        CoreCut = HeaderData.Item("txtCoreCut" & CoreNumber.ToString.Trim)
        CoreRecovered = HeaderData.Item("txtCoreRecovered" & CoreNumber.ToString.Trim)
        CoreComment = HeaderData.Item("txtCoreComments" & CoreNumber.ToString.Trim)

        '---Set the Initial State of the Rendering pipeline
        Canvas.RenderInColor = True

        '---Position (if called 1st) or Reset (if called more than once for some reason)

        If Scale < 10 Then Return
        ' The same Scale threshold as RenderGPWideHeader applies here. No stretch is applied, so
        ' the fixed 10.4-wide box is drawn at full width.
        Canvas.Scale = Scale
        Canvas.DrawingUnits = Drawing.GraphicsUnit.Inch
        Canvas.Translate(tX, tY)
        y = 0
        Canvas.PenColor = Color.Black
        Canvas.BrushColor = Color.Black
        Canvas.LineStyle = Drawing2D.DashStyle.Solid
        Canvas.LineWidth = HEADER_BOX_WIDTH


        ' The first row starts 0.25 down. Each present field adds 0.4063. With all four fields,
        ' yMarginBottom reaches 0.25 + 4 × 0.4063 = 1.8752 before the summary line.
        yMarginBottom = HEADER_BOXSPACING

        '---Company Header
        If WellName.Trim <> "" Then
            Canvas.DrawString(HEADER_BOXSPACING, yMarginBottom, 2.0, yMarginBottom + 0.5, "Wellname:", 18)
            Canvas.DrawString(2.0, yMarginBottom, 10.0, yMarginBottom + 0.5, WellName, 18)
            yMarginBottom += HEADER_LINESPACING
        End If
        '*****************
        If Location.Trim <> "" Then
            Canvas.DrawString(HEADER_BOXSPACING, yMarginBottom, 2.0, yMarginBottom + 0.5, "Location:", 18)
            Canvas.DrawString(2.0, yMarginBottom, 10.0, yMarginBottom + 0.5, Location, 18)
            yMarginBottom += HEADER_LINESPACING
        End If
        '*****************
        If KBItem.Trim <> "" Then
            Canvas.DrawString(HEADER_BOXSPACING, yMarginBottom, 2.0, yMarginBottom + 0.5, "K.B.:", 18)
            Canvas.DrawString(2.0, yMarginBottom, 10.0, yMarginBottom + 0.5, KBItem & DString, 18)
            yMarginBottom += HEADER_LINESPACING
        End If
        '***
        If GLItem.Trim <> "" Then
            Canvas.DrawString(HEADER_BOXSPACING, yMarginBottom, 2.0, yMarginBottom + 0.5, "G.L.:", 18)
            Canvas.DrawString(2.0, yMarginBottom, 10.0, yMarginBottom + 0.5, GLItem & DString, 18)
            yMarginBottom += HEADER_LINESPACING
        End If

        '*******************************

        WellCoordinateOne = "CORE#" & CoreNumber.ToString.Trim & "   -   Formation: " & CoreFormation.Trim &
            "  Cut: " & CoreCut.Trim & DString & "  Recovered: " & CoreRecovered.Trim & DString

        ' Example: CoreNumber 2 with formation X, cut 9 and recovered 8.5 in meters gives "CORE#2
        ' -   Formation: X  Cut: 9 m  Recovered: 8.5 m".
        Canvas.DrawString(HEADER_BOXSPACING, yMarginBottom, 10.0, yMarginBottom + 0.5, WellCoordinateOne, 18)

        ' The box runs from 0.1 to 0.5 below the summary line's top. With all four fields that is
        ' 2.3752, the same value stored as Hrd_LastY.
        Canvas.Rectangle(0, 0.1, 10.4, yMarginBottom + 0.5, False)
        ' This header is always reported as fitting on the page. Unlike RenderGPWideHeader, it
        ' never changes Rndr_Trans_Y.
        HeaderData.Add("Hdr_Done", "0")
        'Remove/Edit as needed
        HeaderData.Add("Hrd_LastY", (yMarginBottom + 0.5).ToString)

    End Sub

End Module
