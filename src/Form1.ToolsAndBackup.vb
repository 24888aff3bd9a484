' Handles Form1's tool menus, context menus and system events. The lithology, accessory and fossil
' context menus track the Ctrl key, so several items can be picked before the menu closes. Tool
' windows receive the shared AllTracks object and Updater, and Updater.Update hands a replacement
' track set back. Windows registered through AddOwnedWindow are closed by RemoveOwnedWindows
' before modal steps. Most actions first require m_LastSavedFileName to be set, and several call
' SaveLast before prompting or closing.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Delegate Sub UndoDelegate(ByVal Tracks As clsTrackObject)

#Region "ContextMenu Handlers for Multi-select of curve data"
    Private Sub LithologyContextMenu_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LithologyContextMenu.KeyUp
        ' Releasing Ctrl only clears MenuCntrlDown. MultiSelect stays set, so items already picked
        ' are kept until the menu closes.
        CancelMultiSelect(e.KeyValue)
    End Sub
    Private Sub LithologyContextMenu_Opened(ByVal sender As Object, ByVal e As System.EventArgs) Handles LithologyContextMenu.Opened

        MenuOpened(Me.MultiSelect, Me.LithologyContextMenu)
    End Sub
    Private Sub AccessoryContextMenu_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosingEventArgs) Handles AccessoryContextMenu.Closing

        ' MenuClosing sees the current MultiSelect value and the closing arguments. MultiSelect is
        ' reset only afterward, so the next time any of these menus opens it starts in
        ' single-select mode.
        MenuClosing(Me.MultiSelect, Me.AccessoryContextMenu, e)
        MultiSelect = False
    End Sub
    Private Sub AccessoryContextMenu_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AccessoryContextMenu.KeyDown
        ' Pressing Ctrl while this menu has focus turns multi-select on for the rest of this menu
        ' session.
        EnableMultiSelect(e.KeyValue)
    End Sub
    Private Sub AccessoryContextMenu_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AccessoryContextMenu.KeyUp
        CancelMultiSelect(e.KeyValue)
    End Sub
    Private Sub AccessoryContextMenu_Opened(ByVal sender As Object, ByVal e As System.EventArgs) Handles AccessoryContextMenu.Opened

        MenuOpened(Me.MultiSelect, Me.AccessoryContextMenu)
    End Sub

    Private Sub FossilContextMenu_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosingEventArgs) Handles FossilContextMenu.Closing

        MenuClosing(Me.MultiSelect, Me.FossilContextMenu, e)
        MultiSelect = False
    End Sub
    Private Sub FossilContextMenu_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FossilContextMenu.KeyDown

        EnableMultiSelect(e.KeyValue)
    End Sub
    Private Sub FossilContextMenu_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FossilContextMenu.KeyUp
        CancelMultiSelect(e.KeyValue)
    End Sub
    Private Sub FossilContextMenu_Opened(ByVal sender As Object, ByVal e As System.EventArgs) Handles FossilContextMenu.Opened

        MenuOpened(Me.MultiSelect, Me.FossilContextMenu)
    End Sub
#End Region

    Private Sub InterpolateACurveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InterpolateACurveToolStripMenuItem.Click
        ' The track set goes onto the undo stack before the interpolation window is given
        ' AllTracks to edit.
        Me.AddToUndo(Me.AllTracks)

        frmInterpolateData.EditTracks = Me.AllTracks
        ' The window shares the form's Updater, so it can raise Update. Updater_Update then swaps
        ' in the track set it produces.
        frmInterpolateData.Updater = Me.Updater
        ' The window is shown without blocking and is then registered as owned, so
        ' RemoveOwnedWindows can close it later.
        Call frmInterpolateData.Show()
        AddOwnedWindow(frmInterpolateData)
    End Sub

    Private Sub CreateTVDLogToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateTVDLogToolStripMenuItem.Click
        ' The undo entry is recorded before any check, so even the "save file first" exit leaves
        ' one behind.
        Me.AddToUndo(Me.AllTracks)
        Try
            If Me.m_LastSavedFileName = "" Then
                MsgBox("Please save file first")
                Exit Sub
            End If
            ' Three cases. A name already ending in TVD.BIN is saved again in place. Another .BIN
            ' name is saved, then copied to a TVD name. Any other name goes through SaveAs.
            If Not Me.m_LastSavedFileName.ToUpper.EndsWith("TVD.BIN") Then
                If Me.m_LastSavedFileName.ToUpper.EndsWith(".BIN") Then
                    Call SaveWell(Me.m_LastSavedFileName)
                    ' The original .bin is saved first so it keeps the measured-depth data, and
                    ' later saves go to the TVD copy beside it. For example, "C:\Wells\A1.bin"
                    ' becomes "C:\Wells\A1TVD.Bin".
                    Me.m_LastSavedFileName = Me.m_LastSavedFileName.Substring(0, Me.m_LastSavedFileName.Length - 4) & "TVD.Bin"
                    Call SaveWell(Me.m_LastSavedFileName)

                Else
                    Call SaveAs()
                End If
            Else
                Call SaveWell(Me.m_LastSavedFileName)
            End If

            ' The TVD window opens after whichever save branch ran and works on the same
            ' AllTracks.
            frmCreateTVDLog.AllTracks = Me.AllTracks
            frmCreateTVDLog.Updater = Me.Updater


            Call frmCreateTVDLog.Show()
            AddOwnedWindow(frmCreateTVDLog)
        Catch ex As Exception
            MsgBox("Error saving file")
            ErrorEvent(ex)
        End Try

    End Sub


    ''' <summary>
    ''' Replaces the whole track set with the one a tool window raised through the shared Updater.
    ''' No redraw happens here.
    ''' </summary>
    Private Sub Updater_Update(ByVal Tracks As clsTrackObject) Handles Updater.Update
        Console.WriteLine("main update")
        Me.AllTracks = Tracks
    End Sub

    ''' <summary>
    ''' Called from the accessory and fossil KeyDown handlers. It sets both flags, while
    ''' CancelMultiSelect clears only MenuCntrlDown, so MultiSelect lasts until a Closing handler
    ''' resets it.
    ''' </summary>
    Private Sub EnableMultiSelect(ByVal KeyValue As Integer)
        ' 17 is the Ctrl key code. Mono's KeyValue also carries the modifier bits, so only the
        ' key code part is compared.
        If (KeyValue And Keys.KeyCode) = 17 Then
            MenuCntrlDown = True
            MultiSelect = True
        End If
    End Sub

    Private Sub CancelMultiSelect(ByVal KeyValue As Integer)
        ' Masking with Keys.KeyCode strips modifier bits. For example, 17 with the Control
        ' modifier bit added still masks back to 17 and counts as Ctrl.
        If (KeyValue And Keys.KeyCode) = 17 Then 'ctrl key
            MenuCntrlDown = False
        End If
    End Sub

#Region "TextBoxHandlers"
    Private Sub txtDescriptionUndo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescriptionUndo.Click
        Me.txtDescription.Undo()
    End Sub
    Private Sub txtDescriptionCut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescriptionCut.Click
        Me.txtDescription.Cut()
    End Sub
    Private Sub txtDescriptionCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescriptionCopy.Click
        Me.txtDescription.Copy()
    End Sub
    Private Sub txtDescriptionPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescriptionPaste.Click
        Me.txtDescription.Paste()
    End Sub
    Private Sub txtDescriptionDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescriptionDelete.Click
        ' Delete is done with Cut, so the removed text also lands on the clipboard.
        Me.txtDescription.Cut()
    End Sub
    Private Sub txtDescriptionSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescriptionSelectAll.Click
        Me.txtDescription.SelectAll()
    End Sub
#End Region

    Public Sub CheckHeaderPage(ByRef Header As IControlLookUp, ByRef Page As TabPage)
        Dim LowerDepth, UpperDepth As Double
        ' FindDepthLimits fills UpperDepth then LowerDepth by reference. The module routine below
        ' takes them in the order Lower, Upper.
        Call Me.AllTracks.FindDepthLimits(UpperDepth, LowerDepth)
        Call ModCheckHeaderPage.CheckHeaderPage(Header, Page, LowerDepth, UpperDepth)
    End Sub


    ''' <summary>
    ''' Logs the registration, then makes frm an owned form, so WinForms keeps it in front of Form1
    ''' and closes it with Form1.
    ''' </summary>
    Private Sub AddOwnedWindow(ByVal frm As Form)

        Console.WriteLine("Added form")
        AddOwnedForm(frm)
    End Sub

    Private Sub RemoveOwnedWindows()

        Console.WriteLine("Close open windows")
        For Each frm As Form In OwnedForms
            ' Owned forms whose Name matches Form1's are skipped. Each other one is closed and
            ' unregistered.
            If frm.Name <> Me.Name Then
                Console.WriteLine("Removed " & frm.Name)
                frm.Close()
                RemoveOwnedForm(frm)
            End If
        Next
    End Sub


    Private Sub ImportGPXML_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImportGPXML.Click
        Dim Tracks() As clsTrackItem
        Dim Curves() As clsDataCurve
        Dim FileName As String
        Dim Result As DialogResult

        ' Without a saved or opened well the import does nothing and shows no message.
        If m_LastSavedFileName = vbNullString Then
            Exit Sub
        End If

        If m_LastSavedFileName = "" Then
            Exit Sub
        End If

        ' ReadGPXML receives the arrays taken from AllTracks together with Header. UpdateScreen
        ' then redraws from the form's state.
        Curves = AllTracks.AllDataCurves
        Tracks = AllTracks.AllTrackItems
        OpenGenericFileDialog.Filter = "XML files (*.xml)|*.xml"
        ' The name is cleared so the dialog does not offer the previously picked file.
        OpenGenericFileDialog.FileName = ""


        Result = OpenGenericFileDialog.ShowDialog

        If Result = DialogResult.OK Then
            FileName = OpenGenericFileDialog.FileName
            Call ReadGPXML(FileName, Curves, Tracks, Header)
            ' Focus returns to the main form after the dialog closes, before the redraw.
            Me.Focus()
            UpdateScreen()
        End If
    End Sub

    Private Sub GPNETXMLToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GPNETXMLToolStripMenuItem.Click
        Dim Tracks() As clsTrackItem
        Dim Curves() As clsDataCurve
        Dim FileName As String
        Dim Result As DialogResult

        If m_LastSavedFileName = vbNullString Then
            Exit Sub
        End If

        If m_LastSavedFileName = "" Then
            Exit Sub
        End If

        ' Same flow as the XML import, but the GP.NET reader is used. The filter lists both letter
        ' cases of the .gxml extension.
        Curves = AllTracks.AllDataCurves
        Tracks = AllTracks.AllTrackItems
        OpenGenericFileDialog.Filter = "GXML files (*.gxml)|*.gxml;*.GXML"
        OpenGenericFileDialog.FileName = ""


        Result = OpenGenericFileDialog.ShowDialog

        If Result = DialogResult.OK Then
            FileName = OpenGenericFileDialog.FileName
            Call ReadGPNETXML(FileName, Curves, Tracks, Header)
            Me.Focus()
            UpdateScreen()
        End If
    End Sub

    Private Sub LabelMenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles LabelMenu.Opening
        If Me.LabelMenu.SourceControl Is Nothing Then
            Exit Sub
        End If

        ' The second menu item is hidden when the menu opens on a Label and shown on a PictureBox.
        ' Any other source control keeps whatever visibility was last set.
        If TypeOf Me.LabelMenu.SourceControl Is Label Then
            LabelMenu.Items(1).Visible = False
        End If
        If TypeOf Me.LabelMenu.SourceControl Is PictureBox Then
            LabelMenu.Items(1).Visible = True
        End If
    End Sub

    Private Sub SaveImageToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveImageToolStripMenuItem.Click
        Dim PictData As clsPictureClass
        Dim FName As String = ""

        If Me.LabelMenu.SourceControl Is Nothing Then
            Exit Sub
        End If

        Try
            If TypeOf Me.LabelMenu.SourceControl Is PictureBox Then
                ' A picture box's Tag holds its clsPictureClass, whose BitmapData.Image is what
                ' gets written.
                PictData = Me.LabelMenu.SourceControl.Tag
                If Me.dlgSaveImage.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' Uppercasing makes the extension test case-insensitive. The file is
                    ' written under the name the user chose.
                    FName = dlgSaveImage.FileName.Trim
                    ' The tests check the end of the name with no dot. "scanJPG" counts as JPEG at
                    ' quality 90, while "x.tiff" and "x.jpeg" fall through to the unrecognized
                    ' message.
                    If FName.ToUpper.EndsWith("JPG") Then
                        Call SaveBitmapAsJPEG(PictData.BitmapData.Image, FName, 90)
                    ElseIf FName.ToUpper.EndsWith("TIF") Then
                        ClearMulti()
                        Call SaveBitmapAsTIFF(PictData.BitmapData.Image, FName)
                        ClearMulti()
                    ElseIf FName.ToUpper.EndsWith("BMP") Then
                        PictData.BitmapData.Image.Save(FName, Imaging.ImageFormat.Bmp)
                    Else
                        MsgBox("Unrecognized file type")
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox("Error saving image")
            ErrorEvent(ex)
        End Try
    End Sub

    Private Sub GPToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GPToolStripMenuItem.Click
        Dim ManualDir, ManualFName As String
        ManualDir = My.Application.Info.DirectoryPath & "\Manual\"
        ManualFName = My.Application.Info.DirectoryPath & "\Manual\Manual.doc"

        ' The manual is a Word document in the Manual folder under the application directory,
        ' opened through InitWord.
        Call InitWord(ManualFName)
    End Sub

    Private Sub MorningReportToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MorningReportToolStripMenuItem.Click
        If Me.m_LastSavedFileName.Trim = "" Then
            Exit Sub
        End If

        Dim ReportDir As String
        Dim BlankDir As String
        Dim RPTTemplate As String
        Dim CurrentTime As String
        Dim FullRPT As String 'Copy


        ' Reports are kept in a Reports folder beside the well file. Blank templates come from
        ' Blanks under the application directory. Both folders are created if missing.
        ReportDir = My.Computer.FileSystem.GetParentPath(Me.m_LastSavedFileName) & "\Reports"

        BlankDir = My.Application.Info.DirectoryPath & "\Blanks"   'Blank dir
        Dim CopyRPT As String   'filename
        CopyRPT = ""


        If Not My.Computer.FileSystem.DirectoryExists(ReportDir) Then
            My.Computer.FileSystem.CreateDirectory(ReportDir)        'create report subdir
        End If
        If Not My.Computer.FileSystem.DirectoryExists(BlankDir) Then
            My.Computer.FileSystem.CreateDirectory(BlankDir)        'create blank directory
        End If

        ' Yes picks the hub template, No the fax template, and Cancel stops before any file is
        ' copied.
        Dim RES As MsgBoxResult = MsgBox("Do you want a hub report?", MsgBoxStyle.YesNoCancel)
        Dim TempFileName As String
        If RES = MsgBoxResult.Cancel Then
            Exit Sub
        End If


        If RES = MsgBoxResult.Yes Then
            TempFileName = "Report.blank.hub.xls"
        Else
            TempFileName = "Report.blank.fax.xls"
        End If

        ' Only the last two characters of the short time are kept. "09:30 AM" gives "AM", and a
        ' 24-hour "14:05" gives "05".
        CurrentTime = Microsoft.VisualBasic.Right(Now.ToShortTimeString, 2)

        ' "Report" in the template name gets the day, month and year plus that suffix. Day 7 of
        ' month 3 in the morning gives "Report7-3-<year> AM.blank.hub.xls".
        CopyRPT = TempFileName.Replace("Report", "Report" & Microsoft.VisualBasic.Now.Day.ToString.Trim & "-" & Microsoft.VisualBasic.Now.Month.ToString.Trim & "-" & Microsoft.VisualBasic.Now.Year.ToString.Trim & " " & CurrentTime)
        RPTTemplate = BlankDir & "\" & TempFileName


        'copy report blank
        FullRPT = ReportDir & "\" & CopyRPT

        ' A missing template ends the command silently, after the folders have already been
        ' created.
        If Not My.Computer.FileSystem.FileExists(RPTTemplate) Then
            Exit Sub
        End If

        ' An existing copy with the same name is not overwritten, so a second request in the same
        ' half-day reopens the earlier report.
        If Not My.Computer.FileSystem.FileExists(FullRPT) Then
            My.Computer.FileSystem.CopyFile(RPTTemplate, FullRPT)
        End If

        InitMorningReport(FullRPT)
    End Sub

    Private Sub SpellCheckShorthandToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SpellCheckShorthandToolStripMenuItem.Click
        Dim EditTrack As clsTrackItem

        If Me.m_LastSavedFileName = "" Then
            MsgBox("Open or Create and save a well first.")
            Exit Sub
        End If

        ' Other tool windows are closed before the modal track picker opens.
        Call RemoveOwnedWindows()
        'asks user to select which track the lithology description will use
        frmSelectTrack.AllTracks = Me.AllTracks
        frmSelectTrack.Updater = Me.Updater
        AddOwnedWindow(frmSelectTrack)

        frmSelectTrack.ShowDialog()

        ' Closing the picker without pressing Next ends the command with nothing changed.
        If Not frmSelectTrack.PressedNext Then Exit Sub
        EditTrack = frmSelectTrack.SelectedTrack

        Try

            ' This second call closes the picker itself before the dictionary dialog opens.
            RemoveOwnedWindows()
            ' The dictionary window is set up to correct shorthand on the chosen track, with no
            ' output or copy file.
            frmDictionaryEntry.CorrectShortHand = True
            frmDictionaryEntry.OutputFile = ""
            frmDictionaryEntry.SaveCopy = ""
            frmDictionaryEntry.Track = EditTrack
            AddOwnedWindow(frmDictionaryEntry)


            'need to use showdialog otherwise changes to curves don't register
            frmDictionaryEntry.ShowDialog()


            ' The redraw and SaveLast run only after the modal dialog returns, so they see its
            ' edits.
            UpdateScreen()
            SaveLast()
        Catch ex As Exception
            ErrorEvent(ex)
        End Try



    End Sub

    Private Sub ConnectToVoiceToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConnectToVoiceToolStripMenuItem.Click
        Dim Curves() As clsDataCurve
        Dim Curve As clsDataCurve
        Dim Track As clsTrackItem
        Dim Tracks() As clsTrackItem

        If Me.m_LastSavedFileName = "" Then
            Exit Sub
        End If

        Curves = AllTracks.AllDataCurves
        Tracks = AllTracks.AllTrackItems

        Dim txtBox As clsTrackItem = Nothing  'Track to accept lith description

        Dim lith As clsDataCurve = Nothing 'DataCurve where lithology data resides
        ' The lithology curve is the first non-null curve whose NullData is a clsLithoData. Later
        ' matches are ignored.
        For Each Curve In Curves
            If Not Curve Is Nothing Then
                If TypeOf Curve.NullData Is clsLithoData Then
                    lith = Curve
                    Exit For
                End If
            End If
        Next

        ' The first non-null track with FixedTextBoxWidth set receives the generated description
        ' text.
        For Each Track In Tracks
            If Not Track Is Nothing Then
                If Track.FixedTextBoxWidth Then
                    txtBox = Track
                    Exit For
                End If
            End If
        Next

        If lith Is Nothing Then
            MsgBox("No Lithology track specified")
            Exit Sub
        End If
        If txtBox Is Nothing Then
            MsgBox("No place to put lithology text description")
            Exit Sub
        End If

        Call InitGPData(lith, txtBox)

        ' This window is not registered with AddOwnedWindow, so RemoveOwnedWindows leaves it open.
        frmNaturalLanguageInterface.Show()
    End Sub


    Private Sub BackupToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BackupToolStripMenuItem.Click
        ' SaveLast runs before the backup prompt. Restore below does the same before it prompts.
        Call SaveLast()
        Call PromptToBackup()
    End Sub

    Private Sub RestoreToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RestoreToolStripMenuItem.Click
        Call SaveLast()
        Call PromptToRestore()
    End Sub


    Private Sub PowerModeChanged(ByVal Sender As Object, ByVal e As Microsoft.Win32.PowerModeChangedEventArgs)
        Dim Stat As System.Windows.Forms.PowerStatus

        ' Battery state is read fresh from SystemInformation on every power event, not from e.
        Stat = SystemInformation.PowerStatus

        ' A low battery only warns. A critical battery saves and closes the form. The separate
        ' Mode check also saves and closes on suspend.
        Select Case Stat.BatteryChargeStatus
            Case BatteryChargeStatus.Low
                MsgBox("Battery is running low", MsgBoxStyle.Critical)

            Case BatteryChargeStatus.Critical
                'close app
                MsgBox("Battery is critically low,program will exit", MsgBoxStyle.Critical)
                Call SaveLast()
                Me.Close()

        End Select
        Select Case e.Mode
            Case Microsoft.Win32.PowerModes.Suspend
                Call SaveLast()
                Me.Close()
        End Select
    End Sub

    Private Sub SessionEnding(ByVal Sender As Object, ByVal e As Microsoft.Win32.SessionEndingEventArgs)

        ' When the session ends, SaveLast runs before the form is closed.
        Call SaveLast()
        Me.Close()

    End Sub

    Private Sub btnGoToDepth_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGoToDepth.Click
        If m_LastSavedFileName = "" Then
            MsgBox("Please open a log")
            Exit Sub
        End If

        Dim DepthStepSize As Double
        Dim NewDepth As Double
        Dim NewScrollValue As Integer

        DepthStepSize = Me.AllTracks.StepSize

        ' Val returns 0 for text that is not a number, or for an empty or cancelled prompt, which
        ' scrolls to the top.
        NewDepth = Val(InputBox("Enter Depth to go to."))

        ' The depth is converted to a scroll position in sample steps. Depth 1234.5 with step 0.5
        ' gives 2469.0, and the 0.005 nudge keeps tiny float errors from rounding down.
        NewScrollValue = CInt((NewDepth / DepthStepSize) + 0.005)


        ' The position is clamped to Minimum and to Maximum minus LargeChange. With Maximum 1000
        ' and LargeChange 50, the deepest reachable value is 950.
        If NewScrollValue < Me.VScrollBar1.Minimum Then
            Me.VScrollBar1.Value = Me.VScrollBar1.Minimum
        ElseIf NewScrollValue > Me.VScrollBar1.Maximum - Me.VScrollBar1.LargeChange Then
            Me.VScrollBar1.Value = Me.VScrollBar1.Maximum - Me.VScrollBar1.LargeChange
        Else
            Me.VScrollBar1.Value = NewScrollValue
        End If

    End Sub

    Private Sub PictureBox1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles PictureBox1.Validating
        ' Validation always fails, so once PictureBox1 has focus a validated focus change cannot
        ' leave it.
        e.Cancel = True
    End Sub

    Private Sub FormationLookupWizardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormationLookupWizardToolStripMenuItem.Click
        frmFormationWizard.ShowDialog()
    End Sub

    Private Sub BatchXMLImportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BatchXMLImportToolStripMenuItem.Click
        Dim FolderName As String
        ' Every import in the TestXMLs folder under the application directory is run and timed.
        FolderName = My.Application.Info.DirectoryPath & "\TestXMLs"
        Dim TestStart As Long = Now().Ticks
        Call BatchImport(FolderName)
        Dim TestEnd As Long = Now().Ticks
        ' Ticks are 100-nanosecond units, so dividing by 10,000,000 gives seconds. 25,000,000
        ' ticks prints 2.5.
        Console.WriteLine("Elapsed=" & ((TestEnd - TestStart) / 10000000).ToString)
    End Sub

End Class
