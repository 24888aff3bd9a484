Imports System.IO
Imports System.Reflection
Imports System.Xml

''' <summary>
''' File > Export and its writers, on a well 1000-1020 (step 1) with lithology, depth events, text
''' and two numeric curves: GAS exported as the maximum of each window, ROP as the mean.
''' </summary>
Public Class ExportTests
    Implements IDisposable

    ''' <summary>
    ''' A folder unique to this test class instance, ending in "/" so file names can be joined to it
    ''' with &amp;.
    ''' </summary>
    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "ExportTests-" & Guid.NewGuid.ToString("N")) & "/"
    ''' <summary>
    ''' Fields and the constructor run again for every test, so each test edits its own well and
    ''' header.
    ''' </summary>
    Private ReadOnly Tracks As clsTrackObject = TestWell.Build(1000, 1020)
    Private ReadOnly Header As IControlLookUp = New clsGPXHeader
    Private ReadOnly Gas As clsDataCurve = TestWell.Curve(Tracks, "GAS")
    Private ReadOnly Rop As clsDataCurve = TestWell.Curve(Tracks, "ROP")
    Private ReadOnly Litho As clsDataCurve = TestWell.Curve(Tracks, "Lithology")

    Public Sub New()
        Directory.CreateDirectory(Dir & "ExportData")
        Directory.CreateDirectory(Dir & "chosen")
        ' Flat pairs of header field name and value, read two at a time below.
        Dim Values As String() = {"txtCompany", "Acme Oil", "txtWellName", "Acme Test 7", "txtUWI", "100/07-12-045-03W5/00",
                                  "txtLocation", "7-12-45-3 W5M", "txtKB", "845.2", "hdrUnit", "Meter", "hdrWellStepSize", "1",
                                  "hdrWellEnd", "1020"}
        For i As Integer = 0 To Values.Length - 1 Step 2
            Header.Add(Values(i), Values(i + 1))
        Next
        ' Lithology, accessories and the other litho fields as the log's own editing code stores them.
        For d As Double = 1000 To 1019
            Dim rec As clsLithoData = Litho.Item(d)
            ' Sets the upper lithology at d + 0.2: sandstone above 1010, shale from 1010 on. The
            ' GEOLOG and LAS3 assertions read this back as the upper half, for example 1010.00 to
            ' 1010.50 'SH'.
            ModLithologies.UpdateLithology(rec, d + 0.2, 1, If(d < 1010, "Sandstone", "ShaleMedium"))
            ' Sets the lower lithology at d + 0.7, which the LAS3 row 1011.00 reads back as "LS
            ' M".
            ModLithologies.UpdateLithology(rec, d + 0.7, 1, "LimestoneMud.")
            ' Mica goes on every record; the export assertions read it back as the "MIC" code and
            ' the accessory columns.
            ModAccessories.UpdateAccessories(rec, 0.1, d + 0.2, 0, 1, 1, "mica")
            rec.Item("Round") = "Rounded"
            rec.Item("OS") = "live"
        Next
        ' A formation name at 1005 for the depth events, read back by the GPNET and XML tests.
        TestWell.Curve(Tracks, "Depth Data").Item(1005).Item("Depth_FRM") = "Cardium"
        Dim Text As New clsTextObject
        For Each t As clsTrackItem In Tracks.AllTrackItems
            ' Only the track named Description gets the text object.
            If t IsNot Nothing AndAlso t.Name = "Description" Then t.Item("objText") = Text
        Next
        Dim Item As New clsTextItem
        Text.Add(Item)
        ' The interval text and the depth are both stored; the exports write each where they need
        ' it.
        Item.Item("Interval") = "[1003.0-1006.0]"
        Item.Item("Text") = "SS: lt gy, f-m gr"
        Item.Item("Depth") = 1003.0
        ' PlotWhich is the only attribute set differently for GAS and ROP. The assertions read GAS
        ' as each window's maximum and ROP as its mean.
        Gas.CurveAttributes.Item("PlotWhich") = 1
        Rop.CurveAttributes.Item("PlotWhich") = 2
        Gas.CurveAttributes.Item("Unit") = "units"
        Rop.CurveAttributes.Item("Unit") = "min/m"
        ' GAS rises 0.5 every tenth of a metre (10.0 at 1000); ROP is read every half metre (3 at 1000).
        For i As Integer = 0 To 200
            Gas.Item(1000 + i * 0.1) = 10 + i * 0.5
            If i Mod 5 = 0 Then Rop.Item(1000 + i * 0.1) = 3 + i \ 5
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Removes the folder and everything the test exported into it.
        Directory.Delete(Dir, True)
    End Sub

    Private Function Curves() As clsDataCurve()
        ' ROP comes before GAS, giving the column order of the export rows, such as "1000.50 4.00
        ' 12.50".
        Return {Rop, Gas}
    End Function

    Private Function TextAt(ByVal Depth As Double) As clsTextItem
        For Each t As clsTrackItem In Tracks.AllTrackItems
            ' Returns the first text item the Description track renders at exactly that depth, or
            ' Nothing if no Description track exists.
            If t IsNot Nothing AndAlso t.Name = "Description" Then Return CType(t.Item("objText"), clsTextObject).RenderToLabel(Depth, Depth)(0)
        Next
        Return Nothing
    End Function

    Private Function Xml(ByVal File As String) As XmlDocument
        Dim doc As New XmlDocument
        doc.Load(Dir & File)
        Return doc
    End Function

    ''' <summary>
    ''' Runs File > Export on a Form1 holding the well, answering each dialog as it comes up with
    ''' Answer, and returns the texts of the message boxes shown (Mono's MessageBoxForm).
    ''' </summary>
    Private Function RunExport(ByVal SavedName As String, ByVal Answer As Action(Of Form)) As List(Of String)
        Dim Shown As New List(Of String)
        Dim frm As New Form1
        Dim Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        frm.Show()
        ' The main form's private log, header and last saved name are set directly, since Export
        ' reads all three.
        GetType(Form1).GetField("AllTracks", Flags).SetValue(frm, Tracks)
        GetType(Form1).GetField("Header", Flags).SetValue(frm, Header)
        GetType(Form1).GetField("m_LastSavedFileName", Flags).SetValue(frm, SavedName)
        Dim Driver As Timer = TestWell.DialogAnswerer(Shown, Answer)
        Driver.Start()
        ' Returns only after the wizard has run; during it the driver answers each dialog.
        frm.ExportToolStripMenuItem.PerformClick()
        Driver.Stop()
        ' Closing the wizard's dialogs gives the main form back; the progress form is hidden at the end.
        Dim Usable As Boolean = frm.Enabled And Not Global.PelleDex.My.MyProject.Forms.FrmProgress.Visible
        frm.Dispose()
        ' Clears the default instances so the next export starts with new wizard pages.
        With Global.PelleDex.My.MyProject.Forms
            .frmExportWizardPage1 = Nothing
            .frmExportWizardPage2 = Nothing
            .frmExportWizardPage3 = Nothing
            .FrmProgress = Nothing
        End With
        ' Asserted after the cleanup, so a failure still leaves no forms behind.
        Assert.True(Usable)
        Return Shown
    End Function

    <Fact>
    Public Sub ExportWizardWritesEachChosenFormatToTheChosenFolderAndToExportData()
        Dim Chosen As String = Dir & "chosen/"
        Dim Done = RunExport(Dir & "acme7.bin",
            Sub(f As Form)
                If TypeOf f Is frmExportWizardPage1 Then
                    Dim p As frmExportWizardPage1 = f
                    ' Every format on the first page is ticked.
                    For i As Integer = 0 To p.chkDatabases.Items.Count - 1
                        p.chkDatabases.SetItemChecked(i, True)
                    Next
                    p.btnNext.PerformClick()
                ElseIf TypeOf f Is frmExportWizardPage2 Then
                    Dim p As frmExportWizardPage2 = f
                    p.chkCurvesToExport.SetItemChecked(0, True)
                    p.chkCurvesToExport.SetItemChecked(1, True)
                    ' Resolution index 1 yields rows every half metre, as the 1000.50 row checked
                    ' below shows.
                    p.cmbResolution.SelectedIndex = 1
                    p.Button1.PerformClick()
                ElseIf TypeOf f Is frmExportWizardPage3 Then
                    Dim p As frmExportWizardPage3 = f
                    p.txtFilePath.Text = Chosen
                    p.btnOK.PerformClick()
                End If
            End Sub)
        ' The only message box shown must be "Done".
        Assert.Equal({"Done"}, Done)
        Dim Names As String() = {"acme7_Synopsis.rtf", "acme7.LAS", "acme7.LAS3", "acme7.XML", "acme7_Well.gasc", "acme7_Well.dat",
                                 "acme7_log120.xml", "acme7_MudLog120.xml", "acme7_log131.xml", "acme7_MudLog131.xml", "acme7.GXML"}
        For Each Name As String In Names
            Assert.True(File.Exists(Chosen & Name), Name)
            ' Each file in the chosen folder must be identical to its copy in ExportData.
            Assert.Equal(File.ReadAllText(Chosen & Name), File.ReadAllText(Dir & "ExportData/" & Name))
        Next
        ' No files beyond the eleven listed may appear in the chosen folder.
        Assert.Equal(Names.Length, Directory.GetFiles(Chosen).Length)
        ' The 1000.50 row holds ROP 4.00 and GAS's maximum of 1000.1 to 1000.5, 12.50.
        Assert.Contains("1000.50           4.00       12.50", File.ReadAllText(Chosen & "acme7.LAS"))
    End Sub

    <Fact>
    Public Sub ExportToAChosenFolderTypedWithASpaceWritesThere()
        Dim Done = RunExport(Dir & "acme7.bin",
            Sub(f As Form)
                If TypeOf f Is frmExportWizardPage1 Then
                    Dim p As frmExportWizardPage1 = f
                    p.chkDatabases.SetItemChecked(p.chkDatabases.Items.IndexOf("LAS 2.0"), True)
                    p.btnNext.PerformClick()
                ElseIf TypeOf f Is frmExportWizardPage2 Then
                    Dim p As frmExportWizardPage2 = f
                    p.chkCurvesToExport.SetItemChecked(0, True)
                    p.Button1.PerformClick()
                ElseIf TypeOf f Is frmExportWizardPage3 Then
                    Dim p As frmExportWizardPage3 = f
                    ' A leading space before the folder must not stop the export from writing
                    ' there.
                    p.txtFilePath.Text = " " & Dir & "chosen/"
                    p.btnOK.PerformClick()
                End If
            End Sub)
        Assert.Equal({"Done"}, Done)
        Assert.True(File.Exists(Dir & "chosen/acme7.LAS"))
    End Sub

    <Fact>
    Public Sub ExportOfAWellNeverSavedIsRefusedBeforeTheWizard()
        Dim Pages As New List(Of Form)
        ' An empty saved name stands for a well never saved. Every dialog passed to Answer is
        ' collected, so Pages shows whether the wizard opened.
        Dim Refused = RunExport("", Sub(f As Form) Pages.Add(f))
        Assert.Equal({"Open or Create and save a well first."}, Refused)
        Assert.Empty(Pages)
    End Sub

    <Fact>
    Public Sub SynopsisHoldsTheHeaderWithBoldHeadingsInBothFolders()
        ' The folder is passed without its trailing "/", and the synopsis is written to both
        ' ExportData and the chosen folder.
        ModExportSynopsis.ExportSynopsis(Dir.TrimEnd("/"c), Header, "acme7", Dir & "chosen")
        Dim Rtf As String = File.ReadAllText(Dir & "chosen/acme7_Synopsis.rtf")
        Assert.Equal(Rtf, File.ReadAllText(Dir & "ExportData/acme7_Synopsis.rtf"))
        ' \b and \b0 are the RTF bold on and off around the heading.
        Assert.Contains("\b OPERATOR\b0                 Acme Oil", Rtf)
        Assert.Contains("100/07-12-045-03W5/00", Rtf)
        Assert.Contains("K.B. 845.2m", Rtf)
        Assert.Contains("1020m", Rtf)
    End Sub

    <Fact>
    Public Sub SynopsisPutsTheAfeNumberBesideItsLabel()
        Header.Add("txtAFE", "AFE-2291")
        ' An empty chosen folder is passed, so only the ExportData copy is read.
        ModExportSynopsis.ExportSynopsis(Dir.TrimEnd("/"c), Header, "acme7", "")
        Assert.Contains("AFE NUMBER\b0               AFE-2291", File.ReadAllText(Dir & "ExportData/acme7_Synopsis.rtf"))
    End Sub

    <Fact>
    Public Sub LasRowsFollowThePointsPerIntervalAndLas3AddsLithologyAndText()
        ModExportLAS.LAS3 = False
        ' Two points per interval on a step of 1 gives the 0.50 STEP line and half-metre rows.
        Dim Las As String = CreateLASHeader(Header, Curves, 2) & CreateLASData(Header, Curves, 2)
        Assert.Contains("STEP.Meter              0.50", Las)
        Assert.Contains("WELL.                        Acme Test 7:WELLNAME", Las)
        ' Row 1001.50 reads 1001.1-1001.5: ROP has one reading there (6), GAS its maximum (17.50).
        Assert.Contains("1001.50           6.00       17.50" & vbCrLf & "1002.00           7.00       20.00", Las)
        ' One point per interval averages ROP over the whole step: (4 + 5) / 2 at 1001.
        Assert.Contains("1001.00           4.50       15.00" & vbCrLf & "1002.00", CreateLASData(Header, Curves, 1))
        ' LAS3 and LASProject are shared module state; they are reset at the end so other tests
        ' see the defaults.
        ModExportLAS.LAS3 = True
        ModExportLAS.LASProject = Tracks
        Dim Las3 As String = CreateLAS3Header(Header, Curves, 2) & CreateLASData(Header, Curves, 2)
        ' 1003.50 carries the upper half of record 1003, 1011.00 the lower half of record 1010.
        Assert.Matches("1003.50" & vbTab & "10.00" & vbTab & "27.50" & vbTab & """SS""" & vbTab & """MIC""[^\r]*""SS: lt gy, f-m gr""", Las3)
        ' The 1011.00 row reads 1010.6 to 1011.0. ROP has only 25 there (i = 110) and GAS's
        ' maximum is 65.
        Assert.Contains("1011.00" & vbTab & "25.00" & vbTab & "65.00" & vbTab & """LS M""", Las3)
        ModExportLAS.LAS3 = False
        ModExportLAS.LASProject = Nothing
    End Sub

    <Fact>
    Public Sub Las3TakesTwelveTextTracksAndKeepsALineFeedInsideItsRow()
        ' The eleven new text tracks are laid out from 12 in. With Description they make twelve
        ' text tracks.
        Dim Left As Double = 12
        For k As Integer = 1 To 11
            TestWell.AddTrack(Tracks, "Notes" & k, New clsDrawTextColumn, 2, 10, Left)
        Next
        ' A line feed inside the text must not split the LAS3 row.
        TextAt(1003.0).Item("Text") = "SS: lt gy" & vbLf & "f-m gr"
        ModExportLAS.LAS3 = True
        ModExportLAS.LASProject = Tracks
        Dim Las3 As String = CreateLAS3Header(Header, Curves, 2) & CreateLASData(Header, Curves, 2)
        ModExportLAS.LAS3 = False
        ModExportLAS.LASProject = Nothing
        Assert.Contains("NOTES11TXT.", Las3)
        ' The line feed appears as the two characters backslash and r, and the row runs on to the
        ' next row, 1004.00.
        Assert.Matches("1003.50" & vbTab & "[^\r\n]*""SS: lt gy\\rf-m gr""[^\r\n]*\r\n1004.00", Las3)
    End Sub

    <Fact>
    Public Sub XmlHoldsCurveRowsLithologyCodesAndText()
        Dim doc As New XmlDocument
        doc.LoadXml(ExportXML(Tracks, Header, Curves, 2))
        ' The root element is named after the UWI, with its "/" written as "_".
        Assert.Equal("GPNET_100_07-12-045-03W5_00", doc.DocumentElement.Name)
        ' Half-metre rows from 1000.00 to 1020.00 make 41 GAS records.
        Assert.Equal(41, doc.SelectNodes("//GAS_RECORD").Count)
        Assert.Equal("12.50", doc.SelectSingleNode("//GAS_RECORD[DEPTH='1000.50']/DATA").InnerText)
        Assert.Equal("4.00", doc.SelectSingleNode("//ROP_RECORD[DEPTH='1000.50']/DATA").InnerText)
        Dim Rec As XmlNode = doc.SelectSingleNode("//LITHO_RECORD[DEPTH='1012.00']")
        ' Record 1012 is in the shale run; the assertion fixes the codes written for its upper and
        ' lower lithology and first accessory.
        Assert.Equal({"5", "20", "34"}, {Rec("ULITHO").InnerText, Rec("LLITHO").InnerText, Rec("UAC1").InnerText})
        Assert.Equal("SS: lt gy, f-m gr", doc.SelectSingleNode("//DESCRIPTION_TEXT_RECORD[DEPTH='1003.00']/TEXT").InnerText)
    End Sub

    <Fact>
    Public Sub XmlExportsReadBackNamesAndTextsHoldingBracketsAndAmpersands()
        ' Spaces and brackets in a curve name become "_" in element names, so "GAS (C1-C5)" gives
        ' "GAS__C1-C5__RECORD".
        Gas.DataName = "GAS (C1-C5)"
        Gas.CurveAttributes.Item("Label") = "C1&C5"
        Header.Add("txtCompany", "Smith & Sons")
        TestWell.Curve(Tracks, "Depth Data").Item(1005).Item("Depth_FRM") = "Belly River & Milk River"
        Dim Description As clsTrackItem = Tracks.AllTrackItems.First(Function(t) t IsNot Nothing AndAlso t.Name = "Description")
        ' Item "1" is the one text item the constructor added.
        CType(Description.Item("objText"), clsTextObject).ItemByKey("1").Item("Text") = "SS & SH, <5% cement"
        Dim doc As New XmlDocument
        doc.LoadXml(ExportXML(Tracks, Header, Curves, 2))
        Assert.Equal(41, doc.SelectNodes("//GAS__C1-C5__RECORD").Count)
        Assert.Equal("SS & SH, <5% cement", doc.SelectSingleNode("//DESCRIPTION_TEXT_RECORD/TEXT").InnerText)
        doc.LoadXml("<GPNETXML>" & Header.ExportXMLRecord(vbTab, "GPNET_Header") & Tracks.ExportXMLData(vbTab) & "</GPNETXML>")
        Assert.Equal("Smith & Sons", doc.SelectSingleNode("//GPNET_Header_Data[GPNET_Header_Field='txtCompany']/GPNET_Header_Value").InnerText)
        Assert.Equal("C1&C5", doc.SelectSingleNode("//GAS__C1-C5__ATTR_DATA[GAS__C1-C5__ATTR_FIELD='Label']/GAS__C1-C5__ATTR_VALUE").InnerText)
        Assert.Equal("Belly River & Milk River", doc.SelectSingleNode("//DEPTH_DATA[DEPTH_DEPTH='1005']/DEPTH_VALUE").InnerText)
        ' The GPNET writer stores "&" in text as "and", while ExportXML at 702 keeps it.
        Assert.Equal("SS and SH, <5% cement", doc.SelectSingleNode("//DESCRIPTION_TEXTRECORD/Text").InnerText)
        Assert.True(CreateWITSML120(Tracks, Header, Curves, 2, Dir & "w", Dir & "ExportData/w"))
        Assert.True(CreateWITSML131(Tracks, Header, Curves, 2, Dir & "w", Dir & "ExportData/w"))
        For Each Version As String In {"120", "131"}
            Assert.Equal("Smith & Sons", Xml("w_log" & Version & ".xml").GetElementsByTagName("serviceCompany")(0).InnerText)
            ' With ROP and GAS exported, the assertion expects GAS's label at the third mnemonic.
            Assert.Equal("C1&C5", Xml("w_log" & Version & ".xml").GetElementsByTagName("mnemonic")(2).InnerText)
            Assert.Equal("SS & SH, <5% cement", Xml("w_MudLog" & Version & ".xml").GetElementsByTagName("description")(0).InnerText)
        Next
    End Sub

    <Fact>
    Public Sub XmlExportOfALogWhollyBelow30000IsWritten()
        ' Every row lies beyond 30000, and a single GAS table must still be written.
        Dim Deep As clsTrackObject = TestWell.Build(30010, 30020)
        Dim doc As New XmlDocument
        doc.LoadXml(ExportXML(Deep, Header, {TestWell.Curve(Deep, "GAS")}, 2))
        Assert.Equal(1, doc.SelectNodes("//GAS_TABLE").Count)
    End Sub

    <Fact>
    Public Sub GeologAsciiAndDatHoldTheWellAndADatExportStartsAfresh()
        ExportGEOLOGAscii("UWI-1", "7-12-45-3 W5M", Dir & "a_", Dir & "ExportData/a_", Litho, Curves, Tracks.AllTrackItems, 1, 2)
        Dim Gasc As String = File.ReadAllText(Dir & "a_Well.gasc")
        Assert.Contains("HOLE = 7-12-45-3 W5M", Gasc)
        ' Record 1010's upper half is shale, written as the run from 1010.00 to 1010.50.
        Assert.Contains("1010.00  1010.50 'SH' ", Gasc)
        ' The GAS rows are the half-metre maxima, for example 12.50 at 1000.50.
        Assert.Contains("1000.50  12.50" & Environment.NewLine & "1001.00  15.00", Gasc)
        Assert.Contains("1003.0  1006.0  'SS: lt gy, f-m gr'", Gasc)
        ' A core whose To box is left empty is skipped, and the rest of the file is written.
        Header.Add("txtCoreFrom1", "1005") : Header.Add("txtCoreTo1", "1008")
        ' Core 2 has a From depth but an empty To.
        Header.Add("txtCoreFrom2", "1012") : Header.Add("txtCoreTo2", "")
        ExportGeologDAT(Dir & "d_", Dir & "ExportData/d_", Header, Litho, Curves, Tracks.AllTrackItems, 1, 2)
        Dim Dat As String = File.ReadAllText(Dir & "ExportData/d_Well.dat")
        Assert.Matches("1005.00   CHOICE_DATUM   4428 +1005.00 +1008.00   2801", Dat)
        Assert.DoesNotContain("   1012.00   CHOICE_DATUM   4428", Dat)
        Assert.Contains("HEADER_DATUM       TEXT   Well name           Acme Test 7", Dat)
        Assert.Contains("   1001.50   CURVE_DATUM   440101      1001.50            17.50", Dat)
        ' A second export starts its lithology runs at the top again: the run still open at the
        ' end of the first belongs to that export only.
        ExportGeologDAT(Dir & "d_", Dir & "ExportData/d_", Header, Litho, Curves, Tracks.AllTrackItems, 1, 2)
        Assert.Matches("4408   Lithology RANGE[^\r\n]*" & Environment.NewLine & "   1000.00   CHOICE_DATUM   4408      1000.00   1000.50   1218" & Environment.NewLine, File.ReadAllText(Dir & "d_Well.dat"))
    End Sub

    <Fact>
    Public Sub GeologAsciiClosesAccessoriesAtTheBottomAndKeepsEachRowOnOneLine()
        ' Record 1020 gets its first accessory, which the bottom row must close at 1021.00.
        ModAccessories.UpdateAccessories(Litho.Item(1020.0), 0.1, 1020.2, 0, 1, 1, "mica")
        ' An empty Sort field must be written as '' while the other fields are kept.
        Litho.Item(1000.0).Item("Sort") = ""
        TextAt(1003.0).Item("Text") = "SS: lt gy" & vbLf & "f-m gr"
        ExportGEOLOGAscii("UWI-1", "7-12-45-3 W5M", Dir & "a_", Dir & "ExportData/a_", Litho, Curves, Tracks.AllTrackItems, 1, 2)
        Dim Gasc As String = File.ReadAllText(Dir & "a_Well.gasc")
        Assert.Contains("1020.00  1021.00 'M' 12.5", Gasc)
        Assert.Contains("1000.00  1000.50 'SS' -  'R' '' 'G' -", Gasc)
        ' The line feed is written as the two characters backslash and n, so the row stays on one
        ' line.
        Assert.Contains("1003.0  1006.0  'SS: lt gy\nf-m gr'", Gasc)
        ' Siliceous and silty accessories take the codes the Mineral track header names them by.
        ModAccessories.UpdateAccessories(Litho.Item(1001.0), 0.1, 1001.2, 0, 1, 1, "sil")
        ModAccessories.UpdateAccessories(Litho.Item(1002.0), 0.1, 1002.2, 0, 1, 1, "slty")
        ExportGeologDAT(Dir & "d_", Dir & "ExportData/d_", Header, Litho, Curves, Tracks.AllTrackItems, 1, 2)
        Dim Dat As String = File.ReadAllText(Dir & "d_Well.dat")
        Assert.Contains("SS: lt gy\nf-m gr", Dat)
        ' The assertion fixes the code written for the siliceous accessory on record 1001.
        Assert.Matches("1001.00   CHOICE_DATUM   4411   [^\r\n]*1626", Dat)
        Assert.Matches("1002.00   CHOICE_DATUM   4411   [^\r\n]*1625", Dat)
    End Sub

    <Fact>
    Public Sub WitsmlLogsAndMudLogsHoldCurvesAndLithology()
        Assert.True(CreateWITSML120(Tracks, Header, Curves, 2, Dir & "w", Dir & "ExportData/w"))
        Assert.True(CreateWITSML131(Tracks, Header, Curves, 2, Dir & "w", Dir & "ExportData/w"))
        For Each Version As String In {"120", "131"}
            Dim Log As XmlDocument = Xml("w_log" & Version & ".xml")
            Dim Rows As XmlNodeList = Log.GetElementsByTagName("data")
            ' Both logs hold the 40 rows from 1000.50 to 1020.00, starting from the first full
            ' window. The XML export also counts a 1000.00 row.
            Assert.Equal(40, Rows.Count)
            Assert.Equal("1000.50,4.00,12.50", Rows(0).InnerText)
            Assert.Equal(3, Log.GetElementsByTagName("logCurveInfo").Count)
            Dim Mud As XmlDocument = Xml("w_MudLog" & Version & ".xml")
            Assert.Equal("Acme Test 7", Mud.GetElementsByTagName("nameWell")(0).InnerText)
            ' Twenty records each split into an upper and a lower interval, giving 40 intervals.
            Assert.Equal(40, Mud.GetElementsByTagName("geologyInterval").Count)
            ' The first record's upper and lower halves come first.
            Assert.Equal({"sandstone", "limestone"}, {Mud.GetElementsByTagName("codeLith")(0).InnerText, Mud.GetElementsByTagName("codeLith")(1).InnerText})
            Assert.Equal("SS: lt gy, f-m gr", Mud.GetElementsByTagName("description")(0).InnerText)
        Next
    End Sub

    <Fact>
    Public Sub WitsmlOfALogWithoutLithologyInADecimalCommaLocaleIsWritten()
        ' The whole log is made and exported with a decimal comma; the rows keep points, as the
        ' comma parts their values.
        Dim Culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' The log is built and exported under this culture, as set here.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            ' A log with just one numeric track and no lithology curve.
            Dim NoLitho As New clsTrackObject
            NoLitho.StepSize = 1
            Dim Gas As clsDataCurve = TestWell.AddNumericCurve(TestWell.AddTrack(NoLitho, "Gas", New clsDrawLinear, 2, 10, 0.25), "GAS", 0, 100, 1000, 1020)
            Gas.CurveAttributes.Item("PlotWhich") = 1
            Gas.Item(1001.0) = 12.5
            Assert.True(CreateWITSML120(NoLitho, Header, {Gas}, 1, Dir & "n", Dir & "ExportData/n"))
            Assert.True(CreateWITSML131(NoLitho, Header, {Gas}, 1, Dir & "n", Dir & "ExportData/n"))
        Finally
            ' The culture is restored even when an export throws.
            Threading.Thread.CurrentThread.CurrentCulture = Culture
        End Try
        For Each Version As String In {"120", "131"}
            ' The depth and value keep a decimal point, and a comma separates them.
            Assert.Equal("1001.00,12.50", Xml("n_log" & Version & ".xml").GetElementsByTagName("data")(0).InnerText)
            ' Without lithology the mud log is written with no intervals.
            Assert.Equal(0, Xml("n_MudLog" & Version & ".xml").GetElementsByTagName("geologyInterval").Count)
        Next
    End Sub

    <Fact>
    Public Sub GpnetXmlHoldsHeaderCurvesDepthsTextAndLithology()
        Dim doc As New XmlDocument
        doc.LoadXml("<GPNETXML>" & Header.ExportXMLRecord(vbTab, "GPNET_Header") & Tracks.ExportXMLData(vbTab) & "</GPNETXML>")
        Assert.Equal("Acme Test 7", doc.SelectSingleNode("//GPNET_Header_Data[GPNET_Header_Field='txtWellName']/GPNET_Header_Value").InnerText)
        ' GPNET writes depths and values in their shortest form, such as 1000.5 and 12.5, unlike
        ' the two-decimal exports.
        Assert.Equal("12.5", doc.SelectSingleNode("//GAS_RECORD[GAS_DEPTH='1000.5']/GAS_VALUE").InnerText)
        ' ROP was set on each half metre, which gives 41 records.
        Assert.Equal(41, doc.SelectNodes("//ROP_RECORD").Count)
        Assert.Equal("Cardium", doc.SelectSingleNode("//DEPTH_DATA[DEPTH_DEPTH='1005']/DEPTH_VALUE").InnerText)
        Assert.Equal("[1003.0-1006.0]", doc.SelectSingleNode("//DESCRIPTION_TEXTRECORD/Interval").InnerText)
        ' Lithology is stored by the name the editing code used, not by a code.
        Assert.Equal("ShaleMedium", doc.SelectSingleNode("//LITHORECORD[DEPTH='1012.00']/ULitho").InnerText)
    End Sub
End Class
