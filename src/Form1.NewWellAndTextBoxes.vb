Imports System.Math

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub InitMorningReport(ByVal Report)

        Dim TempApp As Excel.Application
        TempApp = New Excel.Application()

        ' Excel is already running at this point, so it is quit before leaving. Otherwise a hidden
        ' Excel process would stay open.
        If Dir$(Report.ToString) = "" Then
            MsgBox(Report.ToString & " Not Found")
            TempApp.Quit()
            Exit Sub
        End If

        Dim TempWorkbook As Excel.Workbook

        TempWorkbook = TempApp.Workbooks.Open(Report.ToString)
        ' The workbook is left open and visible for the user. No reference to it is kept after
        ' this sub returns.
        TempApp.Visible = True

    End Sub

    Private Sub WellfileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WellfileToolStripMenuItem.Click
        '
        'A need to not assume
        'Everybody has permission to the 
        'shared data directory. What is needed is local operation as the defalaut mode or local copy.
        '
        If m_LastSavedFileName.Trim = "" Then Exit Sub
        '
        Dim BlanksDir As String = My.Computer.FileSystem.GetParentPath(m_LastSavedFileName) & "\Blanks"
        Dim source As String
        source = My.Application.Info.DirectoryPath & "\Blanks\" & "WellFile.doc"
        '
        'Check Directory existence
        '
        If Not My.Computer.FileSystem.DirectoryExists(BlanksDir) Then
            ' Runs before the source check, so a missing template can still leave an empty Blanks
            ' folder.
            My.Computer.FileSystem.CreateDirectory(BlanksDir)
        End If
        '
        Dim target As String = BlanksDir & "\" & "WellFile.doc"
        '
        'Shared data directory does not have the Blanks files
        If Not My.Computer.FileSystem.FileExists(source) Then
            MsgBox("Wellfile in blanks directory does not exist")
            Exit Sub
        End If
        '
        'Copy shared file
        'to Loacal directory
        '
        If Not My.Computer.FileSystem.FileExists(target) Then
            ' Copies only when there is no local copy, so a well file already edited locally is
            ' never overwritten.
            My.Computer.FileSystem.CopyFile(source, target, True)
        End If
        '
        InitWord(target)
    End Sub
    Private Sub NewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripMenuItem.Click
        MultiSelect = False
        ' Saves the current well before its file name is cleared for the new one.
        SaveLast()
        m_LastSavedFileName = ""
        FileNew()
    End Sub
    Private Sub FileNew()
        frmGetTemplate.ShowDialog()

        If Not frmGetTemplate.PressedOK Then
            ' -9999 in both depths marks a cancelled New.
            m_TemplateEnd = -9999
            m_TemplateStart = -9999
            Exit Sub

        Else

            m_TemplateStart = frmGetTemplate.StartDepth
            m_TemplateEnd = frmGetTemplate.EndDepth
            m_StepSize = frmGetTemplate.PlotStepSize

            Dim TemplateName As String = frmGetTemplate.Template

            ' Only 0 <= start < end with an existing template continues. Any other input exits
            ' silently with no project name set.
            If m_TemplateEnd < 0 Then
                Exit Sub
            End If
            If m_TemplateStart < 0 Then
                Exit Sub
            End If
            If m_TemplateStart > m_TemplateEnd Then
                Exit Sub
            End If
            If m_TemplateEnd = m_TemplateStart Then
                Exit Sub
            End If

            If Not My.Computer.FileSystem.FileExists(TemplateName) Then
                Exit Sub
            End If

            LoadData(TemplateName)

            m_LastSavedFileName = frmGetTemplate.ProjectFileName
            ' The new project is written at once to the name chosen in the dialog, so later Save
            ' and Wellfile calls have a file to use.
            SaveWell(m_LastSavedFileName)

        End If
    End Sub
    Private Sub InitWellGlobals()


        Header.Add("hdrWellScale", frmGetTemplate.PlotScale.ToString.Trim)
        Header.Add("hdrWellStepSize", frmGetTemplate.PlotStepSize.ToString.Trim)
        Header.Add("hdrUnit", frmGetTemplate.PlotUnits)
        Header.Add("hdrSubUnit", frmGetTemplate.PlotSubUnit)

        AllTracks.StepSize = m_StepSize


    End Sub
    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        MultiSelect = False
        SaveLast()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' End stops the process immediately after the form closes.
        Me.Close()
        End
    End Sub
    Private Sub SaveLast()
        Try
            If m_LastSavedFileName.Trim <> "" Then
                ' Save only rewrites an existing file. If the file or its drive has gone, the user
                ' is told and nothing is written.
                If My.Computer.FileSystem.FileExists(m_LastSavedFileName) Then
                    SaveWell(m_LastSavedFileName)
                    lblStatus.Text = "Saved " & m_LastSavedFileName
                Else
                    Beep()
                    MsgBox("Cannot find location of " & My.Computer.FileSystem.GetName(m_LastSavedFileName) & vbCrLf & "Please save your file to an existing location or drive.")
                End If
            End If
        Catch ex As Exception
            ErrorEvent(ex)
        End Try
    End Sub
    Private Sub ResizeTextBox()
        '
        ' Scale the texr font the the current DPI
        Dim oSize As Integer = CInt(Me.txtDescription.Font.SizeInPoints / 72 * DPIy)
        'Position
        'We need the the scale factor here
        'Not the scaled Zoom factor
        '

        If ClickedTrackToEdit Is Nothing Then Exit Sub
        If Not ClickedTrackToEdit.FixedTextBoxWidth Then
            '
            'Must use label control here to measure 
            'the text before the curve note box is sized in Windows
            'because windows measures the width/height
            'with trailing spaces.
            'This gives an erroneus sizing info.
            '
            Me.txtDescription.Width = Me.lblTrimText.Width + 48
            Me.txtDescription.Height = Me.lblTrimText.Height + oSize
        Else
            '
            Dim oScaleFactor As Double = GetZoom(Me.txtZoom.Text) / 100

            Dim oTrackWidth As Double = ClickedTrackToEdit.Item("Width")
            Me.txtDescription.Width = oTrackWidth * DPIx * oScaleFactor
            Dim oSizeF As SizeF
            ' The measured string carries an 18-character prefix before the note, so the height
            ' makes room for it. The width limit is the track's pixel width, so the text wraps the
            ' same way it will in the track.
            Using oGraphics As Graphics = Me.txtDescription.CreateGraphics
                oSizeF = oGraphics.MeasureString("[#####.#-#####.#] " & Me.txtDescription.Text, Me.txtDescription.Font, _
                                                               CInt(Me.DPIx * oTrackWidth * oScaleFactor))
            End Using
            Me.txtDescription.Height = oSizeF.Height + oSize


        End If


    End Sub
    Private Sub ReInitTextBoxes()

        ' GetZoom returns a percentage. For example, a 10 pt font at zoom 150 gives a 15 pt
        ' display font.
        Dim oScaleFactor As Double = GetZoom(Me.txtZoom.Text)
        Dim oFont As Font = New Font(Me.CurrentFont.Name, CSng(Me.CurrentFont.SizeInPoints * oScaleFactor / 100), Me.CurrentFont.Style)
        ' Now make the textbox have this font
        Me.lblTrimText.Font = oFont
        Me.txtDescription.Font = oFont
        Me.txtDescription.ForeColor = Me.CurrentColor
        '
        '  We need to decide how to scale the current label structure
        '  or how to regenerate the curve notes in whatever zoom the user selects after they select a sub unit
        '  and then regenerate the text.
        '  Furthermore, we need a way to size the label textbox corectly on the form.
        '
        Me.ResizeTextBox()

    End Sub

    Private Sub VerySmallToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VerySmallToolStripMenuItem.Click
        SetVerySmallfont()
    End Sub

    Private Sub SmallToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SmallToolStripMenuItem.Click
        SetSmallFont()
    End Sub

    Private Sub MediumToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MediumToolStripMenuItem.Click
        SetMediumFont()
    End Sub

    Private Sub LargeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LargeToolStripMenuItem.Click
        SetLargeFont()
    End Sub

    Private Sub SetVerySmallfont()
        ' The base size is scaled by m_UnitRatio, so 8 at a ratio of 1.5 gives 12 pt. A ratio of
        ' zero or less makes a non-positive size, and the Font constructor throws on that.
        CurrentFont = New Font(Me.CurrentFont.Name, CSng(8 * m_UnitRatio), Me.CurrentFont.Style)
        ReInitTextBoxes()
    End Sub

    Private Sub SetSmallFont()
        CurrentFont = New Font(Me.CurrentFont.Name, CSng(10 * m_UnitRatio), Me.CurrentFont.Style)
        ReInitTextBoxes()
    End Sub

    Private Sub SetMediumFont()
        CurrentFont = New Font(Me.CurrentFont.Name, CSng(12 * m_UnitRatio), Me.CurrentFont.Style)
        ReInitTextBoxes()
    End Sub

    Private Sub SetLargeFont()
        CurrentFont = New Font(Me.CurrentFont.Name, CSng(14 * m_UnitRatio), Me.CurrentFont.Style)
        ReInitTextBoxes()

    End Sub

    Private Sub BoldToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoldToolStripMenuItem.Click
        SetBoldFont()

    End Sub

    Private Sub ItalicToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ItalicToolStripMenuItem.Click
        SetItalicFont()
    End Sub

    Private Sub UnderlineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnderlineToolStripMenuItem.Click
        SetUnderLineFont()
    End Sub

    Private Sub SetUnderLineFont()
        ' Xor flips only the underline bit and keeps bold and italic, so two calls restore the
        ' original style. The size is passed in points, which is the Font constructor's default
        ' unit.
        CurrentFont = New Font(Me.CurrentFont.Name, Me.CurrentFont.SizeInPoints, Me.CurrentFont.Style Xor FontStyle.Underline)

        ' And on the style flags yields a nonzero value only when underline is set, so the toolbar
        ' button mirrors the toggled font. Buttons 9, 10 and 11 are bold, italic and underline,
        ' and these indices must follow the toolbar order.
        If Me.CurrentFont.Style And FontStyle.Underline Then
            Me.GPToolBar.Buttons(11).Pushed = True
        Else
            Me.GPToolBar.Buttons(11).Pushed = False 'UnderLine Down
        End If

        ReInitTextBoxes()
    End Sub

    Private Sub SetItalicFont()


        CurrentFont = New Font(CurrentFont.Name, CurrentFont.SizeInPoints, Me.CurrentFont.Style Xor FontStyle.Italic)

        If Me.CurrentFont.Style And FontStyle.Italic Then
            Me.GPToolBar.Buttons(10).Pushed = True  'Italic Down
        Else
            Me.GPToolBar.Buttons(10).Pushed = False 'Italic Down
        End If

        ReInitTextBoxes()
    End Sub

    Private Sub SetBoldFont()

        CurrentFont = New Font(Me.CurrentFont.Name, Me.CurrentFont.SizeInPoints, Me.CurrentFont.Style Xor FontStyle.Bold)

        If Me.CurrentFont.Style And FontStyle.Bold Then
            Me.GPToolBar.Buttons(9).Pushed = True   'Bold Down
        Else
            Me.GPToolBar.Buttons(9).Pushed = False 'Bold Down
        End If
        ReInitTextBoxes()
    End Sub

    Private Sub SetDefaultFont()

    End Sub

    Private Sub txtDescription_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDescription.KeyUp
        '
        'Change text box property here.
        '
        If Not EditTextInCurrentTrack Is Nothing Then
            ' An open edit takes priority over the last clicked track, so resizing follows the
            ' track being edited. If both are Nothing, the Item calls below throw.
            ClickedTrackToEdit = EditTextInCurrentTrack
        End If
        Dim oRt As Double = (ClickedTrackToEdit.Item("Left") + ClickedTrackToEdit.Item("Width"))
        Dim oL As Double = ClickedTrackToEdit.Item("Left")
        Dim oWidth As Double = ClickedTrackToEdit.Item("Width")
        Dim oSizeF As SizeF
        Dim oScaleFactor As Double = GetZoom(Me.txtZoom.Text) / 100
        Dim oSize As Integer

        oSize = CInt(Me.txtDescription.Font.SizeInPoints / 72 * DPIy)
        If Not ClickedTrackToEdit.FixedTextBoxWidth Then
            '
            '  Get length of the text without trailing spaces
            '  even though this is done in word wrap, this is the reliable way.
            '
            Me.lblTrimText.Text = Me.txtDescription.Text
            Me.lblTrimText.Font = Me.txtDescription.Font
            '
            '  Is this a break press ?
            '  We do not carry trailing spaces
            '  if we add a break
            '
            If e.KeyCode = Keys.Return Then
                ' Return adds exactly one line height, with no remeasuring, so the new empty line
                ' gets room.
                Me.txtDescription.Height += CInt(Me.txtDescription.Font.SizeInPoints / 72 * DPIy)
            Else
                '
                '  Set the width of the textbox to that of the label above
                '
                If Me.txtDescription.Left + Me.lblTrimText.Width + 16 >= oRt * DPIx * oScaleFactor Then
                    '
                    '  Use absolute control here.
                    '
                    If Me.txtDescription.Left - 3 <= oL * DPIx * oScaleFactor Then
                        Me.txtDescription.Left = oL * DPIx * oScaleFactor + 3
                        oWidth = ClickedTrackToEdit.Item("Width")
                        Me.txtDescription.Width = oWidth * DPIx * oScaleFactor - 6
                        Using oGraphics As Graphics = Me.txtDescription.CreateGraphics
                            oSizeF = oGraphics.MeasureString(Me.txtDescription.Text, Me.txtDescription.Font, CInt(oWidth * oScaleFactor * Me.DPIx - 6))
                        End Using
                        Me.txtDescription.Height = oSizeF.Height + oSize
                    Else
                        ' Slides the box left so that its right edge sits 2 px inside the track's
                        ' right edge: left = R - w - 14 and width = w + 12 give a right edge of R
                        ' - 2.
                        Me.txtDescription.Left = oRt * DPIx * oScaleFactor - Me.lblTrimText.Width - 14
                        Me.txtDescription.Width = Me.lblTrimText.Width + 12
                    End If
                    '
                    ' Set the width of the textbox to fit
                    '
                Else
                    Me.txtDescription.Width = Me.lblTrimText.Width + 12
                    '
                    ' Sometimes, the height should be larger than the small percentage below.
                    '

                    Me.txtDescription.Height = Me.lblTrimText.Height + oSize

                End If

            End If
        Else
            If e.KeyCode = Keys.Return Then
                Me.txtDescription.Height += CInt(Me.txtDescription.Font.SizeInPoints / 72 * DPIy)
            Else
                oWidth = ClickedTrackToEdit.Item("Width")
                Me.txtDescription.Width = oWidth * DPIx * oScaleFactor
                Using oGraphics As Graphics = Me.txtDescription.CreateGraphics
                    oSizeF = oGraphics.MeasureString("[#####.#-#####.#] " & Me.txtDescription.Text, Me.txtDescription.Font, CInt(oWidth * oScaleFactor * Me.DPIx))
                End Using
                Me.txtDescription.Height = oSizeF.Height + oSize
            End If
        End If
    End Sub

    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click

        UpdateScreen()
        '
        '  Set font on textboxes to be identicle
        '
        ReInitTextBoxes()


    End Sub
    Private Sub GetCurrentTextObject()

        CurrentTextObject = ClickedTrackToEdit.Item("objText")
        Dim oTextObject As clsTextObject
        '
        '  Are there currently text objects in this track ?
        '  If not , create one
        '  Remember, the text objects are lazy and do not create themselves.
        '
        If CurrentTextObject Is Nothing Then
            '
            'Create a new text item
            'Use this dimensioned object
            ClickedTrackToEdit.Item("objText") = New clsTextObject
            ' Reads the object back from the track so that CurrentTextObject is the instance the
            ' track holds. Text objects are only created here, on first use.
            CurrentTextObject = ClickedTrackToEdit.Item("objText")

        End If

    End Sub

    Private Sub PictureBox1_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDoubleClick
        If Not ClickedTrackToEdit Is Nothing And DrawArrow = False Then
            '
            ' If a label track is double clicked, then 
            ' return.
            '
            If Not ClickedTrackToEdit.CanAcceptText Then Exit Sub
            '
            '  If we have started editing another text object at
            '  another level, kill it and redraw
            '
            If txtDescription.Visible Then
                ' An edit already open in another place is committed first, so its text is stored
                ' before the box is moved.
                txtDescriptionMouseDoubleClick()
            End If
            '
            lblTrimText.Text = ""
            '
            Me.txtDescription.Visible = False
            ' The text object must exist before MoveTextEditor places the box for this track.
            Call GetCurrentTextObject()
            '
            '  Attach the text box to the current track or sub-track
            '  and set values correctly
            '  Change this according to zoom :
            '
            Call MoveTextEditor()
            '
            UpdateCurvesOnly()
            '
            Me.txtDescription.Tag = Nothing
            Me.txtDescription.Visible = True
            Me.txtDescription.Font = New Font(CurrentFont.Name, CSng(CurrentFont.Size * GetZoom(Me.txtZoom.Text) / 100), CurrentFont.Style)
            Me.txtDescription.ForeColor = Me.CurrentColor
            Me.txtDescription.Text = ""
            '
            Dim oL As Double
            '
            oL = ClickedTrackToEdit.Item("Left")
            EditTextInCurrentTrack = ClickedTrackToEdit
            '
            Dim oRt As Double = (ClickedTrackToEdit.Item("Left") + ClickedTrackToEdit.Item("Width"))
            ' Keeps the new box inside the track by aligning its right edge to the track's right
            ' edge.
            If txtDescription.Left + txtDescription.Width > oRt * DPIx * GetZoom(txtZoom.Text) / 100 Then
                txtDescription.Left = oRt * DPIx * GetZoom(txtZoom.Text) / 100 - txtDescription.Width
            End If
            ' Starts the box 0.5 × DPIy pixels tall at the current zoom, which is 48 px at 96 DPI
            ' and 100%.
            txtDescription.Height = 0.5 * DPIy * GetZoom(txtZoom.Text) / 100

            ' Stop the zoom while we edit
            DisableZoom()
            HScrollBar1.Enabled = False
            VScrollBar1.Enabled = False
        End If

    End Sub

    Private Sub txtDescription_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtDescription.MouseDoubleClick
        Call txtDescriptionMouseDoubleClick()
    End Sub
    Private Sub txtDescriptionMouseDoubleClick()

        '
        '  Lines entered once
        '  once placed, they cannot be moved without being replaced.
        'At this point, they should still be editable
        '
        ' Start Zoom
        EnableZoom()

        '
        'If theres no text then get out
        '
        If Me.txtDescription.Text.Trim = "" Then
            ' Text that is empty or only spaces is dropped without storing. Zoom and scrolling are
            ' still re-enabled on this path.
            Redraw = 0
            HScrollBar1.Enabled = True
            VScrollBar1.Enabled = True

            Me.txtDescription.Visible = False
            Exit Sub
        End If
        ' The stored position depends on the current scroll values, zoom fraction and DPI, so none
        ' of them may change between editing and this call.
        StoreTextBox(Me.PictureBox1, Me.txtDescription.Font, Me.VScrollBar1.Value, Me.HScrollBar1.Value, Me.txtDescription, EditTextInCurrentTrack, GetZoom(Me.txtZoom.Text) / 100, DPIx, DPIy)
        Me.txtDescription.ForeColor = Color.Black

        SetDefaultFont()
        Redraw = 0
        HScrollBar1.Enabled = True
        VScrollBar1.Enabled = True

        UpdateScreen()

    End Sub

    Private Sub GenericLabelDoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim oLabel As Label = CType(sender, Label)
        Dim ttrcklbl As clsLabelClass
        '
        ttrcklbl = oLabel.Tag
        '
        ClickedTrackToEdit = ttrcklbl.TrackItem
        ' Converts the label's pixel left back to track units. The Y value is taken from the
        ' note's depth and not from the screen position.
        txtX = ttrcklbl.Setlabel.Left / DPIx
        txtY = ttrcklbl.TextItem.Item("Depth")
        HScrollBar1.Enabled = False
        VScrollBar1.Enabled = False
        ' Disable Zoom
        Call DisableZoom()
        Call LabelDoubleClick(sender, e, Me.txtDescription, Me.PictureBox1, Me.VScrollBar1.Value, Me.HScrollBar1.Value, GetZoom(Me.txtZoom.Text) / 100)
        '
        ' The event handler for text changed is called for these guys
        ' so we have to relabel them here.
        '
        lblTrimText.Text = Me.txtDescription.Text
        lblTrimText.Font = Me.txtDescription.Font
        Call ResizeTextBox()

    End Sub

    Private Sub DeleteToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem1.Click
        If Me.LabelMenu.SourceControl Is Nothing Then Exit Sub
        If TypeOf Me.LabelMenu.SourceControl Is Label Then

            ' The undo snapshot is taken before the delete so that the delete can be undone.
            AddToUndo(AllTracks)
            DeleteTextbox(Me.LabelMenu)

        End If
        '
        If TypeOf Me.LabelMenu.SourceControl Is PictureBox Then

            AddToUndo(AllTracks)
            DeleteImage(Me.LabelMenu)
        End If
        '
        UpdateScreen()

    End Sub

    Private Sub LeftJusitifcationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LeftJusitifcationToolStripMenuItem.Click
        Me.txtDescription.TextAlign = HorizontalAlignment.Left
    End Sub

    Private Sub RightJustificationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RightJustificationToolStripMenuItem.Click
        Me.txtDescription.TextAlign = HorizontalAlignment.Right
    End Sub

    Private Sub ColorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColorToolStripMenuItem.Click
        Dim Result As DialogResult = dlgTextColor.ShowDialog()
        If Result = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        '
        txtDescription.ForeColor = dlgTextColor.Color
        CurrentColor = dlgTextColor.Color


    End Sub


End Class
