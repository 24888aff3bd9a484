''' <summary>
''' Lets the user pick a LAS file, reads its header and curve sections, and pairs curves from the
''' track object with the file's curve columns before handing that pairing to ImportLAS.
''' btnSelectFile_Click splits the file into lines, and InitBrowserWindow then sets the version, the
''' delimiter, the data start and one clsDataCurveToField row per curve line. The numeric curves of
''' m_AllTracks sit in lstGPVariables. A drag from there onto an empty LAS row moves a curve in, and
''' a drag back moves it out; DragMethod and DragBounds, shared by both lists, tell which direction
''' is armed. Import collects the assigned rows, while the Updater's Update event refills the curve
''' list until the form is closed or cancelled.
''' </summary>
Public Class frmImportLAS
    ''' <summary>
    ''' Square of the system drag size centred on the press point; a drag starts only once the
    ''' pointer leaves it. With a 4 by 4 drag size and a press at (20, 30) it spans (18, 28) to (22,
    ''' 32).
    ''' </summary>
    Dim DragBounds As Rectangle
    ''' <summary>
    ''' "1to2" while a press in lstGPVariables is armed, "2to1" for a press on a filled LAS row,
    ''' empty otherwise; each DragOver handler reads it so that it accepts only drags from the other
    ''' list.
    ''' </summary>
    Dim DragMethod As String
    Dim FileName As String
    Dim FileContent As String
    Dim FileLines() As String
    Dim IsLAS20 As Boolean
    Dim IsLAS30 As Boolean
    Dim Delimiter As String
    Dim m_AllTracks As clsTrackObject
    ''' <summary>
    ''' Index into FileLines of the line after the ~A line.
    ''' </summary>
    Dim StartOfData As Integer
    ''' <summary>
    ''' Declared WithEvents, so setting it to Nothing also stops MyUpdater_Update from running.
    ''' </summary>
    Private WithEvents MyUpdater As clsMessages

    Public Sub New()
        InitializeComponent()
        AddHandler lstGPVariables.MouseDown, AddressOf lstGPVariables_MouseDown
        AddHandler lstLASVariables.MouseDown, AddressOf lstLASVariables_MouseDown
    End Sub

    ''' <summary>
    ''' Setting the track object rebuilds lstGPVariables from it at once.
    ''' </summary>
    Public WriteOnly Property AllTracks() As clsTrackObject
        Set(ByVal TrackObject As clsTrackObject)
            m_AllTracks = TrackObject
            InitGPVariablesWindow()
        End Set
    End Property

    Public Property Updater() As clsMessages
        Get
            Return MyUpdater
        End Get
        Set(ByVal Value As clsMessages)
            MyUpdater = Value
        End Set
    End Property

    Private Sub frmImportLAS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Clearing the WithEvents field detaches MyUpdater_Update, so a closed form no longer
        ' rebuilds its list.
        MyUpdater = Nothing
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        MyUpdater = Nothing
        Me.Close()
    End Sub

#Region "GPVariablesWindow"
    
    Private Sub lstGPVariables_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstGPVariables.DragDrop
        ' The dropped data is a copy of the LAS list's selection; its items are
        ' clsDataCurveToField, and only their DataCurve goes back.
        Dim Selection As ArrayList = CType(e.Data.GetData(GetType(ArrayList)), ArrayList)
        Dim Variable As clsDataCurveToField
        ' An empty list has no selected row to insert at, so the curves are appended instead.
        If lstGPVariables.Items.Count = 0 Then
            For Each Variable In Selection
                lstGPVariables.Items.Add(Variable.DataCurve)
            Next
        Else
            For Each Variable In Selection
                ' The index is the row that DragOver selected under the pointer.
                lstGPVariables.Items.Insert(lstGPVariables.SelectedIndex, Variable.DataCurve)
            Next
        End If
        ' The curves live only in lstGPVariables again, so their rows are emptied and reassigned
        ' to redraw.
        For Each Variable In Selection
            Variable.DataCurve = Nothing
            lstLASVariables.Items(lstLASVariables.Items.IndexOf(Variable)) = Variable
        Next
    End Sub
    
    Private Sub lstGPVariables_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstGPVariables.DragEnter
        If e.Data.GetDataPresent(GetType(ArrayList)) Then e.Effect = DragDropEffects.Move
    End Sub
    
    Private Sub lstGPVariables_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstGPVariables.DragOver
        Dim IntegralHeight As Integer
        Dim ClientPoint As Point

        ' Only a drag started from a filled LAS row may drop here.
        If DragMethod <> "2to1" Then
            e.Effect = DragDropEffects.None
            Exit Sub
        Else
            e.Effect = DragDropEffects.Move
        End If
        ' GetItemHeight(0) below needs at least one item; an empty list keeps the Move effect, and
        ' the drop then appends.
        If lstGPVariables.Items.Count = 0 Then Exit Sub
        ClientPoint = lstGPVariables.PointToClient(New Point(e.X, e.Y))
        IntegralHeight = lstGPVariables.GetItemHeight(0)
        ' Row under the pointer, clamped to the last item; with Y = 40, item height 16 and
        ' TopIndex 0 this selects index 2.
        lstGPVariables.SelectedIndex = Math.Min(CInt(Fix(ClientPoint.Y / IntegralHeight)) + lstGPVariables.TopIndex, lstGPVariables.Items.Count - 1)
    End Sub
    
    Private Sub lstGPVariables_MouseMove(ByVal sender As Object,
                                         ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstGPVariables.MouseMove
        ' Mono delivers a buttonless MouseMove while a drag runs; it must not start a second one.
        If DragMethod = "1to2" AndAlso e.Button = MouseButtons.Left Then
            If Not DragBounds.Contains(e.X, e.Y) Then
                ' The drop gets a copy of the selection and completes the move itself: under Mono
                ' the selection follows the pointer during a drag, and DoDragDrop can return
                ' before the drop has run.
                lstGPVariables.DoDragDrop(New ArrayList(lstGPVariables.SelectedItems), DragDropEffects.Move)
                ' Cleared after the drag, so a further move with the button held does not start
                ' another one.
                DragMethod = ""
            End If
        End If
    End Sub
    
    Private Sub lstGPVariables_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' A press on a curve arms a drag towards the LAS list.
        If lstGPVariables.IndexFromPoint(e.Location) = ListBox.NoMatches Then Exit Sub
        DragMethod = "1to2"
        DragBounds = New Rectangle(e.X - SystemInformation.DragSize.Width \ 2, e.Y - SystemInformation.DragSize.Height \ 2, SystemInformation.DragSize.Width, SystemInformation.DragSize.Height)
    End Sub

    Private Sub lstGPVariables_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstGPVariables.MouseUp
        ' Releasing the button disarms the drag even if the pointer never left DragBounds.
        DragMethod = ""
    End Sub

#End Region

#Region "LASVariablesWindow"
    
    Private Sub lstLASVariables_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstLASVariables.DragDrop
        Try
            Dim Selection As ArrayList = CType(e.Data.GetData(GetType(ArrayList)), ArrayList)
            Dim Curve As clsDataCurve
            Dim CurveToField As clsDataCurveToField
            ' GetData yields Nothing when the dragged data is not an ArrayList.
            If Selection Is Nothing Then Exit Sub
            For Each Curve In Selection
                If Not Curve Is Nothing Then
                    ' The target is the row that DragOver last selected while allowing Move: an
                    ' empty row other than the first.
                    CurveToField = CType(lstLASVariables.SelectedItem, clsDataCurveToField)
                    CurveToField.DataCurve = Curve
                    ' Reassigning the same object makes the list redraw the row with its new
                    ' curve.
                    lstLASVariables.Items(lstLASVariables.SelectedIndex) = CurveToField
                    ' The moved curve leaves lstGPVariables.
                    lstGPVariables.Items.Remove(Curve)
                End If
            Next
            lstLASVariables.ClearSelected()
        Catch Ex As Exception
            ErrorEvent(Ex)
        End Try
    End Sub
    
    Private Sub lstLASVariables_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstLASVariables.DragEnter
        If e.Data.GetDataPresent(GetType(ArrayList)) Then e.Effect = DragDropEffects.Move
    End Sub
    
    Private Sub lstLASVariables_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstLASVariables.DragOver
        ' Static locals keep the target row and the two edge flags between DragOver calls, so a
        ' single pass into an edge band moves the target by 8 rows only once.
        Static ItemDragOver As Integer = 0
        Static TopDistance As Boolean = True
        Static BottomDistance As Boolean = True
        Dim IntegralHeight As Integer
        Dim ClientPoint As Point

        If DragMethod = "2to1" OrElse lstLASVariables.Items.Count = 0 Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If
        ClientPoint = lstLASVariables.PointToClient(New Point(e.X, e.Y))
        IntegralHeight = lstLASVariables.GetItemHeight(0)
        ' The row kept from an earlier drag may lie past the end of a shorter file's list.
        If ItemDragOver > lstLASVariables.Items.Count - 1 Then ItemDragOver = lstLASVariables.Items.Count - 1

        ' The pointer's client Y picks the case. A band near the top edge jumps 8 rows up, a fixed
        ' band further down jumps 8 rows down, and anything else targets the row under the
        ' pointer. Each jump fires once, until the pointer returns to the middle and resets both
        ' flags. For example, ItemDragOver 10 and Y entering 0 give row 2.
        Select Case ClientPoint.Y
            Case -10 To 4
                If TopDistance Then
                    TopDistance = False
                    ItemDragOver -= 8
                    If ItemDragOver < 0 Then ItemDragOver = 0
                    lstLASVariables.SelectedIndex = ItemDragOver
                End If
            Case 122 To 140
                If BottomDistance Then
                    BottomDistance = False
                    ItemDragOver += 8
                    If ItemDragOver > lstLASVariables.Items.Count - 1 Then ItemDragOver = lstLASVariables.Items.Count - 1
                End If
            Case Else
                BottomDistance = True
                TopDistance = True
                ' With Y = 50, item height 16 and TopIndex 3, Fix(3.125) + 3 gives row 6.
                ItemDragOver = CInt(Fix(ClientPoint.Y / IntegralHeight)) + lstLASVariables.TopIndex
                If ItemDragOver > lstLASVariables.Items.Count - 1 Then ItemDragOver = lstLASVariables.Items.Count - 1
        End Select

        ' The first row never takes a curve; only a row whose DataCurve is empty accepts a drop
        ' and becomes the selected target.
        If ItemDragOver = 0 Then
            e.Effect = DragDropEffects.None
        Else
            If CType(lstLASVariables.Items(ItemDragOver), clsDataCurveToField).DataCurve Is Nothing Then
                lstLASVariables.SelectedIndex = ItemDragOver
                e.Effect = DragDropEffects.Move
            Else
                e.Effect = DragDropEffects.None
            End If
        End If
    End Sub
    
    Private Sub lstLASVariables_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstLASVariables.MouseMove
        ' Mono delivers a buttonless MouseMove while a drag runs; it must not start a second one.
        If DragMethod = "2to1" AndAlso e.Button = MouseButtons.Left Then
            If Not DragBounds.Contains(e.X, e.Y) Then
                ' As in lstGPVariables_MouseMove, the drop works on a copy and completes the move.
                lstLASVariables.DoDragDrop(New ArrayList(lstLASVariables.SelectedItems), DragDropEffects.Move)
                DragMethod = ""
            End If
        End If
    End Sub
    
    Private Sub lstLASVariables_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Only a matched row can be dragged back; its curve returns to the curve list.
        Dim Row As Integer = lstLASVariables.IndexFromPoint(e.Location)
        If Row = ListBox.NoMatches OrElse CType(lstLASVariables.Items(Row), clsDataCurveToField).DataCurve Is Nothing Then Exit Sub
        DragMethod = "2to1"
        DragBounds = New Rectangle(e.X - SystemInformation.DragSize.Width \ 2, e.Y - SystemInformation.DragSize.Height \ 2, SystemInformation.DragSize.Width, SystemInformation.DragSize.Height)
    End Sub

    Private Sub lstLASVariables_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstLASVariables.MouseUp
        DragMethod = ""
    End Sub

#End Region

    Private Sub btnSelectFile_Click(sender As System.Object, e As System.EventArgs) Handles btnSelectFile.Click
        Dim Result As DialogResult = dlgOpenLAS.ShowDialog()

        If Result = DialogResult.Cancel Then Exit Sub
        FileName = dlgOpenLAS.FileName
        If My.Computer.FileSystem.FileExists(FileName) Then
            Try
                FileContent = My.Computer.FileSystem.ReadAllText(FileName)
                ' With a limit of 250, the last piece holds the whole remainder of the file, data
                ' section included. Any line break splits, as in ImportLAS: the program's own LAS
                ' export ends header lines with the platform's newline and data rows with CRLF.
                FileLines = New System.Text.RegularExpressions.Regex("\r\n|\n\r|\r|\n").Split(FileContent, 250)
                InitBrowserWindow()
            Catch Ex As Exception
                ErrorEvent(Ex)
            End Try
        End If
    End Sub

    Private Sub InitBrowserWindow()
        ' Set one below the last index, so the remainder piece is never scanned as a header line.
        ' The Or conditions in the loops below evaluate both sides, and FileLines(MaxLineNumber +
        ' 1) still exists, so the last read past the limit stays in range. A 100-piece split gives
        ' MaxLineNumber 98.
        Dim MaxLineNumber As Integer = UBound(FileLines) - 1
        Dim LineNumber As Integer = 0
        Dim Preview As New System.Text.StringBuilder
        Dim FieldIndex As Integer
        Dim Variable As clsDataCurveToField

        txtVariablePreview.Clear()

        IsLAS20 = False
        IsLAS30 = False
        Delimiter = " "
        ' -1 marks a file with no ~A data section; it stays so when parsing stops early, and
        ' Import refuses the file.
        StartOfData = -1

        If LineNumber > MaxLineNumber Then
            Exit Sub
        End If
        ' Scans up to the first line containing ~C, case-insensitive, collecting NULL lines for
        ' the preview along with the version and the delimiter.
        Do Until Not FileLines(LineNumber).ToUpper.IndexOf("~C") = -1 Or LineNumber > MaxLineNumber
            If FileLines(LineNumber).ToUpper.IndexOf("NULL") <> -1 Then Preview.AppendLine(FileLines(LineNumber))
            If FileLines(LineNumber).ToUpper.IndexOf("VERS") <> -1 Then
                ' A VERS line sets at most one flag, and 2.0 is checked first.
                If FileLines(LineNumber).IndexOf("2.0") <> -1 Then
                    IsLAS20 = True
                ElseIf FileLines(LineNumber).IndexOf("3.0") <> -1 Then
                    IsLAS30 = True
                End If
            End If
            If FileLines(LineNumber).ToUpper.IndexOf("DLM") <> -1 Then
                If FileLines(LineNumber).ToUpper.IndexOf("SPACE") <> -1 Then
                    Delimiter = " "
                ElseIf FileLines(LineNumber).ToUpper.IndexOf("TAB") <> -1 Then
                    Delimiter = ControlChars.Tab
                    Console.WriteLine("Tab")
                ElseIf FileLines(LineNumber).ToUpper.IndexOf("COMMA") <> -1 Then
                    Delimiter = ","
                End If

            End If
            LineNumber += 1
        Loop
        ' Equal flags mean either that no version was seen or that both were seen on different
        ' VERS lines.
        If IsLAS20 = IsLAS30 Then
            MsgBox("Error: LAS incomplete, coult not detect LAS version.", MsgBoxStyle.Information)
            Exit Sub
        End If
        If LineNumber > MaxLineNumber Then
            MsgBox("Error: no variables found")
            Exit Sub
        End If

        ' The LAS list is cleared only here, so a file rejected above leaves the previous file's
        ' rows in place.
        lstLASVariables.Items.Clear()
        LineNumber += 1
        If LineNumber > MaxLineNumber Then
            Exit Sub
        End If
        lstLASVariables.DisplayMember = "Field"
        ' The curve section runs until the next line containing ~. Every line without # counts
        ' towards FieldIndex, so the index follows column order even for lines that yield no row.
        Do Until Not FileLines(LineNumber).IndexOf("~") = -1 Or LineNumber > MaxLineNumber
            If FileLines(LineNumber).IndexOf("#") = -1 Then
                Preview.AppendLine(FileLines(LineNumber))
                FieldIndex += 1
                ' Only lines with a dot after the first character become rows, and the mnemonic is
                ' everything before the first dot, leading spaces included. For example, "GR.API"
                ' as the second counted line gives FieldIndex 2 and Mnemonic "GR".
                If FileLines(LineNumber).IndexOf(".") > 0 Then
                    Variable = New clsDataCurveToField
                    Variable.FieldIndex = FieldIndex
                    ' The first counted line is taken as the depth column.
                    If FieldIndex = 1 Then
                        Variable.Depth = "Depth"
                    Else
                        Variable.Depth = ""
                    End If
                    Variable.Mnemonic = FileLines(LineNumber).Substring(0, FileLines(LineNumber).IndexOf("."))
                    lstLASVariables.Items.Add(Variable)
                End If
            End If
            LineNumber += 1
        Loop

        If LineNumber > MaxLineNumber Then
            Exit Sub
        End If
        ' Skips any further sections up to the ~A line.
        Do Until Not FileLines(LineNumber).ToUpper.IndexOf("~A") = -1 Or LineNumber > MaxLineNumber
            LineNumber += 1
        Loop
        If LineNumber > MaxLineNumber Then
            Exit Sub
        End If
        If FileLines(LineNumber).ToUpper.IndexOf("~A") > -1 Then
            StartOfData = LineNumber + 1
        Else
            StartOfData = -1
        End If

        ' The preview is filled only when parsing reaches this point; every early exit leaves the
        ' box cleared.
        txtVariablePreview.Text = Preview.ToString
    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        Import()
    End Sub

    Private Sub Import()
        Dim NumberOfFields As Integer = lstLASVariables.Items.Count
        Dim NumberOfCurvesToImport As Integer = 0
        Dim OriginalCurves() As clsDataCurve
        Dim FieldIndexes() As Integer
        Dim Variable As clsDataCurveToField
        Dim i As Integer

        ' StartOfData stays -1 until a parse has found ~A.
        If FileName Is Nothing OrElse FileName.Trim = "" OrElse StartOfData = -1 Then
            MsgBox("Error: Please select a file to import.", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' The first pass sizes the arrays and the second fills them in list order, so
        ' OriginalCurves(k) and FieldIndexes(k) describe the same row. With curves on rows 2 and
        ' 4, both arrays get two entries.
        For i = 0 To NumberOfFields - 1
            If CType(lstLASVariables.Items(i), clsDataCurveToField).DataCurve IsNot Nothing Then NumberOfCurvesToImport += 1
        Next i

        If NumberOfCurvesToImport = 0 Then
            MsgBox("Error: Nothing to import")
            Exit Sub
        End If
        ReDim OriginalCurves(NumberOfCurvesToImport - 1)
        ReDim FieldIndexes(NumberOfCurvesToImport - 1)
        NumberOfCurvesToImport = 0
        For i = 0 To NumberOfFields - 1
            Variable = CType(lstLASVariables.Items(i), clsDataCurveToField)
            If Not Variable.DataCurve Is Nothing Then
                OriginalCurves(NumberOfCurvesToImport) = Variable.DataCurve
                FieldIndexes(NumberOfCurvesToImport) = Variable.FieldIndex
                NumberOfCurvesToImport += 1
            End If
        Next

        ' StartOfData counts pieces of the split made in btnSelectFile_Click, while FileContent is
        ' passed whole.
        ImportLAS(OriginalCurves, FieldIndexes, FileContent, Delimiter, prgLAS, StartOfData)
    End Sub

    Private Sub InitGPVariablesWindow()
        Dim AllCurves() As clsDataCurve = m_AllTracks.AllDataCurves()
        Dim i As Integer = 0

        lstGPVariables.DisplayMember = "DataName"
        lstGPVariables.Items.Clear()

        ' Reads until the first Nothing entry, so the array must end with one; non-numeric curves
        ' are left out.
        Do While AllCurves(i) IsNot Nothing
            If AllCurves(i).IsDataNumeric Then
                lstGPVariables.Items.Add(AllCurves(i))
            End If
            i += 1
        Loop
    End Sub

    ''' <summary>
    ''' An update from the Updater replaces the track object and rebuilds the curve list, clearing
    ''' it first.
    ''' </summary>
    Private Sub MyUpdater_Update(ByVal Tracks As clsTrackObject) Handles MyUpdater.Update
        m_AllTracks = Tracks
        InitGPVariablesWindow()
    End Sub
End Class
