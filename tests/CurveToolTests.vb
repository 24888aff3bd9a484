Imports System.IO
Imports System.Reflection

''' <summary>
''' The Edit menu's curve tools on TestWell's log (1000 to 1030, step 1, numeric curves every 0.1):
''' layout track properties, delete range, annotations, move, interpolate, TVD log and the depth
''' extension, through the forms and classes the menu items use.
''' </summary>
Public Class CurveToolTests
    ''' <summary>
    ''' Value the assertions expect wherever a row was erased, moved out of or never filled. This
    ''' covers delete range, move, interpolate gaps, the TVD shift and the depth extension.
    ''' </summary>
    Private Const NULL As Double = -999.25

    ' GAS holding ten times its depth below 1000, from 1000 to 1030.
    Private Function Well(ByRef Gas As clsDataCurve) As clsTrackObject
        ' A fresh log per call, so no test sees another's edits to GAS.
        Dim Tracks As clsTrackObject = TestWell.Build(1000, 1030)
        Gas = TestWell.Curve(Tracks, "GAS")
        ' The upper bound 1030.05 lets the last step reach 1030 even after adding 0.1 thirty times
        ' drifts the depth slightly. Math.Round absorbs the same drift: depth 1012.5 gives 125,
        ' never 124.99.
        For d As Double = 1000 To 1030.05 Step 0.1
            Gas.Item(d) = Math.Round((d - 1000) * 10)
        Next
        Return Tracks
    End Function

    ' The rows from FromDepth to ToDepth that do not hold Expected(depth), as "depth=value".
    Private Function Wrong(ByVal Curve As clsDataCurve, ByVal FromDepth As Double, ByVal ToDepth As Double, ByVal Expected As Func(Of Double, Double)) As List(Of String)
        Dim Found As New List(Of String)
        ' The same 0.05 margin as in Well keeps ToDepth in the loop. A missing row (Nothing)
        ' counts as wrong, and a value within 0.0001 of Expected counts as right. A failure reads
        ' like "1012.5=125".
        For d As Double = FromDepth To ToDepth + 0.05 Step 0.1
            Dim v As Object = Curve.Item(d)
            If v Is Nothing OrElse Math.Abs(CDbl(v) - Expected(d)) > 0.0001 Then Found.Add(Format(d, "0.0") & "=" & CStr(v))
        Next
        Return Found
    End Function

    ' Runs Action, which reaches the main form's default instance (Form1.UpdateScreen ...), and
    ' disposes that instance again if Action made it.
    Private Sub WithDefaultMain(ByVal Action As Action)
        ' The backing field is read by reflection because reading the Forms.Form1 property would
        ' create the default instance. Reading the field tells whether one existed before Action.
        Dim DefaultMain As FieldInfo = GetType(Global.PelleDex.My.MyProject.MyForms).GetField("m_Form1")
        Dim HadDefaultMain As Boolean = DefaultMain.GetValue(Global.PelleDex.My.MyProject.Forms) IsNot Nothing
        Action()
        ' The instance is only cleared when Action made it, so a main form a caller already had
        ' stays in place.
        If Not HadDefaultMain Then Global.PelleDex.My.MyProject.Forms.Form1 = Nothing
    End Sub

    <Fact>
    Public Sub LayoutTrackPropertiesOpenUsableAndRetypeTheTrack()
        ' Only the track is needed here, so GAS keeps whatever Build gave it.
        Dim Tracks As clsTrackObject = TestWell.Build(1000, 1030)
        Dim Track As clsTrackItem = TestWell.Curve(Tracks, "GAS").Track
        Dim Tree As New frmTreeView
        Tree.AllTrackData = Tracks
        Tree.Show()
        ' The properties item acts on the selected node, which is found by its Tag being the GAS
        ' track.
        For Each n As TreeNode In Tree.TreeView1.Nodes
            If n.Tag Is Track Then Tree.TreeView1.SelectedNode = n
        Next
        Dim WasEnabled As Boolean
        Dim Refused As New List(Of String)
        ' The assertions rely on Answer having driven the dialog before the menu click returns.
        ' This timer does that work inside the dialog's message loop while the click waits.
        Dim Answer As New Timer With {.Interval = 50}
        AddHandler Answer.Tick, Sub()
                                    ' Stopped first so the dialog is answered only once.
                                    Answer.Stop()
                                    Dim Dialog As frmTrackProperties = Global.PelleDex.My.MyProject.Forms.frmTrackProperties
                                    ' Recorded before being forced on, so the test fails if the
                                    ' menu opens the dialog disabled.
                                    WasEnabled = Dialog.Enabled
                                    Dialog.Enabled = True
                                    ' A width that is no number is refused with a message, and the dialog stays.
                                    Dialog.txtTrackWidth.Text = "wide"
                                    ' The refused OK shows a message box inside btnOK's click.
                                    ' This second timer reads its text from the private
                                    ' msgbox_text field and closes it, so PerformClick can return.
                                    Dim Message As New Timer With {.Interval = 50}
                                    AddHandler Message.Tick, Sub()
                                                                 For Each f As Form In Application.OpenForms
                                                                     If f.GetType.Name = "MessageBoxForm" Then Refused.Add(CStr(f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))) : f.Close() : Exit For
                                                                 Next
                                                             End Sub
                                    Message.Start()
                                    Dialog.btnOK.PerformClick()
                                    ' Disposed after the click returns, so no later message box is
                                    ' closed by it.
                                    Message.Dispose()
                                    ' "open" is added only if the refusal left the dialog on
                                    ' screen; the assertion needs exactly that order after the
                                    ' message text.
                                    If Dialog.Visible Then Refused.Add("open")
                                    Dialog.txtTrackname.Text = "Remarks"
                                    Dialog.txtTrackWidth.Text = "1.5"
                                    ' Index 8 is the type the final assertions expect to turn the
                                    ' track's Grid into a clsDrawTextColumn.
                                    Dialog.cmbTrackType.SelectedIndex = 8
                                    Dialog.btnOK.PerformClick()
                                End Sub
        Answer.Start()
        Tree.PropertiesToolStripMenuItem.PerformClick()
        Tree.Dispose()
        ' Clears the default dialog instance so the next test that opens track properties starts
        ' from a new form.
        Global.PelleDex.My.MyProject.Forms.frmTrackProperties = Nothing

        Assert.True(WasEnabled)
        Assert.Equal({"Needs a numeric track width", "open"}, Refused)
        Assert.IsType(Of clsDrawTextColumn)(Track.Grid)
        Assert.Equal({"Remarks", "1.5"}, {CStr(Track.Item("TrackID")), CStr(Track.Item("Width"))})
    End Sub

    ' Drops the node Curve on the node Target as a mouse drag in Edit > Layout does.
    Private Sub DropInLayout(ByVal Tree As frmTreeView, ByVal Curve As TreeNode, ByVal Target As TreeNode)
        ' Scrolls the target into view so its Bounds give a point inside the visible tree.
        Target.EnsureVisible()
        ' The point is converted to screen coordinates, as DragEventArgs carries them; two pixels
        ' in from the corner lands on the node itself.
        Dim At As Point = Tree.TreeView1.PointToScreen(New Point(Target.Bounds.X + 2, Target.Bounds.Y + 2))
        ' Key state 0 with Move as both the allowed and the chosen effect, with the dragged
        ' TreeNode as the data.
        Dim e As New DragEventArgs(New DataObject(Curve), 0, At.X, At.Y, DragDropEffects.Move, DragDropEffects.Move)
        ' The private drop handler is called directly, since no real mouse drag runs in the test.
        GetType(frmTreeView).GetMethod("TreeView1_DragDrop", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Tree, {Tree.TreeView1, e})
    End Sub

    <Fact>
    Public Sub LayoutDragMovesANumericCurveOnlyIntoANumericTrack()
        Dim Tracks As clsTrackObject = TestWell.Build(1000, 1030)
        Dim Gas As clsDataCurve = TestWell.Curve(Tracks, "GAS")
        Dim Rop As clsDataCurve = TestWell.Curve(Tracks, "ROP")
        Dim Tree As New frmTreeView
        Tree.AllTrackData = Tracks
        Tree.Show()
        Dim Nodes As TreeNodeCollection = Tree.TreeView1.Nodes
        ' Tracks are the top-level nodes and curves their children; both are found by their
        ' displayed Text.
        Dim TrackNode As Func(Of String, TreeNode) = Function(Name) Nodes.Cast(Of TreeNode).First(Function(n) n.Text = Name)
        Dim CurveNode As Func(Of String, TreeNode) = Function(Name) Nodes.Cast(Of TreeNode).SelectMany(Function(t) t.Nodes.Cast(Of TreeNode)).First(Function(n) n.Text = Name)
        ' GAS dropped on the depth track, then on the lithology curve; ROP dropped on the Gas track.
        Dim Moved As New List(Of String)
        ' The depth track and the lithology curve are both targets the assertions expect GAS to
        ' stay out of, so it remains in the Gas track after each drop.
        For Each Target As TreeNode In {TrackNode("Depth"), TrackNode("Lithology").Nodes(0)}
            DropInLayout(Tree, CurveNode("GAS"), Target)
            Moved.Add(CStr(Gas.Track.Item("TrackID")))
        Next
        ' A numeric curve dropped on a numeric track is expected to move there.
        DropInLayout(Tree, CurveNode("ROP"), TrackNode("Gas"))
        Moved.Add(CStr(Rop.Track.Item("TrackID")))
        Dim Counts As Integer() = {TrackNode("Depth").Nodes.Count, TrackNode("Lithology").Nodes.Count, TrackNode("Gas").Nodes.Count}
        Tree.Dispose()

        Assert.Equal({"Gas", "Gas", "Gas"}, Moved)
        ' The Gas track ends with GAS and ROP, while the depth and lithology tracks keep their one
        ' node each.
        Assert.Equal({1, 1, 2}, Counts)
    End Sub

    <Fact>
    Public Sub LayoutUndoKeepsTheTreeAndTheLogAlike()
        ' Every track properties dialog that comes up in either pass is enabled and confirmed with
        ' OK.
        Dim Answer As Timer = TestWell.DialogAnswerer(New List(Of String), Sub(f)
                                                                              f.Enabled = True
                                                                              CType(f, frmTrackProperties).btnOK.PerformClick()
                                                                          End Sub)
        Answer.Start()
        Dim Undo As MethodInfo = GetType(frmTreeView).GetMethod("UndoToolStripMenuItem_Click", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim Alike As New List(Of Boolean)
        ' False undoes from the open layout. True first hands the log to the layout again, as
        ' reopening Edit > Layout does, then undoes.
        For Each Reopen As Boolean In {False, True}
            Dim Tracks As clsTrackObject = TestWell.Build(1000, 1030)
            Dim Tree As New frmTreeView
            Tree.AllTrackData = Tracks
            Tree.Show()
            Tree.btnAddTrack.PerformClick()
            If Reopen Then
                ' Edit > Layout gives the layout the log each time it opens.
                Tree.AllTrackData = Tracks
            Else
                ' Opening the new track's properties adds a snapshot to undo, which is undone first.
                Tree.TreeView1.SelectedNode = Tree.TreeView1.Nodes(Tree.TreeView1.Nodes.Count - 1)
                Tree.PropertiesToolStripMenuItem.PerformClick()
                Undo.Invoke(Tree, {Nothing, Nothing})
            End If
            ' This undo targets the added track itself; after it, model and tree must agree.
            Undo.Invoke(Tree, {Nothing, Nothing})
            ' The layout's own copy of the log, read from a private field because undo works on
            ' it.
            Dim Model As clsTrackObject = CType(GetType(frmTreeView).GetField("m_AllTracks", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Tree), clsTrackObject)
            ' AllTrackItems can hold Nothing entries, so only real tracks are counted against the
            ' top-level tree nodes.
            Alike.Add(Model.AllTrackItems.Count(Function(t) t IsNot Nothing) = Tree.TreeView1.Nodes.Count)
            Tree.Dispose()
        Next
        Answer.Dispose()
        ' Clears the default instance the layout's properties dialog used.
        Global.PelleDex.My.MyProject.Forms.frmTrackProperties = Nothing

        Assert.Equal({True, True}, Alike)
    End Sub

    <Fact>
    Public Sub DeleteRangeErasesTheTickedCurveFromStartToEndRow()
        Dim Gas As clsDataCurve = Nothing
        Dim Tracks As clsTrackObject = Well(Gas)
        Dim Rop As clsDataCurve = TestWell.Curve(Tracks, "ROP")
        ' ROP gets a value inside the erased range but stays unticked; the last assertion checks
        ' it survives.
        Rop.Item(1004) = 7
        Dim Dialog As New frmDeleteRange
        Dialog.Show()
        Dialog.EditTracks = Tracks
        ' The tick is found by the GAS object's place in the list, not by its text.
        Dialog.chkDataToRangeDelete.SetItemChecked(Dialog.chkDataToRangeDelete.Items.IndexOf(Gas), True)
        Dialog.txtStartDepth.Text = "1003"
        Dialog.txtEndDepth.Text = "1005"
        Dialog.btnErase.PerformClick()
        Dialog.Dispose()

        ' Rows 1003.0 to 1005.0, both ends included, must hold NULL; the 0.05 margins absorb depth
        ' drift. Every other row keeps ten times its depth below 1000, for example 125 at 1012.5.
        Assert.Empty(Wrong(Gas, 1000, 1030, Function(d) If(d > 1002.95 And d < 1005.05, NULL, Math.Round((d - 1000) * 10))))
        ' ROP's untouched value shows the erase acts only on ticked curves.
        Assert.Equal(7.0, Rop.Item(1004))
    End Sub

    <Fact>
    Public Sub GasLikeAnnotationShadesFromTheTrackEdgeToTheCurve()
        Dim Gas As clsDataCurve = Nothing
        Dim Tracks As clsTrackObject = Well(Gas)
        ' Every row of GAS becomes 50, so the curve sits at a single place across the track.
        Gas.DataFill(1000, 1030, 0.1, 50)
        With Gas.CurveAttributes
            .Item("PlotThisCurve") = True
            .Item("PlotAnnotation") = True
            .Item("Color") = Color.Black
        End With
        Gas.Annotations = New clsAnnotationObject
        ' A CurveAndAnnotation fill from 1010 to 1015 with a low value of 100 and a lime fill
        ' colour.
        Gas.Annotations.Add(New clsAnnotationItem With {.StartDepth = 1010, .EndDepth = 1015, .ValueLow = 100, .AnnotationType = AnnotationType.CurveAndAnnotation, .FillColor = Color.Lime})
        ' 1000 by 740 pixels, wide and tall enough for the GAS track and depth 1012.5 at 96 pixels
        ' per inch.
        Dim Out As New Bitmap(1000, 740)
        Graphics.FromImage(Out).Clear(Color.White)
        Tracks.Paint(Out)

        ' The GAS track spans 5.75 to 7.75 in, so 50 of 0 to 100 lies at 6.75 in; depth 1012.5 is
        ' 3.125 in down, at 96 pixels per inch.
        Dim Tint As Integer = Color.FromArgb(51, 255, 51).ToArgb
        Dim Shaded As New List(Of Double)
        ' Scans pixel columns 552 to 744 on row 300, the GAS track at 1012.5.
        For px As Integer = CInt(5.75 * 96) To CInt(7.75 * 96)
            If Out.GetPixel(px, CInt(3.125 * 96)).ToArgb = Tint Then Shaded.Add(px / 96)
        Next
        ' The shading must start at the track's left edge, 5.75 in, and stop at the curve, 6.75 in
        ' or 648 pixels, allowing one pixel of slack.
        Assert.InRange(Shaded.Min, 5.75, 5.8)
        Assert.InRange(Shaded.Max, 6.7, 6.76)
    End Sub

    <Fact>
    Public Sub AnnotationsRefuseAnEnclosingIntervalAndUpdateReplacesTheOneInTheBoxes()
        Dim Gas As clsDataCurve = Nothing
        Dim Tracks As clsTrackObject = Well(Gas)
        Dim Edit As New frmEditAnnotations
        Edit.Tracks = Tracks
        Edit.Show()
        ' The form's own controls pick the curve, the first annotation type and a low value of
        ' 100, as a user would.
        Edit.cmbCurveToAnnotate.SelectedItem = Gas
        Edit.cmbAnnotationType.SelectedIndex = 0
        Edit.txtLowValue.Text = "100"
        ' Two separate intervals, 1010-1015 and 1020-1025, are added through the form's Add
        ' button.
        For Each Range As String() In {({"1010", "1015"}), ({"1020", "1025"})}
            Edit.txtStartDepth.Text = Range(0)
            Edit.txtEndDepth.Text = Range(1)
            Edit.btnAddAnnotation.PerformClick()
        Next
        ' An interval from 1005 to 1030 encloses both existing ones, and Add must throw; the test
        ' accepts only the base Exception type.
        Assert.Throws(Of Exception)(Sub() Gas.Annotations.Add(New clsAnnotationItem With {.StartDepth = 1005, .EndDepth = 1030}))

        ' Drawn once, then the first is clicked, the keyboard moves the list to the second, and
        ' the end depth is changed and updated twice.
        Gas.Annotations.RetrieveByDepth(1012)
        Edit.lstAllAnnotations.SelectedIndex = 0
        ' The private MouseUp handler is invoked because the test expects the click, not the
        ' SelectedIndex change, to load the first annotation into the boxes.
        GetType(frmEditAnnotations).GetMethod("lstAllAnnotations_MouseUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Edit, {Nothing, Nothing})
        Edit.lstAllAnnotations.SelectedIndex = 1
        For Each EndDepth As String In {"1016", "1017"}
            Edit.txtEndDepth.Text = EndDepth
            Edit.btnUpdateAnnotation.PerformClick()
        Next
        ' Both updates must replace the clicked first annotation, ending at 1017, and leave the
        ' second untouched. The count stays at two, so an update adds no copy.
        Assert.Equal({"1010.0-1017.0 Type:1", "1020.0-1025.0 Type:1"}, Edit.lstAllAnnotations.Items.Cast(Of clsAnnotationItem).Select(Function(a) a.ToString).ToArray)
        ' The curve's own annotations must match the list, not just the form's display.
        Assert.Equal(1017.0, Gas.Annotations.RetrieveByDepth(1012).EndDepth)
        Edit.Dispose()
    End Sub

    <Fact>
    Public Sub EditDataBoxesSitBesideTheirDepthsAndOKWritesThem()
        Dim Gas As clsDataCurve = Nothing
        Dim Tracks As clsTrackObject = Well(Gas)
        Dim Edit As New frmMultipleEdits
        ' The column layout is built at 96 pixels per inch, matching the depth labels the
        ' assertions compare against.
        Edit.DPIx = 96
        Edit.Let_AllTracks(Tracks)
        Edit.Show()
        Edit.chkItemsToEdit.SetItemChecked(Edit.chkItemsToEdit.Items.IndexOf(Gas), True)
        ' The private MouseUp handler builds the entry columns for the ticked curves.
        GetType(frmMultipleEdits).GetMethod("chkItemsToEdit_MouseUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Edit, {Nothing, Nothing})
        ' Single requires exactly one column for the one ticked curve.
        Dim Column As usrDataEntry = Edit.Controls.OfType(Of usrDataEntry).Single

        ' The 13th box beside the 13th depth (1012), and the column's Interpolate button inside it.
        Assert.Equal("1012.00", Edit.Label15.Text)
        ' Box 13 must share its top with the 1012 depth label, measured from the form through the
        ' column's offset.
        Assert.Equal(Edit.Label15.Top, Column.Top + Column.txtValue13.Top)
        ' The Interpolate button must end within the column's visible client area.
        Assert.InRange(Column.btnInterpolate.Bottom, 0, Column.ClientSize.Height)
        Column.txtValue13.Text = "7"
        ' OK reaches the main form's default instance, so it runs inside WithDefaultMain.
        WithDefaultMain(AddressOf Edit.btnOK.PerformClick)
        Assert.Equal(7.0, Gas.Item(1012))
    End Sub

    <Fact>
    Public Sub EditDataTakesAListClickAndAResolutionBeforeAnyCurveIsTicked()
        Dim Edit As New frmMultipleEdits
        Edit.DPIx = 96
        ' A log with a 0.3 step, so one point per line means steps of 30 hundredths.
        Edit.Let_AllTracks(TestWell.Build(1000, 1030, 0.3))
        Edit.Show()
        ' A click in the list that ticks nothing, then 1 point per line, 30 hundredths on this log.
        GetType(frmMultipleEdits).GetMethod("chkItemsToEdit_MouseUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Edit, {Nothing, Nothing})
        Edit.cmbDataResolution.SelectedIndex = 0
        Dim Position As Integer = Edit.ScrlData.Value
        Edit.Dispose()

        Assert.Equal(10000, Position)
    End Sub

    <Fact>
    Public Sub MoveShiftsEveryRowOfTheRangeDownAndBackUp()
        Dim Gas As clsDataCurve = Nothing
        Well(Gas)
        ' Moves rows 1010 to 1012 down by three. The source rows become NULL, and 1013 to 1015
        ' take the old values: 1013 holds 100, formerly at 1010, which is (1013 - 1003) * 10.
        Gas.MoveData(1010, 1012, 0, 3)
        ' Rows from 1009 to 1016 outside both ranges must keep their original values.
        Assert.Empty(Wrong(Gas, 1009, 1016, Function(d) If(d > 1009.95 And d < 1012.05, NULL, If(d > 1012.95 And d < 1015.05, Math.Round((d - 1003) * 10), Math.Round((d - 1000) * 10)))))

        ' Moving the shifted rows three back up restores 1010 to 1012 and empties 1013 to 1015.
        Gas.MoveData(1013, 1015, 0, -3)
        Assert.Empty(Wrong(Gas, 1009, 1016, Function(d) If(d > 1012.95 And d < 1015.05, NULL, Math.Round((d - 1000) * 10))))
    End Sub

    <Fact>
    Public Sub InterpolateFillsEachTenthOfAGapLinearlyAndKeepsZeros()
        Dim Gas As clsDataCurve = Nothing
        Well(Gas)
        ' Every row is emptied, so only the three values below define the curve.
        Gas.DataFill(1000, 1030, 0.1, NULL)
        Gas.Item(1000) = 10
        ' A zero is a real reading and must stay one, not be treated as a gap.
        Gas.Item(1001) = 0
        Gas.Item(1003) = 20
        Gas.Interpolate()
        ' Between 1000 and 1001 the values fall from 10 to 0, so 1000.5 gives 5. From 1001 to 1003
        ' they rise from 0 to 20, so 1002 gives 10. Rows after 1003 have no end value and stay
        ' NULL.
        Assert.Empty(Wrong(Gas, 1000, 1004, Function(d) If(d < 1001, 10 - (d - 1000) * 10, If(d < 1003.05, (d - 1001) * 10, NULL))))
    End Sub

    <Fact>
    Public Sub TvdLogIsSavedBesideTheWellAndShiftsTheCurvesByTvdMinusMd()
        ' The saved file and the TVD file both go into this folder.
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "CurveToolTests", "Wells")
        Directory.CreateDirectory(Folder)
        Dim Gas As clsDataCurve = Nothing
        Dim Tracks As clsTrackObject = Well(Gas)
        Dim Left As Double = 9.75
        ' TVD gets its own linear track placed from Left, with a scale of 900 to 1100 over rows
        ' 1000 to 1030.
        Dim Tvd As clsDataCurve = TestWell.AddNumericCurve(TestWell.AddTrack(Tracks, "TVD", New clsDrawLinear, 1, 10, Left), "TVD", 900, 1100, 1000, 1030)
        For d As Double = 1000 To 1030.05 Step 0.1
            ' TVD sits 2 above the measured depth on every tenth.
            Tvd.Item(d) = d - 2
        Next
        Dim Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        Dim Main As New Form1
        Main.Show()
        ' The main form's private log and last saved name are set directly, since the TVD menu
        ' item uses both.
        GetType(Form1).GetField("AllTracks", Flags).SetValue(Main, Tracks)
        GetType(Form1).GetField("m_LastSavedFileName", Flags).SetValue(Main, Path.Combine(Folder, "Well.bin"))

        ' A message box (a failed save) is closed and kept, so the test fails instead of waiting.
        Dim Boxes As New List(Of String)
        Dim Closer As New Timer With {.Interval = 50}
        AddHandler Closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms
                                        If f.Modal Then
                                            Boxes.Add(f.Text)
                                            f.Close()
                                            Exit For
                                        End If
                                    Next
                                End Sub
        Closer.Start()
        ' The menu item is only reachable through a non-public property, so reflection fetches and
        ' clicks it.
        CType(GetType(Form1).GetProperty("CreateTVDLogToolStripMenuItem", Flags).GetValue(Main), ToolStripMenuItem).PerformClick()
        Closer.Dispose()
        ' The dialog the menu item left in its default instance is the one driven next.
        Dim Dialog As frmCreateTVDLog = Global.PelleDex.My.MyProject.Forms.frmCreateTVDLog
        Dialog.lstAllNumericCurves.SelectedItem = Tvd
        ' Create reaches the main form's default instance, so it runs inside WithDefaultMain.
        WithDefaultMain(AddressOf Dialog.btnCreateTVDLog.PerformClick)
        Main.Dispose()
        Global.PelleDex.My.MyProject.Forms.frmCreateTVDLog = Nothing

        Assert.Empty(Boxes)
        Assert.True(File.Exists(Path.Combine(Folder, "Well.bin")))
        ' The TVD log sits beside the well, named after it with "TVD" added.
        Assert.True(File.Exists(Path.Combine(Folder, "WellTVD.Bin")))
        ' TVD is 2 above MD, so each row moves 2 up; the top two rows had no TVD in the log and
        ' were erased, and the tenths of the last rows are left empty.
        Assert.Empty(Wrong(Gas, 1000, 1028, Function(d) Math.Round((d - 998) * 10)))
        Assert.Empty(Wrong(Gas, 1028.1, 1028.9, Function(d) NULL))
        Assert.Empty(Wrong(Tvd, 1000, 1030, Function(d) d - 2))

        ' TVD entered one value a row (Edit Data): a vertical well keeps its rows, and TVD = MD - 3
        ' moves them three up.
        For Each Offset As Double In {0, -3}
            Tracks = Well(Gas)
            Left = 9.75
            Tvd = TestWell.AddNumericCurve(TestWell.AddTrack(Tracks, "TVD", New clsDrawLinear, 1, 10, Left), "TVD", 900, 1100, 1000, 1030)
            ' Only whole depths get TVD here, which is the one-value-per-row case the step of 1
            ' below stands for.
            For d As Double = 1000 To 1030
                Tvd.Item(d) = d + Offset
            Next
            ' Called directly with a step of 1 rather than through the dialog.
            CreateTVDLog(Tracks.AllDataCurves, Tvd, 1)
            ' With offset -3, row 1005 expects 80, the old value at 1008. The edges of the log are
            ' left out of the check.
            Assert.Empty(Wrong(Gas, 1003, 1026.9, Function(d) Math.Round((d - 1000 - Offset) * 10)))
        Next
    End Sub

    <Fact>
    Public Sub DepthExtensionAddsEmptyRowsAndKeepsTheOldEnds()
        Dim Gas As clsDataCurve = Nothing
        Dim Tracks As clsTrackObject = Well(Gas)
        ' The bottom is extended first, then the top.
        Tracks.MakeMyEndDepth(1040)
        Tracks.MakeMyStartDepth(990)

        ' New rows from 990 to 999.9 and 1030.1 to 1040 hold NULL. The old rows from 1000 to 1030
        ' keep their values.
        Assert.Empty(Wrong(Gas, 990, 1040, Function(d) If(d < 999.95 Or d > 1030.05, NULL, Math.Round((d - 1000) * 10))))
        Dim Lithology As clsDataCurve = TestWell.Curve(Tracks, "Lithology")
        For d As Integer = 990 To 1040
            ' Every whole depth of the lithology curve, new rows included, must hold a record
            ' object and not be empty.
            Assert.IsType(Of clsLithoData)(Lithology.Item(d))
        Next
        Dim Top, Bottom As Double
        ' The limits come back through the two arguments and must report the extended range.
        Tracks.FindDepthLimits(Top, Bottom)
        Assert.Equal({990.0, 1040.0}, {Top, Bottom})
    End Sub
End Class
