' Holds the main form's handlers for exporting, importing, editing, the ruler, WITS serial input
' and curve context menus. The export handler runs three wizard dialogs to pick formats, curves
' and a destination. It then writes each chosen format twice: once to the chosen folder and once
' to ExportData under the well's folder. Import and edit handlers save an undo snapshot of
' AllTracks, pass it to a dialog and redraw afterwards. The WITS menu opens the serial port and
' starts tmrWits, whose ticks poll the port and redraw curves only when new data arrived.
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.math
Imports System.GC
Imports System.Windows.Forms
Imports System.Text

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Needs a saved well, because ExportData is placed beside m_LastSavedFileName. Export stops at
    ''' the first wizard page left without Next or OK. Any write failure is logged and ends the
    ''' export without the "Done" message, and the Finally block hides the progress form on every
    ''' exit path.
    ''' </summary>
    Private Sub ExportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportToolStripMenuItem.Click
        Dim DataCurves() As clsDataCurve
        Dim SelectedCurves() As clsDataCurve

        Dim Filenames() As String
        Dim FilePrefix As String
        Dim Line As String
        Dim X As Integer = 0
        Dim LasText As String
        Dim LithoData As clsDataCurve
        Dim TopDepth, BottomDepth As Double
        Dim UWI As String
        Dim Location As String
        Dim WitsmlDone As Boolean
        Dim PointsPerLine As Integer
        Dim SaveDirectory As String
        Dim MyStep As Double
        Dim TrackItems() As clsTrackItem
        Dim FilePath As String

        SaveDirectory = ""

        Try
            ' An unsaved well has no folder to hold ExportData, so the export is refused outright.
            If m_LastSavedFileName <> "" Then
                SaveDirectory = My.Computer.FileSystem.GetParentPath(m_LastSavedFileName) & "\ExportData\"
            Else
                MsgBox("Open or Create and save a well first.")
                Exit Sub
            End If

            If AllTracks Is Nothing Then Exit Sub
            If Header Is Nothing Then Exit Sub

            DataCurves = AllTracks.AllDataCurves
            UWI = Header.Item("txtUWI")
            Location = WellLocation(Header)
            TrackItems = AllTracks.AllTrackItems
            ' Val gives 0 when the step-size entry is not numeric, and that step is passed to both
            ' GEOLOG exports.
            MyStep = Val(Header.Item("hdrWellStepSize").ToString)

            'ensure save directory exists
            If Not My.Computer.FileSystem.DirectoryExists(SaveDirectory) Then
                My.Computer.FileSystem.CreateDirectory(SaveDirectory)
            End If

            ' Owned tool windows are closed first so they do not sit over the modal wizard pages.
            RemoveOwnedWindows()


            'find a lithodata curve to use for codes for geolog export
            LithoData = Nothing
            ' Scans AllDataCurves until it meets a Nothing entry. The first curve whose NullData
            ' is a clsLithoData supplies the lithology codes for the GEOLOG exports. LithoData
            ' stays Nothing when no such curve exists.
            While DataCurves(X) IsNot Nothing
                If TypeOf DataCurves(X).NullData Is clsLithoData Then
                    LithoData = DataCurves(X)
                    Exit While
                End If
                X = X + 1
            End While

            frmExportWizardPage1.ShowDialog()

            If frmExportWizardPage1.PressedNext = False Then Exit Sub

            ' Each format block below runs only when its exact label is in this list, so the
            ' labels must match the wizard's entries character for character.
            Filenames = frmExportWizardPage1.DatabasesToExport

            frmExportWizardPage2.AllTracks = AllTracks
            frmExportWizardPage2.Updater = Updater
            frmExportWizardPage2.ShowDialog()

            If frmExportWizardPage2.PressedNext = False Then Exit Sub

            ' PointsPerLine is the user's sampling choice. It applies to every format except LAS
            ' 3.0, which always passes 2.
            SelectedCurves = frmExportWizardPage2.SelectedCurves
            PointsPerLine = frmExportWizardPage2.PointsPerLine

            frmExportWizardPage3.FilePrefix = m_LastSavedFileName
            frmExportWizardPage3.ShowDialog()

            If frmExportWizardPage3.PressedOK = False Then Exit Sub

            FilePrefix = frmExportWizardPage3.FilePrefix
            FilePath = frmExportWizardPage3.FilePath
            ' A blank path or one naming a folder that does not exist falls back to ExportData.
            ' Paths are joined straight onto the prefix, so FilePath must end with a separator;
            ' SaveDirectory already does.
            If FilePath.Trim <> "" And My.Computer.FileSystem.DirectoryExists(FilePath) = False Then FilePath = SaveDirectory
            If FilePath.Trim = "" Then FilePath = SaveDirectory

            ' The current depth limits are written into the header before any writer runs, so
            ' every format reports the same start and end depth.
            AllTracks.FindDepthLimits(TopDepth, BottomDepth)
            Header.Add("hdrWellStart", TopDepth.ToString)
            Header.Add("hdrWellEnd", BottomDepth.ToString)
            FrmProgress.Show(Me)
            ' Centres the progress form on the main form. For example, a 1000-pixel main form and
            ' a 400-pixel progress form give a left offset of 300.
            FrmProgress.Left = Me.Left + (Me.Width - FrmProgress.Width) / 2
            FrmProgress.Top = Me.Top + (Me.Height - FrmProgress.Height) / 2
            FrmProgress.ProgressBar1.Value = 0
            FrmProgress.lblprogress.Text = ""

            If DoExport(Filenames, "Synopsis") Then

                Try
                    ' The synopsis takes the well's folder (it writes ExportData\ there itself) and the
                    ' chosen folder as its destination.
                    ModExportSynopsis.ExportSynopsis(My.Computer.FileSystem.GetParentPath(m_LastSavedFileName), Header, FilePrefix, FilePath)
                Catch ex As Exception
                    ModErrorlog.ErrorEvent(ex)
                    Exit Sub
                End Try
            End If

            ' Each format step adds 11. After the eighth step, just before GPNETXML, the bar reads
            ' 88.
            FrmProgress.ProgressBar1.Value += 11
            FrmProgress.lblprogress.Text = Format(FrmProgress.ProgressBar1.Value, "###") & "%"
            If DoExport(Filenames, "LAS 2.0") Then

                ' LAS3 and LASProject are shared state read by the LAS builders, so they must be
                ' set before the header and data are built. LAS 2.0 clears them and LAS 3.0 sets
                ' them to True and AllTracks.
                LAS3 = False
                LASProject = Nothing
                LasText = CreateLASHeader(Header, SelectedCurves, PointsPerLine)
                LasText = LasText & CreateLASData(Header, SelectedCurves, PointsPerLine)

                Try
                    strmWrtrAllText(FilePath.Trim & FilePrefix.Trim & ".LAS", LasText)
                    strmWrtrAllText(SaveDirectory & FilePrefix.Trim & ".LAS", LasText)
                Catch ex As Exception
                    ModErrorlog.ErrorEvent(ex)
                    Exit Sub
                End Try
            End If

            FrmProgress.ProgressBar1.Value += 11
            FrmProgress.lblprogress.Text = Format(FrmProgress.ProgressBar1.Value, "###") & "%"
            If DoExport(Filenames, "LAS 3.0") Then

                LAS3 = True
                LASProject = AllTracks
                ' LAS 3.0 ignores the wizard's PointsPerLine and always passes 2 to both the
                ' header and the data builder.
                LasText = CreateLAS3Header(Header, SelectedCurves, 2)
                LasText = LasText & CreateLASData(Header, SelectedCurves, 2)

                Try
                    strmWrtrAllText(FilePath.Trim & FilePrefix.Trim & ".LAS3", LasText)
                    strmWrtrAllText(SaveDirectory & FilePrefix.Trim & ".LAS3", LasText)
                Catch ex As Exception
                    ModErrorlog.ErrorEvent(ex)
                    Exit Sub
                End Try
            End If

            FrmProgress.ProgressBar1.Value += 11
            FrmProgress.lblprogress.Text = Format(FrmProgress.ProgressBar1.Value, "###") & "%"
            If DoExport(Filenames, "XML") Then


                LasText = ExportXML(AllTracks, Header, SelectedCurves, PointsPerLine)

                Try
                    strmWrtrAllText(FilePath.Trim & FilePrefix.Trim & ".XML", LasText)
                    strmWrtrAllText(SaveDirectory & FilePrefix.Trim & ".XML", LasText)
                Catch ex As Exception
                    ModErrorlog.ErrorEvent(ex)
                    Exit Sub
                End Try
            End If


            FrmProgress.ProgressBar1.Value += 11
            FrmProgress.lblprogress.Text = Format(FrmProgress.ProgressBar1.Value, "###") & "%"
            If DoExport(Filenames, "GEOLOG ASCII") Then

                Try
                    ' The GEOLOG writers receive both destination prefixes ending in "_". They
                    ' build their own file names from those prefixes, so they write both copies
                    ' themselves.
                    ModExportGeologASCII.ExportGEOLOGAscii(UWI, Location, FilePath & FilePrefix & "_", SaveDirectory & FilePrefix & "_", LithoData, SelectedCurves, TrackItems, MyStep, PointsPerLine)

                Catch ex As Exception
                    ModErrorlog.ErrorEvent(ex)
                    Exit Sub
                End Try
            End If


            FrmProgress.ProgressBar1.Value += 11
            FrmProgress.lblprogress.Text = Format(FrmProgress.ProgressBar1.Value, "###") & "%"
            If DoExport(Filenames, "GEOLOG DAT") Then

                Try
                    ModExportGeologDAT.ExportGeologDAT(FilePath & FilePrefix & "_", SaveDirectory & FilePrefix & "_", Header, LithoData, SelectedCurves, TrackItems, MyStep, PointsPerLine)
                Catch ex As Exception
                    ModErrorlog.ErrorEvent(ex)
                    Exit Sub
                End Try
            End If

            FrmProgress.ProgressBar1.Value += 11
            FrmProgress.lblprogress.Text = Format(FrmProgress.ProgressBar1.Value, "###") & "%"
            If DoExport(Filenames, "WITSML 1.2") Then

                ' The WITSML writers also write both copies themselves and report success as a
                ' Boolean. A False result ends the export silently, with no "Done" message.
                WitsmlDone = CreateWITSML120(AllTracks, Header, SelectedCurves, PointsPerLine, FilePath & FilePrefix, SaveDirectory & FilePrefix)

                If WitsmlDone = False Then Exit Sub
            End If

            FrmProgress.ProgressBar1.Value += 11
            FrmProgress.lblprogress.Text = Format(FrmProgress.ProgressBar1.Value, "###") & "%"
            If DoExport(Filenames, "WITSML 1.3") Then

                WitsmlDone = CreateWITSML131(AllTracks, Header, SelectedCurves, PointsPerLine, FilePath & FilePrefix, SaveDirectory & FilePrefix)

                If WitsmlDone = False Then Exit Sub
            End If

            Dim Gpnet As New StringBuilder
            FrmProgress.ProgressBar1.Value += 11
            FrmProgress.lblprogress.Text = Format(FrmProgress.ProgressBar1.Value, "###") & "%"
            If DoExport(Filenames, "GPNETXML") Then

                ' The declared encoding is taken from Encoding.Default, the same encoding
                ' strmWrtrAllText writes with, so the declaration matches the bytes on disk.
                ' Unlike the other formats, this block has no inner Try, so its errors reach the
                ' outer handler.
                Gpnet.AppendLine("<?xml version='1.0' encoding='" & Encoding.Default.WebName & "' standalone='yes' ?>")
                Gpnet.AppendLine("<GPNETXML>")
                Gpnet.Append(Header.ExportXMLRecord(vbTab, "GPNET_Header"))
                Gpnet.Append(AllTracks.ExportXMLData(vbTab))
                Gpnet.AppendLine("</GPNETXML>")
                strmWrtrAllText(FilePath.Trim & FilePrefix.Trim & ".GXML", Gpnet.ToString)
                strmWrtrAllText(SaveDirectory & FilePrefix.Trim & ".GXML", Gpnet.ToString)
            End If

            FrmProgress.Hide()

            MsgBox("Done")

        Catch ex As Exception
            ModErrorlog.ErrorEvent(ex)
        Finally
            FrmProgress.Hide()
        End Try
    End Sub
    ''' <summary>
    ''' Writes Data to Filename with Encoding.Default and a 3,000,000-character buffer. Any existing
    ''' file is overwritten, because append is False.
    ''' </summary>
    Sub strmWrtrAllText(ByVal Filename As String, ByVal Data As String)

        ' Pumping messages before and after each write lets the progress form repaint between the
        ' long writes of a large export.
        Application.DoEvents()

        Dim StreamOut As New StreamWriter(Filename, False, System.Text.Encoding.Default, 3000000)
        StreamOut.Write(Data)
        StreamOut.Flush()
        StreamOut.Close()

        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Linear scan that returns True as soon as one entry of args equals DB under the = operator.
    ''' It returns False when nothing matches.
    ''' </summary>
    Private Function DoExport(ByVal args() As String, ByVal DB As String) As Boolean
        Dim i As Integer = 0

        For i = 0 To UBound(args)
            If args(i) = DB Then Return True
        Next

        Return False
    End Function


    Private Sub AsciiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AsciiToolStripMenuItem.Click

        ' The snapshot is taken before the dialog opens, so undo restores the tracks as they were
        ' before the import.
        AddToUndo(AllTracks)

        frmImportAscii.AllTracks = AllTracks
        frmImportAscii.Updater = Updater
        AddOwnedWindow(frmImportAscii)
        frmImportAscii.ShowDialog()

        ' The dialog is modal, so the redraw runs only after the import has finished.
        UpdateScreen()
    End Sub
    Private Sub DisableZoom()
        btnUpdate.Enabled = False
        txtZoom.Enabled = False
    End Sub
    Private Sub EnableZoom()
        btnUpdate.Enabled = True
        txtZoom.Enabled = True
    End Sub

    Private Sub EditData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditData.Click

        If AllTracks Is Nothing Then Exit Sub

        ' The editor opens non-modally, so no redraw follows here. The undo snapshot holds the
        ' state from before any edit made in that window.
        AddToUndo(AllTracks)

        frmMultipleEdits.Let_AllTracks(AllTracks)
        frmMultipleEdits.DPIx = DPIx

        AddOwnedWindow(frmMultipleEdits)
        frmMultipleEdits.Show()

    End Sub

    Private Sub ImportLAS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportLAS.Click

        AddToUndo(AllTracks)

        frmImportLAS.AllTracks = AllTracks
        frmImportLAS.Updater = Updater
        AddOwnedWindow(frmImportLAS)
        frmImportLAS.ShowDialog()

        UpdateScreen()
    End Sub
    ''' <summary>
    ''' The survey importer opens non-modally and receives AllTracks and Updater after it is shown,
    ''' so nothing here waits for it or redraws.
    ''' </summary>
    Private Sub ImportSurveys_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportSurveys.Click

        AddToUndo(AllTracks)

        'TrackItems level
        frmImportSurvey.Show()
        frmImportSurvey.AllTracks = AllTracks
        frmImportSurvey.Updater = Updater
        AddOwnedWindow(frmImportSurvey)
    End Sub
    Private Sub MnuDictionary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuDictionary.Click
        ' Closes any other owned tool windows so that only the dictionary is left open as an owned
        ' window.
        RemoveOwnedWindows()
        frmDictionary.Show()
        AddOwnedWindow(frmDictionary)
    End Sub
    
    Private Sub ExpandSampleDescriptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExpandSampleDescriptionsToolStripMenuItem.Click
        Dim OutputFile As String
        Dim CopyFile As String = ""

        If m_LastSavedFileName = "" Then
            MsgBox("Open or Create and save a well first.")
            Exit Sub
        End If

        ' The SampleDesc folder beside the well file is created on demand. CopyFile gets the well
        ' file's own name inside that folder.
        Dim BackupDirectory As String = My.Computer.FileSystem.GetParentPath(m_LastSavedFileName) & "\SampleDesc"

        If Not My.Computer.FileSystem.DirectoryExists(BackupDirectory) Then
            My.Computer.FileSystem.CreateDirectory(BackupDirectory)
        End If

        'copy file was originally used for verification. It duplicated the original GP file with shorthand replaced with expanded descriptions
        'however, now, the DictionaryEntry class corrects the original file.
        'issue may be raised about removal of original file. Can be corrected by switch in frmdictionaryEntry.
        CopyFile = BackupDirectory & "\" & My.Computer.FileSystem.GetName(m_LastSavedFileName)

        RemoveOwnedWindows()

        frmSelectTrack.AllTracks = AllTracks
        frmSelectTrack.Updater = Updater
        AddOwnedWindow(frmSelectTrack)
        frmSelectTrack.ShowDialog()

        If frmSelectTrack.PressedNext = False Then Exit Sub

        ' The wizard's destination page is reused with SampleDesc preset as the folder. The output
        ' file becomes folder plus prefix plus ".txt".
        AddOwnedWindow(frmExportWizardPage3)

        frmExportWizardPage3.FilePrefix = m_LastSavedFileName
        frmExportWizardPage3.FilePath = BackupDirectory & "\"
        frmExportWizardPage3.ShowDialog()

        If frmExportWizardPage3.PressedOK = False Then Exit Sub

        OutputFile = frmExportWizardPage3.FilePath & frmExportWizardPage3.FilePrefix & ".txt"
        Dim Track As clsTrackItem = frmSelectTrack.SelectedTrack
        Try
            RemoveOwnedWindows()
            ' The dictionary window gets the output path, the copy path and the chosen track.
            ' CorrectShortHand is set to False for this expansion run.
            frmDictionaryEntry.CorrectShortHand = False
            frmDictionaryEntry.OutputFile = OutputFile
            frmDictionaryEntry.SaveCopy = CopyFile
            frmDictionaryEntry.Track = Track
            AddOwnedWindow(frmDictionaryEntry)
            frmDictionaryEntry.ShowDialog()
        Catch ex As Exception
            ErrorEvent(ex)
        End Try
    End Sub


    Private Sub InsertImageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertImageToolStripMenuItem.Click
        Dim DResult As DialogResult

        ' ImageMode is cleared first, so a cancelled dialog or a rejected file leaves image
        ' placement off.
        ImageMode = False

        DResult = dlgOpenImage.ShowDialog()
        If DResult <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        ' Only files smaller than 1,024,000 bytes are accepted. Larger files get the error message
        ' below instead.
        If My.Computer.FileSystem.GetFileInfo(dlgOpenImage.FileName).Length < 1024000 Then

            If LegalImage(dlgOpenImage.FileName) = False Then
                MsgBox("Unsupported Image file format")
                Exit Sub
            End If

            ImageMode = True
            ' The picture is drawn into the cursor so the user sees the image while choosing where
            ' to place it.
            DrawPictureCursor(Image.FromFile(dlgOpenImage.FileName), Me.Cursor)
            Me.Cursor = GetValidCursor()
        Else
            MsgBox("File too big to import", MsgBoxStyle.Critical)
        End If
    End Sub
    ''' <summary>
    ''' Searches only the top level of SourceDirectory, first for *.bin, then *.zip, then *.enc. The
    ''' first group in which the user makes a non-blank choice wins. A cancel or blank choice in one
    ''' group moves on to the next, and "" comes back when none is picked.
    ''' </summary>
    Private Function SelectFileToOpen(ByVal SourceDirectory As String) As String
        Dim File As String
        Dim FilesToOpen As New Collection
        Dim Selected As String

        For Each File In My.Computer.FileSystem.GetFiles(SourceDirectory, FileIO.SearchOption.SearchTopLevelOnly, "*.bin")
            FilesToOpen.Add(File)
        Next

        If FilesToOpen.Count > 0 Then
            Selected = PromptForFile(FilesToOpen, SourceDirectory)

            If Selected.Trim <> "" Then Return Selected

        End If

        FilesToOpen.Clear()

        If FilesToOpen.Count = 0 Then
            For Each File In My.Computer.FileSystem.GetFiles(SourceDirectory, FileIO.SearchOption.SearchTopLevelOnly, "*.zip")
                FilesToOpen.Add(File)
            Next
        End If

        If FilesToOpen.Count > 0 Then
            Selected = PromptForFile(FilesToOpen, SourceDirectory)

            If Selected.Trim <> "" Then Return Selected
        End If

        FilesToOpen.Clear()


        If FilesToOpen.Count = 0 Then
            For Each File In My.Computer.FileSystem.GetFiles(SourceDirectory, FileIO.SearchOption.SearchTopLevelOnly, "*.enc")
                FilesToOpen.Add(File)
            Next
        End If

        If FilesToOpen.Count > 0 Then
            Selected = PromptForFile(FilesToOpen, SourceDirectory)

            If Selected.Trim <> "" Then Return Selected
        End If


        MsgBox("No data selected or found")
        Return ""
    End Function
    ''' <summary>
    ''' A single candidate is returned as is, without a dialog. With several, the dialog's choice is
    ''' joined to SourceDirectory with a backslash. Cancel, a blank choice or an empty collection
    ''' all give "".
    ''' </summary>
    Private Function PromptForFile(ByVal AllFiles As Collection, ByVal SourceDirectory As String) As String
        Dim FilePrefix As String

        If AllFiles.Count > 0 Then
            If AllFiles.Count = 1 Then
                ' The Collection is 1-based, so Item(1) is its only element.
                Return AllFiles.Item(1)
            Else
                RemoveOwnedWindows()
                frmSelectFileToOpen.AllFiles = AllFiles
                AddOwnedWindow(frmSelectFileToOpen)
                frmSelectFileToOpen.ShowDialog()

                If frmSelectFileToOpen.PressedOK = True Then
                    FilePrefix = frmSelectFileToOpen.SelectedFile

                    If FilePrefix.Trim <> "" Then
                        Return SourceDirectory & "\" & FilePrefix
                    Else
                        Return ""
                    End If
                Else
                    Return ""
                End If
            End If
        End If

        Return ""
    End Function

    Private Sub MnuAnnotations_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAnnotations.Click

        AddToUndo(AllTracks)

        frmEditAnnotations.Messages = Updater
        frmEditAnnotations.Tracks = AllTracks
        AddOwnedWindow(frmEditAnnotations)
        frmEditAnnotations.ShowDialog()

        UpdateScreen()
    End Sub

    Private Sub DisableRuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisableRuler.Click
        ' Toggles the ruler, and SetRulerState updates the menu text and cursor to match.
        RulerEnable = Not RulerEnable

        SetRulerState()
    End Sub
    Private Sub SetRulerState()

        ' The menu text names the action the next click will perform, so an enabled ruler shows
        ' "Disable".
        If RulerEnable Then
            DisableRuler.Text = "Disable"
            pctRuler.Cursor = Cursors.SizeWE
        Else
            DisableRuler.Text = "Enable"
            pctRuler.Cursor = Cursors.Default
        End If

    End Sub
    ''' <summary>
    ''' Draws a vertical marker across the full height of the ruler at p1.X. A reversible line
    ''' inverts the pixels under it, so drawing the previous line again erases it. LastRulerPtFrom.X
    ''' = -1 means no line is on screen yet. The points are kept in screen coordinates because
    ''' DrawReversibleLine takes screen coordinates.
    ''' </summary>
    Private Sub DrawRulerLine(ByVal p1 As Point)

        Dim StartPoint As Point
        Dim EndPoint As Point

        If LastRulerPtFrom.X <> -1 Then
            StartPoint = LastRulerPtFrom
            EndPoint = LastRulerPtTo
            ControlPaint.DrawReversibleLine(StartPoint, EndPoint, Color.Red)
        End If

        ' For example, p1 = (50, 17) becomes a line from client (50, 0) to (50, pctRuler.Height),
        ' each point converted to screen coordinates.
        p1.Y = 0
        StartPoint = pctRuler.PointToScreen(p1)

        p1.Y = pctRuler.Height
        EndPoint = pctRuler.PointToScreen(p1)

        ControlPaint.DrawReversibleLine(StartPoint, EndPoint, Color.Red)
        LastRulerPtFrom = StartPoint
        LastRulerPtTo = EndPoint
    End Sub

    Private Sub TestWitsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestWitsToolStripMenuItem.Click
        ' Any error is skipped and execution continues at the next statement. A port that is not
        ' open after the open attempt is reported and the timer is stopped.
        On Error Resume Next

        If m_LastSavedFileName = "" Then Exit Sub 'no wits data without a well file to attach to

        RemoveOwnedWindows()

        ' The port opens only after the OK flag on the channel-assignment form is set. Otherwise
        ' polling stops and the port is closed.
        AssignWitsChannels(AllTracks)

        If frmSetWitsDataCurves.PressedOK = True Then

            InitWitsCommPort(WitsPortInterface)

            ' The timer is started before Open and stopped again if the port did not open.
            ' Err.Description then carries the error that Resume Next skipped past.
            tmrWits.Enabled = True

            WitsPortInterface.Open()
            If Not WitsPortInterface.IsOpen Then
                tmrWits.Enabled = False
                MsgBox("Unable to open the WITS serial port: " & Err.Description, MsgBoxStyle.Critical)
            End If
        Else
            tmrWits.Enabled = False
            WitsPortInterface.Close()
        End If
    End Sub

    Private Sub tmrWits_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrWits.Tick
        ' Errors are skipped, so one failed read does not stop later ticks.
        On Error Resume Next

        GetDataFromSerialPort()

        If UpdatedWitsInformation = True Then
            ' The flag is cleared before the redraw, so curves are redrawn only once for each
            ' batch of new data.
            UpdatedWitsInformation = False

            UpdateCurvesOnly()
        End If
    End Sub

    Private Sub BackgroundPrinting_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundPrinting.DoWork
        ' Runs on the background worker's thread, so printing does not block the form.
        GPPrintDocument.Print()
    End Sub

    Private Sub EMailErrorlogToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EMailErrorlogToolStripMenuItem.Click
        MailErrorLog()
    End Sub

    Private Sub Form1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' The tracks are redrawn after every size change of the form.
        UpdateScreen()
    End Sub

    Private Sub EditArrowsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditArrowsToolStripMenuItem.Click
        EditArrow()
    End Sub
    ''' <summary>
    ''' Toggles arrow drawing and keeps the menu check and toolbar button 18 in step with DrawArrow.
    ''' </summary>
    Private Sub EditArrow()
        DrawArrow = Not DrawArrow
        EditArrowsToolStripMenuItem.Checked = DrawArrow
        GPToolBar.Buttons(18).Pushed = DrawArrow
    End Sub
    Private Sub Hidden1ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Hidden1ToolStripMenuItem.Click
        ' Each hidden menu item adds a symbol of one category and then ends multi-select mode.
        AddSelectedSymbol("LithologyType", "Lithology")
        MultiSelect = False
    End Sub

    Private Sub Hidden2ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Hidden2ToolStripMenuItem.Click
        AddSelectedSymbol("LithologyType", "Accessory")
        MultiSelect = False
    End Sub

    Private Sub Hidden3ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Hidden3ToolStripMenuItem.Click
        AddSelectedSymbol("LithologyType", "Fossil")
        MultiSelect = False
    End Sub

    Private Sub Hidden4ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Hidden4ToolStripMenuItem.Click
        AddSelectedSymbol("LithologyType", "Stringer")
        MultiSelect = False
    End Sub

    Private Sub EditCurveToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditCurveToolStripMenuItem1.Click
        ' Every context-menu curve editor below needs a curve under the mouse. Each redraws only
        ' the curves once its modal dialog closes.
        If MouseSelectedDataCurve Is Nothing Then Exit Sub

        RemoveOwnedWindows()
        frmDataEntry.EditThisDataCurve = MouseSelectedDataCurve
        ' The editor opens at the first resolution entry and at the depth where the edit was
        ' requested.
        frmDataEntry.cmbResolution.SelectedIndex = 0
        frmDataEntry.SetDepth = EditDataCurveAtDepth
        AddOwnedWindow(frmDataEntry)
        frmDataEntry.ShowDialog()

        UpdateCurvesOnly()
    End Sub

    Private Sub PropertiesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PropertiesToolStripMenuItem.Click
        If MouseSelectedDataCurve Is Nothing Then Exit Sub

        RemoveOwnedWindows()

        ' Show and then hiding forces the form to load before DataCurve is assigned. ShowDialog
        ' throws for a form that is already visible, which is why it is hidden first.
        frmCurveAttributes.Show()
        frmCurveAttributes.Visible = False
        frmCurveAttributes.DataCurve = MouseSelectedDataCurve
        AddOwnedWindow(frmCurveAttributes)
        frmCurveAttributes.ShowDialog()

        UpdateCurvesOnly()
    End Sub

    Private Sub ScalesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScalesToolStripMenuItem.Click

        If MouseSelectedDataCurve Is Nothing Then Exit Sub

        RemoveOwnedWindows()

        frmScales.CurveToEdit = MouseSelectedDataCurve

        AddOwnedWindow(frmScales)
        frmScales.ShowDialog()

        UpdateCurvesOnly()
    End Sub

    Private Sub LithologyContextMenu_Closing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosingEventArgs) Handles LithologyContextMenu.Closing
        ' MenuClosing receives the multi-select state before it is reset, so it can keep the menu
        ' open while several symbols are being picked.
        MenuClosing(MultiSelect, LithologyContextMenu, e)

        MultiSelect = False
    End Sub

    Private Sub LithologyContextMenu_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LithologyContextMenu.KeyDown
        ' A key press on the open menu may switch on multi-select for the current pick.
        EnableMultiSelect(e.KeyValue)
    End Sub
End Class
