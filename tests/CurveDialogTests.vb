Imports System.Reflection

''' <summary>
''' The numeric-curve dialogs opened the way Edit > Layout opens them (frmTreeView's context menu
''' and Add Data Curve), and the rules they apply to the curve.
''' </summary>
Public Class CurveDialogTests

    ''' <summary>
    ''' Opens the layout of a test well with the node named Selected selected, runs Test, and
    ''' leaves the default form instances the dialogs use as they were.
    ''' </summary>
    Private Sub InLayout(ByVal Selected As String, ByVal Test As Action(Of frmTreeView, clsTrackObject))
        ' The test well spans depths 1000 to 1100, and the same Tracks object reaches Test so
        ' assertions can look up curves in it directly.
        Dim Tracks As clsTrackObject = TestWell.Build(1000, 1100)
        Dim tree As New frmTreeView
        ' The tree must hold the tracks before Node can search it for the node named Selected.
        tree.AllTrackData = Tracks
        ' Buttons click only on a form that is shown.
        tree.Show()
        Try
            ' Menu clicks inside Test act on whichever node is selected here. If no node has the
            ' text, Node returns Nothing and no node is selected.
            tree.TreeView1.SelectedNode = Node(tree.TreeView1.Nodes, Selected)
            Test(tree, Tracks)
        Finally
            ' Disposal runs even when an assertion fails. The default instances are then cleared,
            ' so the next test's dialogs are created afresh instead of reusing forms this test
            ' left open, closed or edited.
            tree.Dispose()
            Global.PelleDex.My.MyProject.Forms.frmCurveAttributes = Nothing
            Global.PelleDex.My.MyProject.Forms.frmScales = Nothing
            Global.PelleDex.My.MyProject.Forms.frmDataEntry = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Depth-first search by exact text, checking each node before its children. It returns the
    ''' first match, or Nothing when no node at any level matches.
    ''' </summary>
    Private Function Node(ByVal Nodes As TreeNodeCollection, ByVal Text As String) As TreeNode
        For Each n As TreeNode In Nodes
            If n.Text = Text Then Return n
            Dim found As TreeNode = Node(n.Nodes, Text)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Runs Action on frmCurveAttributes once the next call has it up as a modal dialog, then
    ''' closes it if the action left it open. Actions only record what they see, so a failure
    ''' cannot stop the close.
    ''' </summary>
    Private Sub WhenModal(ByVal Action As Action(Of frmCurveAttributes))
        ' A WinForms timer ticks on the UI thread through the message loop, and a modal dialog
        ' keeps running that loop. The tick therefore fires while the following click is still
        ' blocked inside the dialog.
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 ' Stopping first makes the action run once, even if closing the
                                 ' dialog takes longer than another interval.
                                 tmr.Stop()
                                 ' The default instance is read at tick time, so it is the form
                                 ' the menu click has just put up.
                                 Dim frm As frmCurveAttributes = Global.PelleDex.My.MyProject.Forms.frmCurveAttributes
                                 Action(frm)
                                 ' Mono does not close a disabled form.
                                 frm.Enabled = True
                                 ' An action that pressed OK or Cancel has already closed the
                                 ' form, so Close is called only when it is still visible.
                                 If frm.Visible Then frm.Close()
                             End Sub
        ' Start must come before the click, because the click does not return until the dialog
        ' closes.
        tmr.Start()
    End Sub

    <Fact>
    Public Sub PropertiesNameTheCurveInTheTreeAndKeepTheAttributesOnlyAfterOK()
        InLayout("GAS", Sub(tree, Tracks)
                            Dim Gas As clsDataCurve = TestWell.Curve(Tracks, "GAS")
                            Dim WasEnabled As Boolean
                            Dim UnitShown As String = ""
                            WhenModal(Sub(frm)
                                          ' The dialog must be enabled while modal, otherwise
                                          ' typing into it and the button clicks below would not
                                          ' behave as a user's would.
                                          WasEnabled = frm.Enabled
                                          frm.txtDataName.Text = "Total Gas"
                                          frm.txtLabel.Text = ""
                                          frm.txtUnit.Text = "%"
                                          frm.btnColor.BackColor = Color.Red
                                          ' The combo indexes map to stored values: PlotType index
                                          ' 0 exports as "1", and PlotFreq index 2 exports as "5".
                                          frm.cmbPlotType.SelectedIndex = 0
                                          frm.cmbPlotFreq.SelectedIndex = 2
                                          frm.chkWrap.Checked = True
                                          frm.btnOK.PerformClick()
                                      End Sub)
                            ' This returns only after the timer's action has pressed OK.
                            tree.PropertiesToolStripMenuItem.PerformClick()

                            Assert.True(WasEnabled)
                            Assert.Equal("Total Gas", tree.TreeView1.SelectedNode.Text)
                            ' A blank label takes the name; the XML export writes what the dialog stored.
                            Dim xml As String = Gas.CurveAttributes.ExportXMLRecord("", "G")
                            For Each pair As String() In {({"Label", "Total Gas"}), ({"Unit", "%"}), ({"Color", Color.Red.ToArgb.ToString}),
                                                          ({"PlotType", "1"}), ({"PlotFreq", "5"}), ({"Wrap", "True"}), ({"PlotThisCurve", "True"})}
                                ' Each field and its value are separated by a CRLF and two tabs,
                                ' so the whole pair is matched as one string.
                                Assert.Contains("<G_ATTR_FIELD>" & pair(0) & "</G_ATTR_FIELD>" & vbCrLf & vbTab & vbTab & "<G_ATTR_VALUE>" & pair(1) & "</G_ATTR_VALUE>", xml)
                            Next

                            ' The second opening checks that the dialog shows the stored unit "%",
                            ' and that Cancel throws away both the typed name and the typed unit.
                            WhenModal(Sub(frm)
                                          UnitShown = frm.txtUnit.Text
                                          frm.txtDataName.Text = "Other"
                                          frm.txtUnit.Text = "ppm"
                                          frm.btnCancel.PerformClick()
                                      End Sub)
                            tree.PropertiesToolStripMenuItem.PerformClick()

                            Assert.Equal("%", UnitShown)
                            Assert.Equal("Total Gas", Gas.DataName)
                            Assert.Equal("%", Gas.CurveAttributes.Item("Unit"))
                        End Sub)
    End Sub

    <Fact>
    Public Sub AddedCurveGetsItsNameAndAPlotWhichThatExportsTheMaximum()
        ' Add Data Curve runs here with the node "Gas" selected rather than the curve "GAS".
        InLayout("Gas", Sub(tree, Tracks)
                            Dim NameShown As String = ""
                            WhenModal(Sub(frm)
                                          NameShown = frm.txtDataName.Text
                                          frm.txtDataName.Text = "C1"
                                          frm.btnOK.PerformClick()
                                      End Sub)
                            tree.btnAddDataCurve.PerformClick()

                            ' A new curve's dialog opens with the placeholder name "Edit me", and
                            ' the OK below renames it "C1".
                            Assert.Equal("Edit me", NameShown)
                            Assert.NotNull(Node(tree.TreeView1.Nodes, "C1"))
                            Dim C1 As clsDataCurve = TestWell.Curve(Tracks, "C1")
                            ' Both values fall inside 1010 to 1010.5, so a maximum over that range
                            ' gives 8 rather than 3.
                            C1(1010.0) = 3
                            C1(1010.1) = 8
                            ' ExportNumber reduces a range by PlotWhich; a curve without it exports 0.
                            Assert.Equal(8.0, C1.ExportNumber(1010, 1010.5))
                        End Sub)
    End Sub

    <Fact>
    Public Sub ScalesChangeTheCurveOnlyOnOK()
        InLayout("GAS", Sub(tree, Tracks)
                            Dim Gas As clsDataCurve = TestWell.Curve(Tracks, "GAS")
                            ' The click returns with the form still open, so its controls can be
                            ' driven directly.
                            tree.ScalesToolStripMenuItem.PerformClick()
                            Dim frm As frmScales = Global.PelleDex.My.MyProject.Forms.frmScales
                            ' Opening selects the first band, which loads its values into the four
                            ' boxes.
                            Assert.Equal(0, frm.lstScales.SelectedIndex)
                            frm.txtToDepth.Text = "1050"
                            ' Only the to depth is changed; the first band's other values come
                            ' back from the boxes unchanged.
                            frm.btnUpdateScale.PerformClick()
                            ' Depths typed the wrong way round are stored in order.
                            frm.txtFromDepth.Text = "1100"
                            frm.txtToDepth.Text = "1050"
                            ' The low scale value stays whatever the first band loaded into its
                            ' box.
                            frm.txtScaleHigh.Text = "200"
                            frm.btnAddScale.PerformClick()
                            ' The curve still holds its original band, ending at 1100, because
                            ' edits reach it only on OK.
                            Assert.Equal(1100.0, CType(Gas.Scales.Item(1), clsScaleItem).ToDepth)
                            frm.btnOK.PerformClick()

                            ' After OK there are two bands. 1020 lies in the first, 1000 to 1050,
                            ' with a high of 100. 1070 lies in the added band, stored as 1050 to
                            ' 1100 with a high of 200.
                            Assert.Equal(2, Gas.Scales.Count)
                            Assert.Equal(100.0, Gas.Scales.ScaleAtDepth(1020).ScaleHigh)
                            Assert.Equal(200.0, Gas.Scales.ScaleAtDepth(1070).ScaleHigh)
                            Assert.Equal(1050.0, Gas.Scales.ScaleAtDepth(1070).FromDepth)

                            tree.ScalesToolStripMenuItem.PerformClick()
                            frm = Global.PelleDex.My.MyProject.Forms.frmScales
                            ' Deleting removes the selected first band from the form's list only.
                            ' Cancel then leaves both bands on the curve.
                            frm.btnDeleteScale.PerformClick()
                            frm.btnCancel.PerformClick()
                            Assert.Equal(2, Gas.Scales.Count)
                        End Sub)
    End Sub

    <Fact>
    Public Sub DataEntryWritesTheBoxesOnOKAndCancelPutsBackWhatScrollingWrote()
        InLayout("GAS", Sub(tree, Tracks)
                            Dim Gas As clsDataCurve = TestWell.Curve(Tracks, "GAS")
                            ' Setting a known value gives the edit box a predictable starting text
                            ' of "0.00".
                            Gas(1001) = 0.0
                            tree.EditToolStripMenuItem.PerformClick()
                            Dim frm As frmDataEntry = Global.PelleDex.My.MyProject.Forms.frmDataEntry
                            Dim Column As usrDataEntry = frm.Controls.OfType(Of usrDataEntry).Single
                            Assert.Equal("1001.00", frm.lblDepth2.Text)
                            Assert.Equal("0.00", Column.txtValue2.Text)
                            Column.txtValue2.Text = "11.5"
                            ' OK writes the box back to the curve and closes the form. DoEvents
                            ' lets pending messages run before checking that the form was
                            ' disposed.
                            frm.btnOK.PerformClick()
                            Application.DoEvents()
                            Assert.True(frm.IsDisposed)
                            Assert.Equal(11.5, Gas(1001))

                            tree.EditToolStripMenuItem.PerformClick()
                            frm = Global.PelleDex.My.MyProject.Forms.frmDataEntry
                            Column = frm.Controls.OfType(Of usrDataEntry).Single
                            Column.txtValue2.Text = "20"
                            ' Scrolling writes the typed 20 into the curve at once, which is why
                            ' Cancel must restore the 11.5 saved earlier.
                            frm.ScrlData.Value += 500
                            Assert.Equal(20.0, Gas(1001))
                            frm.btnCancel.PerformClick()
                            Assert.Equal(11.5, Gas(1001))
                        End Sub)
    End Sub

    <Fact>
    Public Sub SetDepthShowsTheStepAboveTheDepthAndStopsAtTheLastLines()
        Dim Tracks As clsTrackObject = TestWell.Build(1000, 1100)
        Dim frm As New frmDataEntry
        Try
            frm.EditThisDataCurve = TestWell.Curve(Tracks, "ROP")
            frm.cmbResolution.SelectedIndex = 0
            ' At resolution index 0, a depth of 1012.7 lands on the step above it, 1012.
            frm.SetDepth = 1012.7
            Assert.Equal("1012.00", frm.lblDepth1.Text)
            ' A depth past the log's end is clamped, so the last of the thirteen lines sits at the
            ' log's last depth, 1100.
            frm.SetDepth = 5000
            Assert.Equal("1100.00", frm.lblDepth13.Text)
        Finally
            frm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub DataEntryKeepsItsDepthWhenTheResolutionChanges()
        Dim frm As New frmDataEntry
        Try
            ' A log from 0 goes back to the depth it showed.
            frm.EditThisDataCurve = TestWell.Curve(TestWell.Build(0, 100), "ROP")
            ' After switching resolution, the first line stays at depth 50 instead of moving back
            ' to the top of the log.
            frm.SetDepth = 50
            frm.cmbResolution.SelectedIndex = 1
            Assert.Equal("50.00", frm.lblDepth1.Text)
            ' A log starting between two steps opens at its start, and from ten points a line at
            ' its last lines one point a line stops at its last lines.
            frm.EditThisDataCurve = TestWell.Curve(TestWell.Build(1000.5, 1100.5), "ROP")
            Assert.Equal("1000.50", frm.lblDepth1.Text)
            frm.cmbResolution.SelectedIndex = 3
            ' This scrolls to the last page at the coarse resolution, so the switch back to index
            ' 0 must keep the column inside the log's last lines.
            frm.ScrlData.Value = frm.ScrlData.Maximum - frm.ScrlData.LargeChange
            frm.cmbResolution.SelectedIndex = 0
            Assert.Equal("1100.00", frm.lblDepth13.Text)
        Finally
            frm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub DataEntryKeepsEditsAtDepthZeroAndStaysInTheBarAtBothEnds()
        Dim frm As New frmDataEntry
        Try
            ' A box edited at depth 0 is saved when the column scrolls.
            Dim Rop As clsDataCurve = TestWell.Curve(TestWell.Build(0, 100), "ROP")
            frm.EditThisDataCurve = Rop
            Dim Column As usrDataEntry = frm.Controls.OfType(Of usrDataEntry).Single
            Column.txtValue1.Text = "7"
            ' Scrolling saves the box edited at the top line, depth 0, before the column moves.
            frm.ScrlData.Value += 100
            Assert.Equal(7.0, Rop(0))
            ' On a log starting between two steps, Interpolate at its top writes the filled box,
            ' and Enter in the last box at its last lines stops one line on.
            Rop = TestWell.Curve(TestWell.Build(1000.5, 1100.5), "ROP")
            frm.EditThisDataCurve = Rop
            Column = frm.Controls.OfType(Of usrDataEntry).Single
            Column.txtValue1.Text = "10"
            Column.txtValue3.Text = "20"
            ' PerformClick does nothing on a form that is never shown, so the protected OnClick is
            ' invoked to raise Click directly. Box 2, at 1001.5, gets (10 + 20) / 2 = 15.
            GetType(Button).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Column.btnInterpolate, {EventArgs.Empty})
            Assert.Equal(15.0, Rop(1001.5))
            frm.SetDepth = 5000
            For i As Integer = 1 To 12
                ' KeyPress is raised the same way, with ChrW(13) as Enter. The twelve presses show
                ' that the column does not move past 1089.00 on its first line.
                GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Column.txtValue13, {New KeyPressEventArgs(ChrW(13))})
            Next
            Assert.Equal("1089.00", frm.lblDepth1.Text)
        Finally
            frm.Dispose()
        End Try
    End Sub
End Class
