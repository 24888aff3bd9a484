''' <summary>
''' Walks the text items of Track in depth order. With CorrectShortHand each word the shorthand
''' dictionary does not know is shown with the nearest entries, and Change writes the new word into
''' the item. Without it every item is expanded to long-hand, and the text is written to OutputFile
''' and to SaveCopy.
''' </summary>
Public Class frmDictionaryEntry
    Public CorrectShortHand As Boolean
    Public OutputFile, SaveCopy As String
    Public Track As clsTrackItem

    Private Items() As clsTextItem
    Private ItemIndex As Integer
    ''' <summary>
    ''' Where the search for the next unknown word starts in the text of Items(ItemIndex).
    ''' </summary>
    Private Position As Integer
    Private Word As System.Text.RegularExpressions.Match

    Private Sub frmDictionaryEntry_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Rereads GP.dic and cnv.dic, so entries saved in the dictionary editor count.
            InitForDragon()
            Items = GetTextItems()
            Label1.Visible = CorrectShortHand
            txtWord.Visible = CorrectShortHand
            Label2.Visible = CorrectShortHand
            lstSuggestions.Visible = CorrectShortHand
            btnChange.Visible = CorrectShortHand
            btnIgnore.Visible = CorrectShortHand
            If CorrectShortHand Then
                Me.Text = "Spell check shorthand"
                txtDescription.Height = 110
                ItemIndex = 0
                Position = 0
                FindNextWord()
            Else
                Me.Text = "Expand sample descriptions"
                txtDescription.Height = 250
                ExpandDescriptions()
            End If
        Catch ex As Exception
            ErrorEvent(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The track's text items sorted by depth, none when the track holds no text.
    ''' </summary>
    Private Function GetTextItems() As clsTextItem()
        Dim TextObject As clsTextObject = CType(Track.Item("objText"), clsTextObject)
        Dim Labels() As clsTextItem = Nothing
        If TextObject IsNot Nothing Then Labels = TextObject.RenderToLabel(0, 99999)
        If Labels Is Nothing Then Return New clsTextItem() {}
        Array.Sort(Labels, Function(a As clsTextItem, b As clsTextItem) CDbl(a.Item("Depth")).CompareTo(CDbl(b.Item("Depth"))))
        Return Labels
    End Function

    ''' <summary>
    ''' Shows the next word, from Position on, that is neither a shorthand nor a long-hand word of
    ''' the dictionary. Words are runs of letters, so depths and numbers are never checked.
    ''' </summary>
    Private Sub FindNextWord()
        Dim ItemText As String
        Do While ItemIndex <= UBound(Items)
            ItemText = CStr(Items(ItemIndex).Item("Text"))
            For Each Found As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(ItemText, "\b[a-zA-Z]+\b")
                If Found.Index >= Position AndAlso Not IsKnownWord(Found.Value) Then
                    ShowWord(Found, ItemText)
                    Exit Sub
                End If
            Next
            ItemIndex += 1
            Position = 0
        Loop
        Word = Nothing
        lblInterval.Text = ""
        txtDescription.Text = ""
        txtWord.Text = ""
        lstSuggestions.Items.Clear()
        btnChange.Enabled = False
        btnIgnore.Enabled = False
        lblStatus.Text = "Spell check complete"
    End Sub

    Private Sub ShowWord(ByVal Found As System.Text.RegularExpressions.Match, ByVal ItemText As String)
        Word = Found
        lblInterval.Text = "Depth " & CDbl(Items(ItemIndex).Item("Depth")).ToString & "  " & CStr(Items(ItemIndex).Item("Interval"))
        txtDescription.Text = ItemText
        txtDescription.Select(Found.Index, Found.Length)
        txtWord.Text = Found.Value
        lstSuggestions.Items.Clear()
        lstSuggestions.Items.AddRange(SuggestShorthand(Found.Value))
        ' Selecting the nearest entry puts its shorthand in the Change box.
        If lstSuggestions.Items.Count > 0 Then lstSuggestions.SelectedIndex = 0
        btnChange.Enabled = True
        btnIgnore.Enabled = True
        lblStatus.Text = """" & Found.Value & """ is not in the dictionary"
    End Sub

    Private Sub lstSuggestions_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSuggestions.SelectedIndexChanged
        If lstSuggestions.SelectedIndex < 0 Then Exit Sub
        txtWord.Text = lstSuggestions.SelectedItem.ToString.Split(","c)(0)
    End Sub

    Private Sub btnChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChange.Click
        Dim ItemText As String = CStr(Items(ItemIndex).Item("Text"))
        Items(ItemIndex).Item("Text") = ItemText.Substring(0, Word.Index) & txtWord.Text.Trim & ItemText.Substring(Word.Index + Word.Length)
        Position = Word.Index + txtWord.Text.Trim.Length
        FindNextWord()
    End Sub

    Private Sub btnIgnore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIgnore.Click
        Position = Word.Index + Word.Length
        FindNextWord()
    End Sub

    ''' <summary>
    ''' One line per text item, its interval followed by its text with each shorthand expanded.
    ''' </summary>
    Private Sub ExpandDescriptions()
        Dim LongHand As New System.Text.StringBuilder
        For Each TextItem As clsTextItem In Items
            LongHand.AppendLine(LTrim(Trim(CStr(TextItem.Item("Interval"))) & " ") & ConvertToLongHand(CStr(TextItem.Item("Text"))))
        Next
        My.Computer.FileSystem.WriteAllText(OutputFile, LongHand.ToString, False)
        My.Computer.FileSystem.WriteAllText(SaveCopy, LongHand.ToString, False)
        lblInterval.Text = Items.Length.ToString & " descriptions"
        txtDescription.Text = LongHand.ToString
        lblStatus.Text = "Written to " & OutputFile
        Me.ActiveControl = btnClose
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
