' Works out which column of a lithology track a horizontal position x falls in, then reports the
' current selection for that column, writes it into a clsLithoData record, or draws lithology
' patterns for a depth cell. GetLithologyStatus and the column-aware FindLithoItemToEdit use the
' same layout: the ranges between consecutive TrackItem.GridColumn(1..9) boundaries, tested in the
' same order. A change to one Select must therefore be mirrored in the other. Lithology edits are
' keyed by depth: UpdateLithology splits each depth step into halves stored under "ULitho" and
' "LLitho", and DefLithoNET draws such an upper and lower value as the two halves of one cell. A
' delete is recorded by writing "" when the "Menu_Delete" selection is set.
Imports System.Drawing.Drawing2D

Module ModLithologies
    ''' <summary>
    ''' Returns the text shown for the column under x, where the columns are the ranges between
    ''' consecutive GridColumn values 1 to 9 of TrackToMonitor. Select Case takes the first range
    ''' that matches, so an x exactly on a shared boundary belongs to the earlier Case. The function
    ''' only reads; it never changes SelectedItems or the track.
    ''' </summary>
    Public Function GetLithologyStatus(ByVal x As Double, ByVal SelectedItems As clsAllSelectedItems, ByVal TrackToMonitor As clsTrackItem) As String
        Dim Id As String
        Dim TextSizes() As String
        Dim PORGridSize As Double
        Dim PORIndex As Double
        Dim POR() As String
        Dim LithologyResult As String
        ' The five labels match the five equal parts the porosity column is split into below.
        ' Their order matters because the index is counted back from GridColumn(4), so POR(0) sits
        ' at the GridColumn(4) edge of the column.
        ReDim POR(4)
        POR(0) = "6%"
        POR(1) = "12%"
        POR(2) = "18%"
        POR(3) = "24%"
        POR(4) = ">24%"
        ' The six labels match the six equal parts of the grain-size column. Here index 0 sits at
        ' the GridColumn(5) edge, which is the opposite direction from the porosity labels.
        ReDim TextSizes(5)
        TextSizes(0) = "Silty"
        TextSizes(1) = "Very Fine"
        TextSizes(2) = "Fine"
        TextSizes(3) = "Medium"
        TextSizes(4) = "Coarse"
        TextSizes(5) = "Very Coarse"

        Select Case x
            ' The OS, POR, Round, Sort and Sneider columns report whatever is currently selected
            ' under that key, not a value read from a record at this depth.
            Case TrackToMonitor.GridColumn(1) To TrackToMonitor.GridColumn(2)
                Return SelectedItems.Item("OS")
            Case TrackToMonitor.GridColumn(2) To TrackToMonitor.GridColumn(3)
                Return SelectedItems.Item("POR")
            Case TrackToMonitor.GridColumn(3) To TrackToMonitor.GridColumn(4)
                ' The porosity column is split into five equal parts, and the index counts back
                ' from GridColumn(4). Example: GridColumn(3)=1.0 and GridColumn(4)=2.0 give parts
                ' of 0.2. Then x=1.9 gives (2.0-1.9)/0.2=0.5, Fix gives 0, and the result is "6%".
                ' x=1.1 gives 4.5, Fix gives 4, and the result is ">24%".
                PORGridSize = (TrackToMonitor.GridColumn(4) - TrackToMonitor.GridColumn(3)) / 5
                PORIndex = (TrackToMonitor.GridColumn(4) - x) / PORGridSize
                Return POR(Fix(PORIndex))
            Case TrackToMonitor.GridColumn(4) To TrackToMonitor.GridColumn(5)
                ' A LithologyType of "Lithology" reports the selected lithology. Any other
                ' LithologyType value is used as a second key into SelectedItems, so the string
                ' stored there must itself exist as a key.
                If SelectedItems.Item("LithologyType") = "Lithology" Then
                    Return SelectedItems.Item("Lithology")
                Else
                    Id = SelectedItems.Item("LithologyType")
                    LithologyResult = SelectedItems.Item(Id)
                    Return LithologyResult
                End If
            Case TrackToMonitor.GridColumn(5) To TrackToMonitor.GridColumn(6)
                ' Grain size counts forward from GridColumn(5) in six parts, and Math.Min clamps
                ' the far edge into the last label. Example: GridColumn(5)=2.0 and
                ' GridColumn(6)=2.6 give parts of 0.1. Then x=2.25 gives 2.5, Fix gives 2, and the
                ' result is "Fine". x=2.6 gives 6, which is clamped to 5, giving "Very Coarse".
                PORGridSize = (TrackToMonitor.GridColumn(6) - TrackToMonitor.GridColumn(5)) / 6
                PORIndex = (x - TrackToMonitor.GridColumn(5)) / PORGridSize
                Return TextSizes(Math.Min(Fix(PORIndex), TextSizes.Length - 1))
            Case TrackToMonitor.GridColumn(6) To TrackToMonitor.GridColumn(7)
                Return SelectedItems.Item("Round")
            Case TrackToMonitor.GridColumn(7) To TrackToMonitor.GridColumn(8)
                Return SelectedItems.Item("Sort")
            Case TrackToMonitor.GridColumn(8) To TrackToMonitor.GridColumn(9)
                Return SelectedItems.Item("Sneider")
            ' No range matches when x lies below GridColumn(1) or above GridColumn(9), and a Case
            ' whose first bound exceeds its second matches nothing in VB, so either way the caller
            ' gets "".
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Depth-only edit. It writes the selected lithology, or "" when "Menu_Delete" is set, into
    ''' whichever half of the depth step contains Depth. It uses the Stepsize passed in by the
    ''' caller rather than a track's step size.
    ''' </summary>
    Public Sub FindLithoItemToEdit(ByVal x As Double, ByVal Depth As Double, ByVal LithoToEdit As clsLithoData, ByVal SelectedItems As clsAllSelectedItems, ByVal Stepsize As Double)
        Dim SelectForDeletion As Boolean
        ' The "Menu_Delete" entry is converted to Boolean by the If. Deleting never removes a key;
        ' it stores "" in place of the value.
        If SelectedItems.Item("Menu_Delete") Then SelectForDeletion = True Else SelectForDeletion = False

        If SelectForDeletion Then
            UpdateLithology(LithoToEdit, Depth, Stepsize, "")
        Else
            UpdateLithology(LithoToEdit, Depth, Stepsize, SelectedItems.Item("Lithology"))
        End If

    End Sub

    ''' <summary>
    ''' Column-aware edit. It picks the column under x using the same GridColumn ranges and order as
    ''' GetLithologyStatus. It then either copies that column's selection into LithoToEdit or hands
    ''' off to a helper when the value depends on where x falls inside the column. An x outside
    ''' every range leaves LithoToEdit unchanged, since there is no Case Else.
    ''' </summary>
    Public Sub FindLithoItemToEdit(ByVal x As Double, ByVal Depth As Double, ByVal LithoToEdit As clsLithoData, ByVal SelectedItems As clsAllSelectedItems, ByVal TrackToEdit As clsTrackItem)
        Dim LithologyId As String
        Dim SelectForDeletion As Boolean
        If SelectedItems.Item("Menu_Delete") Then SelectForDeletion = True Else SelectForDeletion = False

        Select Case x
            ' Simple columns store one value per record with no depth split. A delete stores ""
            ' under the same key.
            Case TrackToEdit.GridColumn(1) To TrackToEdit.GridColumn(2)
                If SelectForDeletion Then
                    LithoToEdit.Item("OS") = ""
                Else
                    LithoToEdit.Item("OS") = SelectedItems.Item("OS")
                End If
            Case TrackToEdit.GridColumn(2) To TrackToEdit.GridColumn(3)
                If SelectForDeletion Then
                    LithoToEdit.Item("POR") = ""
                Else
                    LithoToEdit.Item("POR") = SelectedItems.Item("POR")
                End If
            Case TrackToEdit.GridColumn(3) To TrackToEdit.GridColumn(4)
                ' GridLine is the porosity column's width. Together with its start, GridColumn(3),
                ' it lets the called routine place x inside the column. The depth step comes from
                ' the track's own StepSize, not from the caller.
                Dim GridLine As Double = TrackToEdit.GridColumn(4) - TrackToEdit.GridColumn(3)
                UpdatePercentPorosity(LithoToEdit, Depth, x, TrackToEdit.GridColumn(3), GridLine, TrackToEdit.StepSize, SelectedItems)
                ' The above sub is in ModPerPOR

            Case TrackToEdit.GridColumn(4) To TrackToEdit.GridColumn(5)
                ' Matches the branch in GetLithologyStatus. "Lithology" edits the main lithology
                ' through UpdateLithology's half-step split. Any other type is treated as an
                ' accessory whose value is looked up by using the LithologyType string as the key.
                If SelectedItems.Item("LithologyType") = "Lithology" Then
                    If SelectForDeletion Then
                        UpdateLithology(LithoToEdit, Depth, TrackToEdit.StepSize, "")
                    Else
                        UpdateLithology(LithoToEdit, Depth, TrackToEdit.StepSize, SelectedItems.Item("Lithology"))
                    End If
                Else
                    ' The accessory helper receives x together with the column's start and width,
                    ' so the position inside the lithology column is passed on. On delete the
                    ' accessory value is blanked first, so the same call clears instead of
                    ' setting.
                    Dim StartAccs As Double = TrackToEdit.GridColumn(4)
                    Dim AccsLength As Double = TrackToEdit.GridColumn(5) - StartAccs
                    LithologyId = SelectedItems.Item("LithologyType")
                    Dim Accsssory As String = SelectedItems.Item(LithologyId)
                    If SelectForDeletion Then Accsssory = ""
                    UpdateAccessories(LithoToEdit, x, Depth, StartAccs, AccsLength, TrackToEdit.StepSize, Accsssory)
                End If

            Case TrackToEdit.GridColumn(5) To TrackToEdit.GridColumn(6)
                ' GrainSize holds the column's width here, not a grain size. With GridColumn(5) as
                ' the start, it matches the six-part layout that GetLithologyStatus reads, and the
                ' whole SelectedItems is passed on.
                Dim GrainSize As Double = TrackToEdit.GridColumn(6) - TrackToEdit.GridColumn(5)
                UpdateGrainSize(LithoToEdit, Depth, x, TrackToEdit.GridColumn(5), GrainSize, TrackToEdit.StepSize, SelectedItems)

            Case TrackToEdit.GridColumn(6) To TrackToEdit.GridColumn(7)
                ' Round, Sort and Sneider are handled like OS and POR: the selection is copied as
                ' it is, or "" is stored on delete.
                If SelectForDeletion Then
                    LithoToEdit.Item("Round") = ""
                Else
                    LithoToEdit.Item("Round") = SelectedItems.Item("Round")
                End If
            Case TrackToEdit.GridColumn(7) To TrackToEdit.GridColumn(8)
                If SelectForDeletion Then
                    LithoToEdit.Item("Sort") = ""
                Else
                    LithoToEdit.Item("Sort") = SelectedItems.Item("Sort")
                End If
            Case TrackToEdit.GridColumn(8) To TrackToEdit.GridColumn(9)
                If SelectForDeletion Then
                    LithoToEdit.Item("Sneider") = ""
                Else
                    LithoToEdit.Item("Sneider") = SelectedItems.Item("Sneider")
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Splits depth into steps of Stepsize and each step into two halves. Value goes under "ULitho"
    ''' for the first half and "LLitho" for the second. A zero Stepsize is treated as 1 so the
    ''' division cannot fail. Example with Stepsize 1: Depth 103.3 gives y1=103 and writes ULitho,
    ''' while Depth 103.7 writes LLitho.
    ''' </summary>
    Public Sub UpdateLithology(ByVal LithoItem As clsLithoData, ByVal Depth As Double, ByVal Stepsize As Double, ByVal Value As String)
        Dim y1 As Double
        If Stepsize = 0 Then Stepsize = 1
        ' The 0.001 nudge lets a quotient that falls just short of a whole number count as that
        ' number. For example, 0.3/0.1 evaluates to 2.9999999999999996 in floating point and
        ' becomes step 3 rather than 2. Fix truncates toward zero, so for a negative Depth y1 can
        ' lie above Depth. Example: Depth -0.3 with Stepsize 1 gives y1=0, neither Case matches,
        ' and nothing is written.
        y1 = Fix(Depth / Stepsize + 0.001) * Stepsize

        ' The ranges are inclusive and tested in order. So the midpoint (103.5 when Stepsize is 1)
        ' goes to ULitho, and the step's end y1+Stepsize goes to LLitho of this step.
        Select Case Depth
            Case y1 To y1 + 0.5 * Stepsize
                LithoItem.Item("ULitho") = Value
            Case y1 + 0.5 * Stepsize To y1 + Stepsize
                LithoItem.Item("LLitho") = Value
        End Select
    End Sub

    ''' <summary>
    ''' Draws two stacked half-height pattern cells, ULitho first and then LLitho, each given as a
    ''' name or its numeric string code. It returns the name of the last pattern handled.
    ''' Coordinates are inches, offset from Margin horizontally and from y1 vertically, and dy is
    ''' the full cell height. Example: y1=2.0 and dy=0.2 put the ULitho band at 2.0–2.1 and the
    ''' LLitho band at 2.1–2.2. Brush, pen and line width are left as the last pattern set them.
    ''' </summary>
    Public Function DefLithoNET(ByVal objGraphics As IGraphicsObject, ByVal ULitho As String, ByVal LLitho As String, ByVal y1 As Double, ByVal dy As Double, ByVal Margin As Double, ByVal incolor As Boolean) As String
        Dim i As Integer
        Dim count, m, f, xoffset As Double
        Dim Desc As String
        Dim x, y As Double
        Dim ShadeDescription As String
        Dim currentY As Double
        Dim MarginOs As Double
        Dim Pts() As PointF

        ' Desc and ShadeDescription start empty, so the function returns "" when both inputs are
        ' Nothing.
        Desc = ""
        ShadeDescription = ""
        ReDim Pts(7)

        ' Inch units make every literal below, such as the many /90 and /180 fractions, a fraction
        ' of an inch. Margin, y1 and dy must be in inches too.
        objGraphics.DrawingUnits = GraphicsUnit.Inch

        ' Pass 1 draws ULitho and pass 2 draws LLitho. The order decides the return value, because
        ' pass 2 overwrites ShadeDescription whenever LLitho is not Nothing.
        For i = 1 To 2

            Select Case i
                Case 1
                    ' Every pattern draws into the band from currentY - dy to currentY - dy/2.
                    ' Setting currentY = y1 + dy puts pass 1 at y1 to y1+dy/2, and adding dy/2 on
                    ' pass 2 moves it to y1+dy/2 to y1+dy.
                    currentY = y1 + dy
                    Desc = ULitho
                Case 2
                    Desc = LLitho
                    currentY = y1 + dy + dy / 2
            End Select

            ' A Nothing half draws nothing and keeps the other half's ShadeDescription. An empty
            ' string is not Nothing, so it falls to Case Else and resets the result to "".
            If Desc IsNot Nothing Then
                ' Pen, brush, line width and xoffset are reset on each pass because many patterns
                ' change them. Without the reset, the lower half would inherit a width of 2, a
                ' fill colour or an offset from the upper half.
                objGraphics.LineWidth = 1
                objGraphics.LineStyle = DashStyle.Solid
                objGraphics.BrushColor = Color.White
                objGraphics.PenColor = Color.Black
                xoffset = 0

                ' Each Case accepts a pattern name or its number as a whole string, so
                ' "LimestoneMud." needs its trailing period and "01" does not match "1". Most
                ' patterns set ShadeDescription, fill the band with a colour when incolor is True,
                ' and then draw line work at fixed x positions of count/180 inch from Margin.
                Select Case Desc
                    Case "Breccia", "1"
                        ShadeDescription = "Breccia"

                        ' MarginOs insets the start by 1/180 inch, the same inset the colour
                        ' rectangles use. With m = dy/2, the offsets from m*1.25 to m*2 keep every
                        ' fragment between currentY - dy and currentY - 0.625*dy, which is inside
                        ' the band.
                        MarginOs = Margin + 0.005555555555555556
                        m = dy / 2
                        ' Eight segments that close back on their start point outline the first
                        ' fragment, between 5/90 and 10/90 inch from MarginOs. The three groups
                        ' that follow outline further closed fragments near 22/90, 42/90 and 60/90
                        ' inch.
                        objGraphics.Line(MarginOs + 10 / 90, currentY - m * 1.75, MarginOs + 7.5 / 90, currentY - m * 1.75)
                        objGraphics.Line(MarginOs + 7.5 / 90, currentY - m * 1.75, MarginOs + 7.5 / 90, currentY - m * 1.65)
                        objGraphics.Line(MarginOs + 7.5 / 90, currentY - m * 1.65, MarginOs + 5 / 90, currentY - m * 1.65)
                        objGraphics.Line(MarginOs + 5 / 90, currentY - m * 1.65, MarginOs + 5 / 90, currentY - m * 1.5)
                        objGraphics.Line(MarginOs + 5 / 90, currentY - m * 1.5, MarginOs + 6.5 / 90, currentY - m * 1.5)
                        objGraphics.Line(MarginOs + 6.5 / 90, currentY - m * 1.5, MarginOs + 6.5 / 90, currentY - m * 1.25)
                        objGraphics.Line(MarginOs + 6.5 / 90, currentY - m * 1.25, MarginOs + 10 / 90, currentY - m * 1.25)
                        objGraphics.Line(MarginOs + 10 / 90, currentY - m * 1.25, MarginOs + 10 / 90, currentY - m * 1.75)

                        objGraphics.Line(MarginOs + 22.5 / 90, currentY - m * 1.66, MarginOs + 21.5 / 90, currentY - m * 1.5)
                        objGraphics.Line(MarginOs + 21.5 / 90, currentY - m * 1.5, MarginOs + 22.5 / 90, currentY - m * 1.5)
                        objGraphics.Line(MarginOs + 22.5 / 90, currentY - m * 1.5, MarginOs + 22.5 / 90, currentY - m * 1.3)
                        objGraphics.Line(MarginOs + 22.5 / 90, currentY - m * 1.3, MarginOs + 23.5 / 90, currentY - m * 1.4)
                        objGraphics.Line(MarginOs + 23.5 / 90, currentY - m * 1.4, MarginOs + 26 / 90, currentY - m * 1.3)
                        objGraphics.Line(MarginOs + 26 / 90, currentY - m * 1.3, MarginOs + 25 / 90, currentY - m * 1.4)
                        objGraphics.Line(MarginOs + 25 / 90, currentY - m * 1.4, MarginOs + 26 / 90, currentY - m * 1.5)
                        objGraphics.Line(MarginOs + 26 / 90, currentY - m * 1.5, MarginOs + 22.5 / 90, currentY - m * 1.66)

                        objGraphics.Line(MarginOs + 42.5 / 90, currentY - m * 1.75, MarginOs + 40 / 90, currentY - m * 2)
                        objGraphics.Line(MarginOs + 40 / 90, currentY - m * 2, MarginOs + 37.5 / 90, currentY - m * 1.5)
                        objGraphics.Line(MarginOs + 37.5 / 90, currentY - m * 1.5, MarginOs + 41.5 / 90, currentY - m * 1.5)
                        objGraphics.Line(MarginOs + 41.5 / 90, currentY - m * 1.5, MarginOs + 42.5 / 90, currentY - m * 1.6)
                        objGraphics.Line(MarginOs + 42.5 / 90, currentY - m * 1.6, MarginOs + 43.5 / 90, currentY - m * 1.4)
                        objGraphics.Line(MarginOs + 43.5 / 90, currentY - m * 1.4, MarginOs + 45.5 / 90, currentY - m * 1.6)
                        objGraphics.Line(MarginOs + 45.5 / 90, currentY - m * 1.6, MarginOs + 42.5 / 90, currentY - m * 1.75)

                        objGraphics.Line(MarginOs + 60 / 90, currentY - m * 1.7, MarginOs + 57.5 / 90, currentY - m * 1.75)
                        objGraphics.Line(MarginOs + 57.5 / 90, currentY - m * 1.75, MarginOs + 57.5 / 90, currentY - m * 1.5)
                        objGraphics.Line(MarginOs + 57.5 / 90, currentY - m * 1.5, MarginOs + 60 / 90, currentY - m * 1.5)
                        objGraphics.Line(MarginOs + 60 / 90, currentY - m * 1.5, MarginOs + 60 / 90, currentY - m * 1.4)
                        objGraphics.Line(MarginOs + 60 / 90, currentY - m * 1.4, MarginOs + 62.5 / 90, currentY - m * 1.4)
                        objGraphics.Line(MarginOs + 62.5 / 90, currentY - m * 1.4, MarginOs + 64 / 90, currentY - m * 1.6)
                        objGraphics.Line(MarginOs + 64 / 90, currentY - m * 1.6, MarginOs + 60 / 90, currentY - m * 1.7)

                    Case "Conglomerate", "2"
                        ShadeDescription = "Conglomerate"
                        ' Here xoffset is in inches, unlike the count-based patterns. The upper
                        ' row shifts by -3.5/90 and the lower row by 5/90, so the circles of the
                        ' two halves do not line up.
                        xoffset = -3.5 / 90
                        If i = 2 Then xoffset = 5 / 90

                        objGraphics.LineWidth = 1
                        objGraphics.PenColor = Color.Black
                        objGraphics.BrushColor = Color.White

                        ' four circles
                        objGraphics.Circle(Margin + xoffset + 5 / 18 - 0.25 * dy, currentY - 0.75 * dy - 0.25 * dy, Margin + xoffset + 5 / 18 + 0.25 * dy, currentY - 0.75 * dy + 0.25 * dy, 0, 360, True)
                        ' Each BrushColor change applies to the next Circle call. With incolor the
                        ' first circle stays white and the next three use yellow, red and cyan;
                        ' without it all four stay white. Each circle has radius dy/4 around
                        ' currentY - 0.75*dy, the middle of the band.
                        If incolor Then objGraphics.BrushColor = Color.Yellow
                        objGraphics.Circle(Margin + xoffset + 16 / (90 * 2) - 0.25 * dy, currentY - 0.75 * dy - 0.25 * dy, Margin + xoffset + 16 / (90 * 2) + 0.25 * dy, currentY - 0.75 * dy + 0.25 * dy, 0, 360, True)
                        If incolor Then objGraphics.BrushColor = Color.Red
                        objGraphics.Circle(Margin + xoffset + 42 / 90 - 0.25 * dy, currentY - 0.75 * dy - 0.25 * dy, Margin + xoffset + 42 / 90 + 0.25 * dy, currentY - 0.75 * dy + 0.25 * dy, 0, 360, True)
                        If incolor Then objGraphics.BrushColor = Color.Cyan
                        objGraphics.Circle(Margin + xoffset + 59 / 90 - 0.25 * dy, currentY - 0.75 * dy - 0.25 * dy, Margin + xoffset + 59 / 90 + 0.25 * dy, currentY - 0.75 * dy + 0.25 * dy, 0, 360, True)

                        'pebble
                        objGraphics.LineWidth = 2
                        ' At line width 2, five segments trace an open outline reaching dy/10
                        ' either side of the first circle's centre. Two PSet dots follow near the
                        ' second circle's centre at 16/180 inch.
                        objGraphics.Line(Margin + xoffset + 5 / 18 - dy / 10, currentY - 0.75 * dy + dy / 10, _
                        Margin + xoffset + 5 / 18 - dy / 10, currentY - dy * 3 / 4)
                        objGraphics.Line(Margin + xoffset + 5 / 18 - dy / 10, currentY - dy * 3 / 4, _
                            Margin + xoffset + 5 / 18 - dy / 20, currentY - dy * 3 / 4 - dy / 10)
                        objGraphics.Line(Margin + xoffset + 5 / 18 - dy / 20, currentY - dy * 3 / 4 - dy / 10, _
                        Margin + xoffset + 5 / 18 + dy / 20, currentY - dy * 3 / 4 - dy / 10)
                        objGraphics.Line(Margin + xoffset + 5 / 18 + dy / 20, currentY - dy * 3 / 4 - dy / 10, _
                        Margin + xoffset + 5 / 18 + dy / 10, currentY - dy * 3 / 4)
                        objGraphics.Line(Margin + xoffset + 5 / 18 + dy / 10, currentY - dy * 3 / 4, _
                        Margin + xoffset + 5 / 18 + dy / 10, currentY - dy * 3 / 4 + dy / 10)
                        objGraphics.PSet(Margin + xoffset + 16 / (2 * 90), currentY - dy * 3 / 4 - dy / 10)
                        objGraphics.PSet(Margin + xoffset + 16 / (2 * 90) - dy / 10, currentY - dy * 3 / 4 - 0.2 * dy / 10)

                        'x in circles
                        objGraphics.Line(Margin + xoffset + 42 / 90 - dy / 10, currentY - dy * 3 / 4 + dy / 8, _
                        Margin + xoffset + 42 / 90 + dy / 10, currentY - dy * 3 / 4 - dy / 8)
                        objGraphics.Line(Margin + xoffset + 59 / 90 - dy / 15, currentY - dy * 3 / 4 + dy / 8, _
                        Margin + xoffset + 59 / 90 - dy / 15, currentY - dy * 3 / 4 - dy / 8)

                    Case "Sandstone", "3"
                        ShadeDescription = "Sandstone"
                        ' For the count-based patterns xoffset is in 1/180-inch units, and 17 is
                        ' half the 34-unit step, so the lower row falls midway between the upper
                        ' row's dots. Example: pass 1 puts dots at 15, 49, 83 and 117. Pass 2 puts
                        ' them at 32, 66 and 100, since 134 exceeds 117.
                        If i = 2 Then xoffset = 17
                        If incolor Then
                            ' The colour fill spans Margin + 1/180 to Margin + 7/9 inch (140/180),
                            ' the same rectangle every coloured pattern uses. It is drawn before
                            ' the line work so the marks stay visible on top.
                            objGraphics.BrushColor = Color.Yellow
                            objGraphics.Rectangle(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy / 2, True)
                        End If
                        objGraphics.LineWidth = 2

                        For count = 15 + xoffset To 117 Step 34
                            objGraphics.PSet(Margin + count / 180, currentY - dy * 3 / 4)
                        Next count
                    Case "Siltstone", "4"
                        ShadeDescription = "Siltstone"
                        If i = 2 Then xoffset = 17
                        If incolor Then
                            objGraphics.BrushColor = Color.FromArgb(255, 250, 131, 17)
                            objGraphics.Rectangle(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy / 2, True)
                        End If
                        objGraphics.LineWidth = 2

                        ' Each step draws two pairs of adjacent dots, one at count and count+1 and
                        ' one at count+6 and count+7. Pass 1 steps through 12, 46, 80 and 114;
                        ' pass 2 through 29, 63 and 97.
                        For count = 12 + xoffset To 114 Step 34
                            objGraphics.PSet(Margin + count / 180, currentY - dy * 3 / 4)
                            objGraphics.PSet(Margin + (count + 1) / 180, currentY - dy * 3 / 4)
                            objGraphics.PSet(Margin + (count + 6) / 180, currentY - dy * 3 / 4)
                            objGraphics.PSet(Margin + (count + 7) / 180, currentY - dy * 3 / 4)
                        Next count

                    Case "ShaleMedium", "5"
                        ShadeDescription = "ShaleMedium"

                        If incolor Then
                            objGraphics.BrushColor = Color.FromArgb(255, 197, 197, 197)
                            objGraphics.Rectangle(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy / 2, True)
                        End If

                        ' The shale variants draw one horizontal line dy/8 inside the band's
                        ' currentY - dy edge. They differ by where it starts and how long it is (0
                        ' to 2/5 inch here) and by fill colour; ShaleMedium and ShaleDark share
                        ' the same grey, so only the length tells them apart.
                        objGraphics.Line(Margin, currentY - dy * 7 / 8, Margin + 2 / 5, currentY - dy * 7 / 8)

                    Case "ShaleBlack", "6"
                        ShadeDescription = "ShaleBlack"

                        If incolor Then
                            objGraphics.BrushColor = Color.FromArgb(255, 185, 185, 185)
                            objGraphics.Rectangle(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy / 2, True)
                        End If

                        ' ShaleBlack breaks its line at a different place in each half: roughly
                        ' 0.533–0.6 inch in the upper half and 0.11–0.2 inch in the lower. This
                        ' keeps the two halves distinguishable.
                        If i = 1 Then
                            objGraphics.Line(Margin, currentY - dy * 7 / 8, Margin + 0.533, currentY - dy * 7 / 8)
                            objGraphics.Line(Margin + 0.6, currentY - dy * 7 / 8, Margin + 0.77, currentY - dy * 7 / 8)
                        Else
                            objGraphics.Line(Margin, currentY - dy * 7 / 8, Margin + 0.11, currentY - dy * 7 / 8)
                            objGraphics.Line(Margin + 0.2, currentY - dy * 7 / 8, Margin + 0.77, currentY - dy * 7 / 8)
                        End If

                    Case "ShaleLight", "7"
                        ShadeDescription = "ShaleLight"

                        If incolor Then
                            objGraphics.BrushColor = Color.FromArgb(255, 210, 210, 210)
                            objGraphics.Rectangle(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy / 2, True)
                        End If

                        objGraphics.Line(Margin, currentY - dy * 7 / 8, Margin + 0.288, currentY - dy * 7 / 8)

                    Case "ShaleDark", "8"
                        ShadeDescription = "ShaleDark"

                        If incolor Then
                            objGraphics.BrushColor = Color.FromArgb(255, 197, 197, 197)
                            objGraphics.Rectangle(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy / 2, True)
                        End If

                        objGraphics.Line(Margin, currentY - dy * 7 / 8, Margin + 0.58, currentY - dy * 7 / 8)

                    Case "ShaleColored", "9"
                        ShadeDescription = "ShaleColored"

                        If incolor Then
                            objGraphics.BrushColor = Color.Green
                            objGraphics.Rectangle(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy / 2, True)
                        End If

                        ' ShaleColored, ShaleBrown and ShaleRed draw the same line from 2/5 to
                        ' 0.77 inch and differ only in fill colour, so they look identical without
                        ' incolor.
                        objGraphics.Line(Margin + 2 / 5, currentY - dy * 7 / 8, Margin + 0.77, currentY - dy * 7 / 8)

                    Case "ShaleBrown", "10"
                        ShadeDescription = "ShaleBrown"

                        If incolor Then
                            objGraphics.BrushColor = Color.FromArgb(255, 160, 100, 0)
                            objGraphics.Rectangle(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy / 2, True)
                        End If

                        objGraphics.Line(Margin + 2 / 5, currentY - dy * 7 / 8, Margin + 0.77, currentY - dy * 7 / 8)

                    Case "ShaleRed", "11"
                        ShadeDescription = "ShaleRed"

                        If incolor Then
                            objGraphics.BrushColor = Color.Red
                            objGraphics.Rectangle(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy / 2, True)
                        End If

                        objGraphics.Line(Margin + 2 / 5, currentY - dy * 7 / 8, Margin + 0.77, currentY - dy * 7 / 8)

                    Case "ClaystoneGrey", "12"
                        ShadeDescription = "ClaystoneGrey"

                        If incolor Then
                            objGraphics.BrushColor = Color.FromArgb(255, 128, 128, 255)
                            objGraphics.Rectangle(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy / 2, True)
                        End If

                        ' count is reused here as a vertical spacing of dy/8. Rows at dy/8, 2dy/8
                        ' and 3dy/8 past currentY - dy stay inside the dy/2-high band. f takes 12,
                        ' 32 and 52 (72 passes 62), giving three dashes 15/180 inch long in each
                        ' row.
                        count = dy / 8

                        For k = 1 To 3
                            For f = 12 To 62 Step 20
                                objGraphics.Line(Margin + f / 180, currentY - dy + k * count, Margin + (f + 15) / 180, currentY - dy + k * count)
                            Next f
                        Next k

                    Case "ClaystoneColored", "13"
                        ShadeDescription = "ClaystoneColored"

                        If incolor Then
                            objGraphics.BrushColor = Color.Green
                            objGraphics.Rectangle(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy / 2, True)
                        End If

                        count = dy / 8

                        For k = 1 To 3
                            ' ClaystoneColored and ClaystoneBrown place their dashes at 82, 102
                            ' and 122, further right than the grey claystone's. The two differ
                            ' only in fill colour.
                            For f = 82 To 132 Step 20
                                objGraphics.Line(Margin + f / 180, currentY - dy + k * count, Margin + (f + 15) / 180, currentY - dy + k * count)
                            Next f
                        Next k

                    Case "ClaystoneBrown", "14"
                        ShadeDescription = "ClaystoneBrown"

                        If incolor Then
                            objGraphics.BrushColor = Color.FromArgb(255, 160, 100, 0)
                            objGraphics.Rectangle(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy / 2, True)
                        End If

                        count = dy / 8

                        For k = 1 To 3
                            For f = 82 To 132 Step 20
                                objGraphics.Line(Margin + f / 180, currentY - dy + k * count, Margin + (f + 15) / 180, currentY - dy + k * count)
                            Next f
                        Next k


                    Case "Bentonite", "15"
                        ShadeDescription = "Bentonite"
                        Dim j As Double
                        j = 0
                        ' Two parallel sine waves, with amplitude dy/6 and a period of 135 count
                        ' units, are drawn segment by segment. Each segment runs from the previous
                        ' y, held in j, to the new y, and every tenth count a vertical tick joins
                        ' the waves. j starts at 0, so the first segment begins on each wave's
                        ' centre line.
                        For count = 5 To 141
                            y = dy / 6 * Math.Sin(2 * 3.141592 * count / 135)
                            objGraphics.Line(Margin + count / 180, currentY - dy / 2 - dy * 2 / 6 + j, Margin + (count + 1) / 180, currentY - dy / 2 - dy * 2 / 6 + y)
                            objGraphics.Line(Margin + count / 180, currentY - dy / 2 - dy * 1 / 6 + j, Margin + (count + 1) / 180, currentY - dy / 2 - dy * 1 / 6 + y)
                            If count Mod 10 = 0 Then objGraphics.Line(Margin + count / 180, currentY - dy / 2 - dy * 2 / 6 + j, Margin + count / 180, currentY - dy / 2 - dy * 1 / 6 + j)
                            j = y
                        Next

                    Case "ChertLight", "16"
                        ShadeDescription = "ChertLight"
                        ' Here xoffset is in inches: 0.075 is half the 0.15 step. Pass 1 starts
                        ' triangles at x = 0.05, 0.2, 0.35, 0.5 and 0.65; pass 2 at 0.125, 0.275,
                        ' 0.425 and 0.575, since 0.725 exceeds 0.7. x is the local Double, reused
                        ' as the loop variable. Each triangle has a 0.05-inch base set 0.05 inch
                        ' in from currentY - dy, with its apex on that edge.
                        If i = 2 Then xoffset = 0.075
                        For x = 0.05 + xoffset To 0.7 Step 1.5 / 10
                            objGraphics.Line(Margin + x, currentY - dy + 0.05, Margin + x + 0.05, currentY - dy + 0.05)
                            objGraphics.Line(Margin + x + 0.05, currentY - dy + 0.05, Margin + x + 0.025, currentY - dy)
                            objGraphics.Line(Margin + x + 0.025, currentY - dy, Margin + x, currentY - dy + 0.05)
                        Next x

                    Case "ChertDark", "17"
                        ShadeDescription = "ChertDark"
                        If i = 2 Then xoffset = 0.075
                        ' Each solid triangle is built from ten pairs of vertical strokes spaced
                        ' 1/360 inch apart, mirrored around the stroke at 9/360, with heights up
                        ' to 18/360 inch. m and f are reused as counter and spacing, so their
                        ' earlier values do not matter. This loop variable already includes
                        ' Margin, unlike ChertLight's.
                        For x = 0.05 + Margin + xoffset To 0.7 + Margin Step 1.5 / 10
                            f = 1 / 360
                            For m = 0 To 9
                                objGraphics.Line(x + m * f, currentY - dy - 2 * m * f + 0.05, x + m * f, currentY - dy + 0.05)
                                objGraphics.Line(x + (18 - m) * f, currentY - dy - 2 * m * f + 0.05, x + (18 - m) * f, currentY - dy + 0.05)
                            Next m
                        Next x

                    Case "MarlstoneCalcareous", "18"
                        ShadeDescription = "MarlstoneCalcareous"
                        objGraphics.BrushColor = Color.White
                        If incolor Then
                            objGraphics.BrushColor = Color.FromArgb(255, 197, 197, 197)
                            objGraphics.Rectangle(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy / 2, True)
                        End If
                        If i = 2 Then xoffset = 17
                        ' Each step draws a bar 15/180 inch wide at currentY - dy + 1/50, with two
                        ' legs down to currentY - dy/2. In the calcareous variant the legs are
                        ' vertical at count+5 and count+10; the dolomitic variant below shifts
                        ' their lower ends back 5 units. Pass 1 starts at 9, 43, 77 and 111; pass
                        ' 2 at 26, 60 and 94.
                        For count = 9 + xoffset To 111 Step 34
                            objGraphics.Line(Margin + count / 180, currentY - dy + 1 / 50, Margin + (count + 15) / 180, currentY - dy + 1 / 50)
                            objGraphics.Line(Margin + (count + 5) / 180, currentY - dy + 1 / 50, Margin + (count + 5) / 180, currentY - dy / 2)
                            objGraphics.Line(Margin + (count + 10) / 180, currentY - dy + 1 / 50, Margin + (count + 10) / 180, currentY - dy / 2)
                        Next count

                    Case "MarlstoneDolomitic", "19"
                        ShadeDescription = "MarlstoneDolomitic"

                        objGraphics.BrushColor = Color.White
                        If incolor Then
                            objGraphics.BrushColor = Color.FromArgb(255, 197, 197, 197)
                            objGraphics.Rectangle(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy / 2, True)
                        End If
                        If i = 2 Then xoffset = 17
                        For count = 9 + xoffset To 111 Step 34
                            objGraphics.Line(Margin + count / 180, currentY - dy + 1 / 50, Margin + (count + 15) / 180, currentY - dy + 1 / 50)
                            objGraphics.Line(Margin + (count + 5) / 180, currentY - dy + 1 / 50, Margin + (count + 0) / 180, currentY - dy / 2)
                            objGraphics.Line(Margin + (count + 10) / 180, currentY - dy + 1 / 50, Margin + (count + 5) / 180, currentY - dy / 2)
                        Next count


                    Case "LimestoneMud.", "20"
                        ShadeDescription = "LimestoneMud."
                        objGraphics.BrushColor = Color.White
                        If incolor Then
                            objGraphics.BrushColor = Color.FromArgb(255, 0, 195, 195)
                            objGraphics.Rectangle(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy / 2, True)
                        End If
                        If i = 2 Then xoffset = 17
                        ' Vertical ticks at 4, 38, 72 and 106 on pass 1 and at 21, 55, 89 and 123
                        ' on pass 2 sit between the two edge lines drawn next. LimestoneMud. and
                        ' LimestoneGrain. share this exact line work and differ only in fill
                        ' colour.
                        For count = 4 + xoffset To 137 Step 34
                            objGraphics.Line(Margin + count / 180, currentY - dy / 2, Margin + count / 180, currentY - dy)
                        Next count
                        ' These two lines outline the band's currentY - dy/2 and currentY - dy
                        ' edges across the full width, from 1/180 to 7/9 inch.
                        objGraphics.Line(Margin + 0.005555555555555556, currentY - dy / 2, Margin + 7 / 9, currentY - dy / 2)
                        objGraphics.Line(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy)


                    Case "LimestoneGrain.", "21"
                        ShadeDescription = "LimestoneGrain."
                        objGraphics.BrushColor = Color.White
                        If incolor Then
                            objGraphics.BrushColor = Color.FromArgb(255, 100, 255, 255)
                            objGraphics.Rectangle(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy / 2, True)
                        End If
                        If i = 2 Then xoffset = 17
                        For count = 4 + xoffset To 137 Step 34
                            objGraphics.Line(Margin + count / 180, currentY - dy / 2, Margin + count / 180, currentY - dy)
                        Next count
                        objGraphics.Line(Margin + 0.005555555555555556, currentY - dy / 2, Margin + 7 / 9, currentY - dy / 2)
                        objGraphics.Line(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy)

                    Case "DolomitePrimary", "22"
                        ShadeDescription = "DolomitePrimary"
                        objGraphics.BrushColor = Color.White
                        If incolor Then
                            objGraphics.BrushColor = Color.FromArgb(255, 255, 128, 255)
                            objGraphics.Rectangle(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy / 2, True)
                        End If
                        If i = 2 Then xoffset = 17
                        For count = 4 + xoffset To 137 Step 34
                            ' The ticks slant, running from count - 3 on the currentY - dy/2 edge
                            ' to count + 3 on the currentY - dy edge.
                            objGraphics.Line(Margin + (count - 3) / 180, currentY - dy / 2, Margin + (count + 3) / 180, currentY - dy)
                        Next count
                        objGraphics.Line(Margin + 0.005555555555555556, currentY - dy / 2, Margin + 7 / 9, currentY - dy / 2)
                        objGraphics.Line(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy)

                    Case "DolomiteSecondary", "23"
                        ShadeDescription = "DolomiteSecondary"
                        If incolor Then
                            objGraphics.BrushColor = Color.FromArgb(255, 127, 64, 127)
                            objGraphics.Rectangle(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy / 2, True)
                        End If
                        ' No per-half offset is used. With a step of 68, only 27 and 95 fit under
                        ' 127, giving two long slanted strokes 20/180 inch wide.
                        For count = 27 To 127 Step 68
                            objGraphics.Line(Margin + count / 180, currentY - dy / 2, Margin + (count + 20) / 180, currentY - dy)
                        Next count
                        objGraphics.Line(Margin + 0.005555555555555556, currentY - dy / 2, Margin + 7 / 9, currentY - dy / 2)
                        objGraphics.Line(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy)

                    Case "Siderite", "24"
                        ShadeDescription = "Siderite"
                        If incolor Then
                            objGraphics.BrushColor = Color.FromArgb(255, 128, 64, 0)
                            objGraphics.Rectangle(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy / 2, True)
                        End If
                        ' Three strokes at 7, 60 and 113 slant the opposite way to the dolomite
                        ' ticks, running from the currentY - dy edge to the currentY - dy/2 edge.
                        For count = 7 To 127 Step 53
                            objGraphics.Line(Margin + count / 180, currentY - dy, Margin + (count + 15) / 180, currentY - dy / 2)
                        Next count
                        objGraphics.Line(Margin + 0.005555555555555556, currentY - dy / 2, Margin + 7 / 9, currentY - dy / 2)
                        objGraphics.Line(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy)

                    Case "AnhydritePrimary", "25"
                        ShadeDescription = "AnhydritePrimary"
                        If incolor Then
                            objGraphics.BrushColor = Color.FromArgb(255, 140, 80, 0)
                            objGraphics.Rectangle(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy / 2, True)
                        End If
                        ' Nine diagonals start at 2, 17, … up to 122, each 15 units wide, the same
                        ' as the step. Each stroke's far end therefore shares its x with the next
                        ' stroke's start, and the parallel strokes cover the band without gaps.
                        For count = 2 To 122 Step 15
                            objGraphics.Line(Margin + count / 180, currentY - dy / 2, Margin + (count + 15) / 180, currentY - dy)
                        Next count

                    Case "AnhydriteSecondary", "26"
                        ShadeDescription = "AnhydriteSecondary"
                        If incolor Then
                            objGraphics.BrushColor = Color.FromArgb(255, 140, 80, 0)
                            objGraphics.Rectangle(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy / 2, True)
                        End If
                        ' A step of 20 from 7 gives six strokes, 7 to 107, since 127 exceeds 126.
                        ' Each is 20/180 inch wide, so they meet end to start in the same way as
                        ' the primary anhydrite but with wider spacing.
                        For count = 7 To 126 Step 20
                            objGraphics.Line(Margin + count / 180, currentY - dy / 2, Margin + (count + 20) / 180, currentY - dy)
                        Next count

                    Case "Gypsum", "27"
                        ShadeDescription = "Gypsum"
                        If incolor Then
                            objGraphics.BrushColor = Color.FromArgb(255, 0, 0, 175)
                            objGraphics.Rectangle(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy / 2, True)
                        End If
                        ' Gypsum reuses the AnhydritePrimary positions with the slant reversed.
                        For count = 2 To 122 Step 15
                            objGraphics.Line(Margin + count / 180, currentY - dy, Margin + (count + 15) / 180, currentY - dy / 2)
                        Next count

                    Case "Salt", "28"
                        ShadeDescription = "Salt"
                        If incolor Then
                            objGraphics.BrushColor = Color.FromArgb(255, 0, 128, 0)
                            objGraphics.Rectangle(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy / 2, True)
                        End If
                        ' Salt, Sylvite, Carnallite and Halite share this line work: two edge
                        ' lines and twenty vertical strokes at 1, 8, … up to 134. They differ only
                        ' in fill colour, so they look the same without incolor.
                        objGraphics.Line(Margin + 0.005555555555555556, currentY - dy / 2, Margin + 7 / 9, currentY - dy / 2)
                        objGraphics.Line(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy)
                        For count = 1 To 140 Step 7
                            objGraphics.Line(Margin + count / 180, currentY - dy, Margin + count / 180, currentY - dy / 2)
                        Next count

                    Case "Sylvite", "29"
                        ShadeDescription = "Sylvite"
                        If incolor Then
                            objGraphics.BrushColor = Color.FromArgb(255, 255, 0, 255)
                            objGraphics.Rectangle(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy / 2, True)
                        End If
                        objGraphics.Line(Margin + 0.005555555555555556, currentY - dy / 2, Margin + 7 / 9, currentY - dy / 2)
                        objGraphics.Line(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy)
                        For count = 1 To 140 Step 7
                            objGraphics.Line(Margin + count / 180, currentY - dy, Margin + count / 180, currentY - dy / 2)
                        Next count

                    Case "Carnallite", "30"
                        ShadeDescription = "Carnallite"
                        If incolor Then
                            objGraphics.BrushColor = Color.FromArgb(255, 255, 0, 0)
                            objGraphics.Rectangle(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy / 2, True)
                        End If
                        objGraphics.Line(Margin + 0.005555555555555556, currentY - dy / 2, Margin + 7 / 9, currentY - dy / 2)
                        objGraphics.Line(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy)
                        For count = 1 To 140 Step 7
                            objGraphics.Line(Margin + count / 180, currentY - dy, Margin + count / 180, currentY - dy / 2)
                        Next count

                    Case "Halite", "31"
                        ShadeDescription = "Halite"
                        If incolor Then
                            objGraphics.BrushColor = Color.FromArgb(255, 128, 255, 128)
                            objGraphics.Rectangle(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy / 2, True)
                        End If
                        objGraphics.Line(Margin + 0.005555555555555556, currentY - dy / 2, Margin + 7 / 9, currentY - dy / 2)
                        objGraphics.Line(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy)
                        For count = 1 To 140 Step 7
                            objGraphics.Line(Margin + count / 180, currentY - dy, Margin + count / 180, currentY - dy / 2)
                        Next count

                    Case "Coal", "32"
                        ShadeDescription = "Coal"

                        ' Coal fills the band black whatever incolor says and adds no line work.
                        objGraphics.BrushColor = Color.Black
                        objGraphics.Rectangle(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy / 2, True)

                    Case "CoalIbd.", "33"
                        ShadeDescription = "CoalIbd."
                        objGraphics.BrushColor = Color.Black
                        ' Two black bars fill a strip from dy/12 to dy/4 inside the currentY - dy
                        ' edge. One runs from 3.5/90 to 13/45 inch and the other from 41/90 to 7/9
                        ' inch.
                        objGraphics.Rectangle(Margin + 3.5 / 90, currentY - dy + 0.5 * dy / 6, Margin + 13 / 45, currentY - dy + 1.5 * dy / 6, True)
                        objGraphics.Rectangle(Margin + 41 / 90, currentY - dy + 0.5 * dy / 6, Margin + 7 / 9, currentY - dy + 1.5 * dy / 6, True)


                    Case "IgneousBasic", "34"
                        ShadeDescription = "IgneousBasic"

                        If incolor Then
                            objGraphics.BrushColor = Color.FromArgb(255, 210, 0, 0)
                            objGraphics.Rectangle(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy / 2, True)
                        End If

                        ' Twelve X marks at 1, 12, … up to 122, each 10/180 inch wide, span the
                        ' full height of the band.
                        For count = 1 To 132 Step 11
                            objGraphics.Line(Margin + count / 180, currentY - dy / 2, Margin + (count + 10) / 180, currentY - dy)
                            objGraphics.Line(Margin + count / 180, currentY - dy, Margin + (count + 10) / 180, currentY - dy / 2)
                        Next count

                    Case "IgneousAcidic", "35"
                        ShadeDescription = "IgneousAcidic"

                        If incolor Then
                            objGraphics.BrushColor = Color.FromArgb(255, 210, 0, 0)
                            objGraphics.Rectangle(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy / 2, True)
                        End If

                        ' Six wider Xs at 10 to 110 are followed by a line through the band's
                        ' middle at currentY - 3dy/4 and seven small rectangles at 14 to 134,
                        ' between 5dy/6 and 4dy/6. No BrushColor change comes before those
                        ' rectangles, so they use red when incolor is set and otherwise the white
                        ' set at the start of the pass.
                        For count = 10 To 120 Step 20
                            objGraphics.Line(Margin + count / 180, currentY - dy / 2, Margin + (count + 20) / 180, currentY - dy)
                            objGraphics.Line(Margin + count / 180, currentY - dy, Margin + (count + 20) / 180, currentY - dy / 2)
                        Next count

                        objGraphics.Line(Margin + 4 / 90, currentY - 3 * dy / 4, Margin + 7 / 9, currentY - 3 * dy / 4)

                        For count = 14 To 134 Step 20
                            objGraphics.Rectangle(Margin + count / 180, currentY - 5 * dy / 6, Margin + (count + 7) / 180, currentY - 4 * dy / 6, True)
                        Next

                    Case "Tuff", "36"
                        ShadeDescription = "Tuff"
                        If incolor Then
                            objGraphics.BrushColor = Color.FromArgb(255, 210, 0, 0)
                            objGraphics.Rectangle(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy / 2, True)
                        End If
                        ' xoffset 15 is half of the 30 step, so the lower half's marks sit between
                        ' the upper ones: pass 1 at 8, 38, 68, 98 and 128, pass 2 at 23, 53, 83
                        ' and 113. Each mark is a V 10/180 inch wide, drawn from the currentY - dy
                        ' edge to the currentY - dy/2 edge and back. WeldedTuff adds a stroke down
                        ' its middle.
                        If i = 2 Then xoffset = 15
                        For count = 8 + xoffset To 140 Step 30
                            objGraphics.Line(Margin + count / 180, currentY - dy, Margin + (count + 5) / 180, currentY - dy / 2)
                            objGraphics.Line(Margin + (count + 5) / 180, currentY - dy / 2, Margin + (count + 10) / 180, currentY - dy)
                        Next count

                    Case "WeldedTuff", "37"
                        ShadeDescription = "WeldedTuff"
                        If incolor Then
                            objGraphics.BrushColor = Color.FromArgb(255, 210, 0, 0)
                            objGraphics.Rectangle(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy / 2, True)
                        End If
                        If i = 2 Then xoffset = 15
                        For count = 8 + xoffset To 140 Step 30
                            objGraphics.Line(Margin + count / 180, currentY - dy, Margin + (count + 5) / 180, currentY - dy / 2)
                            objGraphics.Line(Margin + (count + 5) / 180, currentY - dy / 2, Margin + (count + 10) / 180, currentY - dy)
                            objGraphics.Line(Margin + (count + 5) / 180, currentY - dy, Margin + (count + 5) / 180, currentY - dy / 2)
                        Next count


                    Case "Metamorphic", "38"
                        ShadeDescription = "Metamorphic"
                        If incolor Then
                            objGraphics.BrushColor = Color.FromArgb(255, 210, 0, 0)
                            objGraphics.Rectangle(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy / 2, True)
                        End If
                        ' x steps through 0.05, 0.2, 0.35, 0.5 and 0.65. At each step, a pair of
                        ' concentric arcs of radius 0.04 and 0.02 inch is centred on the currentY
                        ' - dy/2 edge. A second pair, 0.08 inch further along and using different
                        ' angle arguments, is centred on the currentY - dy edge.
                        For x = 0.05 To 0.75 Step 0.9 / 6
                            objGraphics.Circle(Margin + 0 + x - 0.04, currentY - dy / 2 - 0.04, Margin + 0 + x + 0.04, currentY - dy / 2 + 0.04, 180, 180, False)
                            objGraphics.Circle(Margin + 0 + x - 0.02, currentY - dy / 2 - 0.02, Margin + 0 + x + 0.02, currentY - dy / 2 + 0.02, 180, 180, False)
                            objGraphics.Circle(Margin + 0 + x + 0.08 - 0.04, currentY - dy - 0.04, Margin + 0 + x + 0.08 + 0.04, currentY - dy + 0.04, 360, 180, False)
                            objGraphics.Circle(Margin + 0 + x + 0.08 - 0.02, currentY - dy - 0.02, Margin + 0 + x + 0.08 + 0.02, currentY - dy + 0.02, 360, 180, False)
                        Next x

                    Case "Karst", "39"
                        ShadeDescription = "Karst"
                        ' With m = dy/10, 5m is half the cell, so the first run of segments
                        ' follows the currentY - dy edge, and its 6m point lies dy/10 outside the
                        ' band. f = 7/90 makes 10f reach 7/9 inch, the same far end as the colour
                        ' fills. The lines after that run add courses at 2m and 4m and short
                        ' uprights between them.
                        m = dy / 10
                        f = 7 / 90
                        objGraphics.Line(Margin + 0.005555555555555556, currentY - dy / 2 - 5 * m, Margin + 0.005555555555555556 + f, currentY - dy / 2 - 6 * m)
                        objGraphics.Line(Margin + 0.005555555555555556 + f, currentY - dy / 2 - 6 * m, Margin + 0.005555555555555556 + 2 * f, currentY - dy / 2 - 5 * m)
                        objGraphics.Line(Margin + 0.005555555555555556 + 2 * f, currentY - dy / 2 - 5 * m, Margin + 0.005555555555555556 + 3 * f, currentY - dy / 2 - 5 * m)
                        objGraphics.Line(Margin + 0.005555555555555556 + 3 * f, currentY - dy / 2 - 5 * m, Margin + 0.005555555555555556 + 4 * f, currentY - dy / 2 - 5 * m)
                        objGraphics.Line(Margin + 0.005555555555555556 + 4 * f, currentY - dy / 2 - 5 * m, Margin + 0.005555555555555556 + 5 * f, currentY - dy / 2 - 5 * m)
                        objGraphics.Line(Margin + 0.005555555555555556 + 5 * f, currentY - dy / 2 - 5 * m, Margin + 0.005555555555555556 + 6 * f, currentY - dy / 2 - 5 * m)
                        objGraphics.Line(Margin + 0.005555555555555556 + 6 * f, currentY - dy / 2 - 5 * m, Margin + 0.005555555555555556 + 6 * f, currentY - dy / 2 - 2 * m)
                        objGraphics.Line(Margin + 0.005555555555555556 + 6 * f, currentY - dy / 2 - 2 * m, Margin + 0.005555555555555556 + 7 * f, currentY - dy / 2 - 3 * m)
                        objGraphics.Line(Margin + 0.005555555555555556 + 7 * f, currentY - dy / 2 - 3 * m, Margin + 0.005555555555555556 + 8 * f, currentY - dy / 2 - 4 * m)
                        objGraphics.Line(Margin + 0.005555555555555556 + 8 * f, currentY - dy / 2 - 4 * m, Margin + 0.005555555555555556 + 9 * f, currentY - dy / 2 - 5 * m)
                        objGraphics.Line(Margin + 0.005555555555555556 + 9 * f, currentY - dy / 2 - 5 * m, Margin + 0.005555555555555556 + 10 * f, currentY - dy / 2 - 5 * m)

                        objGraphics.Line(Margin + 0.005555555555555556, currentY - dy / 2 - 4 * m, Margin + 0.005555555555555556 + 6 * f, currentY - dy / 2 - 4 * m)
                        objGraphics.Line(Margin + 0.005555555555555556 + 7.5 * f, currentY - dy / 2 - 4 * m, Margin + 0.005555555555555556 + 10 * f, currentY - dy / 2 - 4 * m)
                        objGraphics.Line(Margin + 0.005555555555555556, currentY - dy / 2, Margin + 0.005555555555555556 + 10 * f, currentY - dy / 2)
                        objGraphics.Line(Margin + 0.005555555555555556, currentY - dy / 2 - 2 * m, Margin + 0.005555555555555556 + 10 * f, currentY - dy / 2 - 2 * m)
                        objGraphics.Line(Margin + 0.005555555555555556 + 3 * f, currentY - dy / 2 - 2 * m, Margin + 0.005555555555555556 + 3 * f, currentY - dy / 2 - 4 * m)
                        objGraphics.Line(Margin + 0.005555555555555556 + 5 * f, currentY - dy / 2, Margin + 0.005555555555555556 + 5 * f, currentY - dy / 2 - 2 * m)
                        objGraphics.Line(Margin + 0.005555555555555556 + 8 * f, currentY - dy / 2 - 2 * m, Margin + 0.005555555555555556 + 8 * f, currentY - dy / 2 - 4 * m)
                        objGraphics.Line(Margin + 0.005555555555555556 + 10 * f, currentY - dy / 2, Margin + 0.005555555555555556 + 10 * f, currentY - dy / 2 - 2 * m)


                    Case "NoSample", "40"
                        ShadeDescription = "NoSample"

                        ' Two diagonals cross the band from corner to corner, reaching 68.5/90
                        ' inch.
                        objGraphics.Line(Margin + 0.005555555555555556, currentY - dy, Margin + 68.5 / 90, currentY - dy / 2)
                        objGraphics.Line(Margin + 0.005555555555555556, currentY - dy / 2, Margin + 68.5 / 90, currentY - dy)

                    Case "NotInterpretable", "41"
                        ShadeDescription = "NotInterpretable"

                        ' The size argument dy/2*72 ties the text to the half-cell height at 72
                        ' per inch. The text box runs from 58/180 to 81/90 inch.
                        objGraphics.DrawString(Margin + 58 / 180, currentY - dy, Margin + 81 / 90, currentY - dy / 2, "\?/", dy / 2 * 72)


                    Case "Questionable", "42"
                        ShadeDescription = "Questionable"

                        ' This uses the same text scaling as the pattern above, but the box runs
                        ' from 2/3 inch to 0.9 inch.
                        objGraphics.DrawString(Margin + 0.6666666666666666, currentY - dy, Margin + 0.9, currentY - dy / 2, "\?", dy / 2 * 72)


                    Case "Unconformity", "43"
                        ShadeDescription = "Unconformity"
                        ' This is the same eleven-segment line as the start of Karst, but m =
                        ' dy/14 places it 5dy/14 from the currentY - dy/2 edge, inside the band,
                        ' and no courses are added.
                        m = dy / 14
                        f = 7 / 90

                        objGraphics.Line(Margin + 0.005555555555555556, currentY - dy / 2 - 5 * m, Margin + 0.005555555555555556 + f, currentY - dy / 2 - 6 * m)
                        objGraphics.Line(Margin + 0.005555555555555556 + f, currentY - dy / 2 - 6 * m, Margin + 0.005555555555555556 + 2 * f, currentY - dy / 2 - 5 * m)
                        objGraphics.Line(Margin + 0.005555555555555556 + 2 * f, currentY - dy / 2 - 5 * m, Margin + 0.005555555555555556 + 3 * f, currentY - dy / 2 - 5 * m)
                        objGraphics.Line(Margin + 0.005555555555555556 + 3 * f, currentY - dy / 2 - 5 * m, Margin + 0.005555555555555556 + 4 * f, currentY - dy / 2 - 5 * m)
                        objGraphics.Line(Margin + 0.005555555555555556 + 4 * f, currentY - dy / 2 - 5 * m, Margin + 0.005555555555555556 + 5 * f, currentY - dy / 2 - 5 * m)
                        objGraphics.Line(Margin + 0.005555555555555556 + 5 * f, currentY - dy / 2 - 5 * m, Margin + 0.005555555555555556 + 6 * f, currentY - dy / 2 - 5 * m)
                        objGraphics.Line(Margin + 0.005555555555555556 + 6 * f, currentY - dy / 2 - 5 * m, Margin + 0.005555555555555556 + 6 * f, currentY - dy / 2 - 2 * m)
                        objGraphics.Line(Margin + 0.005555555555555556 + 6 * f, currentY - dy / 2 - 2 * m, Margin + 0.005555555555555556 + 7 * f, currentY - dy / 2 - 3 * m)
                        objGraphics.Line(Margin + 0.005555555555555556 + 7 * f, currentY - dy / 2 - 3 * m, Margin + 0.005555555555555556 + 8 * f, currentY - dy / 2 - 4 * m)
                        objGraphics.Line(Margin + 0.005555555555555556 + 8 * f, currentY - dy / 2 - 4 * m, Margin + 0.005555555555555556 + 9 * f, currentY - dy / 2 - 5 * m)
                        objGraphics.Line(Margin + 0.005555555555555556 + 9 * f, currentY - dy / 2 - 5 * m, Margin + 0.005555555555555556 + 10 * f, currentY - dy / 2 - 5 * m)

                    Case "Delete", "44"
                        ShadeDescription = "Delete"
                        ' Delete paints the band opaque white regardless of incolor, covering
                        ' anything already drawn there.
                        objGraphics.BrushColor = Color.FromArgb(255, 255, 255, 255)
                        objGraphics.Rectangle(Margin + 0.005555555555555556, currentY - dy, Margin + 7 / 9, currentY - dy / 2, True)

                    Case Else
                        ' An unknown name or code, including "", draws nothing and clears the
                        ' return value, even when the other half matched.
                        ShadeDescription = ""

                End Select
            End If

        Next i
        ' ShadeDescription comes from the later pass whose input was not Nothing. ULitho "Coal"
        ' with LLitho Nothing returns "Coal", while ULitho "Coal" with LLitho "Salt" returns
        ' "Salt".
        Return ShadeDescription
    End Function
End Module
