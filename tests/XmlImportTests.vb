Imports System.IO

''' <summary>
''' File > Import > GP_XML and GPNET_XML: the readers, with their questions answered as a user
''' would and the file's tables matched to the log on frmXMLCrossReferences.
''' </summary>
Public Class XmlImportTests
    Implements IDisposable

    ''' <summary>
    ''' The temporary file gets a fresh GUID in its name, so two test class instances never write to
    ''' the same path; Dispose deletes it afterwards.
    ''' </summary>
    Private ReadOnly File As String = Path.Combine(Path.GetTempPath, "XmlImportTests-" & Guid.NewGuid.ToString("N") & ".xml")
    ''' <summary>
    ''' The target well spans 1000 to 1020, the same range the Answering timer types into
    ''' frmEnterDepthRange, so every imported depth falls inside the log.
    ''' </summary>
    Private ReadOnly Target As clsTrackObject = TestWell.Build(1000, 1020)
    ''' <summary>
    ''' Receives the imported header fields; the tests read txtWellName back from it.
    ''' </summary>
    Private ReadOnly TargetHeader As IControlLookUp = New clsGPXHeader

    ''' <summary>
    ''' Runs after each test. Assigning Nothing to a My.Forms default instance disposes it, so the
    ''' next test's import creates new cross-reference and depth-range dialogs instead of reusing
    ''' ones already closed.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' File.Delete raises no error when the file is absent, so a test that failed before saving
        ' still cleans up quietly.
        IO.File.Delete(File)
        With Global.PelleDex.My.MyProject.Forms
            .frmXMLCrossReferences = Nothing
            .frmEnterDepthRange = Nothing
        End With
    End Sub

    ''' <summary>
    ''' Runs Import while a timer answers its dialogs: the depth range 1000-1020, Yes to each
    ''' question, and on frmXMLCrossReferences each listed table picked and given the name Matches
    ''' holds for it, through the list and the combo box.
    ''' </summary>
    Private Sub Answering(ByVal Matches As Dictionary(Of String, String), ByVal Import As Action)
        ' A WinForms timer ticks on this thread's message loop, and a modal ShowDialog keeps that
        ' loop running, so the handler can answer dialogs while Import is blocked inside them.
        Dim Driver As New Timer With {.Interval = 50}
        AddHandler Driver.Tick, Sub()
                                    ' The open forms are copied to a list first, because pressing
                                    ' OK closes a form and changes Application.OpenForms during
                                    ' the loop.
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                        ' Only visible modal forms are answered; the test host and
                                        ' forms already hidden are left alone.
                                        If Not (f.Visible AndAlso f.Modal) Then Continue For
                                        If TypeOf f Is frmXMLCrossReferences Then
                                            Dim x As frmXMLCrossReferences = f
                                            ' Each table is selected before its match is set, so
                                            ' cmbMatchWith applies to that row. IndexOf gives -1
                                            ' for a name missing from the combo box, which clears
                                            ' the selection; tables absent from Matches keep
                                            ' whatever the form chose.
                                            For i As Integer = 0 To x.lstDataMatch.Items.Count - 1
                                                x.lstDataMatch.SelectedIndex = i
                                                ' The key looked up in Matches is the table's root
                                                ' name as it appears in the file, such as TG, PEN or
                                                ' DESCRIPTION_TEXTRECORD.
                                                Dim Root As String = x.lstDataMatch.Items(i).m_TableRootName
                                                If Matches.ContainsKey(Root) Then x.cmbMatchWith.SelectedIndex = x.cmbMatchWith.Items.IndexOf(Matches(Root))
                                            Next
                                            ' OK is pressed only after every row has been visited,
                                            ' so all matches are in place when the form closes.
                                            x.btnOK.PerformClick()
                                        ElseIf TypeOf f Is frmEnterDepthRange Then
                                            Dim r As frmEnterDepthRange = f
                                            ' Typed as text, exactly as a user would enter it.
                                            r.txtStartDepth.Text = "1000"
                                            r.txtStopDepth.Text = "1020"
                                            r.btnOK.PerformClick()
                                        Else
                                            ' Any other modal form is taken to be a question and
                                            ' answered Yes.
                                            f.DialogResult = DialogResult.Yes
                                        End If
                                    Next
                                End Sub
        ' Import runs synchronously on this thread; the timer only ever fires inside its dialogs'
        ' message loops.
        Driver.Start()
        Import()
        ' Disposed straight away so it cannot answer dialogs opened later by other code.
        Driver.Dispose()
    End Sub

    ''' <summary>
    ''' Null slots in AllTrackItems are skipped; First throws if no track has that name, which fails
    ''' the test.
    ''' </summary>
    Private Function Track(ByVal Tracks As clsTrackObject, ByVal Name As String) As clsTrackItem
        Return Tracks.AllTrackItems.First(Function(t) t IsNot Nothing AndAlso t.Name = Name)
    End Function

    ''' <summary>
    ''' Renders labels for depths 0 to 99999, which covers the whole log, and returns them sorted by
    ''' depth as "depth text", for example "1003 SS: lt gy".
    ''' </summary>
    Private Function Texts(ByVal Tracks As clsTrackObject) As String()
        Dim Items() As clsTextItem = CType(Track(Tracks, "Description").Item("objText"), clsTextObject).RenderToLabel(0, 99999)
        Return Items.OrderBy(Function(i) CDbl(i("Depth"))).Select(Function(i) CStr(i("Depth")) & " " & CStr(i("Text"))).ToArray
    End Function

    ' A description wider than its track; its box must hold every wrapped line, not the first alone.
    Private Const LongText As String = "Sandstone, light grey, fine grained, well sorted, calcareous cement, trace pyrite"

    ''' <summary>
    ''' A label taller than two lines of its font can only come from wrapping, so this check fails
    ''' if the box holds just the first line. The failure message reports the actual height.
    ''' </summary>
    Private Sub AssertWrapped(ByVal Track As clsTrackItem)
        Dim Item As clsTextItem = CType(Track.Item("objText"), clsTextObject).RenderToLabel(0, 99999).First(Function(i) CStr(i("Text")) = LongText)
        Assert.True(CInt(Item("Height")) > 2 * CType(Item("Font"), Font).Height, "Height " & CStr(Item("Height")))
    End Sub

    <Fact>
    Public Sub GpXmlFillsHeaderLithologyDepthTextAndTheMatchedCurves()
        ' Covers each GP_XML section: header, lithology ids, a depth field, two description rows
        ' (one with an interval), and gas and penetration tables, each carrying readings,
        ' attributes and a scale.
        Dim Xml = <GP_XML>
                      <GP_Header_Data><GP_Header_Field>txtWellName</GP_Header_Field><GP_Header_Value>XML Test 1</GP_Header_Value></GP_Header_Data>
                      <WELL_DATA><Depth>1002</Depth><Up_lith_ID>3</Up_lith_ID><Lo_lith_ID>5</Lo_lith_ID><Up_Ac1>34</Up_Ac1><Up_Ac2/><Up_Ac3/><Lo_Ac1/><Lo_Ac2/><Lo_Ac3/><Sn_Index/>
                          <Up_Grn_Sz>3</Up_Grn_Sz><Lo_Grn_Sz/><Up_Prcnt_Por>60</Up_Prcnt_Por><Lo_Prcnt_Por>40</Lo_Prcnt_Por><OS_ID>4</OS_ID><Por_Type_ID>1</Por_Type_ID><RND_ID>3</RND_ID><SRT_ID>1</SRT_ID></WELL_DATA>
                      <DEPTH_DATA><DEPTH_DEPTH>1004</DEPTH_DEPTH><DEPTH_FIELD>FRM</DEPTH_FIELD><DEPTH_VALUE>12</DEPTH_VALUE></DEPTH_DATA>
                      <LITHOTEXT_DATA><DEPTH>1003</DEPTH><TEXT>SS: lt gy</TEXT></LITHOTEXT_DATA>
                      <LITHOTEXT_DATA><DEPTH>1010</DEPTH><STARTINTERVAL>1010</STARTINTERVAL><ENDINTERVAL>1012</ENDINTERVAL><TEXT><%= LongText %></TEXT></LITHOTEXT_DATA>
                      <TG><TG_DATA><TG_DEPTH>1001</TG_DEPTH><TG_VALUE>25</TG_VALUE></TG_DATA><TG_DATA><TG_DEPTH>1001.5</TG_DEPTH><TG_VALUE>40</TG_VALUE></TG_DATA>
                          <TG_ATTR_DATA><TG_ATTR_FIELD>Unit</TG_ATTR_FIELD><TG_ATTR_VALUE>units</TG_ATTR_VALUE></TG_ATTR_DATA>
                          <TG_SCALE_DATA><TG_STARTDEPTH>1000</TG_STARTDEPTH><TG_ENDDEPTH>1020</TG_ENDDEPTH><TG_SCALELOW>0</TG_SCALELOW><TG_SCALEHIGH>50</TG_SCALEHIGH></TG_SCALE_DATA></TG>
                      <PEN><PEN_DATA><PEN_DEPTH>1001</PEN_DEPTH><PEN_VALUE>7</PEN_VALUE></PEN_DATA>
                          <PEN_ATTR_DATA><PEN_ATTR_FIELD>Unit</PEN_ATTR_FIELD><PEN_ATTR_VALUE>min/m</PEN_ATTR_VALUE></PEN_ATTR_DATA>
                          <PEN_SCALE_DATA><PEN_STARTDEPTH>1000</PEN_STARTDEPTH><PEN_ENDDEPTH>1020</PEN_ENDDEPTH><PEN_SCALELOW>1</PEN_SCALELOW><PEN_SCALEHIGH>100</PEN_SCALEHIGH></PEN_SCALE_DATA></PEN>
                  </GP_XML>
        Xml.Save(File)
        ' Maps the file's table roots to names in the log: TG fills GAS, PEN fills ROP, and
        ' LITHOTEXT_DATA fills the Description track.
        Dim Matches As New Dictionary(Of String, String) From {{"TG", "GAS"}, {"PEN", "ROP"}, {"LITHOTEXT_DATA", "Description"}}

        Answering(Matches, Sub() ModImportGP_XML.ReadGPXML(File, Target.AllDataCurves, Target.AllTrackItems, TargetHeader))

        Assert.Equal("XML Test 1", TargetHeader.Item("txtWellName"))
        Dim Litho As clsLithoData = TestWell.Curve(Target, "Lithology")(1002)
        ' The numeric ids in WELL_DATA are expected back as names and symbols, checked key by key
        ' in the same order as the first array.
        Assert.Equal({"Sandstone", "ShaleMedium", "mica", "live", "x", "Rounded", "Well"}, {"ULitho", "LLitho", "Uac1", "OS", "POR", "Round", "Sort"}.Select(Function(k) CStr(Litho(k))))
        Assert.Equal(60, CInt(Litho("UPerPor")))
        ' The DEPTH_FIELD and DEPTH_VALUE of one row are stored together as "FRM12" under a key
        ' built from the field name.
        Assert.Equal("FRM12", TestWell.Curve(Target, "Depth Data")(1004)("Depth_FRM"))
        ' The interval row is listed at its DEPTH, 1010.
        Assert.Equal({"1003 SS: lt gy", "1010 " & LongText}, Texts(Target))
        AssertWrapped(Track(Target, "Description"))
        Dim Gas As clsDataCurve = TestWell.Curve(Target, "GAS")
        ' 1002 has no TG_DATA row, so the curve's null value -999.25 must remain there; 1001.5
        ' checks that readings between whole metres survive.
        Assert.Equal({25.0, 40.0, -999.25}, {Gas(1001), Gas(1001.5), Gas(1002)})
        Assert.Equal(50.0, Gas.Scales.ScaleAtDepth(1010).ScaleHigh)
        Assert.Equal(7.0, TestWell.Curve(Target, "ROP")(1001))
        Assert.Equal("min/m", TestWell.Curve(Target, "ROP").CurveAttributes.Item("Unit"))
    End Sub

    <Fact>
    Public Sub GpnetXmlExportedByTheProgramImportsIntoANewWellAsItWas()
        ' The source well is filled through the program's own objects, exported, and then imported
        ' into the empty Target.
        Dim Source As clsTrackObject = TestWell.Build(1000, 1020)
        Dim Header As IControlLookUp = New clsGPXHeader
        Header.Add("txtWellName", "Acme 7")
        For Each c As clsDataCurve In {TestWell.Curve(Source, "GAS"), TestWell.Curve(Source, "ROP")}
            ' What Edit > Curve Attributes stores for a line curve.
            c.CurveAttributes.Item("Unit") = "u"
            c.CurveAttributes.Item("PlotWhich") = 1
            c.CurveAttributes.Item("PlotType") = DataPlotType.Line
            c.CurveAttributes.Item("Color") = Color.Red
            For i As Integer = 0 To 200 Step 3
                ' Mod binds tighter than +, so a value is 2.5 plus i Mod 40: i = 42 writes 4.5 at
                ' 1004.2. Only every third 0.1 m point gets a value.
                c(1000 + i * 0.1) = 2.5 + i Mod 40
            Next
        Next
        Dim Litho As clsDataCurve = TestWell.Curve(Source, "Lithology")
        For d As Double = 1000 To 1019
            ' Sandstone from 1000 to 1009, ShaleMedium from 1010, so the import must keep a change
            ' of lithology within the well.
            ModLithologies.UpdateLithology(Litho(d), d + 0.2, 1, If(d < 1010, "Sandstone", "ShaleMedium"))
            Litho(d)("Round") = "Rounded"
        Next
        TestWell.Curve(Source, "Depth Data")(1005)("Depth_FRM") = "FRM12"
        Dim Text As New clsTextObject
        Track(Source, "Description").Item("objText") = Text
        Dim Item As New clsTextItem
        Item("Text") = LongText
        Item("Depth") = 1003.0
        Text.Add(Item)
        ' What File > Export writes for GPNETXML (Form1.ImportExportAndWits.vb).
        IO.File.WriteAllText(File, "<?xml version='1.0' standalone='yes' ?>" & vbCrLf & "<GPNETXML>" & vbCrLf & Header.ExportXMLRecord(vbTab, "GPNET_Header") & Source.ExportXMLData(vbTab) & "</GPNETXML>" & vbCrLf)
        ' In a GPNETXML export the table roots carry the curve names themselves, and the
        ' description track is exported as DESCRIPTION_TEXTRECORD.
        Dim Matches As New Dictionary(Of String, String) From {{"GAS", "GAS"}, {"ROP", "ROP"}, {"DESCRIPTION_TEXTRECORD", "Description"}}

        Answering(Matches, Sub() ModImportGPNet_XML.ReadGPNETXML(File, Target.AllDataCurves, Target.AllTrackItems, TargetHeader))

        Assert.Equal("Acme 7", TargetHeader.Item("txtWellName"))
        For Each Name As String In {"GAS", "ROP"}
            ' All 201 grid points are compared, including those never set, so empty points must
            ' stay empty after the round trip.
            For i As Integer = 0 To 200
                Assert.Equal(TestWell.Curve(Source, Name)(1000 + i * 0.1), TestWell.Curve(Target, Name)(1000 + i * 0.1))
            Next
            Assert.Equal(DataPlotType.Line, CInt(TestWell.Curve(Target, Name).CurveAttributes.Item("PlotType")))
        Next
        For d As Double = 1000 To 1019
            For Each Field As String In {"ULitho", "LLitho", "Round"}
                ' Concatenating with "" turns a missing source field into an empty string before
                ' it is compared with the imported value.
                Assert.Equal("" & Litho(d)(Field), TestWell.Curve(Target, "Lithology")(d)(Field))
            Next
        Next
        Assert.Equal("FRM12", TestWell.Curve(Target, "Depth Data")(1005)("Depth_FRM"))
        Assert.Equal(Texts(Source), Texts(Target))
        AssertWrapped(Track(Target, "Description"))
    End Sub

    <Fact>
    Public Sub GpAndGpnetXmlReadADecimalGrainSizeAndABlankFontSize()
        Dim Xml = <GP_XML>
                      <WELL_DATA><Depth>1002</Depth><Up_lith_ID>3</Up_lith_ID><Lo_lith_ID/><Up_Ac1/><Up_Ac2/><Up_Ac3/><Lo_Ac1/><Lo_Ac2/><Lo_Ac3/><Sn_Index/>
                          <Up_Grn_Sz>2.6</Up_Grn_Sz><Lo_Grn_Sz/><Up_Prcnt_Por>60.0</Up_Prcnt_Por><Lo_Prcnt_Por/><OS_ID/><Por_Type_ID/><RND_ID/><SRT_ID/></WELL_DATA>
                  </GP_XML>
        Xml.Save(File)
        ' No tables are matched here; only the lithology row is under test.
        Answering(New Dictionary(Of String, String), Sub() ModImportGP_XML.ReadGPXML(File, Target.AllDataCurves, Target.AllTrackItems, TargetHeader))
        Dim Litho As clsDataCurve = TestWell.Curve(Target, "Lithology")
        ' CInt rounds 2.6 to 3, so this assertion passes whether the reader keeps the decimal or
        ' rounds it; what it checks is that a decimal grain size is read at all.
        Assert.Equal({3, 60}, {CInt(Litho(1002)("Ugrnsz")), CInt(Litho(1002)("UPerPor"))})

        ' A GPNETXML export whose grain size and font size were edited by hand.
        Dim Source As clsTrackObject = TestWell.Build(1000, 1020)
        ModLithologies.UpdateLithology(TestWell.Curve(Source, "Lithology")(1004), 1004.2, 1, "Sandstone")
        Dim Text As New clsTextObject
        Track(Source, "Description").Item("objText") = Text
        Dim Item As New clsTextItem
        Item("Text") = "SS: lt gy"
        Item("Depth") = 1003.0
        Text.Add(Item)
        ' [^<]* matches the value up to the closing tag, so every Ugrnsz in the export becomes
        ' 2.6.
        Dim Exported As String = System.Text.RegularExpressions.Regex.Replace(Source.ExportXMLData(vbTab), "<Ugrnsz>[^<]*<", "<Ugrnsz>2.6<")
        ' Each FONTSIZE element is left empty, and this file has no XML declaration.
        IO.File.WriteAllText(File, "<GPNETXML>" & System.Text.RegularExpressions.Regex.Replace(Exported, "<FONTSIZE>[^<]*<", "<FONTSIZE><") & "</GPNETXML>")
        Answering(New Dictionary(Of String, String) From {{"DESCRIPTION_TEXTRECORD", "Description"}}, Sub() ModImportGPNet_XML.ReadGPNETXML(File, Target.AllDataCurves, Target.AllTrackItems, TargetHeader))
        ' Litho is still the Target's Lithology curve from the first half of this test.
        Assert.Equal(3, CInt(Litho(1004)("Ugrnsz")))
        ' The earlier GP_XML file had no description, so this must be the only row.
        Assert.Equal({"1003 SS: lt gy"}, Texts(Target))
    End Sub

    ''' <summary>
    ''' A GP_XML file for File > Batch XML Import with the given header rows, a description and a
    ''' GAS reading for the template's GAS curve.
    ''' </summary>
    Private Function BatchXml(ByVal ParamArray Header() As String) As XElement
        ' Each header argument is "field=value", split on the first '='; called with no arguments,
        ' it writes no header rows at all.
        Return <GP_XML>
                   <%= Header.Select(Function(h) <GP_Header_Data><GP_Header_Field><%= h.Split("="c)(0) %></GP_Header_Field><GP_Header_Value><%= h.Split("="c)(1) %></GP_Header_Value></GP_Header_Data>) %>
                   <LITHOTEXT_DATA><DEPTH>1003</DEPTH><TEXT><%= LongText %></TEXT></LITHOTEXT_DATA>
                   <GAS><GAS_DATA><GAS_DEPTH>1001</GAS_DEPTH><GAS_VALUE>25</GAS_VALUE></GAS_DATA>
                       <GAS_ATTR_DATA><GAS_ATTR_FIELD>PlotThisCurve</GAS_ATTR_FIELD><GAS_ATTR_VALUE>TRUE</GAS_ATTR_VALUE></GAS_ATTR_DATA>
                       <GAS_SCALE_DATA><GAS_STARTDEPTH>1000</GAS_STARTDEPTH><GAS_ENDDEPTH>1020</GAS_ENDDEPTH><GAS_SCALELOW>0</GAS_SCALELOW><GAS_SCALEHIGH>100</GAS_SCALEHIGH></GAS_SCALE_DATA></GAS>
               </GP_XML>
    End Function

    <Fact>
    Public Sub BatchImportWritesABinBesideEachXmlAndLogsAFileMissingAHeaderField()
        ' A subfolder is created so the import must also search below the chosen folder.
        Dim Dir As String = Path.Combine(Path.GetTempPath, "XmlImportTests-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Path.Combine(Dir, "sub"))
        ' Start, end, step and scale appear in every file; nounit.xml has only these.
        Dim Sizing() As String = {"hdrWellStart=1000", "hdrWellEnd=1020", "hdrWellStepSize=1", "hdrWellScale=240"}
        BatchXml(Sizing.Concat({"hdrUnit=meter", "txtWellName=Well A"}).ToArray).Save(Path.Combine(Dir, "a.xml"))
        ' Only b.xml, read after the files above it, has a GAMMA table: the same rows as its GAS.
        Dim B As XElement = BatchXml(Sizing.Concat({"hdrUnit=meter", "txtWellName=Well B"}).ToArray)
        ' Replacing the text "GAS" renames the root and every child tag, GAS_DATA to GAMMA_DATA
        ' and so on, giving b.xml a GAMMA table with the same rows.
        B.Add(XElement.Parse(B.Element("GAS").ToString.Replace("GAS", "GAMMA")))
        B.Save(Path.Combine(Dir, "sub", "b.xml"))
        BatchXml(Sizing).Save(Path.Combine(Dir, "nounit.xml"))
        BatchXml().Save(Path.Combine(Dir, "sub", "noheader.xml"))
        ' The log sits beside the program and grows with every run, so its current length is
        ' recorded and only text added after that point is read.
        Dim Log As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "XMLErrors.txt")
        Dim Logged As Long = If(IO.File.Exists(Log), New FileInfo(Log).Length, 0)

        ModXMLBatchImport.BatchImport(Dir)

        ' a.xml has no GAMMA table, so its GAMMA curve must still hold -999.25 at 1001, while
        ' b.xml's holds 25.
        For Each Well As String() In {({"a.bin", "Well A", "-999.25"}), ({Path.Combine("sub", "b.bin"), "Well B", "25"})}
            Dim Formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter With {.Binder = New clsGPFileChecker}
            Dim Project As clsWellProject
            Using Stream As New FileStream(Path.Combine(Dir, Well(0)), FileMode.Open)
                Project = Formatter.Deserialize(Stream)
            End Using
            Dim Tracks As clsTrackObject = Project.Item("objTrack")
            Assert.Equal(Well(1), CType(Project.Item("objHeader"), IControlLookUp).Item("txtWellName"))
            Assert.Equal(25.0, TestWell.Curve(Tracks, "GAS")(1001))
            Assert.Equal(CDbl(Well(2)), CDbl(TestWell.Curve(Tracks, "GAMMA")(1001)))
            ' In the batch template the description track is called DESCRIPTIONS.
            AssertWrapped(Track(Tracks, "DESCRIPTIONS"))
        Next
        ' Files whose header is incomplete produce no .bin.
        Assert.False(IO.File.Exists(Path.Combine(Dir, "nounit.bin")))
        Assert.False(IO.File.Exists(Path.Combine(Dir, "sub", "noheader.bin")))
        Using Reader As New StreamReader(Log)
            Reader.BaseStream.Seek(Logged, SeekOrigin.Begin)
            ' Any U+FEFF byte-order mark at the start of the new text is removed, then only the
            ' nounit.xml entry at the head of it is checked.
            Assert.StartsWith("File=nounit.xml" & vbCrLf & "Message=Header parameters incomplete" & vbCrLf, Reader.ReadToEnd.TrimStart(ChrW(&HFEFF)))
        End Using
        ' Deleted recursively, which removes the subfolder and the .bin files written there.
        Directory.Delete(Dir, True)
    End Sub
End Class
