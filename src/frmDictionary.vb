' Keeps a list of "key,value" entries in ListBox1 and mirrors each key in TextBox1's autocomplete
' source, which also serves as the duplicate-key check. On load, entries are read from GP.dic in
' the application folder. On close, the list is written back to that file, but only if SaveData
' was set by the exit button. Typing in TextBox1 selects the first matching item. Clicking an item
' lays TextBox2 over it, and double-clicking that box commits the edit. Adding and editing share
' the same character filter.
Imports System.Text.RegularExpressions

Public Class frmDictionary
    ''' <summary>
    ''' Starts False, so closing the form by any route other than btnExit writes nothing.
    ''' </summary>
    Private SaveData As Boolean

    Private Sub ListBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseUp
        DisplayEditBox()
    End Sub

    Private Sub DisplayEditBox()
        If ListBox1.SelectedIndex < 0 Then Exit Sub
        Dim rect As Rectangle = ListBox1.GetItemRectangle(ListBox1.SelectedIndex)

        TextBox2.Font = New Font("Courier New", 8)
        TextBox2.MinimumSize = New Size(rect.Width, CInt(rect.Height * 0.5))
        ' Making the list its parent lets the item rectangle, which is in list coordinates, place
        ' the box directly over the row.
        TextBox2.Parent = ListBox1
        TextBox2.Left = rect.Left
        TextBox2.Top = rect.Top - 2
        TextBox2.Width = rect.Width
        TextBox2.Visible = True
        TextBox2.Text = ListBox1.Items(ListBox1.SelectedIndex).ToString

    End Sub

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        AddEntry()
    End Sub
    Private Sub AddEntry()
        If NoGood(txtAdd) Then Exit Sub
        If NoGood(txtLongHand) Then Exit Sub
        ' A key already in the autocomplete source is rejected silently, with no message.
        If TextBox1.AutoCompleteCustomSource.Contains(txtAdd.Text.Trim) Then Exit Sub

        ListBox1.Items.Add(txtAdd.Text.Trim & "," & txtLongHand.Text.Trim)
        TextBox1.AutoCompleteCustomSource.Add(txtAdd.Text.Trim)
    End Sub

    ''' <summary>
    ''' Returns True after showing a message when the box is blank or holds a filtered character;
    ''' the box's Tag must hold the label used in the message.
    ''' </summary>
    Private Function NoGood(ByVal txt As TextBox) As Boolean
        If txt.Text.Trim = "" Then
            MsgBox(txt.Tag.ToString & " cannot be blank")
            Return True
        End If

        If ContainsIllegalText(txt.Text) <> 0 Then
            MsgBox(txt.Tag.ToString & " cannot contain 0-9 % . , # () \ : ; ! ? - ")
            Return True
        End If

        Return False
    End Function

    Private Function ContainsIllegalText(ByVal txt As String) As Integer
        Dim MC As MatchCollection
        ' Matches digits, % # ( ) , . \ : ; - ? and !. For example, "ab.c," returns 2. Callers
        ' only test for non-zero.
        Dim Reg As New Regex("[0-9%#(),\.\\:;\-\?!]")

        MC = Reg.Matches(txt)

        Return MC.Count
    End Function

    Private Sub btnDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDel.Click
        DeleteEntry()
    End Sub

    Private Sub DeleteEntry()
        If ListBox1.SelectedIndex < 0 Then Exit Sub
        Dim del As String = ListBox1.Items(ListBox1.SelectedIndex).ToString
        ListBox1.Items.RemoveAt(ListBox1.SelectedIndex)
        ' Keys cannot contain commas, so the first part is the whole key.
        Dim bits() As String = del.Split(","c)
        ' Dropping the key from the autocomplete source lets the same key be added again later.
        TextBox1.AutoCompleteCustomSource.Remove(bits(0))
        TextBox1.Text = ""
        TextBox2.Visible = False
    End Sub

    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
        SaveData = True
        Me.Close()
    End Sub

    Private Sub TextBox2_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox2.MouseDoubleClick
        EditEntry()
    End Sub

    Private Sub EditEntry()
        If TextBox2.Text.Trim = "" Then
            TextBox2.Visible = False
            Exit Sub
        End If
        Dim txt As String = TextBox2.Text.Trim
        If Not txt.Contains(",") Then
            MsgBox("must contain a comma (,)")
            Exit Sub
        End If
        Dim bits() As String = txt.Split(","c)
        ' Two commas split into three parts, so "a,b,c" gives UBound 2 and is refused.
        If UBound(bits) > 1 Then
            MsgBox("Only 1 comma allowed")
            Exit Sub
        End If

        If bits(0).Trim = "" Then
            MsgBox("Requires first argument before a comma")
            Exit Sub
        End If

        If bits(1).Trim = "" Then
            MsgBox("Requires second argument after a comma")
            Exit Sub
        End If

        Dim inx As Integer
        For inx = 0 To 1
            ' Both parts are checked; the splitting comma is gone, so only stray filtered
            ' characters trip this.
            If ContainsIllegalText(bits(inx)) <> 0 Then
                MsgBox(bits(inx) & " cannot contain 0-9 % , # () \ : ; ! ? - spc")
                Exit Sub
            End If
        Next

        ' Uses the current selection as the item under TextBox2; FindEntry hides the box whenever
        ' typing moves the selection.
        Dim old As String = ListBox1.Items(ListBox1.SelectedIndex).ToString
        Dim bits_old() As String = old.Split(","c)

        ' Only the value may change; keeping the key keeps the list and the autocomplete source in
        ' step.
        If bits(0).Trim <> bits_old(0).Trim Then
            MsgBox("Cannot edit this item. Illegal item, first argument must match '" & bits_old(0).Trim & "'" & vbCrLf & _
                    "Otherwise use 'ADD'")
            Exit Sub
        End If
        ListBox1.Items.RemoveAt(ListBox1.SelectedIndex)
        ' The edited item is appended at the end, and setting Sorted below puts it back in order.
        ListBox1.Items.Add(bits(0).Trim & "," & bits(1).Trim)
        TextBox1.AutoCompleteCustomSource.Remove(bits_old(0).Trim)
        TextBox1.AutoCompleteCustomSource.Add(bits(0).Trim)
        TextBox2.Visible = False
        ListBox1.Sorted = True
    End Sub
    Private Sub SaveDictionary()
        Try
            Dim strings As New System.Text.StringBuilder()

            If SaveData = False Then Exit Sub
            Dim Items As System.Collections.IEnumerator = ListBox1.Items.GetEnumerator()

            While (Items.MoveNext())
                strings.AppendLine(Items.Current.ToString())
            End While
            ' Overwrites the file with one item per line, the same comma form LoadDictionary
            ' parses.
            My.Computer.FileSystem.WriteAllText(My.Application.Info.DirectoryPath & "\GP.dic", strings.ToString, False)
        Catch ex As Exception
            ErrorEvent(ex)
        End Try
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        FindEntry()
    End Sub
    Private Sub FindEntry()
        Dim find As String = TextBox1.Text
        TextBox2.Visible = False
        ' Returns the first item starting with the typed text, or -1, which clears the selection.
        Dim inx As Integer = ListBox1.FindString(find)
        ListBox1.SelectedIndex = inx
    End Sub

    Private Sub LoadDictionary()

        Dim currentRow As String()
        Dim AutoComp As AutoCompleteStringCollection
        Dim MyReader As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing

        Try
            AutoComp = New AutoCompleteStringCollection()
            MyReader = New Microsoft.VisualBasic.FileIO.TextFieldParser(My.Application.Info.DirectoryPath & "\GP.dic")
            MyReader.TextFieldType = FileIO.FieldType.Delimited
            MyReader.SetDelimiters(",")
            TextBox1.AutoCompleteCustomSource.Clear()
            ListBox1.Items.Clear()
            ' Painting is suspended while the list fills; EndUpdate is only reached if no
            ' exception escapes.
            ListBox1.BeginUpdate()
            While Not MyReader.EndOfData
                Try
                    ' A malformed line is caught inside the loop and skipped, so reading continues
                    ' with the next line.
                    currentRow = MyReader.ReadFields()

                    ' Rows with fewer than two fields are dropped, fields after the second are
                    ' ignored, and for a repeated key only the first row is kept.
                    If currentRow.Length > 1 AndAlso Not AutoComp.Contains(currentRow(0).Trim) Then
                        ListBox1.Items.Add(currentRow(0).Trim & "," & currentRow(1).Trim)
                        AutoComp.Add(currentRow(0).Trim)
                    End If

                Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                End Try
            End While
            TextBox1.AutoCompleteCustomSource = AutoComp
            ListBox1.EndUpdate()
        Catch ex As Exception
            ErrorEvent(ex)
        Finally
            ' Closing in Finally releases the file even when loading fails.
            If MyReader IsNot Nothing Then MyReader.Close()
        End Try
    End Sub

    Private Sub frmDictionary_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SaveDictionary()
    End Sub

    Private Sub frmDictionary_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadDictionary()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Clearing the flag makes the FormClosing handler skip the write.
        SaveData = False
        Me.Close()
    End Sub
End Class
