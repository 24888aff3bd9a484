Imports System.Drawing.Printing
Imports System.IO
Imports System.Reflection

''' <summary>
''' File > Print on a saved well 1000-1100 m (TestWell), answered in frmPrintOptions, with the pages
''' drawn by Form1's own PrintPage into 8.5 x 11 in bitmaps at 100 dpi standing in for the printer.
''' </summary>
Public Class PrintTests
    Implements IDisposable

    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "PrintTests-" & Guid.NewGuid.ToString("N")) & "/"
    Private Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    Public Sub New()
        Directory.CreateDirectory(Dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Dir, True)
    End Sub

    ''' <summary>
    ''' Runs File > Print on a Form1 holding the well: Answer fills the print options before Print is
    ''' pressed. Returns the pages, or Nothing when the print never reached its options.
    ''' </summary>
    Private Function Print(ByVal SavedName As String, ByVal Answer As Action(Of frmPrintOptions)) As List(Of Bitmap)
        Dim frm As New Form1
        frm.Show()
        Dim Header As IControlLookUp = New clsGPXHeader
        Header.Add("txtWellName", "Acme Test 7")
        Header.Add("hdrUnit", "meter")
        Dim Tracks As clsTrackObject = TestWell.Build(1000, 1100)
        For Each Name As String In {"GAS", "ROP"}
            With TestWell.Curve(Tracks, Name).CurveAttributes
                .Item("Unit") = "u"
                .Item("PlotThisCurve") = True
                .Item("Color") = Color.Red
            End With
        Next
        For d As Double = 1000 To 1100 Step 0.1
            TestWell.Curve(Tracks, "GAS").Item(d) = 50
        Next
        ' Shown once, as an open well is on screen: the legends take their columns from the drawing.
        Tracks.Paint(New Bitmap(1000, 740))
        GetType(Form1).GetField("AllTracks", Flags).SetValue(frm, Tracks)
        GetType(Form1).GetField("Header", Flags).SetValue(frm, Header)
        GetType(Form1).GetField("m_LastSavedFileName", Flags).SetValue(frm, SavedName)
        GetType(Form1).GetField("MyPrinterSettings", Flags).SetValue(frm, New PrinterSettings)
        Dim Asked As Boolean = False
        Dim Driver As New Timer With {.Interval = 50}
        AddHandler Driver.Tick, Sub()
                                    Dim Options As frmPrintOptions = Global.PelleDex.My.MyProject.Forms.frmPrintOptions
                                    If Options.Visible Then
                                        Asked = True
                                        Options.chkHeader.Checked = True
                                        Options.chkLog.Checked = True
                                        Answer(Options)
                                        Options.btnPrint.PerformClick()
                                    End If
                                End Sub
        Driver.Start()
        ' File > Print checks the name, then sets up the print and hands the document to a
        ' BackgroundWorker; here the pages are asked for by this test instead.
        If SavedName = "" Then
            frm.PrintToolStripMenuItem.PerformClick()
        Else
            GetType(Form1).GetMethod("PrintingSetupOK", Flags).Invoke(frm, Nothing)
        End If
        Driver.Stop()
        Dim Pages As New List(Of Bitmap)
        Dim PrintPage As MethodInfo = GetType(Form1).GetMethod("GPPrintDocument_PrintPage", Flags)
        Dim More As Boolean = Asked
        While More And Pages.Count < 20
            Dim Page As New Bitmap(850, 1100)
            Page.SetResolution(100, 100)
            Dim g As Graphics = Graphics.FromImage(Page)
            g.Clear(Color.White)
            Dim e As New PrintPageEventArgs(g, New Rectangle(100, 100, 650, 900), New Rectangle(0, 0, 850, 1100), Nothing)
            PrintPage.Invoke(frm, {Nothing, e})
            g.Dispose()
            Pages.Add(Page)
            More = e.HasMorePages
        End While
        frm.Dispose()
        Global.PelleDex.My.MyProject.Forms.frmPrintOptions = Nothing
        Return If(Asked, Pages, Nothing)
    End Function

    ' True where any pixel of the area (inches) has the colour.
    Private Function Shows(ByVal Page As Bitmap, ByVal Left As Double, ByVal Top As Double, ByVal Right As Double, ByVal Bottom As Double, ByVal Colour As Color) As Boolean
        For x As Integer = CInt(Left * 100) To CInt(Right * 100)
            For y As Integer = CInt(Top * 100) To CInt(Bottom * 100)
                If Page.GetPixel(x, y).ToArgb = Colour.ToArgb Then Return True
            Next
        Next
        Return False
    End Function

    <Fact>
    Public Sub HeaderPagesThenLogPagesAtThePrintScale()
        Dim Pages = Print(Dir & "well.bin", Sub(o)
                                                o.CmbClientLogos.Text = "Client.png"
                                                o.cmbScales.Text = "1:240"
                                            End Sub)
        ' The narrow header and its legends fill two pages; 100 m at 1:240 (0.164 in a metre) take
        ' two more.
        Assert.Equal(4, Pages.Count)
        ' The client logo, listed from ClientLogos beside the program, sits at the header's top right.
        Assert.True(Shows(Pages(0), 5.5, 0.2, 7.8, 1.0, Color.FromArgb(0, 0, 128)))
        ' GAS, 50 of 0..100, is drawn down the middle of its track (5.75 to 7.75 in) on both log pages.
        Assert.True(Shows(Pages(2), 6.7, 5, 6.8, 5.1, Color.Red))
        Assert.True(Shows(Pages(3), 6.7, 1, 6.8, 1.1, Color.Red))

        ' At 1:1200 the log takes a fifth of the height and fits on the last header page.
        Assert.Equal(3, Print(Dir & "well.bin", Sub(o) o.cmbScales.Text = "1:1200").Count)
    End Sub

    <Fact>
    Public Sub AScaleTypedWithoutTheRatioPrintsAtThatScale()
        ' As "1:1200", the log fits on the last header page.
        Assert.Equal(3, Print(Dir & "well.bin", Sub(o) o.cmbScales.Text = "1200").Count)
    End Sub

    <Fact>
    Public Sub CreateTiffWritesEachPageBesideTheWell()
        Dim Pages = Print(Dir & "well.bin", Sub(o) o.chkCreateTiff.Checked = True)
        For i As Integer = 1 To Pages.Count
            Using Tiff As Image = Image.FromFile(Dir & "well.bin_image" & i & ".tif")
                Assert.Equal(850, Tiff.Width)
            End Using
        Next
        Assert.Equal(Pages.Count, Directory.GetFiles(Dir, "*.tif").Length)
    End Sub

    <Fact>
    Public Sub TextKeepsItsSizeOnAPrinterPageOf300Dpi()
        Dim Widths As New List(Of Double)
        For Each Dpi As Integer In {100, 300}
            Dim Page As New Bitmap(4 * Dpi, Dpi)
            Page.SetResolution(Dpi, Dpi)
            Dim Canvas As New clsGraphicOutput(Graphics.FromImage(Page))
            Canvas.Clear(Color.White)
            Canvas.DrawingUnits = GraphicsUnit.Inch
            Canvas.PenColor = Color.Black
            Canvas.DrawString(0, 0, 4, 1, "MMMM", 36)
            Dim Right As Integer = 0
            For x As Integer = 0 To Page.Width - 1
                For y As Integer = 0 To Page.Height - 1 Step 2
                    If Page.GetPixel(x, y).R < 128 Then Right = x
                Next
            Next
            Widths.Add(Right / Dpi)
        Next
        Assert.InRange(Widths(1), Widths(0) - 0.1, Widths(0) + 0.1)
    End Sub

    ' Where the header ends, printed whole on one long page with the given "key=value" fields.
    Private Function HeaderEnd(ByVal Layout As clsTypePrintedHeader, ByVal ParamArray Fields() As String) As Double
        Dim Header As IControlLookUp = New clsGPXHeader
        For Each Field As String In {"Rndr_Scale=100", "Rndr_Trans_X=0", "Rndr_Trans_Y=0", "hdrUnit=meter"}.Concat(Fields)
            Header.Add(Field.Split("="c)(0), Field.Split("="c)(1))
        Next
        Dim Page As New Bitmap(850, 5000)
        Page.SetResolution(100, 100)
        Using g As Graphics = Graphics.FromImage(Page)
            Layout.PrintHeader(Nothing, Nothing, Header, New clsGraphicOutput(g))
        End Using
        Return CDbl(Header.Item("Hrd_LastY"))
    End Function

    <Fact>
    Public Sub AnElevationLeftAloneOnItsRowStillTakesTheRow()
        For Each Layout As clsTypePrintedHeader In {New clsPrintNarrowHeader, New clsPrintWideHeader}
            ' G.L. and K.B.-CSG share a row; with K.B.-CSG blank, RT goes alone on the second row.
            Assert.Equal(HeaderEnd(Layout, "txtGL=812", "txtKBCSG=4"), HeaderEnd(Layout, "txtGL=812"))
            Assert.Equal(HeaderEnd(Layout, "txtGL=812", "txtKBCSG=4", "txtKB=816", "txtRT=5"), HeaderEnd(Layout, "txtGL=812", "txtKB=816", "txtRT=5"))
        Next
    End Sub

    <Fact>
    Public Sub AWellNeverSavedIsNotPrinted()
        Assert.Null(Print("", Sub(o)
                              End Sub))
    End Sub
End Class
