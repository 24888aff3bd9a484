''' <summary>
''' Shorthand conversions of ModShorthandFunctions with the shipped GP.dic and cnv.dic, as Connect to
''' Voice, Spell check Shorthand and Expand sample descriptions use them.
''' </summary>
Public Class ShorthandTests
    ''' <summary>
    ''' xUnit makes a new instance for each test, so every test starts from its own 1000 to 1020
    ''' log; the text track is the first one with FixedTextBoxWidth set.
    ''' </summary>
    Private ReadOnly Tracks As clsTrackObject = TestWell.Build(1000, 1020)
    Private ReadOnly TextTrack As clsTrackItem = Tracks.AllTrackItems.First(Function(t) t IsNot Nothing AndAlso t.FixedTextBoxWidth)

    Public Sub New()
        ' The conversions checked below write into the lithology curve and the text track passed
        ' here, which is where each test looks for its results.
        InitGPData(TestWell.Curve(Tracks, "Lithology"), TextTrack)
    End Sub

    Private Function TextItems() As clsTextObject
        Return CType(TextTrack.Item("objText"), clsTextObject)
    End Function

    ''' <summary>
    ''' Gives the dictionary forms a description at depth 1000, with the same bracketed interval
    ''' prefix that ExtractDepthRange puts in front of its output.
    ''' </summary>
    Private Function AddText(ByVal Text As String) As clsTextItem
        Dim Item As New clsTextItem
        Item.Item("Depth") = 1000.0
        Item.Item("Interval") = "[1000-1010] "
        Item.Item("Text") = Text
        TextItems.Add(Item)
        Return Item
    End Function

    <Fact>
    Public Sub ToShorthandAddsTheDescriptionToTheTextTrack()
        Dim Aout As New Label
        ' ExtractDepthRange reads the leading 1000-1010 as the interval, shows the bracketed
        ' interval and the shorthand in the last label, and adds the item to the empty text track,
        ' where it gets key "1".
        ExtractDepthRange(ConvertHomoPhones("1000-1010 sand stone, fine grained"), New Label, New Label, Aout)
        Assert.Equal("[1000-1010] SS, f gr", Aout.Text)
        Dim Added As clsTextItem = TextItems.ItemByKey("1")
        Assert.Equal("SS, f gr", Added.Item("Text"))
        Assert.Equal("[1000-1010] ", Added.Item("Interval"))
        Assert.Equal(1000.0, CDbl(Added.Item("Depth")))
    End Sub

    <Fact>
    Public Sub CopyToClipboardBeforeAnyConversionDoesNotFail()
        Dim Voice As New frmNaturalLanguageInterface
        Voice.Show()
        Voice.btnCopyToClipboard.PerformClick()
        Voice.Dispose()
    End Sub

    <Fact>
    Public Sub AutoTestFillsEachLithologyIntoItsHalfSteps()
        ' Each line is a depth range followed by lithologies and their qualifiers; a second
        ' lithology after a comma lands in LLitho, and depths between the ranges, such as 1005,
        ' keep no ULitho.
        AutoTest("1000-1002 Sandstone: fine grained, Shale: grey" & vbCrLf & "1010-1011 Limestone: cryptocrystalline" & vbCrLf & "1015-1016 Dolomite: secondary")
        Dim Litho As clsDataCurve = TestWell.Curve(Tracks, "Lithology")
        Assert.Equal("Sandstone", Litho.Item(1001.0).Item("ULitho"))
        Assert.Equal("ShaleLight", Litho.Item(1001.0).Item("LLitho"))
        Assert.Equal("LimestoneMud.", Litho.Item(1010.0).Item("ULitho"))
        Assert.Null(Litho.Item(1005.0).Item("ULitho"))
        Assert.Equal("DolomiteSecondary", Litho.Item(1015.0).Item("ULitho"))
    End Sub

    <Fact>
    Public Sub SpellCheckOffersTheNearestShorthandAndWritesItIntoTheTrack()
        Dim Item As clsTextItem = AddText("SS, fine gr, wl srtd")
        Using frm As New frmDictionaryEntry
            frm.CorrectShortHand = True
            frm.Track = TextTrack
            frm.Show()
            ' "fine" is a long-hand word of the dictionary, so "srtd" is the first word offered.
            Assert.Equal("srt,sorted", frm.lstSuggestions.Items(0))
            Assert.Equal("srt", frm.txtWord.Text)
            ' Change writes the offered shorthand back into the item's Text in place and leaves
            ' the rest of the description as it was.
            frm.btnChange.PerformClick()
            Assert.Equal("SS, fine gr, wl srt", Item.Item("Text"))
            Assert.Equal("Spell check complete", frm.lblStatus.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ExpandWritesTheLongHandToTheFileAndTheCopy()
        AddText("SS, vf gr, wl srt")
        Dim OutputFile As String = IO.Path.GetTempFileName
        Dim SaveCopy As String = IO.Path.GetTempFileName
        Using frm As New frmDictionaryEntry
            frm.CorrectShortHand = False
            frm.OutputFile = OutputFile
            frm.SaveCopy = SaveCopy
            frm.Track = TextTrack
            ' With CorrectShortHand off, showing the form runs the expansion with no clicks, so
            ' both files are written by the time End Using disposes it.
            frm.Show()
        End Using
        ' TrimEnd drops any line ending after the description, and the copy has to hold the same
        ' text as the output file.
        Assert.Equal("[1000-1010] sandstone, very fine grained, well sorted", IO.File.ReadAllText(OutputFile).TrimEnd)
        Assert.Equal(IO.File.ReadAllText(OutputFile), IO.File.ReadAllText(SaveCopy))
        IO.File.Delete(OutputFile)
        IO.File.Delete(SaveCopy)
    End Sub

    <Fact>
    Public Sub DictionaryEditorListsTheEntriesAfterALineWithoutAComma()
        Dim Dic As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "GP.dic")
        Dim Shipped() As Byte = IO.File.ReadAllBytes(Dic)
        ' The shipped dictionary is overwritten in place, so its bytes are kept and written back
        ' in Finally even when an assertion fails; the expected list is sorted and leaves out the
        ' line without a comma.
        IO.File.WriteAllText(Dic, "ss,sandstone" & vbCrLf & "sltst" & vbCrLf & "sh,shale" & vbCrLf)
        Try
            Using frm As New frmDictionary
                frm.Show()
                Assert.Equal({"sh,shale", "ss,sandstone"}, frm.ListBox1.Items.Cast(Of String).ToArray)
            End Using
        Finally
            IO.File.WriteAllBytes(Dic, Shipped)
        End Try
    End Sub
End Class
