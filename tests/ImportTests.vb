''' <summary>
''' Drives the import forms and ModImportASCII against wells built by TestWell.Build over depths
''' 1000 to 1020, then checks the values that land in their curves. The LAS test writes a file with
''' ModExportLAS. It then picks that file through frmImportLAS's open dialog, using a timer from
''' TestWell.DialogAnswerer, maps the columns to curves and imports. The ASCII tests write temporary
''' files with mixed separators and pass the column numbers of the curves and of the depth.
''' Temporary files are deleted afterwards, and the ASCII tests also clear the default
''' frmImportAscii instance.
''' </summary>
Public Class ImportTests
    <Fact>
    Public Sub LasFromTheProgramsOwnExportImportsBackWithTheSameValues()
        Dim Source As clsTrackObject = TestWell.Build(1000, 1020)
        Dim Header As IControlLookUp = New clsGPXHeader
        Header.Add("hdrUnit", "meter")
        Header.Add("hdrWellStepSize", "1")
        Dim Curves() As clsDataCurve = {TestWell.Curve(Source, "ROP"), TestWell.Curve(Source, "GAS")}
        For Each Curve As clsDataCurve In Curves
            ' What Edit > Curve Attributes sets: the unit and "plot the maximum".
            Curve.CurveAttributes.Item("Unit") = "u"
            Curve.CurveAttributes.Item("PlotWhich") = 1
        Next
        ' The first data row (1000) is the one a CRLF-only split glues to the header under Mono.
        For Depth As Integer = 1000 To 1005
            Curves(0)(Depth) = 30.0 + Depth - 1000
            Curves(1)(Depth) = 10.5 + Depth - 1000
        Next
        ' LAS3 is module state shared with every caller of ModExportLAS, so it is set explicitly
        ' before the header and data text are built.
        ModExportLAS.LAS3 = False
        Dim Las As String = ModExportLAS.CreateLASHeader(Header, Curves, 1) & ModExportLAS.CreateLASData(Header, Curves, 1)

        ' A new GUID-named folder holds only well.las, so the dialog's list has one candidate; the
        ' folder is removed after the import.
        Dim Dir As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath, "ImportTests-" & Guid.NewGuid.ToString("N"))).FullName
        IO.File.WriteAllText(IO.Path.Combine(Dir, "well.las"), Las)

        ' File > Import > LAS: the lower-case file picked from the Select File dialog's list and Open
        ' pressed, the ROP and GAS columns given their curves (what a drop does), then Import.
        Dim Target As clsTrackObject = TestWell.Build(1000, 1020)
        ' A stored 0 is replaced as any other value.
        TestWell.Curve(Target, "ROP")(1000) = 0
        Dim Form As New frmImportLAS With {.AllTracks = Target}
        Form.dlgOpenLAS.InitialDirectory = Dir
        Dim Pick As Action(Of Form) = Sub(f)
                                          Dim Listed As ListViewItem = f.Controls.OfType(Of ListView).First.Items.Cast(Of ListViewItem).FirstOrDefault(Function(i) i.Text = "well.las")
                                          ' If well.las is not listed, Cancel is pressed so the
                                          ' dialog still closes and the column asserts fail
                                          ' instead.
                                          If Listed Is Nothing Then f.CancelButton.PerformClick() : Return
                                          Listed.Selected = True
                                          f.AcceptButton.PerformClick()
                                      End Sub
        ' The timer is started before btnSelectFile is clicked, so it can answer the modal dialog
        ' while the click is still waiting on it.
        Dim Driver As Timer = TestWell.DialogAnswerer(New List(Of String), Pick)
        Driver.Start()
        Form.Show()
        Form.btnSelectFile.PerformClick()
        Driver.Dispose()
        Dim Columns = Form.lstLASVariables.Items.Cast(Of clsDataCurveToField).ToArray
        ' The depth column comes first, and mnemonics are trimmed because the list may keep them
        ' padded.
        Assert.Equal({"DEPT", "ROP", "GAS"}, Columns.Select(Function(c) c.Mnemonic.Trim))
        ' Setting DataCurve on each column item stands in for a drop; the depth column, index 0,
        ' gets no curve.
        Columns(1).DataCurve = TestWell.Curve(Target, "ROP")
        Columns(2).DataCurve = TestWell.Curve(Target, "GAS")
        Form.btnImport.PerformClick()
        Form.Dispose()
        IO.Directory.Delete(Dir, True)

        ' 1006 was never written, so the import must leave Target's value there equal to Source's.
        For Depth As Integer = 1000 To 1006
            Assert.Equal(Curves(0)(Depth), TestWell.Curve(Target, "ROP")(Depth))
            Assert.Equal(Curves(1)(Depth), TestWell.Curve(Target, "GAS")(Depth))
        Next
    End Sub

    <Fact>
    Public Sub AsciiColumnsFillCurvesOnlyAtDepthsTheLogHas()
        Dim Tracks As clsTrackObject = TestWell.Build(1000, 1020)
        Dim Gas As clsDataCurve = TestWell.Curve(Tracks, "GAS")
        Dim Rop As clsDataCurve = TestWell.Curve(Tracks, "ROP")
        Gas(1003) = 0 ' an earlier import's 0, replaced as any other value
        Dim File As String = IO.Path.GetTempFileName
        ' Header, comma/tab/space columns, a depth rounded to 0.1, a depth outside the log.
        IO.File.WriteAllText(File, "DEPTH GAS ROP" & vbLf & "1003,5" & vbTab & "50" & vbLf & "1004.04 6 51" & vbLf & "999 7 52" & vbLf)
        Try
            ModImportASCII.ImportASCII({Gas, Rop}, {2, 3}, 1, 2, File)
        Finally
            IO.File.Delete(File)
            PelleDex.My.MyProject.Forms.frmImportAscii = Nothing
        End Try
        ' 1003,5<tab>50 splits on the comma and the tab into depth 1003, gas 5 and ROP 50, and
        ' 1004.04 rounds to 1004.
        Assert.Equal(5.0, Gas(1003))
        Assert.Equal(50.0, Rop(1003))
        Assert.Equal(6.0, Gas(1004))
        Assert.Equal(51.0, Rop(1004))
        Assert.Equal(-999.25, Gas(1005))
        ' 999 lies below the log's first depth of 1000, so that line is dropped and the curve
        ' holds no value there.
        Assert.Null(Gas(999))
    End Sub

    <Fact>
    Public Sub AsciiLineWithoutTheDepthColumnIsSkipped()
        Dim Tracks As clsTrackObject = TestWell.Build(1000, 1020)
        Dim Gas As clsDataCurve = TestWell.Curve(Tracks, "GAS")
        Dim File As String = IO.Path.GetTempFileName
        ' Gas in column 1, depth in column 2; the remark line has one column only.
        IO.File.WriteAllText(File, "5 1003" & vbLf & "Remarks" & vbLf & "6 1004" & vbLf)
        Try
            ' Remarks has no second column and so no depth; that line is skipped while the lines
            ' around it still import.
            ModImportASCII.ImportASCII({Gas}, {1}, 2, 1, File)
        Finally
            IO.File.Delete(File)
            PelleDex.My.MyProject.Forms.frmImportAscii = Nothing
        End Try
        Assert.Equal({5.0, 6.0}, {Gas(1003), Gas(1004)})
    End Sub

    <Fact>
    Public Sub LasCurveDraggedOntoTheColumnListBeforeAFileIsLoadedIsRefused()
        Using Form As New frmImportLAS With {.AllTracks = TestWell.Build(1000, 1020)}
            Form.Show()
            ' OnDragOver is protected, so it is invoked by reflection; with no file loaded, the
            ' drag has to be refused even though it carries the form's own variable items.
            Dim Drag As New DragEventArgs(New DataObject(New ArrayList(Form.lstGPVariables.Items)), 0, 0, 0, DragDropEffects.Move, DragDropEffects.Move)
            GetType(Control).GetMethod("OnDragOver", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Form.lstLASVariables, {Drag})
            Assert.Equal(DragDropEffects.None, Drag.Effect)
        End Using
    End Sub
End Class
