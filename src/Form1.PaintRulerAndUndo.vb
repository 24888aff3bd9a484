' Handles the main log form's menus, painting, rulers, scrolling, track resizing and undo. Menu
' handlers put symbol choices into SelectedSymbols, and the depth-column handlers also take undo
' snapshots. Scrollbar changes call UpdateScreen, which resets Redraw and FastScrollTimer and
' invalidates PictureBox1. Its Paint handler passes the visible depth range and zoom to AllTracks,
' redraws both rulers and, when Redraw is 0, rebuilds labels and images. Each edit first pushes a
' deep copy of AllTracks onto CollUndoLastChanges, which keeps the newest ten, and UndoMenu pops
' the newest copy back into AllTracks.
Imports PelleDex.ModDelegates
Imports System.Drawing.Printing
Imports System.Threading
Imports System.Drawing.Drawing2D


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Members"

#End Region

#Region "Fossil Module"

    ''' <summary>
    ''' Each accessory choice adds two entries: the lithology category "Accessory" first, then the
    ''' clicked item's Tag. The Tag must be set, or Tag.ToString throws.
    ''' </summary>
    Private Sub AccessoryMenuHandler(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles MnuAccessoryMenuItem.Click
        Dim Item As ToolStripMenuItem = sender
        AddSelectedSymbol("LithologyType", "Accessory")
        AddSelectedSymbol("Accessory", Item.Tag.ToString)
    End Sub
    ''' <summary>
    ''' Same two-step pattern as AccessoryMenuHandler, with the category "Stringer".
    ''' </summary>
    Private Sub StringerMenuHandler(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles MnuStringerMenuToolStripMenuItem.Click
        Dim Item As ToolStripMenuItem = sender
        AddSelectedSymbol("LithologyType", "Stringer")
        AddSelectedSymbol("Stringer", Item.Tag.ToString)
    End Sub
    ''' <summary>
    ''' Same two-step pattern, with the category "Fossil".
    ''' </summary>
    Private Sub FossilMenuHandler(ByVal sender As Object, ByVal e As System.EventArgs) _
               Handles mnuFossilMenuToolStripMenuItem.Click
        Dim Item As ToolStripMenuItem = sender
        AddSelectedSymbol("LithologyType", "Fossil")
        AddSelectedSymbol("Fossil", Item.Tag.ToString)
    End Sub
    ''' <summary>
    ''' Adds one entry under "OS" with no lithology category, unlike the fossil, stringer and
    ''' accessory handlers.
    ''' </summary>
    Private Sub OilStainMenuHandler(ByVal sender As Object, ByVal e As System.EventArgs) _
              Handles OilStainToolStripMenuItem.Click
        Dim Item As ToolStripMenuItem = sender
        AddSelectedSymbol("OS", Item.Tag.ToString)
    End Sub
    Private Sub RoundingMenuHandler(ByVal sender As Object, ByVal e As System.EventArgs) _
              Handles RoundingToolStripMenuItem.Click
        Dim Item As ToolStripMenuItem = sender
        AddSelectedSymbol("Round", Item.Tag.ToString)
    End Sub
    ''' <summary>
    ''' Fills a submenu one entry per call. When index equals StartIndex, the existing MyFirstMenu
    ''' is set up and no handler is attached. Each later index builds a new item, wires Myhandler
    ''' and appends it. A txt equal to delimiter is skipped, so a separator value adds nothing.
    ''' </summary>
    Private Sub UpdateMenu(ByVal index As Integer, _
                           ByVal StartIndex As Integer, _
                           ByVal delimiter As String, _
                           ByVal MyFirstMenu As ToolStripMenuItem, _
                           ByVal MenuToAddTo As ToolStripMenuItem, _
                           ByVal bmp As Bitmap, _
                           ByVal txt As String, _
                           ByVal Myhandler As EventHandler)
        Dim NewItem As ToolStripMenuItem
        Select Case index
            Case StartIndex
                InitToolStripMenuItem(MyFirstMenu, bmp, txt)
            Case Else
                If txt <> delimiter Then
                    NewItem = New ToolStripMenuItem
                    InitToolStripMenuItem(NewItem, bmp, txt)
                    AddHandler NewItem.Click, (Myhandler)
                    MenuToAddTo.DropDownItems.Add(NewItem)
                End If
        End Select
    End Sub
    Private Sub SortingMenuHandler(ByVal sender As Object, ByVal e As System.EventArgs) _
             Handles SortingMenuToolStripMenuItem.Click
        Dim Item As ToolStripMenuItem = sender
        AddSelectedSymbol("Sort", Item.Tag.ToString)
    End Sub
    Private Sub PorosityMenuHandler(ByVal sender As Object, ByVal e As System.EventArgs) _
          Handles PorosityMenuToolStripMenuItem.Click
        Dim Item As ToolStripMenuItem = sender
        AddSelectedSymbol("POR", Item.Tag.ToString)
    End Sub
    Private Sub SneiderMenuHandler(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles SneiderToolStripMenuItem.Click
        Dim Item As ToolStripMenuItem = sender
        AddSelectedSymbol("Sneider", Item.Tag.ToString)
    End Sub

    ''' <summary>
    ''' Item.Text must match one of the five LSString entries exactly. The two static arrays are
    ''' parallel, so the matching index picks the code, and a text not in the list gives index -1,
    ''' which makes DepthColLS(-1) throw.
    ''' </summary>
    Private Sub LeftDepthHandler(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles LeftDepthMenuItem.Click
        Dim CoreString As String
        Dim Item As ToolStripMenuItem = sender

        Static LSString As String() = New String() {"Normal Fault", "Reverse Fault", "Core", "Sidewall core", "Formation Top"}
        Static DepthColLS As String() = New String() {"NF", "RF", "CO", "SI", "FRM"}

        Dim LSIndex As Integer = Array.IndexOf(LSString, Item.Text)
        Dim FRMString As String

        FRMString = ""
        Select Case DepthColLS(LSIndex)
            Case "CO"
                ' The snapshot is taken before the core data is read, so undo can restore the
                ' tracks as they were before this edit.
                AddToUndo(AllTracks)
                CoreString = ModDepthColumnFunctions.GetCoreData(ClickedTrackToEdit)
                CoreString = DepthColLS(LSIndex) & CoreString
            Case "FRM"
                FRMString = InputBox("Enter Formation Top")
                ' The entered name is wrapped in dashes, so "Top A" becomes "FRM-Top A-". A
                ' cancelled or empty InputBox gives "FRM--".
                FRMString = "FRM" & "-" & FRMString & "-"
                AddSelectedSymbol("Depth_FRM", FRMString)
            Case Else
                AddSelectedSymbol("Depth_LS", DepthColLS(LSIndex))
        End Select

        ' Resetting FastScrollTimer lets the tick handler's count start again from zero. Refresh
        ' repaints at once instead of waiting for an invalidate.
        FastScrollTimer = 0
        PictureBox1.Refresh()

    End Sub
    ''' <summary>
    ''' Uses the same parallel-array lookup as LeftDepthHandler, so Item.Text must be one of the
    ''' five RSString entries. DST and Slide/Rotate take an undo snapshot before their data is read,
    ''' while the other three just add a Depth_RS symbol.
    ''' </summary>
    Private Sub RightDepthHandler(ByVal sender As Object, ByVal e As System.EventArgs) _
         Handles RightDepthMenuItem.Click
        Dim Item As ToolStripMenuItem = sender
        Dim DSTString As String
        Static RSString As String() = New String() {"Casing", "DST", "Slide/Rotate", "Wireline", "Perforated"}
        Static DepthColRS As String() = New String() {"C", "D", "S", "W", "P"}

        Dim RSIndex As Integer = Array.IndexOf(RSString, Item.Text)
        Select Case DepthColRS(RSIndex)
            Case "D"
                AddToUndo(AllTracks)
                DSTString = ModDepthColumnFunctions.GetDSTData(ClickedTrackToEdit)
                DSTString = DepthColRS(RSIndex) & DSTString
            Case "S"
                AddToUndo(AllTracks)
                DSTString = ModDepthColumnFunctions.GetSlideData(ClickedTrackToEdit)
                DSTString = DepthColRS(RSIndex) & DSTString
            Case Else
                AddSelectedSymbol("Depth_RS", DepthColRS(RSIndex))
        End Select

        FastScrollTimer = 0
        PictureBox1.Refresh()

    End Sub

#End Region

#Region "Pictureboxes"

    Private Sub PictureBox1_Paint(ByVal sender As System.Object, _
                                  ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        '***************************************************************************************
        'DESC:  Repaints the log image
        '***************************************************************************************
        Dim obj As IGraphicsObject
        Dim NumberOfTracks As Integer
        Dim StepSize As Double
        Dim Zoom As Double = 100
        ' Counts the quarter-inch rows that fit in the picture at the zoom, plus one. 600 px at 96
        ' DPI is 6.25 in, which is 25 rows at 100%, so 26; at 50% it is 51.
        NumberOfTracks = PictureBox1.Height / DPIy / 0.25 * 100 / GetZoom(txtZoom.Text) + 1
        ' The visible depth window runs from 11 rows above the scroll value to NumberOfTracks rows
        ' below it. For example, VScrollBar1.Value 100, StepSize 0.5 and 26 rows give a range of
        ' 44.5 to 63.
        StepSize = AllTracks.StepSize
        obj = New clsGraphicOutput(e.Graphics)
        Try
            ' pBusy is true only while labels and images are being rebuilt below. A paint arriving
            ' then, for example through Application.DoEvents in the timer, returns at once and
            ' also skips the focus step at the end.
            If pBusy = True Then Exit Sub
            PictureBox1.SuspendLayout()
            ' One horizontal scroll unit is 0.1 inch, so Value 30 shifts the drawing 3 inches
            ' left. The rulers and the resize code use the same 0.1 scale.
            AllTracks.Item("Rndr_Trans_X") = -HScrollBar1.Value * 0.1
            AllTracks.Item("Rndr_Fast") = FastScrollTimer
            AllTracks.Item("Rndr_startdepth") = (VScrollBar1.Value - 11) * StepSize
            AllTracks.Item("Rndr_stopdepth") = (VScrollBar1.Value + NumberOfTracks) * StepSize
            Zoom = GetZoom(txtZoom.Text)
            AllTracks.Item("Rndr_Scale") = Zoom
            AllTracks.Paint(sender, e)
            ' The horizontal ruler has a tick every 0.1 inch with a label every tenth tick. The
            ' vertical ruler has a tick every 0.25 inch, labelled in depth units of StepSize every
            ' fifth row.
            UpdateRuler(HScrollBar1.Value, Zoom, 10, 0.1, 0.1)
            UpdateRuler2(VScrollBar1.Value, Zoom, 5, StepSize, 0.25)
            If txtDescription.Visible = False Then


                ' Redraw 0, set by UpdateScreen, rebuilds every label and image once and then
                ' becomes 1, so later paints reuse them. UpdateCurvesOnly sets Redraw to 2, so
                ' only the tracks and rulers repaint.
                Select Case Redraw
                    Case 0
                        pBusy = True
                        ClearLabelsFromScreen(PictureBox1)
                        UpdateTextInAllTracks(obj, PictureBox1, Deleg, VScrollBar1.Value, HScrollBar1.Value, _
                                              GetZoom(txtZoom.Text) / 100, AllTracks.AllTrackItems, LabelMenu)
                        ClearImagesFromScreen(PictureBox1)
                        UpdateImagesInAllTracks(obj, PictureBox1, AllTracks, VScrollBar1.Value, HScrollBar1.Value, _
                                                GetZoom(txtZoom.Text), LabelMenu)
                        pBusy = False
                        Redraw = Redraw + 1
                    Case Is > 1

                End Select
            End If



            PictureBox1.ResumeLayout()

        Catch ex As Exception
            ' Clears the busy flag so that one failed rebuild does not block every later paint.
            pBusy = False
            ErrorEvent(ex)
        End Try
        ' Puts focus back on the vertical scrollbar so its KeyDown handler keeps receiving the
        ' arrow keys.
        If Me.ContainsFocus Then
            VScrollBar1.Focus()
        End If

    End Sub

    Private Function IsAformVisible() As Boolean


    End Function

    ''' <summary>
    ''' The arrow keys move both scrollbars by SmallChange, but only when the result stays within
    ''' Minimum and Maximum. Setting e.Handled stops the scrollbar's own arrow handling from
    ''' stepping a second time.
    ''' </summary>
    Private Sub VScrollBar1_KeyDown(ByVal sender As Object, _
                                    ByVal e As System.Windows.Forms.KeyEventArgs) Handles VScrollBar1.KeyDown
        EnableMultiSelect(e.KeyValue)
        Select Case e.KeyValue
            Case Keys.Down
                If VScrollBar1.Value + VScrollBar1.SmallChange <= VScrollBar1.Maximum Then
                    VScrollBar1.Value += VScrollBar1.SmallChange
                End If
                e.Handled = True
            Case Keys.Up
                If VScrollBar1.Value - VScrollBar1.SmallChange >= VScrollBar1.Minimum Then
                    VScrollBar1.Value -= VScrollBar1.SmallChange
                End If
                e.Handled = True
            Case Keys.Right
                If HScrollBar1.Value + HScrollBar1.SmallChange <= HScrollBar1.Maximum Then
                    HScrollBar1.Value += HScrollBar1.SmallChange
                End If
                e.Handled = True
            Case Keys.Left
                If HScrollBar1.Value - HScrollBar1.SmallChange >= HScrollBar1.Minimum Then
                    HScrollBar1.Value -= HScrollBar1.SmallChange
                End If
                e.Handled = True
        End Select

    End Sub

    Private Sub VScrollBar1_KeyUp(ByVal sender As Object, _
                                  ByVal e As System.Windows.Forms.KeyEventArgs) Handles VScrollBar1.KeyUp
        CancelMultiSelect(e.KeyValue)

    End Sub

    ''' <summary>
    ''' The timer is stopped while the screen update is queued and started again afterwards.
    ''' </summary>
    Private Sub VScrollBar1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles VScrollBar1.ValueChanged
        tmrTimerout.Enabled = False
        UpdateScreen()
        tmrTimerout.Enabled = True
    End Sub

    Public Sub UpdateScreen()
        Redraw = 0
        FastScrollTimer = 0
        PictureBox1.Invalidate()
    End Sub

    ''' <summary>
    ''' Redraw 2 skips the label and image rebuild in Paint. Refresh paints at once instead of
    ''' waiting for the message queue.
    ''' </summary>
    Public Sub UpdateCurvesOnly()
        Redraw = 2
        FastScrollTimer = 0
        PictureBox1.Invalidate()
        Refresh()
    End Sub

    ''' <summary>
    ''' The static fields keep the last scroll value, zoom and width together with the finished
    ''' image. If all three match, with zoom within 0.1, the cached image is shown and nothing is
    ''' drawn.
    ''' </summary>
    Private Sub UpdateRuler(ByVal ScrollValue As Integer, ByVal Zoom As Double, ByVal ModFactor As Integer, ByVal inc As Double, ByVal dx As Double)

        Dim xx As New Bitmap(pctRuler.Width, pctRuler.Height)
        ' Max is the ruler width in inches at the current zoom. For example, 800 px at 96 DPI and
        ' 100% gives about 8.33 inches, and at 200% about 4.17 inches.
        Dim Max As Double = (pctRuler.Width * (100 / Zoom)) / DPIx
        Dim Index As Integer = ScrollValue
        Dim Xpos As Double = 0.0#
        Dim tmp As Drawing.Graphics = Drawing.Graphics.FromImage(xx)
        Dim gx As New clsGraphicOutput(tmp)
        Static ScaleImage As Bitmap = Nothing
        Static SaveaScroll As Integer = -1
        Static SavePercent As Double
        Static SaveWidth As Integer = -1
        If SaveaScroll = ScrollValue And Math.Abs(SavePercent - Zoom) < 0.1 And SaveWidth = pctRuler.Width Then
            pctRuler.Refresh()
            pctRuler.Image = ScaleImage
            tmp.Dispose()
            xx.Dispose()
            Exit Sub
        End If
        SaveaScroll = ScrollValue
        SavePercent = Zoom
        SaveWidth = pctRuler.Width

        gx.Clear(Color.Yellow)

        gx.Stretch(Zoom, 100)
        gx.DrawingUnits = Drawing.GraphicsUnit.Inch
        gx.PenColor = Color.Black
        gx.LineWidth = 2

        ' Index starts at the scroll value, so the first tick matches the left edge of the log.
        ' With ScrollValue 25 the first long, labelled tick is index 30 at Xpos 0.5, labelled 3.
        While Xpos <= Max
            If Index Mod ModFactor = 0 Then
                gx.DrawString(Xpos, 0.01, Xpos + 0.2, 0.2, CInt(Index * inc).ToString.Trim, 10)
                gx.Line(Xpos, 0.1, Xpos, 0.35)
            Else
                gx.Line(Xpos, 0.2, Xpos, 0.35)
            End If
            Index += 1
            Xpos += dx
        End While
        ' A clone is kept as the cache because xx is disposed below. The fresh bitmap is drawn
        ' straight onto the control, and later cache hits go through the Image property.
        ScaleImage = xx.Clone
        pctRuler.Refresh()
        Using g As Drawing.Graphics = pctRuler.CreateGraphics
            g.DrawImageUnscaled(xx, 0, 0)
        End Using
        tmp.Dispose()
        xx.Dispose()

        gx = Nothing

    End Sub
    ''' <summary>
    ''' Works like UpdateRuler, rotated. Ticks step down 0.25 inch, and the cache key uses the
    ''' height instead of the width.
    ''' </summary>
    Private Sub UpdateRuler2(ByVal ScrollValue As Integer, ByVal Zoom As Double, ByVal modFactor As Integer, ByVal inc As Double, ByVal dy As Double)

        Dim xx As New Bitmap(pctRuler2.Width, pctRuler2.Height)
        Dim Max As Double = (pctRuler2.Height * (100 / Zoom)) / DPIy
        Dim Index As Integer = ScrollValue
        Dim Ypos As Double = 0.0#
        Dim tmp As Drawing.Graphics = Drawing.Graphics.FromImage(xx)
        Dim gx As New clsGraphicOutput(tmp)
        Static ScaleImage As Bitmap = Nothing
        Static SaveaScroll As Integer = -1
        Static SavePercent As Double
        Static SaveHeight As Integer = -1
        If SaveaScroll = ScrollValue And Math.Abs(SavePercent - Zoom) < 0.1 And SaveHeight = pctRuler2.Height Then
            pctRuler2.Refresh()
            pctRuler2.Image = ScaleImage
            tmp.Dispose()
            xx.Dispose()
            Exit Sub
        End If
        SaveaScroll = ScrollValue
        SavePercent = Zoom
        SaveHeight = pctRuler2.Height
        gx.Clear(Color.Yellow)
        gx.Stretch(100, Zoom)
        gx.DrawingUnits = Drawing.GraphicsUnit.Inch
        gx.PenColor = Color.Black
        gx.LineWidth = 2
        While Ypos <= Max
            If Index Mod modFactor = 0 Then
                ' The label is Index times StepSize. The 0.001 stops CInt's round-half-to-even
                ' from pulling a half value down, so 2.5 becomes 3 instead of 2.
                gx.DrawString(0.01, Ypos, 0.5, Ypos + 0.2, CInt(Index * inc + 0.001).ToString.Trim, 10)
                gx.Line(0.1, Ypos, 0.35, Ypos)
            Else
                gx.Line(0.2, Ypos, 0.35, Ypos)
            End If
            Index += 1
            Ypos += dy
        End While
        ScaleImage = xx.Clone
        pctRuler2.Refresh()
        Using g As Drawing.Graphics = pctRuler2.CreateGraphics
            g.DrawImageUnscaled(xx, 0, 0)
        End Using
        tmp.Dispose()
        xx.Dispose()

        gx = Nothing

    End Sub
#End Region

    ''' <summary>
    ''' Each tick raises FastScrollTimer, which the scroll paths reset to 0. The twelfth tick after
    ''' the last reset forces a full repaint, and the count then stops at 20.
    ''' </summary>
    Private Sub tmrTimerout_Tick(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) Handles tmrTimerout.Tick
        Static UpdateCount As Long = 0
        FastScrollTimer += 1
        UpdateCount += 1
        Select Case FastScrollTimer
            Case 12
                PictureBox1.Refresh()
            Case Is > 20
                FastScrollTimer = 20
        End Select
        Application.DoEvents()

        ' Every 3000th tick saves the file. With no saved file name yet, the timer is paused while
        ' the modal prompt is open so ticks do not pile up, and the user is offered Save As.
        If UpdateCount Mod 3000 = 0 Then
            If m_LastSavedFileName.Trim = "" Then
                tmrTimerout.Enabled = False
                Dim result As MsgBoxResult = MsgBox("It is time to save your new file", MsgBoxStyle.OkCancel)
                If result = MsgBoxResult.Ok Then
                    SaveAs()
                End If
                tmrTimerout.Enabled = True
            Else
                SaveLast()
            End If
        End If
    End Sub

    Private Sub HScrollBar1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HScrollBar1.ValueChanged
        tmrTimerout.Enabled = False
        UpdateScreen()
        tmrTimerout.Enabled = True
    End Sub

    ''' <summary>
    ''' A drag starts only when the left button is pressed while MouseMove has set the resize
    ''' cursor. Setting LastRulerPtFrom.X to -1 marks that no reversible line is on screen yet.
    ''' </summary>
    Private Sub pctRuler_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pctRuler.MouseDown

        If RulerEnable = False Then
            ClickedTrackResizing = Nothing
            Exit Sub
        End If

        If e.Button = Windows.Forms.MouseButtons.Left And pctRuler.Cursor = Cursors.SizeWE Then
            Dim screenPoint As Point
            screenPoint.X = e.X
            screenPoint.Y = e.Y
            LastRulerPtFrom.X = -1
            DrawRulerLine(screenPoint)
            MouseDownEvent = True
        End If
    End Sub

    Private Sub pctRuler_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pctRuler.MouseMove
        'Resize the widths of each track here

        If RulerEnable = False Then Exit Sub

        If e.Button = Windows.Forms.MouseButtons.Left And MouseDownEvent = True Then
            Dim screenPoint As Point
            screenPoint.X = e.X
            screenPoint.Y = e.Y
            DrawRulerLine(screenPoint)
        Else

            ' Turns the pointer position into a log x-position in inches: scroll offset plus
            ' pixels scaled back to 100% zoom. For example, Value 20, e.X 192, zoom 200 and 96 DPI
            ' give 2 + 1 = 3 inches.
            Dim WidthX As Double = (HScrollBar1.Value * 0.1) + ((e.X * 100) / GetZoom(txtZoom.Text)) / DPIx
            SelectTrackToResize(WidthX) 'Get the track to be resized
            If ClickedTrackResizing IsNot Nothing Then
                Dim Right As Double = CDbl(ClickedTrackResizing.Item("Left")) + CDbl(ClickedTrackResizing.Item("Width"))
                ' The resize cursor appears only within 0.2 inch left of the hovered track's right
                ' edge, or beyond it.
                If WidthX > Right - 0.2 Then
                    pctRuler.Cursor = Cursors.SizeWE
                Else
                    pctRuler.Cursor = Cursors.Default
                End If
            Else
                pctRuler.Cursor = Cursors.Default
            End If
        End If

    End Sub

    Private Sub pctRuler_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pctRuler.MouseUp
        'Resize the widths of each track here
        If RulerEnable = False Then Exit Sub
        If e.Button = Windows.Forms.MouseButtons.Right Then Exit Sub
        If pctRuler.Cursor <> Cursors.SizeWE Then Exit Sub
        ' DrawReversibleLine inverts the screen, so drawing the same line again erases the last
        ' guide line before the resize.
        If LastRulerPtFrom.X <> -1 Then
            ControlPaint.DrawReversibleLine(LastRulerPtFrom, LastRulerPtTo, Color.Red)
            LastRulerPtFrom.X = -1
        End If

        If MouseDownEvent = True Then
            MouseDownEvent = False
            ' Passes the pointer x scaled to 100% zoom. ResizeTracks then converts it to inches
            ' with DPIx.
            ResizeTracks(e.X * 100 / GetZoom(txtZoom.Text))
            UpdateScreen()
        End If

    End Sub

    ''' <summary>
    ''' The new width is the pointer's log position minus the track's Left. Narrower results than
    ''' 0.5 inch are ignored. UnitWidth keeps its ratio to Width: Width 2 with UnitWidth 1 gives a
    ''' ratio of 2, so a new width of 3 sets UnitWidth to 1.5.
    ''' </summary>
    Private Sub ResizeTracks(ByVal x As Double)
        Dim WidthX As Double = (HScrollBar1.Value * 0.1) + x / DPIx
        Dim Width As Double
        Dim UnitWidth As Double
        Dim aRatio As Double
        Dim DeltaX As Double
        If ClickedTrackResizing IsNot Nothing Then

            Width = ClickedTrackResizing.Item("Width")
            UnitWidth = ClickedTrackResizing.Item("UnitWidth")
            aRatio = Width / UnitWidth
            DeltaX = WidthX - CDbl(ClickedTrackResizing.Item("Left"))


            If DeltaX >= 0.5 Then
                AddToUndo(AllTracks)
                ClickedTrackResizing.Item("Width") = DeltaX
                ClickedTrackResizing.Item("UnitWidth") = DeltaX / aRatio
                AllTracks.ReSortTracks()
                UpdateScreen()

            End If
        End If
    End Sub

    Private Sub SelectTrackToResize(ByVal x As Double)
        ClickedTrackResizing = AllTracks.GetTrackByX(x)

    End Sub

    ''' <summary>
    ''' Non-numeric text gives 100. Numbers are clamped to the range 20 to 200, so "500" gives 200
    ''' and "5" gives 20.
    ''' </summary>
    Private Function GetZoom(ByVal txt As String) As Double
        If IsNumeric(txt) Then
            Dim d As Double = CDbl(txt)
            If d < 20 Then d = 20
            If d > 200 Then d = 200
            Return d
        End If
        Return 100

    End Function
#Region "Text Routines"

    Private Sub AddSelectedSymbol(ByVal Symbol As String, _
                                  ByVal Value As String)
        SelectedSymbols.Add(Symbol, Value)
    End Sub

    ''' <summary>
    ''' Finishes an arrow only when arrow mode is on, a track is selected and the left button is
    ''' released. The curves repaint on every mouse-up either way.
    ''' </summary>
    Private Sub PictureBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        If DrawArrow = True And ClickedTrackToEdit Is Nothing = False And e.Button = Windows.Forms.MouseButtons.Left _
        Then ArrowMouseUp(Me, ClickedTrackToEdit, e.X, e.Y, e)
        UpdateCurvesOnly()

    End Sub

#End Region
#Region "Undo routines"

    ''' <summary>
    ''' The snapshot is a deep copy, so later edits to AllTracks leave it unchanged. When an
    ''' eleventh copy is added, the oldest, at index 0, is dropped, so at most ten undo steps are
    ''' kept.
    ''' </summary>
    Public Sub AddToUndo(ByVal MyTracks As clsTrackObject)
        RemoveOwnedWindows()

        CollUndoLastChanges.Add(CopyTrackObject(MyTracks))
        If CollUndoLastChanges.Count > 10 Then CollUndoLastChanges.RemoveAt(0)

    End Sub

    Private Sub UndoCompleted(ByVal ar As IAsyncResult)


        NewUndo.EndInvoke(ar)
    End Sub

    ''' <summary>
    ''' Records a snapshot with the same ten-entry limit as AddToUndo, but without calling
    ''' RemoveOwnedWindows.
    ''' </summary>
    Private Sub CallAsynchUndo(ByVal Tracks As clsTrackObject)

        CollUndoLastChanges.Add(CopyTrackObject(Tracks))

        If CollUndoLastChanges.Count > 10 Then CollUndoLastChanges.RemoveAt(0)

    End Sub
    ''' <summary>
    ''' Pops from the end of the list, so undo is last in, first out. An empty list returns Nothing.
    ''' </summary>
    Private Function GetFromUndo2() As clsTrackObject
        Dim Tracks As clsTrackObject = Nothing
        If CollUndoLastChanges.Count = 0 Then Return Nothing
        Tracks = CollUndoLastChanges.Item(CollUndoLastChanges.Count - 1)
        CollUndoLastChanges.RemoveAt(CollUndoLastChanges.Count - 1)
        Return Tracks

    End Function
    Private Function GetFromUndo() As clsTrackObject
        Dim Tracks As clsTrackObject
        If CollUndoLastChanges.Count = 0 Then Return Nothing
        Tracks = CollUndoLastChanges.Item(CollUndoLastChanges.Count - 1)
        CollUndoLastChanges.RemoveAt(CollUndoLastChanges.Count - 1)
        Return Tracks

    End Function

    Private Sub UndoToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UndoToolStripMenuItem.Click
        UndoMenu()
        MultiSelect = False
    End Sub

    ''' <summary>
    ''' The count check comes before the pop, so AllTracks is never set to Nothing. The restored
    ''' copy then reinitialises the side panel and the updater before the full redraw.
    ''' </summary>
    Private Sub UndoMenu()

        If CollUndoLastChanges.Count > 0 Then
            Dim stuff As clsTrackObject
            stuff = GetFromUndo2()
            AllTracks = stuff
            InitLogSideGui(AllTracks)
            Updater.UpdateTracks(AllTracks)

        End If
        UpdateScreen()
    End Sub

    ''' <summary>
    ''' Serialises AllTracks with BinaryFormatter and returns the bytes.
    ''' </summary>
    Private Function CopyTrackObjectToArray(ByVal ThisTrackObject As clsTrackObject) As Byte()
        'Copy to a stream
        Dim DeepClone As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Dim ms As New System.IO.MemoryStream
        DeepClone.Serialize(ms, AllTracks)
        ms.Position = 0
        Dim MyBytes As Byte()
        MyBytes = ms.ToArray
        ms.Close()
        Return MyBytes
    End Function

    ''' <summary>
    ''' A BinaryFormatter round trip through memory builds a fully separate object graph of
    ''' AllTracks. Every object in it must therefore be serialisable.
    ''' </summary>
    Private Function CopyTrackObject(ByVal ThisTrackObject As clsTrackObject) As clsTrackObject
        Dim FirstTrack As clsTrackObject
        'Copy to a stream
        Dim DeepClone As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Dim ms As New System.IO.MemoryStream
        DeepClone.Serialize(ms, AllTracks)
        ms.Position = 0
        FirstTrack = DeepClone.Deserialize(ms)
        ms.Close()
        Return FirstTrack
    End Function

    ''' <summary>
    ''' Deep-copies the given header by the same serialise-and-deserialise round trip.
    ''' </summary>
    Private Function CopyHeaderObject(ByVal ThisHeader As clsGPXHeader) As clsGPXHeader
        Dim NewHeader As clsGPXHeader
        'Copy to a stream
        Dim DeepClone As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Dim ms As New System.IO.MemoryStream
        DeepClone.Serialize(ms, ThisHeader)
        ms.Position = 0
        NewHeader = DeepClone.Deserialize(ms)
        ms.Close()

        Return NewHeader

    End Function
#End Region


    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click
        SaveAs()
    End Sub

    ''' <summary>
    ''' SaveLast runs while m_LastSavedFileName still holds the current file's name, and only then
    ''' is the name cleared before the open dialog.
    ''' </summary>
    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, _
                                            ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        MultiSelect = False
        SaveLast()
        m_LastSavedFileName = ""
        OpenFile()
    End Sub

    Private Sub PrinterSetupToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrinterSetupToolStripMenuItem.Click
        PrinterSetup(False)
    End Sub

    ''' <summary>
    ''' Starts from the stored settings if there are any, otherwise from new defaults. A Cancel
    ''' leaves MyPrinterSettings unchanged, and only OK stores the dialog's result.
    ''' </summary>
    Private Sub PrinterSetup(ByVal EXDialog As Boolean)

        If MyPrinterSettings IsNot Nothing Then
            GPPrinterSettings.PrinterSettings = MyPrinterSettings
        Else
            GPPrinterSettings.PrinterSettings = New Drawing.Printing.PrinterSettings
        End If

        GPPrinterSettings.Document = GPPrintDocument
        GPPrinterSettings.UseEXDialog = EXDialog
        Dim result As DialogResult = GPPrinterSettings.ShowDialog()

        If result = Windows.Forms.DialogResult.Cancel Then Exit Sub

        MyPrinterSettings = GPPrinterSettings.PrinterSettings

    End Sub


    ''' <summary>
    ''' Removes owned windows before showing the preview, the same first step AddToUndo takes.
    ''' </summary>
    Private Sub PrintPreviewToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripMenuItem.Click
        RemoveOwnedWindows()
        PrintPreview()

    End Sub
End Class
