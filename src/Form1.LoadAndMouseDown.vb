' Handles form start-up, shutdown and clicks on the drawing surface. At load the form reads the
' screen DPI and sets up formations, symbols and rulers. It then opens any .bin or .enc file named
' on the command line and subscribes to system power and session events, which FormClosing
' unsubscribes before calling SaveLast. A mouse-down on PictureBox1 turns the pixel X into a
' horizontal position using the scroll value, zoom and DPI, and finds the track under it. It then
' places an image, edits an arrow, shows a data-curve menu, edits the track, or shows the
' right-click menus, sharing txtX, txtY, ClickedTrackToEdit, ImageMode and DrawArrow.
Option Strict On

Imports System.Drawing.Drawing2D


Partial Public Class Form1

    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "
#End Region

#Region "Form and Toolbar Support"

    Private Sub Form1_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' SystemEvents events are static, so they hold a reference to this form until these
        ' handlers are removed.
        RemoveHandler Microsoft.Win32.SystemEvents.PowerModeChanged, AddressOf PowerModeChanged
        RemoveHandler Microsoft.Win32.SystemEvents.SessionEnding, AddressOf SessionEnding

        SaveLast()

    End Sub


    Private Sub Form1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Console.WriteLine("Form Keydown")

    End Sub

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim s As String = ""

        ' The DPI comes from a temporary Graphics that is disposed straight away; DPIx and DPIy
        ' drive every inch-to-pixel conversion below, such as in MoveTextEditor and
        ' PictureBox1_MouseDown.
        Dim g As Graphics = Me.CreateGraphics

        DPIx = g.DpiX
        DPIy = g.DpiY
        g.Dispose()

        ScrnDPIy = DPIy
        ScrnDPIx = DPIx


        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        FormationWizard.ReadFormationsFile()

        InitGuiSymbols()

        SetRulerState()


        Control.CheckForIllegalCrossThreadCalls = True
        Control.CheckForIllegalCrossThreadCalls = True
        Control.CheckForIllegalCrossThreadCalls = True

        Dim v As System.Version = My.Application.Info.Version

        GPToolStripMenuItem.Text = "GP"

        WellReportToolStripMenuItem.Visible = True


        Me.Text = "GP_Net " & v.ToString


        v = Nothing

        ' Command() returns the whole command line as one string, and quotes are removed so that a
        ' quoted path ending in .bin or .enc still passes the case-insensitive extension test; any
        ' other argument is ignored.
        s = Command()
        s = s.Replace("""", "")
        If s.ToLower.EndsWith(".bin") Then
            OpenFile(s)
        ElseIf s.ToLower.EndsWith(".enc") Then
            OpenFile(s)
        End If

        ' When remembering the last file is switched off, the stored name is blanked here.
        If m_SaveLastFileName = False Then
            m_LastSavedFileName = ""
        End If

        ' These subscriptions are matched by the RemoveHandler calls in Form1_FormClosing.
        AddHandler Microsoft.Win32.SystemEvents.SessionEnding, AddressOf SessionEnding
        AddHandler Microsoft.Win32.SystemEvents.PowerModeChanged, AddressOf PowerModeChanged
    End Sub

    ''' <summary>
    ''' Turns the form into a read-only viewer by hiding editing menus and toolbar buttons 0, 7, 8
    ''' and 9 to 18, and by disabling the panel and both rulers; GPToolBar needs at least 19 buttons
    ''' or Item throws.
    ''' </summary>
    Private Sub DisableMenus()

        HelpToolStripMenuItem.Enabled = False
        HelpToolStripMenuItem.Visible = False


        TextToolStripMenuItem.Enabled = False
        TextToolStripMenuItem.Visible = False

        SymbolsToolStripMenuItem.Enabled = False
        SymbolsToolStripMenuItem.Visible = False


        EditToolStripMenuItem.Text = "View"
        UndoToolStripMenuItem.Enabled = False
        UndoToolStripMenuItem.Visible = False
        ToolStripMenuItem1.Visible = False
        ToolStripMenuItem2.Visible = False

        DeleteToolStripMenuItem.Visible = False
        DeleteToolStripMenuItem.Enabled = False
        DeleteRangeToolStripMenuItem.Visible = False

        MnuAnnotations.Visible = False
        LayoutToolStripMenuItem.Visible = False
        EditData.Visible = False
        MoveCurveUpDownToolStripMenuItem.Visible = False
        InterpolateACurveToolStripMenuItem.Visible = False
        CreateTVDLogToolStripMenuItem.Visible = False
        ExtendDepthToolStripMenuItem.Visible = False
        InsertDepthAtTopToolStripMenuItem.Visible = False
        InsertImageToolStripMenuItem.Visible = False
        EditArrowsToolStripMenuItem.Visible = False
        WellfileToolStripMenuItem.Visible = False

        MnuDictionary.Visible = False

        NewToolStripMenuItem.Visible = False
        NewToolStripMenuItem.Enabled = False
        AddAProjectToolStripMenuItem.Visible = False
        ExpandSampleDescriptionsToolStripMenuItem.Visible = False
        ImportToolStripMenuItem.Visible = False

        EMailErrorlogToolStripMenuItem.Visible = False
        TestWitsToolStripMenuItem.Visible = False

        SpellCheckShorthandToolStripMenuItem.Visible = False

        ConnectToVoiceToolStripMenuItem.Visible = False

        MorningReportToolStripMenuItem.Visible = False

        With GPToolBar
            .Buttons.Item(0).Visible = False
            .Buttons.Item(7).Visible = False
            .Buttons.Item(8).Visible = False
            For i As Integer = 9 To 18
                .Buttons.Item(i).Visible = False
            Next

        End With
        Panel1.Enabled = False
        pctRuler.Enabled = False
        pctRuler2.Enabled = False

        Me.Text = "GP_Net  Viewer"
    End Sub

#End Region


#Region "MouseEvents"


    Private Sub MoveTextEditor()
        Dim ScreenX As Double, ScreenY As Double
        Dim z As Double
        Dim Step_Renamed As Double
        ' Does the reverse of the mouse mapping: with txtX 2.0, HScrollBar1 5, DPIx 96 and zoom
        ' 100, Left is (2.0-0.5)*96 = 144 px. Vertically each depth step takes 0.25 inch, so with
        ' step 0.5, txtY 110 and VScrollBar1 200, Top is 5 inches, which is 480 px, plus
        ' PictureBox1.Top because the text box sits in form coordinates.
        z = GetZoom(txtZoom.Text) / 100
        Step_Renamed = AllTracks.StepSize

        ScreenX = txtX
        ScreenY = txtY
        txtDescription.Left = CInt((ScreenX - HScrollBar1.Value * 0.1) * DPIx * z)
        txtDescription.Top = CInt((((ScreenY - VScrollBar1.Value * (Step_Renamed)) * 0.25 / Step_Renamed) * DPIy * z)) + PictureBox1.Top

        ResizeTextBox()
    End Sub


    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        Dim MouseX As Double
        Dim Step_Renamed As Double
        Dim EditDataCurveDepth As Double = 0

        Step_Renamed = AllTracks.StepSize

        ' Clicks outside the picture box bounds are ignored.
        If e.Y < 0 Or e.Y > PictureBox1.Height Then
            Exit Sub
        End If

        If e.X < 0 Or e.X > PictureBox1.Width Then
            Exit Sub
        End If

        ' With e.X 144, zoom 100, DPIx 96 and HScrollBar1 5, MouseX is 0.5 + 1.5 = 2.0, matching
        ' the example in MoveTextEditor.
        MouseX = (HScrollBar1.Value * 0.1) + (e.X * 100) / GetZoom(txtZoom.Text) / DPIx

        SelectTrackToEdit(MouseX)

        ' Image placement is one-shot: ImageMode is cleared, an undo snapshot is taken before
        ' storing, and the vertical anchor is shifted by the cursor hotspot.
        If ImageMode And (ClickedTrackToEdit Is Nothing) = False Then
            ImageMode = False
            AddToUndo(AllTracks)
            ModImageEntry.StoreImage(PictureBox1, ModMakeCustomCursor.GetFullBitmap, VScrollBar1.Value, e.Y - Me.Cursor.HotSpot.Y, HScrollBar1.Value, ClickedTrackToEdit, GetZoom(txtZoom.Text), DPIx, DPIy)
            Me.Cursor = Cursors.Arrow
            UpdateScreen()
        ElseIf Not ClickedTrackToEdit Is Nothing Then

            ' With FixedTextBoxWidth set, the text editor snaps to the track's left edge instead
            ' of the click point.
            If ClickedTrackToEdit.FixedTextBoxWidth Then
                txtX = CDbl(ClickedTrackToEdit.Item("Left"))
            Else
                txtX = MouseX
            End If

            EditDataCurveDepth = GetDepthFromScreen(VScrollBar1.Value, e.Y)
            EditDataCurveAtDepth = EditDataCurveDepth

            ' A hit on an existing arrow clears DrawArrow, so the branch below goes to the later
            ' cases instead of ArrowMouseDown.
            If DidILeftClickAnArrow(Me, ClickedTrackToEdit, e.X, e.Y, e) Then
                Me.DrawArrow = False
                EditArrow()
            End If
            ' Snaps depth down to a multiple of the step, and the 0.0001 absorbs float error:
            ' depth 109.99999 with step 0.5 gives Fix(220.00008) = 220, which is 110.
            txtY = Fix((GetDepthFromScreen(VScrollBar1.Value, e.Y) / Step_Renamed) + 0.0001) * Step_Renamed

            MouseSelectedDataCurve = DataCurveAtMouse(Me, e.X, e.Y, ClickedTrackToEdit, e)
            ' Priority order is a right click on a data curve, then arrow drawing, then a
            ' left-click edit, then the right-click menus.
            If Not MouseSelectedDataCurve Is Nothing And e.Button = Windows.Forms.MouseButtons.Right Then
                DataCurveContextMenuStrip.Show(PictureBox1.PointToScreen(New Point(e.X, e.Y)))
            ElseIf Me.DrawArrow Then
                AddToUndo(AllTracks)
                ModArrowEntry.ArrowMouseDown(Me, ClickedTrackToEdit, e.X, e.Y, e)
            ElseIf e.Button = MouseButtons.Left Then
                AddToUndo(AllTracks)
                TrackMouseDown(MouseX, EditDataCurveDepth)
            ElseIf e.Button = MouseButtons.Right Then
                PictureBox1.Refresh()
                DisplayMenus(MouseX, PictureBox1.PointToScreen(e.Location).X, PictureBox1.PointToScreen(e.Location).Y)
            End If

        ElseIf e.Button = MouseButtons.Left Then
            AddToUndo(AllTracks)
            TrackMouseDown(MouseX, EditDataCurveDepth)
        ElseIf e.Button = MouseButtons.Right Then

            PictureBox1.Refresh()

            DisplayMenus(MouseX, PictureBox1.PointToScreen(e.Location).X, PictureBox1.PointToScreen(e.Location).Y)


        End If

    End Sub

    ''' <summary>
    ''' Each menu routine decides from the clicked track's grid type; the depth-column and
    ''' wide-litho routines exit unless their type matches.
    ''' </summary>
    Private Sub DisplayMenus(ByVal x As Double, ByVal MenuX As Integer, ByVal MenuY As Integer)

        DisplayDepthColumnMenus(x, MenuX, MenuY)
        DisplayLithoMenus(x, MenuX, MenuY)
        DisplayWideLithoMenus(x, MenuX, MenuY)

    End Sub

    Private Sub DisplayWideLithoMenus(ByVal x As Double, ByVal MenuX As Integer, ByVal MenuY As Integer)
        If ClickedTrackToEdit Is Nothing Then
            Exit Sub
        End If
        If TypeOf (ClickedTrackToEdit.Grid) Is clsDrawWideLitho = False Then
            Exit Sub
        End If


        AddSelectedSymbol("LithologyType", "Lithology")
        LithologyContextMenu.Show(MenuX, MenuY)
    End Sub

    Private Sub DisplayDepthColumnMenus(ByVal x As Double, ByVal MenuX As Integer, ByVal MenuY As Integer)
        If ClickedTrackToEdit Is Nothing Then
            Exit Sub
        End If
        ' A text-column grid is rejected before the depth-column test, so it never gets the depth
        ' menus even if it would also pass that test.
        If TypeOf (ClickedTrackToEdit.Grid) Is clsDrawTextColumn Then
            Exit Sub
        End If
        If TypeOf (ClickedTrackToEdit.Grid) Is clsDrawDepthColumn = False Then
            Exit Sub
        End If

        Dim TrackLeft As Double
        Dim TrackWidth As Double
        TrackLeft = CDbl(ClickedTrackToEdit.Item("Left"))
        TrackWidth = CDbl(ClickedTrackToEdit.Item("Width"))
        ' The first matching Case wins, so the midpoint goes to the left menu: with Left 3 and
        ' Width 1, x 3.5 shows the left menu, x 3.7 the right one, and x outside 3 to 4 shows
        ' none.
        Select Case x

            Case TrackLeft To TrackLeft + 0.5 * TrackWidth
                LeftSideDepthContextMenu.Show(MenuX, MenuY)
            Case TrackLeft + 0.5 * TrackWidth To TrackLeft + TrackWidth
                RightSideDepthContextMenu.Show(MenuX, MenuY)
        End Select

    End Sub

#End Region

End Class
