' Reads delimited text into depth-indexed curve objects, and survey rows into a track's text
' labels and, when available, a Word document's survey table. ImportASCII and ImportLAS split the
' text into lines, read a depth from a column, round it to one decimal, and write each mapped
' column into every curve that holds that depth inside the first curve's depth limits.
' ImportSurvey builds a label per row, skipping rows that DuplicateSurvey matches to an existing
' survey label. It also builds a tab-delimited block that is pasted into table 2 of the Word
' document through the clipboard. Fields arrays hold 1-based column numbers, and any entry of zero
' or less skips that curve or value.
Imports System.io
Imports System.Text.RegularExpressions
Imports System.windows
Imports System.Text
Imports System.Drawing



Imports Word = Microsoft.Office.Interop.Word
Imports Excel = Microsoft.Office.Interop.Excel



Module ModImportASCII

    ''' <summary>
    ''' Curves and Fields are parallel, so Fields(j) is the column for Curves(j), and Fields needs
    ''' at least UBound(Curves)+1 entries. DepthIndex is a 1-based column and StartLine a 1-based
    ''' line number, so parsing begins at array index StartLine-1.
    ''' </summary>
    Public Sub ImportASCII(ByVal Curves() As clsDataCurve, ByVal Fields() As Integer, ByVal DepthIndex As Integer, ByVal StartLine As Integer, ByVal FileName As String)
        'This function will import data curve information


        Dim DelimRE As New System.Text.RegularExpressions.Regex("\s+")
        Dim Delimits As String
        Dim Index As Integer
        Dim LineParts() As String
        Dim FNum, i, j, k As Integer
        Dim Depth As Double
        Dim FileText As String
        Dim Lines() As String
        Dim DepMin, DepMax As Double


        ' Each of space, comma and tab separates fields, and RemoveEmptyEntries below merges runs
        ' of them, so "1.0, 2.0" gives two parts.
        Delimits = " ," & vbTab

        If Curves Is Nothing Then Exit Sub
        If Curves(0) Is Nothing Then Exit Sub

        ' The depth window comes from Curves(0) only and limits the import for every curve in the
        ' array.
        Curves(0).FindDepthLimits(DepMax, DepMin)

        With frmImportAscii
            .lblStatus.Text = "Status: Loading"
            .lblStatus.Refresh()

            .prgImport.Minimum = StartLine - 1
            .prgImport.Value = StartLine - 1
        End With

        'First we should read the entire file... We cannot use the system.random access 
        'file I/O functions because the tab delimits.

        Try
            FileText = My.Computer.FileSystem.ReadAllText(FileName)
        Catch ex As Exception
            ErrorEvent(ex)
            Exit Sub
        End Try

        'Now we will separate the file into lines...

        frmImportAscii.lblStatus.Text = "Status: Parsing"
        frmImportAscii.lblStatus.Refresh()

        ' The two-character breaks are listed before the single ones so "a\r\nb" splits to
        ' {"a","b"} and not {"a","","b"}.
        Lines = System.Text.RegularExpressions.Regex.Split(FileText, "\r\n|\n\r|\r|\n")

        ' FNum is the last line index, and the loop below includes it.
        FNum = UBound(Lines)
        Index = UBound(Curves)

        frmImportAscii.prgImport.Maximum = FNum

        frmImportAscii.lblStatus.Text = "Status: Importing"
        frmImportAscii.lblStatus.Refresh()

        For i = StartLine - 1 To FNum

            ' Progress is redrawn every 100 lines, and DoEvents lets the form repaint during the
            ' loop.
            If i Mod 100 = 0 Then
                frmImportAscii.prgImport.Value = i
                frmImportAscii.prgImport.Refresh()
                DoEvents()
            End If

            If Lines(i).Trim <> "" Then
                ' At most 20 parts are returned, so columns past the 20th stay joined, delimiters
                ' included, in the last part.
                LineParts = Lines(i).Split(Delimits.ToCharArray, 20, System.StringSplitOptions.RemoveEmptyEntries)
                k = UBound(LineParts)

                If DepthIndex - 1 <= k AndAlso IsNumeric(LineParts(DepthIndex - 1)) Then
                    Depth = CDbl(LineParts(DepthIndex - 1))

                    ' Rounds to one decimal: 1234.56 becomes Fix(12346.1)/10 = 1234.6. Fix
                    ' truncates toward zero, so -1.26 becomes Fix(-12.1)/10 = -1.2.
                    Depth = Fix(Depth * 10 + 0.5) / 10

                    If Depth >= DepMin AndAlso Depth <= DepMax Then

                        For j = 0 To Index

                            ' The upper bound check keeps the column index inside LineParts. A
                            ' non-numeric value leaves the curve's existing value at that depth
                            ' unchanged.
                            If Fields(j) > 0 And Fields(j) <= k + 1 Then
                                ' A value is written only where the curve holds this depth.
                                If Curves(j).ContainsDepth(Depth) Then
                                    If IsNumeric(LineParts(Fields(j) - 1)) Then
                                        Curves(j)(Depth) = CDbl(LineParts(Fields(j) - 1))
                                    End If
                                End If
                            End If
                        Next

                    End If

                End If

            End If
        Next

        frmImportAscii.lblStatus.Text = "Status: Done"
        frmImportAscii.lblStatus.Refresh()

        frmImportAscii.prgImport.Value = FNum
        frmImportAscii.prgImport.Refresh()

    End Sub
    ''' <summary>
    ''' Depth always comes from the first column of a line, and Fields(i) maps Curves(i) to a
    ''' 1-based column. StartIndex is a 0-based index into the split lines, and no column limit
    ''' applies to the split here.
    ''' </summary>
    Public Sub ImportLAS(ByVal Curves() As clsDataCurve, ByVal Fields() As Integer, ByVal FileContent As String, ByVal Delimiter As String, ByVal Slider As System.windows.forms.progressBar, ByVal StartIndex As Integer)
        'This function will import data curve information from a LAS file


        'First entry must be Depth in order to indicate 
        'the file has data.


        Dim Lines() As String
        Dim EndOfFile As Integer
        Dim SliceFactor As Integer
        Dim i As Integer
        Dim ii As Integer
        Dim Index As Integer
        Dim LineParts() As String

        Dim DepMin As Double
        Dim DepMax As Double


        ' Any line break ends a line, as in ImportASCII; the line indexes match frmImportLAS's.
        Lines = System.Text.RegularExpressions.Regex.Split(FileContent, "\r\n|\n\r|\r|\n")
        EndOfFile = UBound(Lines)
        SliceFactor = 0
        ii = StartIndex
        i = 0

        If Curves Is Nothing Then Exit Sub
        If Curves(0) Is Nothing Then Exit Sub
        Index = UBound(Curves)

        Curves(0).FindDepthLimits(DepMax, DepMin)

        Slider.Minimum = 0
        Slider.Maximum = EndOfFile
        Slider.Value = 0

        Dim FieldCount As Integer
        Dim LineDepth As Double
        Dim DelimitChars() As Char = {",", vbTab, " "}

        ' Lines before StartIndex, such as header sections, are never examined.
        While (ii <= EndOfFile)

            If Lines(ii).Trim <> "" Then
                LineParts = Lines(ii).Split(DelimitChars, StringSplitOptions.RemoveEmptyEntries)

                ' This sits inside the blank-line test, so a blank line at a multiple of 100 skips
                ' that progress update.
                If ii Mod 100 = 0 Then
                    Slider.Value = ii
                    Slider.Refresh()
                    DoEvents()
                End If

                ' Lines whose first token is not numeric, such as section or header lines, are
                ' passed over.
                If IsNumeric(LineParts(0)) Then
                    FieldCount = UBound(LineParts)

                    LineDepth = CDbl(LineParts(0))
                    LineDepth = Fix(LineDepth * 10 + 0.5) / 10

                    If LineDepth >= DepMin AndAlso LineDepth <= DepMax Then
                        For i = 0 To Index
                            ' Make sure field is importable and
                            ' the curve holds this depth.
                            If Fields(i) > 0 And Fields(i) <= FieldCount + 1 Then
                                ' FieldCount is the last part index, so a column number up to
                                ' FieldCount+1 is inside the line.
                                If Curves(i).ContainsDepth(LineDepth) Then Curves(i)(LineDepth) = CDbl(LineParts(Fields(i) - 1))
                            End If
                        Next

                    End If
                End If
            End If
            ii = ii + 1
        End While

        Slider.Value = EndOfFile
        Slider.Refresh()

    End Sub
    ''' <summary>
    ''' Fields holds eight column numbers in the order of MatrixLabels. Fields(0) is the MD column
    ''' and must be set for any row to be read. Each character of Delimiter acts as a separator on
    ''' its own.
    ''' </summary>
    Public Sub ImportSurvey(ByVal AllTracks As clsTrackObject, ByVal Track As clsTrackItem, ByVal Fields() As Integer, ByVal FileContent As String, ByVal Delimiter As String, ByVal Slider As System.windows.forms.progressBar, ByVal WellFile As String)
        Dim Lines() As String
        Dim EndOfFile As Integer
        Dim SliceFactor As Integer
        Dim ii As Integer
        Dim RowsAdded As Integer
        Dim Index As Integer
        Dim LineParts() As String
        Dim fn As Integer

        Dim DepSII As Double
        Dim aTest As Double

        Dim uu As MsgBoxResult


        Dim DelimitChars() As Char = Delimiter.ToCharArray

        Dim XRange As Word.Range
        Dim AllRange As Word.Range
        Dim WordStarted As Boolean
        ' DelimitList gives the text that follows each of the first four label values: a space
        ' after MD, a line break after Inc, and spaces after AZI and TVD. For MD 1234.5 and Inc
        ' 2.25 the label starts "1234.50MD 2.25Inc" followed by a new line.
        Dim DelimitList() As String = {" ", vbNewLine, " ", " "}
        Dim ss As String
        Dim ActiveLines() As clsTextItem = Nothing
        Dim cText As clsTextObject = Nothing
        Dim WordApp As Word.Application = Nothing
        Dim WordDoc As Word.Document = Nothing
        Dim RR1, RR2 As Word.Range
        Dim MatrixLabels() As String = {"MD", "Inc", "AZI", "TVD", "North", "East", "V'sect", "D'Leg"}
        Dim DepMin As Double
        Dim DepMax As Double
        Dim TextboxWidth As Double = -1

        Dim Invar As New SaveFileDialog
        Dim SaveFileName As String

        Dim SB As New StringBuilder

        ' Only CRLF breaks lines here, unlike the other two imports, so text using bare LF stays
        ' one line.
        Lines = Split(FileContent, vbCrLf)
        EndOfFile = UBound(Lines)
        SliceFactor = 0
        ii = 0
        RowsAdded = 0

        Dim MessageCounter As Integer = 3

        If Track Is Nothing Then Exit Sub

        ' The depth window covers all tracks and limits only which labels are added; every row
        ' with a numeric MD still goes into the pasted block.
        AllTracks.FindDepthLimits(DepMin, DepMax)

        ' A TextboxWidth of -1 tells CreateNewSurveyTextItem to use its default placement and
        ' width.
        If Track.FixedTextBoxWidth Then
            TextboxWidth = Track.Item("Width")
        Else
            TextboxWidth = -1
        End If

        cText = Track.Item("objText")
        If cText Is Nothing Then
            cText = New clsTextObject
            Track.Item("objText") = cText
        End If

        ' The existing labels are read once before the loop, and this array is what each row is
        ' checked against for duplicates.
        ActiveLines = cText.RenderToLabel(0, 99999)

        WordStarted = True

        ' If Word cannot start, WordStarted is False and the import goes on as labels only.
        Try
            ' If Word cannot be created, the import goes on with labels only and WellFile is
            ' cleared.
            WordApp = New Word.Application
        Catch ex As Exception
            WordStarted = False
            WellFile = ""
        End Try

        If WordStarted Then
            ' A missing or nonexistent well file is normalized to an empty string so the Trim
            ' tests below never see Nothing.
            If WellFile Is Nothing Then
                WellFile = ""
            Else
                If (WellFile.Trim <> "") AndAlso (My.Computer.FileSystem.FileExists(WellFile) = False) Then
                    WellFile = ""
                End If
            End If

            If WellFile.Trim = "" Then
                uu = MsgBox("Well file is unavailable, do you want to continue?", MsgBoxStyle.YesNo)
                If uu = MsgBoxResult.No Then
                    ' The cast to Word._Application calls the Quit method and avoids the clash
                    ' with the Quit event on the Application interface.
                    CType(WordApp, Word._Application).Quit()
                    Exit Sub
                End If

            End If

            If WellFile.Trim <> "" Then
                Try
                    WordDoc = WordApp.Documents.Open(WellFile)
                    WordDoc.Activate()
                Catch ex As Exception
                    MsgBox("There was an error reading the wellfile. " & vbCrLf & "Continuing without a wellfile")
                    CType(WordApp, Word._Application).Quit()
                    WellFile = ""
                End Try

                If WellFile.Trim <> "" Then

                    WordApp.DisplayAlerts = Word.WdAlertLevel.wdAlertsNone

                    WordApp.WindowState = Word.WdWindowState.wdWindowStateMinimize
                    WordApp.Visible = True
                    WordApp.Activate()

                    frmImportSurvey.Text = "Formatting table"
                    frmImportSurvey.Refresh()

                    ' Table 2 gets a row per line index past two leading rows. For example, ten
                    ' survey lines followed by a final CRLF split into 11 parts, so EndOfFile is
                    ' 10 and rows 3 to 12 receive the data.
                    Do Until WordDoc.Tables(2).Rows.Count >= (EndOfFile + 2)
                        DoEvents()
                        Try
                            WordDoc.Tables(2).Rows.Add()
                        Catch ex As Exception
                            MsgBox("There is an error in the wellfile, cannot modify survey table." & vbCrLf & "Continuing without wellfile.")
                            WellFile = ""
                            Exit Do
                        End Try
                        RowsAdded = RowsAdded + 1
                        ' Every 25 added rows Word repaints, so its window shows progress.
                        If RowsAdded Mod 25 = 0 Then
                            WordApp.ScreenUpdating = True
                            WordApp.ScreenRefresh()
                        End If
                    Loop

                    ' Accepting revisions keeps the added rows from remaining as tracked changes
                    ' if the document tracks them.
                    WordDoc.AcceptAllRevisions()

                End If


            End If

        End If

        Slider.Minimum = 0
        Slider.Maximum = EndOfFile
        frmImportSurvey.Text = "Completed 0%"

        ii = 0
        Do While ii <= EndOfFile

            DoEvents()

            If ii Mod 20 = 0 Then

                frmImportSurvey.Focus()

                frmImportSurvey.Text = "Completed " & Format((ii / EndOfFile) * 100, "##0") & "%"
                Slider.Value = ii
                Slider.Refresh()

            End If

            ' A row is read only if it is not blank and its MD column holds a number, so aTest is
            ' always set from this row before it is used.
            If Fields(0) > 0 And Lines(ii).Trim <> "" Then

                LineParts = Lines(ii).Split(DelimitChars, System.StringSplitOptions.RemoveEmptyEntries)
                Index = UBound(LineParts)
                If Fields(0) - 1 <= Index AndAlso IsNumeric(LineParts(Fields(0) - 1)) Then

                    ss = ""

                    ' Each of the eight values is followed by a tab except the last. A missing
                    ' value still adds its tab, so later values stay in their own Word columns, as
                    ' in "1234.5" followed by two tabs when Inc is absent.
                    For fn = 0 To 7
                        If Fields(fn) > 0 And Fields(fn) - 1 <= Index AndAlso IsNumeric(LineParts(Fields(fn) - 1)) Then
                            DepSII = CDbl(LineParts(Fields(fn) - 1))
                            If fn <> 7 Then
                                SB.Append(LineParts(Fields(fn) - 1) & Chr(9))
                            Else
                                SB.Append(LineParts(Fields(fn) - 1))
                            End If

                            Select Case fn
                                Case 0
                                    aTest = DepSII
                            End Select

                            ' Only MD, Inc, AZI and TVD go into the label text, each with two
                            ' decimals.
                            Select Case fn
                                Case 0, 1, 2, 3
                                    ss = ss & Format(DepSII, "####0.00") & MatrixLabels(fn) & DelimitList(fn)

                                Case Else

                            End Select

                        Else
                            If fn <> 7 Then
                                SB.Append(Chr(9))
                            End If

                        End If

                    Next fn
                    ' Each accepted row ends with CRLF, so the paste fills one table row per row
                    ' read, and skipped lines take no table row.
                    SB.Append(vbCrLf)

                    If aTest >= DepMin AndAlso aTest <= DepMax Then
                        If Not ActiveLines Is Nothing Then

                            ' A label is added only when no existing survey label lies within two
                            ' depth units.
                            If DuplicateSurvey(aTest, ActiveLines) = False Then
                                cText.Add(CreateNewSurveyTextItem(aTest, ss, TextboxWidth))
                            End If

                        Else
                            cText.Add(CreateNewSurveyTextItem(aTest, ss, TextboxWidth))

                        End If

                    End If


                    MessageCounter = MessageCounter + 1
                End If
            End If


            ii = ii + 1
        Loop

        If WellFile.Trim <> "" And WordStarted Then

            ' The clipboard text replaces whatever the clipboard held, and pasting it over the
            ' cell range turns tabs into cells and line breaks into rows.
            My.Computer.Clipboard.SetText(SB.ToString)
            If WordStarted Then

                Try
                    RR1 = WordDoc.Tables(2).Cell(3, 1).Range
                    RR2 = WordDoc.Tables(2).Cell(EndOfFile + 2, 8).Range
                    XRange = WordDoc.Range(RR1.Start, RR2.End)
                    XRange.Select()
                    XRange.Paste()

                    frmImportSurvey.Text = "Formatting rows"
                    frmImportSurvey.Refresh()



                    ' Rows 3 to EndOfFile+2 are right-aligned, which is the same span the data was
                    ' pasted into.
                    RR1 = WordDoc.Tables(2).Rows(3).Range()
                    RR2 = WordDoc.Tables(2).Rows(EndOfFile + 2).Range()
                    AllRange = WordDoc.Range(RR1.Start, RR2.End)


                    AllRange.ParagraphFormat.Alignment = Word.WdParagraphAlignment.wdAlignParagraphRight


                Catch ex As Exception
                    ErrorEvent(ex)
                    WellFile = ""
                End Try

            End If
        End If


        frmImportSurvey.Text = "Completed 100%"
        Slider.Value = EndOfFile
        Slider.Refresh()

        frmImportSurvey.WindowState = FormWindowState.Normal

        If WellFile.Trim <> "" And WordStarted Then
            uu = MsgBox("Do you want to save this wellfile?", MsgBoxStyle.YesNo)
            If uu = MsgBoxResult.Yes Then
                ' Only a bare file name matches here, so a full path such as a folder plus
                ' "wellfile.doc" keeps its name as the default.
                If WellFile.ToUpper = "WELLFILE.DOC" Then WellFile = "Copy of " & WellFile
                Invar.FileName = WellFile
                If Invar.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

                    SaveFileName = Invar.FileName

                    Try
                        ' An existing file is deleted first so SaveAs does not stop on it. Save errors
                        ' are reported.
                        If My.Computer.FileSystem.FileExists(SaveFileName) Then My.Computer.FileSystem.DeleteFile(SaveFileName)
                        If WordStarted Then
                            WordDoc.SaveAs(SaveFileName)

                        End If
                    Catch ex As Exception
                        ErrorEvent(ex)
                    End Try

                End If

            End If

        End If

        If WordStarted Then
            Try
                ' Close(False) discards unsaved changes, so a declined save leaves the well file
                ' on disk as it was.
                If WordDoc IsNot Nothing Then CType(WordDoc, Word._Document).Close(False)
                CType(WordApp, Word._Application).Quit()
            Catch ex As Exception

            End Try

        End If

        WordDoc = Nothing
        WordApp = Nothing
        Lines = Nothing


    End Sub
    ''' <summary>
    ''' Processes pending window messages so labels and progress bars repaint during the long import
    ''' loops.
    ''' </summary>
    Public Sub DoEvents()

        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Depth is truncated before the comparison, and only items flagged as surveys count. For Depth
    ''' 1234.9 the value 1234 is used, so an item at 1235.5 matches but one at 1236 does not. An
    ''' empty array returns False.
    ''' </summary>
    Private Function DuplicateSurvey(ByVal Depth As Double, ByVal TextItems() As clsTextItem) As Boolean
        'This function will return true if there is already a survey at the given depth

        Dim ti As clsTextItem
        Dim TiDep As Double
        Dim TiBool As Boolean

        Depth = Fix(Depth)

        For Each ti In TextItems

            TiDep = ti("Depth")
            TiBool = ti("Survey")

            If TiBool Then
                If Math.Abs(TiDep - Depth) < 2 Then
                    Return True
                End If
            End If

        Next

        Return False

    End Function

    ''' <summary>
    ''' The depth is stored truncated, which matches the truncation in DuplicateSurvey. With
    ''' FixedWidth of zero or less the item gets left 0.25 and width 168. Otherwise it gets left 0
    ''' and width FixedWidth*96, so 1.5 gives 144.
    ''' </summary>
    Private Function CreateNewSurveyTextItem(ByVal Depth As Double, ByVal SurveyText As String, ByVal FixedWidth As Double) As clsTextItem
        'This function will create a text item which contains the raw data
        'regarding the given survey


        Dim Text As New clsTextItem

        Text("Survey") = True
        Text("Depth") = Fix(Depth)
        Text("Text") = SurveyText
        Text("Font") = New Font("Arial", 10, FontStyle.Regular)
        If FixedWidth <= 0 Then
            Text("Left") = 0.25
            Text("Width") = 168.0
        Else
            Text("Left") = 0.0
            Text("Width") = FixedWidth * 96
        End If


        Text("Height") = 48.0

        Text("Color") = Color.FromArgb(0, 0, 0)

        Text("Justify") = HorizontalAlignment.Left

        Return Text


    End Function


End Module
