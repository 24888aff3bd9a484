''' <summary>
''' Numeric curves and arrows drawn by the log's own bitmap render (clsTrackObject.Paint through
''' clsGraphicOutput) and read back by pixel. TestWell's tracks start at 0.25 in: the GAS track
''' (0 to 100, linear) spans 5.75 to 7.75 in, the ROP track (log, 1 to 100) 7.75 to 9.75 in, and
''' depth 1000 is at the top with 0.25 in per foot, at 96 pixels per inch.
''' </summary>
Public Class RenderTests
    Private Const GAS_LEFT As Double = 5.75

    Private Function Well(ByVal ParamArray Names() As String) As clsTrackObject
        Dim Tracks As clsTrackObject = TestWell.Build(1000, 1030)
        For Each Name As String In Names
            With TestWell.Curve(Tracks, Name).CurveAttributes
                .Item("PlotThisCurve") = True
                .Item("Color") = Color.Red
            End With
        Next
        Return Tracks
    End Function

    Private Sub Fill(ByVal Curve As clsDataCurve, ByVal Value As Double, Optional ByVal FromDepth As Double = 1000, Optional ByVal ToDepth As Double = 1030)
        For d As Double = FromDepth To ToDepth + 0.05 Step 0.1
            Curve.Item(d) = Value
        Next
    End Sub

    Private Function Draw(ByVal Tracks As clsTrackObject) As Bitmap
        Dim Out As New Bitmap(1000, 740)
        Graphics.FromImage(Out).Clear(Color.White)
        Tracks.Paint(Out)
        Return Out
    End Function

    ' The y of a depth, in inches.
    Private Function Y(ByVal Depth As Double) As Double
        Return (Depth - 1000) * 0.25
    End Function

    ' True where the pixel at (x, y) inches, or one either side of it, has the colour.
    Private Function Shows(ByVal Out As Bitmap, ByVal x As Double, ByVal yy As Double, ByVal Colour As Color) As Boolean
        For px As Integer = CInt(x * 96) - 1 To CInt(x * 96) + 1
            If Out.GetPixel(px, CInt(yy * 96)).ToArgb = Colour.ToArgb Then Return True
        Next
        Return False
    End Function

    ' The inches across the row of Depth, from Left to Right, where the colour shows.
    Private Function Where(ByVal Out As Bitmap, ByVal Depth As Double, ByVal Colour As Color, ByVal Left As Double, ByVal Right As Double) As List(Of Double)
        Dim Found As New List(Of Double)
        For px As Integer = CInt(Left * 96) To CInt(Right * 96)
            If Out.GetPixel(px, CInt(Y(Depth) * 96)).ToArgb = Colour.ToArgb Then Found.Add(px / 96)
        Next
        Return Found
    End Function

    Private Function Hit(ByVal Curve As clsDataCurve, ByVal x As Double, ByVal yy As Double) As Boolean
        Dim g As Graphics = Graphics.FromImage(New Bitmap(10, 10))
        g.PageUnit = GraphicsUnit.Inch
        Return Curve.IsCurveSelected(g, x, yy)
    End Function

    <Fact>
    Public Sub CurvesSitAtTheirValuesOnLinearAndLogTracks()
        Dim Tracks As clsTrackObject = Well("GAS", "ROP")
        Dim Rop As clsDataCurve = TestWell.Curve(Tracks, "ROP")
        Rop.CurveAttributes.Item("Color") = Color.Blue
        ' The ROP track made a "2 cycle Log" of 2 in through Edit > Layout's track dialog.
        Dim Dialog As New frmTrackProperties
        Dialog.EditNode = New TreeNode With {.Tag = Rop.Track}
        Dialog.Show()
        Dialog.txtTrackWidth.Text = "2"
        Dialog.cmbTrackType.SelectedIndex = 2
        Dialog.btnOK.PerformClick()
        Fill(TestWell.Curve(Tracks, "GAS"), 33)
        Fill(Rop, 20)

        Dim Out As Bitmap = Draw(Tracks)

        ' 33 of 0..100 over 2 in; 20 is log10(20) = 1.3 cycles of 1 in from the low scale 1.
        Assert.InRange(Where(Out, 1005.5, Color.Red, 5.75, 7.75).Average, 6.38, 6.44)
        Assert.InRange(Where(Out, 1005.5, Color.Blue, 7.75, 9.75).Average, 9.02, 9.08)
        Assert.True(Hit(Rop, 9.05, Y(1005.5)))
        Assert.False(Hit(Rop, 8.9, Y(1005.5)))
    End Sub

    <Fact>
    Public Sub NullValuesBreakTheCurveAndAHiddenCurveIsNeitherDrawnNorHit()
        Dim Tracks As clsTrackObject = Well("GAS")
        Dim Gas As clsDataCurve = TestWell.Curve(Tracks, "GAS")
        Fill(Gas, 33)
        Fill(Gas, -999.25, 1008, 1012)

        Dim Out As Bitmap = Draw(Tracks)

        Assert.True(Shows(Out, 6.41, Y(1005.5), Color.Red))
        Assert.Empty(Where(Out, 1010.5, Color.Red, 5.75, 7.75))
        Assert.True(Shows(Out, 6.41, Y(1015.5), Color.Red))
        Assert.True(Hit(Gas, 6.41, Y(1015.5)))
        Assert.False(Hit(Gas, 6.41, Y(1010.5)))

        Gas.CurveAttributes.Item("PlotThisCurve") = False
        Assert.Empty(Where(Draw(Tracks), 1015.5, Color.Red, 5.75, 7.75))
        Assert.False(Hit(Gas, 6.41, Y(1015.5)))
    End Sub

    <Fact>
    Public Sub BlankDepthSymbolsAsAnImportStoresThemDrawNothing()
        Dim Tracks As clsTrackObject = Well("GAS")
        Fill(TestWell.Curve(Tracks, "GAS"), 33)
        Dim Row As clsDepthData = TestWell.Curve(Tracks, "Depth Data").Item(1005.0)
        Row.Item("Depth_LS") = ""
        Assert.True(Shows(Draw(Tracks), 6.41, Y(1015.5), Color.Red))
        Row.Item("Depth_RS") = ""
        Assert.True(Shows(Draw(Tracks), 6.41, Y(1015.5), Color.Red))
    End Sub

    <Fact>
    Public Sub ValuesKeptAtEveryStepAreJoined()
        Dim Tracks As clsTrackObject = Well("GAS")
        Dim Gas As clsDataCurve = TestWell.Curve(Tracks, "GAS")
        For d As Double = 1000 To 1030
            Gas.Item(d) = 33
        Next
        Assert.True(Shows(Draw(Tracks), 6.41, Y(1005.5), Color.Red))
    End Sub

    <Fact>
    Public Sub WrapBringsValuesPastTheScaleBackFromTheLeftEdge()
        Dim Tracks As clsTrackObject = Well("GAS")
        Dim Gas As clsDataCurve = TestWell.Curve(Tracks, "GAS")
        Fill(Gas, 150)
        Assert.Empty(Where(Draw(Tracks), 1005.5, Color.Red, 5.75, 7.75))

        Gas.CurveAttributes.Item("Wrap") = True
        Dim Out As Bitmap = Draw(Tracks)

        ' 150 is half a track past the right edge, so it shows half way across, hatched to its left.
        Assert.True(Shows(Out, 6.75, Y(1005.5), Color.Red))
        Assert.Empty(Where(Out, 1005.5, Color.Red, 6.8, 7.7))
        ' DataCurveAtMouse also tries a track width to the right of the cursor for wrapped curves.
        Assert.True(Hit(Gas, 6.75 + 2, Y(1005.5)))
    End Sub

    <Fact>
    Public Sub AnnotationBoxSpansItsValuesAndDepths()
        Dim Tracks As clsTrackObject = Well("GAS")
        Dim Gas As clsDataCurve = TestWell.Curve(Tracks, "GAS")
        Fill(Gas, 90)
        Gas.Annotations = New clsAnnotationObject
        Gas.Annotations.Add(New clsAnnotationItem With {.StartDepth = 1015, .EndDepth = 1018, .ValueLow = 20, .ValueHigh = 40, .AnnotationType = AnnotationType.RectAnnotation, .FillColor = Color.Lime})
        Dim Tint As Color = Color.FromArgb(51, 255, 51)
        Assert.Empty(Where(Draw(Tracks), 1016.5, Tint, 5.75, 7.75))

        Gas.CurveAttributes.Item("PlotAnnotation") = True
        Dim Out As Bitmap = Draw(Tracks)

        ' Values 20 to 40 lie 0.4 to 0.8 in across the track.
        Dim Box As List(Of Double) = Where(Out, 1016.5, Tint, 5.75, 7.75)
        Assert.InRange(Box.Min, GAS_LEFT + 0.38, GAS_LEFT + 0.42)
        Assert.InRange(Box.Max, GAS_LEFT + 0.78, GAS_LEFT + 0.82)
        Assert.Empty(Where(Out, 1014.5, Tint, 5.75, 7.75))
        Assert.Empty(Where(Out, 1018.5, Tint, 5.75, 7.75))
    End Sub

    <Fact>
    Public Sub ArrowKeepsItsColourWhenTheColourDialogIsCancelled()
        Dim Props As New frmArrowProperties
        Props.ArrowProperties = New clsArrowItem With {.ArrowColor = Color.Blue}
        Props.Show()
        Dim Cancel As Timer = TestWell.DialogAnswerer(New List(Of String), Sub(f) f.Close())
        Cancel.Start()
        Props.btnColor.PerformClick()
        Cancel.Dispose()
        Dim Colour As Color = Props.ArrowProperties.ArrowColor
        Props.Dispose()

        Assert.Equal(Color.Blue.ToArgb, Colour.ToArgb)
    End Sub

    <Fact>
    Public Sub ArrowIsDrawnBetweenItsEndsAndPickedByItsRegion()
        Dim Tracks As clsTrackObject = Well()
        Dim Track As clsTrackItem = TestWell.Curve(Tracks, "GAS").Track
        Dim Arrow As New clsArrowItem With {.StartDepth = 1004, .StartEdge = 0.2, .EndDepth = 1012, .EndEdge = 0.8, .ArrowColor = Color.Blue}
        Track.AddObject(Arrow)

        Dim Out As Bitmap = Draw(Tracks)
        Dim g As Graphics = Graphics.FromImage(New Bitmap(10, 10))
        g.PageUnit = GraphicsUnit.Inch

        ' Half way: 0.5 of the 2 in track, at depth 1008.
        Assert.True(Shows(Out, GAS_LEFT + 1, Y(1008), Color.Blue))
        Assert.Same(Arrow, Track.ArrowAtMouse(g, GAS_LEFT + 1, Y(1008)))
        Assert.Null(Track.ArrowAtMouse(g, GAS_LEFT + 1, Y(1004)))
    End Sub
End Class
