Imports System.IO
Imports System.Reflection

''' <summary>
''' Mouse work on the log: symbol clicks on lithology and depth tracks, depth events, text notes,
''' images, undo, multi-select pop-ups, zoom and text sizes, on TestWell's log (1000-1040, step 1;
''' depth track 0.25-1.25 in, lithology 1.25-3.75, description text 3.75-5.75, GAS, ROP) plus a
''' wide-lithology track at 9.75-11.25 in.
''' </summary>
Public Class LogEditTests
    ''' <summary>
    ''' Reflection flags for reaching Form1's private fields and methods and Label's protected mouse
    ''' handlers.
    ''' </summary>
    Private Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
    ''' <summary>
    ''' The well, the wide track and the brush selection are instance fields, so each test starts
    ''' from a newly built log 1000-1040.
    ''' </summary>
    Private ReadOnly Tracks As clsTrackObject = TestWell.Build(1000, 1040)
    Private ReadOnly Wide As clsTrackItem
    ''' <summary>
    ''' The brush selection every MouseDown and GetStatus call reads: symbol kinds map to the chosen
    ''' symbol, and flags such as Menu_Delete switch the mode.
    ''' </summary>
    Private ReadOnly Sel As New clsAllSelectedItems

    Public Sub New()
        Dim Left As Double = 9.75
        ' 9.75 in plus the 1.5 in width puts the track's right edge at 11.25 in.
        Wide = TestWell.AddTrack(Tracks, "Wide", New clsDrawWideLitho, 1.5, 10, Left)
        ' One lithology record per whole depth from 1000 to 1040, which the wide-track clicks
        ' write into.
        TestWell.AddCurve(Wide, "WideLitho", New clsLithoData, 1000, 1040, 1)
    End Sub

    ''' <summary>
    ''' Finds a track by exact name, skipping empty slots, and returns Nothing when no track has
    ''' that name.
    ''' </summary>
    Private Function Track(ByVal Name As String) As clsTrackItem
        For Each t As clsTrackItem In Tracks.AllTrackItems
            If t IsNot Nothing AndAlso t.Name = Name Then Return t
        Next
        Return Nothing
    End Function

    Private Function Litho(ByVal Depth As Double) As clsLithoData
        ' The lithology record stored at Depth, for example 1005 for a click at 1005.2.
        Return TestWell.Curve(Tracks, "Lithology").Item(Depth)
    End Function

    Private Function DepthRow(ByVal Depth As Double) As clsDepthData
        Return TestWell.Curve(Tracks, "Depth Data").Item(Depth)
    End Function

    ''' <summary>
    ''' Paints the whole log once. Tests call this before reading GridColumn, so the column edges
    ''' come from a drawn layout.
    ''' </summary>
    Private Function Draw() As Bitmap
        ' 1150 px at 96 px per inch is about 12 in, wide enough for the wide track, which ends at
        ' 1080 px.
        Dim Out As New Bitmap(1150, 740)
        Graphics.FromImage(Out).Clear(Color.White)
        Tracks.Paint(Out)
        Return Out
    End Function

    ''' <summary>
    ''' Runs Work while a timer fills in the modal dialog of type T with Fill and presses its OK.
    ''' </summary>
    Private Sub WithDialog(Of T As Form)(ByVal Fill As Action(Of T), ByVal Work As Action)
        ' A form timer ticks on the UI thread, so the ticks keep arriving while Work blocks inside
        ' the dialog's modal loop.
        Dim Driver As New Timer With {.Interval = 50}
        AddHandler Driver.Tick, Sub()
                                    For Each f As Form In Application.OpenForms
                                        If f.Visible AndAlso TypeOf f Is T Then
                                            ' Stopped before Fill so the dialog is answered only
                                            ' once, even if the next tick comes while it is still
                                            ' closing.
                                            Driver.Stop()
                                            Fill(CType(f, T))
                                            Exit For
                                        End If
                                    Next
                                End Sub
        Driver.Start()
        Work()
        ' Also stops the timer when Work never opened a dialog of type T.
        Driver.Stop()
    End Sub

    Private Sub Range(ByVal f As frmEnterDepthRange, ByVal StartDepth As String, ByVal StopDepth As String)
        f.txtStartDepth.Text = StartDepth
        f.txtStopDepth.Text = StopDepth
        f.btnOK.PerformClick()
    End Sub

    ''' <summary>
    ''' A form holding the well, shown, with its private members reachable.
    ''' </summary>
    Private Function Shown() As Form1
        Dim frm As New Form1
        frm.Show()
        ' Set after Show, so the form holds the test well instead of whatever it set up while
        ' loading.
        GetType(Form1).GetField("AllTracks", Flags).SetValue(frm, Tracks)
        Return frm
    End Function

    Private Function Field(ByVal frm As Form1, ByVal Name As String) As Object
        Return GetType(Form1).GetField(Name, Flags).GetValue(frm)
    End Function

    <Fact>
    Public Sub ClicksSetTheSymbolOfTheGridColumnAndDeleteModeClearsIt()
        Draw()
        Dim Lith As clsTrackItem = Track("Lithology")
        ' The x halfway between the edges of a grid column. Column n runs from GridColumn(n) to
        ' GridColumn(n + 1).
        Dim Mid = Function(Column As Integer) (Lith.GridColumn(Column) + Lith.GridColumn(Column + 1)) / 2
        For Each Pair As String() In {({"OS", "live"}), ({"POR", "v"}), ({"Round", "r"}), ({"Sort", "M"}), ({"Sneider", "IC"}),
                                     ({"Lithology", "Sandstone"}), ({"LithologyType", "Lithology"}), ({"Accessory", "feld"})}
            ' One brush per symbol kind, so each column click below has a symbol to set.
            Sel.Item(Pair(0)) = Pair(1)
        Next
        ' A click in each column of 1005, upper half; the lithology column sets the upper lithology.
        For Each Column As Integer In {1, 2, 3, 4, 5, 6, 7, 8}
            ' 1005.2 lies in the upper half of step 1005, so the lithology column writes ULitho
            ' rather than LLitho.
            Lith.MouseDown(Mid(Column), 1005.2, Sel)
        Next
        Dim Rec As clsLithoData = Litho(1005)
        Assert.Equal({"live", "v", "Sandstone", "r", "M", "IC"},
                     {Rec.Item("OS"), Rec.Item("POR"), Rec.Item("ULitho"), Rec.Item("Round"), Rec.Item("Sort"), Rec.Item("Sneider")})
        ' Porosity and grain size are stored as band bits, so a click in either column leaves a
        ' non-zero number.
        Assert.NotEqual(0, CInt(Rec.Item("UPerPor")))
        Assert.NotEqual(0, CInt(Rec.Item("Ugrnsz")))
        ' With an accessory brush the lithology column places the accessory by x: the left 30% is Uac1.
        Sel.Item("LithologyType") = "Accessory"
        ' 0.05 in past the left edge of the lithology column lands in its left 30%.
        Lith.MouseDown(Lith.GridColumn(4) + 0.05, 1006.2, Sel)
        Assert.Equal("feld", Litho(1006).Item("Uac1"))
        ' A wide lithology track sets the lithology of the half step wherever it is clicked.
        Wide.MouseDown(10.9, 1007.7, Sel)
        Assert.Equal("Sandstone", TestWell.Curve(Tracks, "WideLitho").Item(1007.0).Item("LLitho"))

        ' In delete mode, clicks clear only the columns they hit. Round, set by another column,
        ' keeps "r".
        Sel.Item("Menu_Delete") = True
        Lith.MouseDown(Mid(1), 1005.2, Sel)
        Lith.MouseDown(Mid(8), 1005.2, Sel)
        Assert.Equal({"", "", "r"}, {Rec.Item("OS"), Rec.Item("Sneider"), Rec.Item("Round")})
    End Sub

    <Fact>
    Public Sub ADragEndingJustPastABandEdgeSetsTheBandItEndsIn()
        Draw()
        Dim Lith As clsTrackItem = Track("Lithology")
        ' From the first grain-size sixth (bit 1) a hair into the second (bit 2), and from the first
        ' porosity fifth (bit 16) a hair into the second (bit 8).
        Dim Grain As Double = Lith.GridColumn(5) + (Lith.GridColumn(6) - Lith.GridColumn(5)) / 6
        ' Down 0.01 in before the boundary between the first and second sixths, and moved 0.01 in
        ' past it, so both bands are touched.
        Lith.MouseDown(Grain - 0.01, 1008.2, Sel)
        Lith.MouseMove(Grain + 0.01, 1008.2, Sel)
        Dim Por As Double = Lith.GridColumn(3) + (Lith.GridColumn(4) - Lith.GridColumn(3)) / 5
        Lith.MouseDown(Por - 0.01, 1009.2, Sel)
        Lith.MouseMove(Por + 0.01, 1009.2, Sel)
        ' The drag ORs the bands it covers: grain 1 + 2 = 3 and porosity 16 + 8 = 24.
        Assert.Equal({3, 24}, {CInt(Litho(1008).Item("Ugrnsz")), CInt(Litho(1009).Item("UPerPor"))})
    End Sub

    <Fact>
    Public Sub PointerOnTheRightEdgeOfTheGrainSizeColumnReadsVeryCoarse()
        Draw()
        Dim Lith As clsTrackItem = Track("Lithology")
        ' GridColumn(6) is the right edge of the grain column. A pointer exactly on it still reads
        ' the last band of that column.
        Assert.Equal("Lithology Very Coarse", Lith.GetStatus(Lith.GridColumn(6), Sel))
    End Sub

    <Fact>
    Public Sub WideLithologyIsDrawnAcrossTheWholeTrack()
        Sel.Item("Lithology") = "Sandstone"
        ' x 10.5 in is inside the 9.75-11.25 in track, and 1004.2 is the upper half step of 1004.
        Wide.MouseDown(10.5, 1004.2, Sel)
        Dim Out As Bitmap = Draw()
        ' Sandstone is yellow with black dots; its upper half step of 1004 is 1.0 to 1.125 in down.
        For Each x As Integer In {950, 1010, 1070}
            Dim Yellow As Integer = 0
            For px As Integer = x To x + 9
                If Out.GetPixel(px, 102).ToArgb = Color.Yellow.ToArgb Then Yellow += 1
            Next
            Assert.True(Yellow > 5, x & ": " & Yellow)
        Next
        ' 0.9 in (86 px) is in the half step above the band (0.875-1.0 in), which was not clicked
        ' and must stay white.
        Assert.Equal(Color.White.ToArgb, Out.GetPixel(CInt(10.5 * 96), CInt(0.9 * 96)).ToArgb)
    End Sub

    <Fact>
    Public Sub DepthTrackBrushSetsTheClickedHalfAndDeleteModeMarksBoth()
        Dim DepthTrack As clsTrackItem = Track("Depth")
        Sel.Item("Depth_LS") = "NF"
        Sel.Item("Depth_RS") = "C"
        ' The depth track runs 0.25-1.25 in, so x 0.5 hits its left half and x 1.0 its right half.
        DepthTrack.MouseDown(0.5, 1003.4, Sel)
        DepthTrack.MouseDown(1.0, 1003.4, Sel)
        Assert.Equal({"NF", "C"}, {DepthRow(1003).Item("Depth_LS"), DepthRow(1003).Item("Depth_RS")})
        ' A pending formation top takes the left half once, then the left brush applies again.
        Sel.Item("Depth_FRM") = "FRM-Cardium-"
        ' The pending formation top goes to Depth_FRM of 1004 and leaves Depth_LS unset. The click
        ' at 1005 gets the left brush NF again.
        DepthTrack.MouseDown(0.5, 1004.4, Sel)
        DepthTrack.MouseDown(0.5, 1005.4, Sel)
        Assert.Equal({"FRM-Cardium-", Nothing, "NF"}, {DepthRow(1004).Item("Depth_FRM"), DepthRow(1004).Item("Depth_LS"), DepthRow(1005).Item("Depth_LS")})
        Sel.Item("Menu_Delete") = True
        ' A right-half click in delete mode stores "X" in Depth_RS, while Depth_LS keeps NF.
        DepthTrack.MouseDown(1.0, 1003.4, Sel)
        Assert.Equal({"NF", "X"}, {DepthRow(1003).Item("Depth_LS"), DepthRow(1003).Item("Depth_RS")})
    End Sub

    <Fact>
    Public Sub CoreDstAndSlideWriteTheirCodesIntoExistingDepthRows()
        Dim DepthTrack As clsTrackItem = Track("Depth")
        Dim Core As String = ""
        WithDialog(Of frmEnterCore)(Sub(f)
                                        f.txtFromDepth.Text = "1025.5"
                                        f.txtEndDepth.Text = "1029"
                                        f.txtRecovered.Text = "2.5"
                                        f.btnOK.PerformClick()
                                    End Sub, Sub() Core = ModDepthColumnFunctions.GetCoreData(DepthTrack))
        ' Tenths below the start are 0, recovered core 1, the unrecovered rest 2, the cell at the end 3.
        Assert.Equal("0000011111" & "1111111111" & "1111111111" & "2222222223", Core)
        ' Each row stores its ten characters after the CO prefix in Depth_LS.
        Assert.Equal({"CO0000011111", "CO2222222223"}, {DepthRow(1025).Item("Depth_LS"), DepthRow(1028).Item("Depth_LS")})
        ' A second core in the same row keeps the codes already stored.
        WithDialog(Of frmEnterCore)(Sub(f)
                                        f.txtFromDepth.Text = "1025"
                                        f.txtEndDepth.Text = "1025.3"
                                        f.txtRecovered.Text = "0.3"
                                        f.btnOK.PerformClick()
                                    End Sub, Sub() ModDepthColumnFunctions.GetCoreData(DepthTrack))
        ' The 0.3 recovered turns tenths 1025.0-1025.2 into 1.
        Assert.Equal("CO1110011111", DepthRow(1025).Item("Depth_LS"))

        ' Thirty characters are three rows of ten tenths, 1026 through 1028, with 0 outside the
        ' test range.
        WithDialog(Of frmEnterDepthRange)(Sub(f) Range(f, "1026.3", "1028.8"),
                                          Sub() Assert.Equal("000122222222222222222222222300", ModDepthColumnFunctions.GetDSTData(DepthTrack)))
        ' DST codes go to Depth_RS with the prefix D, one row per ten characters.
        Assert.Equal({"D0001222222", "D2222222300"}, {DepthRow(1026).Item("Depth_RS"), DepthRow(1028).Item("Depth_RS")})
        WithDialog(Of frmEnterDepthRange)(Sub(f) Range(f, "1030.2", "1031.5"),
                                          Sub() ModDepthColumnFunctions.GetSlideData(DepthTrack))
        ' Tenths from 1030.2 up to, but not including, 1031.5 are 1. The rest of both rows is 0.
        Assert.Equal({"S0011111111", "S1111100000"}, {DepthRow(1030).Item("Depth_RS"), DepthRow(1031).Item("Depth_RS")})
        ' A range beyond the log returns the codes but has no row to store them in.
        WithDialog(Of frmEnterDepthRange)(Sub(f) Range(f, "1050", "1051"),
                                          Sub() Assert.Equal("1111111111", ModDepthColumnFunctions.GetSlideData(DepthTrack)))
        ' Clears the default dialog instances so that a later test gets new dialogs instead of
        ' these closed ones.
        Global.PelleDex.My.MyProject.Forms.frmEnterCore = Nothing
        Global.PelleDex.My.MyProject.Forms.frmEnterDepthRange = Nothing
    End Sub

    <Fact>
    Public Sub StoreTextBoxKeepsTheNoteWithItsIntervalAtTheEditorDepthAndEmptyTextDeletesIt()
        Dim Description As clsTrackItem = Track("Description")
        Dim Notes As New clsTextObject
        Description.Item("objText") = Notes
        ' 600 px tall picture, so the editor at 48 px is on screen.
        Dim Pict As New PictureBox With {.Height = 600}
        ' The editor two rows (48 px) below the top of a log scrolled to 1010.
        Dim Editor As New TextBox With {.Top = 48, .Text = "SS: lt gy, f-m gr"}
        WithDialog(Of frmEnterDepthRange)(Sub(f) Range(f, "1012", "1014.5"),
            Sub() ModTextEntry.StoreTextBox(Pict, Editor.Font, 1010, 0, Editor, Description, 1, 96, 96))
        ' 0 to 99999 covers every depth, so this is the first stored note.
        Dim Note As clsTextItem = Notes.RenderToLabel(0, 99999)(0)
        Assert.Equal({"[1012.0-1014.5]", "SS: lt gy, f-m gr"}, {Note.Item("Interval"), Note.Item("Text")})
        Assert.Equal(1012.0, CDbl(Note.Item("Depth")))
        ' Storing the note hides the editor.
        Assert.False(Editor.Visible)

        ' The Tag ties the editor to the stored note, so the next store edits that note instead of
        ' adding one.
        Editor.Tag = New clsLabelClass With {.TextItem = Note}
        ' Text of only a space counts as empty and removes the note.
        Editor.Text = " "
        ModTextEntry.StoreTextBox(Pict, Editor.Font, 1010, 0, Editor, Description, 1, 96, 96)
        ' With no notes left, RenderToLabel returns Nothing rather than an empty array.
        Assert.Null(Notes.RenderToLabel(0, 99999))
        Global.PelleDex.My.MyProject.Forms.frmEnterDepthRange = Nothing
    End Sub

    ''' <summary>
    ''' A centered 60 x 30 note 0.2 in into the wide track at 1010, drawn at 200% with the view
    ''' scrolled by HScroll tenths of an inch.
    ''' </summary>
    Private Function WideNoteLabel(ByVal Pict As PictureBox, ByVal HScroll As Integer) As Label
        Dim Notes As New clsTextObject
        ' A new text object, so the picture gets exactly one label: the one this method returns.
        Wide.Item("objText") = Notes
        Dim Note As New clsTextItem
        Notes.Add(Note)
        Note.Item("Depth") = 1010.0
        Note.Item("Left") = 0.2
        Note.Item("Width") = 60
        Note.Item("Height") = 30
        Note.Item("Text") = "Gas show"
        Note.Item("Interval") = ""
        Note.Item("Font") = New Font("Arial", 8)
        Note.Item("Color") = Color.Black
        Note.Item("Justify") = HorizontalAlignment.Center
        ' Log top 1000 at zoom 2. The label drawn into Pict is 120 x 60 px, twice the stored 60 x
        ' 30.
        ModTextEntry.UpdateScreen(New clsGraphicOutput(Graphics.FromImage(New Bitmap(10, 10))), Pict, Nothing, 1000, HScroll, 2, Wide, Nothing)
        Return CType(Pict.Controls(0), Label)
    End Function

    <Fact>
    Public Sub NoteEditedAtDoubleZoomKeepsItsSizeAndCenteredTextShowsCentered()
        Dim Pict As New PictureBox With {.Width = 1200, .Height = 600}
        Dim Item As Label = WideNoteLabel(Pict, 0)
        Dim Note As clsTextItem = CType(Item.Tag, clsLabelClass).TextItem
        Assert.Equal(ContentAlignment.TopCenter, Item.TextAlign)
        Dim Editor As New TextBox With {.Multiline = True}
        ' The double click opens the editor on this label at the same top, scroll and zoom.
        ' StoreTextBox then writes it back.
        ModTextEntry.LabelDoubleClick(Item, EventArgs.Empty, Editor, Pict, 1000, 0, 2)
        ModTextEntry.StoreTextBox(Pict, Editor.Font, 1000, 0, Editor, Wide, 2, 96, 96)
        ' The stored size stays in 100% units even though the label on screen was twice as large.
        Assert.Equal({60, 30}, {CInt(Note.Item("Width")), CInt(Note.Item("Height"))})
        Assert.Equal(1010.0, CDbl(Note.Item("Depth")))
    End Sub

    <Fact>
    Public Sub NoteDragsInsideItsTrackWhenZoomedAndScrolled()
        ' Scrolled 5 in at 200%, the wide track spans 912-1200 px and the 120 px note starts at 950.
        Dim Pict As New PictureBox With {.Width = 1200, .Height = 600}
        Dim Item As Label = WideNoteLabel(Pict, 50)
        ' OnMouseDown and the others are protected, so they are raised through reflection with a
        ' left button at x within the label.
        Dim Raise As Action(Of String, Integer) = Sub(Name, X) GetType(Label).GetMethod(Name, Flags).Invoke(Item, {New MouseEventArgs(MouseButtons.Left, 1, X, 5, 0)})
        Raise("OnMouseDown", 10)
        Raise("OnMouseMove", 30)
        Raise("OnMouseUp", 30)
        ' A 20 px drag (10 to 30) moves the label from 950 to 970.
        Assert.Equal(970, Item.Left)
        ' 20 px at 192 px per inch is 0.104 in, so Left goes from 0.2 to about 0.30.
        Assert.Equal(0.3, CDbl(CType(Item.Tag, clsLabelClass).TextItem.Item("Left")), 2)
    End Sub

    <Fact>
    Public Sub StoreImageKeepsImagesOnTextTracksOnlyAndTheyShowWhenZoomedOut()
        Dim Pict As New PictureBox With {.Height = 480}
        Dim Picture As New Bitmap(150, 100)
        ' 60 px below the top of a log at 1000 is 1002.5; the image starts at its step, 1002.
        ModImageEntry.StoreImage(Pict, Picture, 1000, 60, 0, Track("Description"), 100, 96, 96)
        ' Gas is not a text track, so nothing is stored and it gets no image object.
        ModImageEntry.StoreImage(Pict, Picture, 1000, 60, 0, Track("Gas"), 100, 96, 96)
        Dim Stored As clsBitmapItem() = CType(Track("Description").Item("objImage"), clsBitmapObject).ImageItems(0, 99999)
        Assert.Equal(1002.0, Stored(0).Depth)
        Assert.Equal(100, Stored(0).Height)
        Assert.Null(Track("Gas").Item("objImage"))
        ' At 50% the 480 px picture holds 40 rows, so an image at 1030 is on screen.
        Stored(0).Depth = 1030
        Dim Canvas As New clsGraphicOutput(Graphics.FromImage(New Bitmap(10, 10)))
        ModImageEntry.UpdateImagesInAllTracks(Canvas, Pict, Tracks, 1000, 0, 50, Nothing)
        Assert.Equal(1, Pict.Controls.Count)
        ' At 12 px per row, (1030 - 1000) x 12 = 360 px from the top.
        Assert.Equal(360, Pict.Controls(0).Top)
    End Sub

    <Fact>
    Public Sub UndoTakesBackTheLastStepsUpToTen()
        Dim frm As Form1 = Shown()
        ' Each pass snapshots, then sets OS to i, so snapshot i holds the value i - 1.
        For i As Integer = 1 To 12
            frm.AddToUndo(CType(Field(frm, "AllTracks"), clsTrackObject))
            TestWell.Curve(CType(Field(frm, "AllTracks"), clsTrackObject), "Lithology").Item(1001.0).Item("OS") = i.ToString
        Next
        ' Read through the field each time, so the value reflects whatever object the form holds
        ' after an undo.
        Dim OS = Function() TestWell.Curve(CType(Field(frm, "AllTracks"), clsTrackObject), "Lithology").Item(1001.0).Item("OS")
        frm.UndoToolStripMenuItem.PerformClick()
        Assert.Equal("11", OS())
        For i As Integer = 1 To 9
            frm.UndoToolStripMenuItem.PerformClick()
        Next
        ' Only ten snapshots are kept: the oldest left is the one taken before step 3.
        Assert.Equal("2", OS())
        frm.UndoToolStripMenuItem.PerformClick()
        Assert.Equal("2", OS())
        ' A core, DST, slide/rotate or ruler resize after a click is undone on its own.
        Dim Live = Function() CType(Field(frm, "AllTracks"), clsTrackObject)
        Dim Row = Function() TestWell.Curve(Live(), "Depth Data").Item(1010.0)
        ' LS, RS and the track width in one string, so any of the four edits changes it.
        Dim State = Function() Row().Item("Depth_LS") & Row().Item("Depth_RS") & Live().GetTrackByX(0.5).Item("Width")
        Dim Invoke = Sub(Name As String, Args As Object()) GetType(Form1).GetMethod(Name, Flags).Invoke(frm, Args)
        For Each Edit As String In {"Core", "DST", "Slide/Rotate", "Width"}
            frm.AddToUndo(Live())
            TestWell.Curve(Live(), "Lithology").Item(1001.0).Item("OS") = Edit
            Dim Before As String = State()
            ' Both handlers act on the track under x 0.5 in, the depth track.
            GetType(Form1).GetField("ClickedTrackToEdit", Flags).SetValue(frm, Live().GetTrackByX(0.5))
            GetType(Form1).GetField("ClickedTrackResizing", Flags).SetValue(frm, Live().GetTrackByX(0.5))
            If Edit = "Core" Then
                WithDialog(Of frmEnterCore)(Sub(f)
                                                f.txtFromDepth.Text = "1010"
                                                f.txtEndDepth.Text = "1013"
                                                f.txtRecovered.Text = "3"
                                                f.btnOK.PerformClick()
                                            End Sub, Sub() Invoke("LeftDepthHandler", {New ToolStripMenuItem(Edit), EventArgs.Empty}))
            ElseIf Edit = "Width" Then
                ' Resizes to 2 in, given as 2 x 96 px.
                Invoke("ResizeTracks", {2.0 * 96})
            Else
                WithDialog(Of frmEnterDepthRange)(Sub(f) Range(f, "1010", "1013"),
                                                  Sub() Invoke("RightDepthHandler", {New ToolStripMenuItem(Edit), EventArgs.Empty}))
            End If
            Assert.NotEqual(Before, State())
            frm.UndoToolStripMenuItem.PerformClick()
            ' The click's OS value survives while the edit's own change is gone, so each edit must
            ' have taken its own snapshot.
            Assert.Equal({Edit, Before}, {OS(), State()})
        Next
        Global.PelleDex.My.MyProject.Forms.frmEnterCore = Nothing
        Global.PelleDex.My.MyProject.Forms.frmEnterDepthRange = Nothing
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub CtrlMultiSelectLeavesOnlyTheTickedLithologiesInThePopUp()
        Dim frm As Form1 = Shown()
        Dim Menu As ContextMenuStrip = frm.LithologyContextMenu
        Dim Invoke = Sub(Name As String, Args As Object()) GetType(Form1).GetMethod(Name, Flags).Invoke(frm, Args)
        ' Ctrl as Mono reports it: the key code with the Control modifier.
        Invoke("LithologyContextMenu_KeyDown", {Menu, New KeyEventArgs(Keys.ControlKey Or Keys.Control)})
        Menu.Show(frm, New Point(10, 10))
        CType(Menu.Items(2), ToolStripMenuItem).Checked = True
        CType(Menu.Items(5), ToolStripMenuItem).Checked = True
        ' A close from an item click is refused while Ctrl is down, so the menu stays open.
        Menu.Close(ToolStripDropDownCloseReason.ItemClicked)
        Assert.True(Menu.Visible)
        ' Ctrl held down repeats its key down; letting it go lets the next click close the pop-up.
        Invoke("LithologyContextMenu_KeyDown", {Menu, New KeyEventArgs(Keys.ControlKey Or Keys.Control)})
        Invoke("LithologyContextMenu_KeyUp", {Menu, New KeyEventArgs(Keys.ControlKey)})
        Menu.Close(ToolStripDropDownCloseReason.ItemClicked)
        Assert.False(Menu.Visible)
        ' Collects the indices of the items still available after the pop-up closed.
        Dim Left As New List(Of Integer)
        For i As Integer = 0 To Menu.Items.Count - 1
            If Menu.Items(i).Available Then Left.Add(i)
        Next
        Assert.Equal({2, 5}, Left)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub AtHalfZoomTheLogIsDrawnDownToTheBottomOfThePicture()
        Dim frm As Form1 = Shown()
        ' At 50% each row takes 12 px, so the picture's height divided by 12 gives the rows on
        ' screen.
        frm.txtZoom.Text = "50"
        frm.PictureBox1.Refresh()
        Dim Rows As Double = frm.PictureBox1.Height / 12
        ' The painted stop depth must reach at least the scroll top plus the rows that fit.
        Assert.True(CDbl(Tracks.Item("Rndr_stopdepth")) >= frm.VScrollBar1.Value + Rows, Tracks.Item("Rndr_stopdepth").ToString & " " & Rows)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub TextSizesFollowTheWellUnitAndNeedNoWell()
        Dim frm As New Form1
        ' No well or header is loaded, yet Small still sets a 10 pt font.
        frm.SmallToolStripMenuItem.PerformClick()
        Assert.Equal(10.0F, CType(Field(frm, "CurrentFont"), Font).Size)
        frm.Dispose()
        ' A feet well opened from a .zip gives 1.64 times the sizes.
        Dim Header As IControlLookUp = New clsGPXHeader
        Header.Add("hdrUnit", "feet")
        Dim Zip As String = Path.Combine(Path.GetTempPath(), "LogEditTests-" & Guid.NewGuid.ToString("N") & ".zip")
        frm = Shown()
        GetType(Form1).GetField("Header", Flags).SetValue(frm, Header)
        ' SaveAsZip is private, so it is called through reflection with the temporary path.
        GetType(Form1).GetMethod("SaveAsZip", Flags).Invoke(frm, {Zip})
        frm.Dispose()
        frm = New Form1
        ' Chooses the OpenFile overload that takes a single String.
        GetType(Form1).GetMethod("OpenFile", Flags, Nothing, {GetType(String)}, Nothing).Invoke(frm, {Zip})
        File.Delete(Zip)
        frm.LargeToolStripMenuItem.PerformClick()
        ' 22.96 is 14 x 1.64, the Large size scaled for feet.
        Assert.Equal(22.96F, CType(Field(frm, "CurrentFont"), Font).Size, 2)
        frm.Dispose()
    End Sub
End Class
