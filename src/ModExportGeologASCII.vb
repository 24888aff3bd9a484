' Builds a GEOLOG ASCII dump from a lithology curve, a set of numeric curves and the text tracks,
' then writes it to two folders. ExportGEOLOGAscii first reads the depth range from the lithology
' curve and fills the code lookup tables. It then has four builders each fill a module-level
' StringBuilder (lithology, accessories, numbers, text) and joins them behind a header. Every
' section is a *CONSTANTS / *NAMES / *DATA block. The builders share m_StartDepth, m_EndDepth and
' the lookup tables, so the range and tables must be set before any builder runs.
Option Strict On

Module ModExportGeologASCII
    ''' <summary>
    ''' One open run of an accessory: Depth is the depth where the run began (0 until set) and
    ''' Percent is its latest summed percentage.
    ''' </summary>
    Private Structure AccessoryFields
        Dim Depth As Double
        Dim Percent As Double
    End Structure

    Private m_StartDepth As Double
    Private m_EndDepth As Double
    Private m_Units As String

    ''' <summary>
    ''' Suffix that gives each non-fixed-width comment set its own name (DRILL_COMMENTS0,
    ''' DRILL_COMMENTS1, ...); CreateAllText resets it for every export.
    ''' </summary>
    Private m_textCounter As Integer

    Private m_Lithology As System.Text.StringBuilder
    Private m_Text As System.Text.StringBuilder
    Private m_Numbers As System.Text.StringBuilder
    Private m_Accessories As System.Text.StringBuilder

    ''' <summary>
    ''' Map source names to GEOLOG codes and are filled by InitGEOLOGCodes. Keys are compared
    ''' case-sensitively, and a missing key gives an empty code through FromDB.
    ''' </summary>
    Private m_LookupRockType As New Hashtable(200)
    Private m_LookupAccessory As New Hashtable(200)

    Private m_LookupOS As New Hashtable(10)
    Private m_LookupRND As New Hashtable(10)
    Private m_LookupPOR As New Hashtable(10)

    Public Sub ExportGEOLOGAscii(ByVal UWI As String, ByVal WellLocation As String, ByVal RootDir As String, ByVal SaveCopyTo As String, ByVal LithData As clsDataCurve, ByVal Curves() As clsDataCurve, ByVal Tracks() As clsTrackItem, ByVal StepSize As Double, ByVal PointsPerLine As Integer)
        Dim workData As New System.Text.StringBuilder

        ' Every builder steps from m_StartDepth up to m_EndDepth, so the range must be read before
        ' any of the Create calls.
        LithData.FindDepthLimits(m_EndDepth, m_StartDepth) 'Find out what are start and end depth

        ' The builders look up codes as they go, so the tables must be filled before they run.
        InitGEOLOGCodes()

        m_Units = "M"

        CreateLithologySection(LithData, StepSize)
        CreateAccessorySection(LithData, StepSize)
        CreateNumericalDataBase(Curves, StepSize, PointsPerLine)
        CreateAllText(Tracks)

        ' The header comes first, then the sections in a fixed order: lithology, accessories,
        ' numeric curves, comments.
        workData.AppendLine("HEADER GEOLOG LOG GEOLOG DUMP FILE")
        workData.AppendLine("*CONSTANTS")
        workData.AppendLine("HOLE = " & WellLocation)
        workData.AppendLine("PROJECT = OPERATIONS")
        workData.AppendLine("UWI = " & UWI)

        workData.Append(m_Lithology.ToString)
        workData.Append(m_Accessories.ToString)
        workData.Append(m_Numbers.ToString)
        workData.Append(m_Text.ToString)

        ' The file name is joined straight onto each folder string, so RootDir and SaveCopyTo must
        ' end with a path separator. Append False replaces any earlier Well.gasc.
        WriteOutData(RootDir & "Well.gasc", workData, False)
        WriteOutData(SaveCopyTo & "Well.gasc", workData, False)

        m_Lithology.Remove(0, m_Lithology.Length)
        m_Accessories.Remove(0, m_Accessories.Length)
        m_Numbers.Remove(0, m_Numbers.Length)
        m_Text.Remove(0, m_Text.Length)
        workData.Remove(0, workData.Length)

        ' The builders are dropped after writing, so each export starts from new buffers.
        m_Lithology = Nothing
        m_Accessories = Nothing
        m_Numbers = Nothing
        m_Text = Nothing
        workData = Nothing
    End Sub

    ''' <summary>
    ''' Walks Tracks until it reaches the first Nothing element, so the array must hold a Nothing
    ''' after the last track or the index runs past its end. Only tracks that accept text add a
    ''' comment section.
    ''' </summary>
    Private Sub CreateAllText(ByVal Tracks() As clsTrackItem)
        Dim i As Integer

        i = 0
        m_textCounter = 0
        m_Text = New System.Text.StringBuilder

        Do While Not (Tracks(i) Is Nothing)
            ' Keeps the window responsive during a long export.
            DoEvents()

            If Tracks(i).CanAcceptText Then
                CreateTextFromTrack(Tracks(i))

            End If

            i += 1
        Loop
    End Sub

    ''' <summary>
    ''' Writes one comment section for a track. Fixed-width tracks go into a LITH_COMMENTS set with
    ''' from and to depths. Other tracks go into a numbered DRILL_COMMENTS set with one depth each.
    ''' Every item's text is quoted and folded onto a single line.
    ''' </summary>
    Private Sub CreateTextFromTrack(ByVal Track As clsTrackItem)
        Dim Temp() As String

        Dim textBlock As clsTextObject
        Dim texts() As clsTextItem
        Dim Depth As String
        Dim Singleinterval As String
        Dim FixedWidth As Boolean
        Dim dur As Double

        Dim z As Integer = 0
        Dim Separator As String = "[]-"

        textBlock = CType(Track.Item("objText"), clsTextObject)

        If textBlock Is Nothing Then Return

        texts = textBlock.RenderToLabel(0, 99999)

        z = 0

        FixedWidth = Track.FixedTextBoxWidth

        If textBlock Is Nothing Then Return
        ' With no rendered items, no section header is written for this track.
        If texts Is Nothing Then Return


        ' The set name here has no counter, so every fixed-width track writes a set with the same
        ' name LITH_COMMENTS.
        If FixedWidth Then
            m_Text.AppendLine("*CONSTANTS")
            m_Text.AppendLine("SET = LITH_COMMENTS")
            m_Text.AppendLine("*NAMES")
            m_Text.AppendLine("DEPTH_FROM          DECMAL   Real")
            m_Text.AppendLine("DEPTH_TO            DECMAL   Real")
            m_Text.AppendLine("LITH_COMMENTS       Text     Alpha*1024")
            m_Text.AppendLine("*DATA")
        Else
            m_Text.AppendLine("*CONSTANTS")
            m_Text.AppendLine("SET = DRILL_COMMENTS" & m_textCounter.ToString.Trim)
            m_Text.AppendLine("*NAMES")
            m_Text.AppendLine("DEPTH_FROM          DECMAL   Real")
            m_Text.AppendLine("DRILL_COMMENTS" & m_textCounter.ToString.Trim & "        Text   Alpha*1024")
            m_Text.AppendLine("*DATA")
            ' The counter advances only for drill-comment sets, so their numbering skips the
            ' fixed-width tracks.
            m_textCounter += 1
        End If

        For z = 0 To UBound(texts)
            Dim Text As String = "'" & texts(z).Item("Text").ToString() & "'"

            Singleinterval = texts(z).Item("Interval").ToString()

            Depth = texts(z).Item("Depth").ToString()
            ' A depth that is not numeric becomes -1. It then fails the dur > 0 tests below, so
            ' such an item is written only when it is fixed-width and has an interval.
            If IsNumeric(Depth) = True Then
                dur = CDbl(Depth)
            Else
                dur = -1
            End If

            If FixedWidth Then
                If Singleinterval <> "" Then
                    ' The interval is split on '[', ']' and '-' with empty pieces dropped. For
                    ' example "[1200.5-1203.0]" gives "1200.5" and "1203.0", which are written as
                    ' the from and to depths. At least two pieces are needed.
                    Temp = Singleinterval.Split(Separator.ToCharArray, System.StringSplitOptions.RemoveEmptyEntries)

                    'Write out only
                    m_Text.AppendLine(Temp(0) & "  " & Temp(1) & "  " & CreateOneLine(Text))
                Else
                    If dur > 0 Then
                        ' Without an interval, a fixed-width item gets a span of five depth units:
                        ' depth 1200 is written as "1200.0  1205.0".
                        m_Text.AppendLine(Format(dur, "####0.0") & "  " & Format(dur + 5, "####0.0") & "  " & CreateOneLine(Text))
                    End If
                End If
            Else
                If dur > 0 Then
                    m_Text.AppendLine(Format(dur, "####0.0") & "  " & CreateOneLine(Text))
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Folds a comment onto one data line. Tabs become the literal text \t, CR+LF pairs and lone
    ''' CR or LF become \n, and double quotes become single quotes.
    ''' </summary>
    Private Function CreateOneLine(ByVal arg As String) As String
        ' Tabs and double quotes are replaced first so that the quoted field stays one line and
        ' keeps its quoting.
        arg = arg.Replace(vbTab, "\t")
        arg = arg.Replace(Chr(34), "'")

        Dim tmp As String
        ' CR+LF is replaced before lone CR and LF so that a Windows line break becomes one \n and
        ' not two.
        tmp = arg.Replace(vbCrLf, "\n")
        tmp = tmp.Replace(vbCr, "\n").Replace(vbLf, "\n")

        Return tmp
    End Function

    ''' <summary>
    ''' Writes one set per curve, named LITH_ plus the curve's DataName. Each set has a DEPTH column
    ''' and one value column named from the curve's Label attribute. Values are sampled
    ''' PointsPerLine times per StepSize across the depth range.
    ''' </summary>
    Private Sub CreateNumericalDataBase(ByVal Curves() As clsDataCurve, ByVal StepSize As Double, ByVal PointsPerLine As Integer)
        Dim i As Integer = 0

        Dim depth As Double
        Dim endDepth As Double

        Dim localStepSize As Double
        Dim ticStep As Double

        Dim curveValue As Double

        Dim curveName As String
        Dim curveUnit As String

        ' For example, StepSize 1 with PointsPerLine 2 gives a sample every 0.5. Integer division
        ' makes ticStep 10 \ 2 = 5, and a PointsPerLine of 0 raises DivideByZeroException on that
        ' line.
        localStepSize = StepSize / PointsPerLine
        ticStep = 10 \ PointsPerLine

        m_Numbers = New System.Text.StringBuilder

        ' m_Numbers is created before this check, so with no curves the join in ExportGEOLOGAscii
        ' adds an empty string.
        If Curves Is Nothing Then Exit Sub

        For i = 0 To UBound(Curves)
            DoEvents()

            m_Numbers.AppendLine("*CONSTANTS")
            m_Numbers.AppendLine("SET = LITH_" & ReplaceSpacesWithUnderLine(Curves(i).DataName.ToUpper.Trim))
            m_Numbers.AppendLine("*NAMES")
            m_Numbers.AppendLine("DEPTH          DECMAL   Real")

            curveName = ReplaceSpacesWithUnderLine(CStr(Curves(i).CurveAttributes.Item("Label")).ToUpper.Trim)
            curveUnit = ReplaceSpacesWithUnderLine(CStr(Curves(i).CurveAttributes.Item("Unit")).ToUpper.Trim)

            ' Cutting the name to 24 characters means Space(25 - length) always adds at least one
            ' space, so the name column is 25 wide. For example "GR" is followed by 23 spaces.
            curveName = Left(curveName, 24)   'Max 25 charakters

            m_Numbers.AppendLine(curveName & Space(25 - curveName.Length) & "DECMAL   Real")

            m_Numbers.AppendLine("*DATA")

            For depth = m_StartDepth To m_EndDepth Step localStepSize
                ' With StepSize 1 and ticStep 5, endDepth is depth - 0.4, so the sample at 100.0
                ' reads the window from 99.6 to 100.0005.
                endDepth = depth - StepSize * (ticStep - 1) / 10
                ' The window handed to ExportNumber reaches from ticStep-1 tenths of a step below
                ' the sample depth to 0.0005 above it. The value is written rounded to two
                ' decimals.
                curveValue = Curves(i).ExportNumber(endDepth, depth + 0.0005)
                m_Numbers.AppendLine(Format(depth, "####0.00") & "  " & Format(curveValue, "####0.00"))
            Next
        Next
    End Sub

    Private Function ReplaceSpacesWithUnderLine(ByVal arg As String) As String
        ReplaceSpacesWithUnderLine = arg.Replace(" ", "_")
    End Function

    ''' <summary>
    ''' Turns per-depth accessory codes into from/to runs. Each depth step has an upper half (j = 0)
    ''' and a lower half (j = 1), each with a rock code and up to three accessory codes. Items sums
    ''' 12.5 times each code's trailing digit for every half in which the code appears, and is
    ''' cleared when the rock code changes. NewItems holds the runs still open, with their start
    ''' depths. A run is written out and removed once its code is open but no longer in Items.
    ''' </summary>
    Private Sub CreateAccessorySection(ByVal Database As clsDataCurve, ByVal StepSize As Double)
        Dim i As Double
        Dim LastLithType(1) As String    'There is 2 liths per depth
        Dim LithType As String = ""
        Dim t(1, 2) As String
        Dim LithoData As clsLithoData
        Dim A As String
        Dim Items As New Hashtable(200)
        Dim NewItems As New Hashtable(200)
        Dim Data As AccessoryFields
        Dim NextData As AccessoryFields

        Dim j As Integer = 0    'Run two times per one depth interval

        If Database Is Nothing Then Exit Sub

        m_Accessories = New System.Text.StringBuilder

        m_Accessories.AppendLine("*CONSTANTS")
        m_Accessories.AppendLine("SET = LITH_ACCESSORY")
        m_Accessories.AppendLine("*NAMES")
        m_Accessories.AppendLine("DEPTH_FROM          DECMAL   Real")
        m_Accessories.AppendLine("DEPTH_TO            DECMAL   Real")
        m_Accessories.AppendLine("ACCESSORY           Text     Alpha*12")
        m_Accessories.AppendLine("ACCESSORY_PERCENT   DECMAL   Real")
        m_Accessories.AppendLine("*DATA")
        ' A row is written when its run closes. Entries still open after the last depth are
        ' closed at the bottom of the last step.
        For i = m_StartDepth To m_EndDepth Step StepSize
            DoEvents()
            LithoData = CType(Database.Item(i), clsLithoData)
            ' The quoted rock codes from GetLithoCode serve only as equality keys for spotting a
            ' change of rock.
            LastLithType(0) = GetLithoCode(CStr(LithoData.Item("ULitho")))
            LastLithType(1) = GetLithoCode(CStr(LithoData.Item("LLitho")))

            t(0, 0) = GetAccessoryCode(CStr(LithoData.Item("Uac1")))
            t(0, 1) = GetAccessoryCode(CStr(LithoData.Item("Uac2")))
            t(0, 2) = GetAccessoryCode(CStr(LithoData.Item("Uac3")))

            t(1, 0) = GetAccessoryCode(CStr(LithoData.Item("Lac1")))
            t(1, 1) = GetAccessoryCode(CStr(LithoData.Item("Lac2")))
            t(1, 2) = GetAccessoryCode(CStr(LithoData.Item("Lac3")))

            For j = 0 To 1  'There is 2 lithotypeper depth
                ' GetLithoCode never returns "", so the first half always clears Items, which is
                ' empty at that point anyway.
                If LithType <> LastLithType(j) Then
                    'Next type - empty the database
                    Items.Clear()
                End If

                LithType = LastLithType(j)

                ' Unknown names, Nothing, and names mapped to "" all give empty codes, so these
                ' are skipped.
                If t(j, 0).Trim <> "" Or t(j, 1).Trim <> "" Or t(j, 2).Trim <> "" Then
                    Dim Index As Integer = 0

                    For Index = 0 To 2
                        If t(j, Index).Trim <> "" Then
                            'Add to current rock accessory
                            If Items.ContainsKey(t(j, Index)) = True Then
                                ' For example "AS2" adds 12.5 × 2 = 25 for each half in which it
                                ' is listed, so two halves give 50.
                                Items(t(j, Index)) = CDbl(Items(t(j, Index))) + (12.5 * GetAccessoryMultiplier(t(j, Index)))
                            Else
                                Items(t(j, Index)) = (12.5 * GetAccessoryMultiplier(t(j, Index)))
                            End If
                        End If

                    Next
                End If

                'Check if new item was added
                For Each A In m_LookupAccessory.Values
                    ' Several keys share one code value (HY1 appears under four keys), so a code
                    ' can be visited more than once per half. A repeat visit either rewrites the
                    ' same data or finds the run already closed and does nothing. Because Items
                    ' only grows until it is cleared, a run stays open while the rock code stays
                    ' the same. It closes at the first half after a rock change in which the code
                    ' is not listed.
                    If A.Trim <> "" Then
                        If Items.ContainsKey(A) = True Then
                            If NewItems.ContainsKey(A) = True Then
                                Data = CType(NewItems(A), AccessoryFields)
                            Else
                                'Add to list
                                Data = New AccessoryFields
                            End If

                            ' A new entry still has Depth 0, so its start is set to the top of
                            ' this half. For example, i = 100 with StepSize 1 gives 100.5 for the
                            ' lower half.
                            If Data.Depth <= 0.1 Then
                                Data.Depth = i + (j * 0.5 * StepSize)
                            End If

                            Data.Percent = CDbl(Items(A))
                            NewItems(A) = Data

                        ElseIf NewItems.ContainsKey(A) = True Then
                            'Check for closure
                            NextData = CType(NewItems(A), AccessoryFields)

                            'Write out data
                            m_Accessories.Append(Format(NextData.Depth, "#####.00") & "  " & Format(i + (j * 0.5 * StepSize), "#####.00") & " ")
                            ' The trailing multiplier digit is dropped from the written name, so
                            ' "AS2" is written as 'AS' and "earthy1" as 'earthy'.
                            m_Accessories.Append("'" & A.Substring(0, A.Length - 1) & "' ")
                            m_Accessories.Append(Format(NextData.Percent, "###.0") & vbCrLf)

                            'Reset the percentage value to 0 - it will be added next time when appears again
                            NewItems.Remove(A)
                        End If
                    End If
                Next
            Next
        Next

        ' After the loop, i holds the depth just below the last step.
        For Each A In m_LookupAccessory.Values
            If NewItems.ContainsKey(A) = True Then
                NextData = CType(NewItems(A), AccessoryFields)

                ' Runs still open are closed at i, one step past the last depth processed.
                m_Accessories.Append(Format(NextData.Depth, "#####.00") & "  " & Format(i, "#####.00") & " ")
                m_Accessories.Append("'" & A.Substring(0, A.Length - 1) & "' ")
                m_Accessories.Append(Format(NextData.Percent, "###.0") & vbCrLf)

                NewItems.Remove(A)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the LITH set. Each depth step is looked up by its depth in Database and becomes two
    ''' rows through WriteDBLine.
    ''' </summary>
    Private Sub CreateLithologySection(ByVal Database As clsDataCurve, ByVal StepSize As Double)
        Dim i As Double
        Dim Depth As clsLithoData

        If Database Is Nothing Then Exit Sub

        m_Lithology = New System.Text.StringBuilder

        m_Lithology.AppendLine("*CONSTANTS")
        m_Lithology.AppendLine("SET = LITH")
        m_Lithology.AppendLine("*NAMES")
        m_Lithology.AppendLine("DEPTH_FROM       DECMAL  Real")
        m_Lithology.AppendLine("DEPTH_TO         DECMAL  Real")
        m_Lithology.AppendLine("ROCK_TYPE        Text    Alpha*12")
        m_Lithology.AppendLine("GRAIN_SIZE       DECMAL  Real")
        m_Lithology.AppendLine("ROUNDNESS        Text    Alpha*5")
        m_Lithology.AppendLine("SORTING          Text    Alpha*5")
        m_Lithology.AppendLine("OILSTAIN         Text    Alpha*5")
        m_Lithology.AppendLine("POROS_GRADE      DECMAL  Real")
        m_Lithology.AppendLine("POROS_TYPE       Text    Alpha*12")
        m_Lithology.AppendLine("*DATA")
        For i = m_StartDepth To m_EndDepth Step StepSize
            DoEvents()
            ' Prints each depth to the console as the section is built.
            Console.WriteLine(i)

            Depth = CType(Database.Item(i), clsLithoData)
            WriteDBLine(Depth, i, i + StepSize, StepSize)
        Next
    End Sub

    ''' <summary>
    ''' Splits one step into an upper and a lower half. For example, StartDepth 100 and StepSize 1
    ''' give 100.00–100.50 for the upper rock and 100.50–101.00 for the lower. Rock code, grain size
    ''' and percent porosity come from the matching half, while roundness, sorting, oil stain and
    ''' porosity type are shared. CByte raises an exception for values it cannot fit in 0–255.
    ''' </summary>
    Private Sub WriteDBLine(ByVal Record As clsLithoData, ByVal StartDepth As Double, ByVal EndDepth As Double, ByVal StepSize As Double)
        Dim LithoCodeUpper As String = GetLithoCode(CStr(Record.Item("ULitho")))
        Dim LithoCodeLower As String = GetLithoCode(CStr(Record.Item("LLitho")))

        Dim UPPorosity As Byte = CByte(Record.Item("UPerPor"))
        Dim LPPorosity As Byte = CByte(Record.Item("LPerPor"))

        Dim URunSize As Byte = CByte(Record.Item("Ugrnsz"))
        Dim LRunSize As Byte = CByte(Record.Item("Lgrnsz"))

        Dim OS As String = CStr(Record.Item("OS"))
        Dim POR As String = CStr(Record.Item("POR"))
        Dim RND As String = CStr(Record.Item("Round"))
        Dim SRT As String = CStr(Record.Item("Sort"))

        Call AppendSingleLine(StartDepth, StartDepth + (0.5 * StepSize), LithoCodeUpper, RND, SRT, OS, UPPorosity, POR, URunSize)
        Call AppendSingleLine(StartDepth + (0.5 * StepSize), EndDepth, LithoCodeLower, RND, SRT, OS, LPPorosity, POR, LRunSize)
    End Sub

    ''' <summary>
    ''' Returns the code quoted and followed by a space. An unknown or blank-mapped name gives "''
    ''' ".
    ''' </summary>
    Private Function GetLithoCode(ByVal Litho As String) As String
        If Litho Is Nothing Then Return "'' "

        Return "'" & FromDB(m_LookupRockType, Litho) & "' "
    End Function

    Private Function GetAccessoryCode(ByVal Acc As String) As String
        If Acc Is Nothing Then Return ""

        Return FromDB(m_LookupAccessory, Acc)
    End Function

    ''' <summary>
    ''' The trailing character of a code gives its weight: "AS2" gives 2, and "HY1" and "21" give 1.
    ''' Every non-empty value in the accessory table ends in a digit, and empty input gives 0.
    ''' </summary>
    Private Function GetAccessoryMultiplier(ByVal Acc As String) As Double
        Dim Temp As String

        If Acc Is Nothing Then
            Temp = ""
        Else
            Temp = Acc
        End If

        If Temp.Trim = "" Then Return 0

        'Codes are like mic.2 . to get the number we should take last data
        Return CDbl(Temp.Substring(Temp.Length - 1, 1))
    End Function

    ''' <summary>
    ''' The calls must keep the column order of the *NAMES block in CreateLithologySection.
    ''' AppendPorosityType writes the last column and ends the row.
    ''' </summary>
    Private Sub AppendSingleLine(ByVal StartDepth As Double, ByVal EndDepth As Double, ByVal RockType As String, ByVal RND As String, ByVal SRT As String, ByVal OS As String, ByVal PPor As Byte, ByVal Por As String, ByVal GrnSz As Byte)
        AppendRockType(RockType, StartDepth, EndDepth)
        AppendGrainsize(GrnSz)
        AppendRounding(RND)
        AppendSorting(SRT)
        AppendOilStain(OS)
        AppendPercentPorosity(PPor)
        AppendPorosityType(Por)
    End Sub

    Private Sub AppendRockType(ByVal RockType As String, ByVal StartDepth As Double, ByVal EndDepth As Double)
        ' RockType arrives quoted with a trailing space from GetLithoCode. Trim removes that
        ' space, and one separator is then added.
        m_Lithology.Append(Format(StartDepth, "#####.00") & "  " & Format(EndDepth, "#####.00") & " " & RockType.Trim & " ")
    End Sub

    Private Sub AppendGrainsize(ByVal GrainSize As Byte)
        Dim r As String

        ' Grain size is bucketed by powers of two. For example 20 gives "9" and 1 gives "2", while
        ' 0 and values of 64 or more give "-".
        Select Case GrainSize
            Case 32 To 63 : r = "10 "
            Case 16 To 31 : r = "9  "
            Case 8 To 15 : r = "8  "
            Case 4 To 7 : r = "6  "
            Case 2 To 3 : r = "4  "
            Case 1 : r = "2  "
            Case Else : r = "-  "
        End Select

        If r.Trim <> "" Then
            m_Lithology.Append(r)
        End If
    End Sub

    Private Sub AppendRounding(ByVal Rounding As String)
        If Rounding Is Nothing Then
            m_Lithology.Append("'' ")
            Return
        End If

        m_Lithology.Append("'" & FromDB(m_LookupRND, Rounding) & "' ")
    End Sub

    Private Sub AppendSorting(ByVal Sorting As String)
        If Sorting Is Nothing Then
            m_Lithology.Append("'' ")
            Return
        ElseIf Sorting.Length > 0 Then
            ' No lookup is used here: the first character of the stored text is written as it
            ' stands.
            m_Lithology.Append("'" & Sorting.Substring(0, 1) & "' ")
        Else
            m_Lithology.Append("'' ")
        End If
    End Sub

    Private Sub AppendOilStain(ByVal OilStain As String)
        If OilStain Is Nothing Then
            m_Lithology.Append("'' ")
            Return
        End If

        m_Lithology.Append("'" & FromDB(m_LookupOS, OilStain) & "' ")
    End Sub

    Private Sub AppendPercentPorosity(ByVal PercentPorosity As Byte)
        Dim r As String

        ' Same kind of bucketing as grain size. For example 10 gives "7", and 0 or any value from
        ' 32 up gives "-".
        Select Case PercentPorosity
            Case 16 To 31 : r = "8  "
            Case 8 To 15 : r = "7  "
            Case 4 To 7 : r = "4  "
            Case 2 To 3 : r = "2  "
            Case 1 : r = "1  "
            Case Else : r = "-  "
        End Select

        m_Lithology.Append(r)
    End Sub

    Private Sub AppendPorosityType(ByVal Porosity As String)
        If Porosity Is Nothing Then
            m_Lithology.Append("'' " & vbCrLf)
            Return
        End If

        m_Lithology.Append("'" & FromDB(m_LookupPOR, Porosity) & "' " & vbCrLf)
    End Sub

    ''' <summary>
    ''' Keys must match the source text exactly, including case and trailing periods such as
    ''' "LimestoneMud.". A name mapped to "" is written as an empty rock type, or is skipped as an
    ''' accessory.
    ''' </summary>
    Private Sub InitGEOLOGCodes()
        m_LookupRockType.Clear()
        m_LookupAccessory.Clear()
        m_LookupOS.Clear()
        m_LookupPOR.Clear()
        m_LookupRND.Clear()

        With m_LookupRockType
            .Item("Breccia") = "BR"
            .Item("Conglomerate") = "CG"
            .Item("Sandstone") = "SS"
            .Item("Siltstone") = "ST"

            .Item("ShaleMedium") = "SH"
            .Item("ShaleBlack") = "SH"
            .Item("ShaleLight") = "SH"
            .Item("ShaleDark") = "SH"
            .Item("ShaleColored") = "SH"
            .Item("ShaleBrown") = "SH"
            .Item("ShaleRed") = "SH"

            .Item("ClaystoneGrey") = "C"
            .Item("ClaystoneColored") = "C"
            .Item("ClaystoneBrown") = "C"
            .Item("Bentonite") = "B"

            .Item("ChertLight") = "CH"
            .Item("ChertDark") = "CH"

            .Item("MarlstoneCalcareous") = "M"
            .Item("MarlstoneDolomitic") = "M"

            .Item("LimestoneMud.") = "LS"
            .Item("LimestoneGrain.") = "LS"

            .Item("DolomitePrimary") = "DOL"
            .Item("DolomiteSecondary") = "DOL"

            .Item("Siderite") = "SD"

            .Item("AnhydritePrimary") = "ANHY"
            .Item("AnhydriteSecondary") = "ANHY"
            .Item("Gypsum") = "GYP"

            .Item("Salt") = "HAL"
            .Item("Sylvite") = "HAL"
            .Item("Carnallite") = "HAL"
            .Item("Halite") = "HAL"

            .Item("Coal") = "CO"
            .Item("CoalIbd.") = "CO"

            .Item("IgneousBasic") = "X"
            .Item("IgneousAcidic") = "X"
            .Item("Tuff") = "VR"
            .Item("WeldedTuff") = "VR"

            .Item("Metamorphic") = ""
            .Item("Karst") = ""

            .Item("NoSample") = ""
            .Item("NotInterpretable") = ""
            .Item("Questionable") = ""
            .Item("Unconformity") = ""
        End With

        With m_LookupAccessory
            .Item("anhy") = "AY1"
            .Item("argillite") = "AG1"
            .Item("arg") = "AR1"
            .Item("bent") = "BY2"
            .Item("CemBitSub") = "I1"
            .Item("brecc") = ""             ''Nedetalizuojama
            .Item("calc") = "LY1"
            .Item("carb") = ""              ''ignoruojama
            .Item("chertDK") = "HY1"
            .Item("chertLT") = "HY1"
            .Item("chertTP") = "HY1"
            .Item("dol") = "DY1"
            .Item("feld") = "FG1"
            .Item("ferrpell") = "NF1"
            .Item("ferr") = ""              ''nedetalizuojama
            .Item("glau") = "GL1"
            .Item("gypsum") = "GY1"
            .Item("hvymin") = "QC1"
            .Item("kao") = "KY1"
            .Item("minxl") = "QC1"
            .Item("nodules") = ""           ''Nespecifikuoti - neimam
            .Item("phos") = "P1"
            .Item("pyr") = "PR1"
            .Item("salt") = "TC1"
            .Item("sdygrns") = ""           ''Nedetalizuoti! - Nebera...
            .Item("sdy") = "JY1"
            .Item("shllam") = "$A1"
            .Item("sil") = "SL1"
            .Item("slty") = "IY1"
            .Item("tuff") = "VY1"

            .Item("pbls") = "PB1"
            .Item("coal") = "PC1"
            .Item("sid") = "RY1"

            .Item("mica") = "M1"
            .Item("chttrpdk") = "HY1"
            .Item("qtz") = "QZ1"

            .Item("anhys") = "AS2"
            .Item("dols") = "DS2"
            .Item("gyps") = "GS2"
            .Item("lss") = "LS2"
            .Item("cmrls") = "MY1"
            .Item("dmrls") = "MY1"
            .Item("sdys") = "JS2"
            .Item("slts") = "IS2"
            .Item("sids") = "RS2"

            'Description will be assigned separatly
            .Item("earthy") = "earthy1"
            ' These longer codes also end in 1, so they get weight 1 and are written without the
            ' digit, for example 'chalk'.
            .Item("chalky") = "chalk1"

            .Item("lithograph.") = "litho1"
            .Item("crypto") = "crypto1"

            .Item("amph") = "%A1"
            .Item("belm") = "S1"
            .Item("biocl") = "%B1"
            .Item("brac") = "B1"
            .Item("bryoz") = "%Y1"
            .Item("coral") = "%R1"
            .Item("crin") = "%C1"
            .Item("echin") = "*1"
            .Item("fsrem") = "21"
            .Item("pellets") = "%F1"
            .Item("fos") = "F1"
            .Item("gast") = "G1"
            .Item("intcl") = "%I1"
            .Item("ool") = "%L1"
            .Item("ootoid") = "$L1"
            .Item("ostr") = "R1"
            .Item("plcy") = "P1"
            .Item("pel") = "%P1"
            .Item("pis") = "%K1"
            .Item("plrem") = "Q1"
            .Item("scaph") = "A1"
            .Item("skelet") = ""
            .Item("strom") = "%S1"
            .Item("ceph") = "@1"
            .Item("n.desc") = ""            ''Nedetal
            .Item("lamin") = "$A1"
            .Item("plspores") = "K1"
        End With

        With m_LookupRND
            .Item("Angular") = "A"
            .Item("Subangular") = "a"
            .Item("Rounded") = "R"
            .Item("Subrounded") = "r"
        End With

        With m_LookupOS
            .Item("dead") = "D"
            .Item("ques") = "Q"
            .Item("spot") = "M"
            .Item("live") = "G"
        End With

        With m_LookupPOR
            .Item("x") = "X"
            .Item("io") = "L"
            .Item("v") = "V"

            .Item("p") = "P"
            .Item("m") = "M"
            .Item("o") = "R"
            .Item("f") = "F"
            .Item("e") = "E"
            .Item("fn") = "H"
        End With
    End Sub

    ''' <summary>
    ''' Pumps the Windows Forms message queue on the calling thread. The UI stays live, and event
    ''' handlers can run between export steps.
    ''' </summary>
    Private Sub DoEvents()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub WriteOutData(ByVal FileName As String, ByVal Data As System.Text.StringBuilder, ByVal Append As Boolean)
        DoEvents()
        Dim Writer As IO.StreamWriter

        ' Uses the system's default encoding and a 1,000,000-character buffer. Flush and Close
        ' push the text to disk before returning.
        Writer = New IO.StreamWriter(FileName, Append, System.Text.Encoding.Default, 1000000)
        Writer.Write(Data.ToString)
        Writer.Flush()
        Writer.Close()

        DoEvents()
    End Sub

    ''' <summary>
    ''' Gives "" for a Nothing argument or a missing key; otherwise it gives the stored code as a
    ''' string.
    ''' </summary>
    Private Function FromDB(ByVal db As Hashtable, ByVal arg As String) As String
        If arg Is Nothing Then
            Return ""
        End If

        If db.ContainsKey(arg) Then
            FromDB = CStr(db.Item(arg))
        Else
            FromDB = ""
        End If
    End Function
End Module
