' Lets the user pick a text file, preview its first lines, map numeric data curves to column
' numbers, and start an import with that mapping. Setting AllTracks, or an Update event from the
' updater, fills the list with a Depth entry first, followed by one entry per numeric curve. Add
' and Delete change the selected entry's FieldIndex and rebuild the list so its display text
' refreshes. Import reads the list, checks that depth and at least one curve are mapped, and
' passes parallel column and curve arrays to ImportASCII.
Option Explicit On

Public Class frmImportAscii

    ''' <summary>
    ''' Filled by InitBrowseWindow with every line of the chosen file, but only the first 50 are
    ''' shown.
    ''' </summary>
    Private FileDataLines() As String
    Private FileName As String = ""
    Private WholeFile As String = ""
    Private m_AllTracks As clsTrackObject


    ''' <summary>
    ''' Each assignment runs InitGui, which rebuilds the list and drops any column numbers already
    ''' entered.
    ''' </summary>
    Public WriteOnly Property AllTracks() As clsTrackObject
        Set(ByVal Value As clsTrackObject)
            m_AllTracks = Value
            InitGui()
        End Set
    End Property

    ''' <summary>
    ''' Declared WithEvents so that MyUpdater_Update follows whichever object is currently assigned
    ''' to Updater.
    ''' </summary>
    Private WithEvents MyUpdater As clsMessages
    Public Property Updater() As clsMessages
        Get
            Return MyUpdater
        End Get
        Set(ByVal Value As clsMessages)
            MyUpdater = Value
        End Set
    End Property

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Dim RetVal As DialogResult

        RetVal = OpenFileToImport.ShowDialog()

        ' On cancel, the previous FileName and preview stay as they were.
        If RetVal = DialogResult.Cancel Then
            Exit Sub
        End If

        FileName = OpenFileToImport.FileName.ToString

        InitBrowseWindow()

    End Sub

    Private Sub InitBrowseWindow()
        Dim i As Integer
        Dim LimitedSB As System.Text.StringBuilder = New System.Text.StringBuilder
        txtfileMonitor.Text = ""

        If My.Computer.FileSystem.FileExists(FileName) Then
            Try
                WholeFile = My.Computer.FileSystem.ReadAllText(FileName)

                ' The two-character endings come first in the pattern so that a CRLF pair splits
                ' once. For example, "a\r\nb" gives "a" and "b" rather than an extra empty line.
                FileDataLines = System.Text.RegularExpressions.Regex.Split(WholeFile, "\r\n|\n\r|\r|\n")

                ' The preview is capped at 50 lines. A 3-line file shows all 3 lines, numbered
                ' from 1.
                Dim upperBound As Integer = FileDataLines.Length
                If upperBound > 50 Then
                    upperBound = 50
                End If

                For i = 0 To upperBound - 1
                    LimitedSB.AppendLine("Line " & (i + 1).ToString & ":  " & FileDataLines(i))
                Next i
                txtfileMonitor.Text = LimitedSB.ToString

            Catch ex As Exception
                ' On a read failure the preview stays empty, because it was cleared before the
                ' Try.
                ErrorEvent(ex)
            End Try

        End If

    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        Dim j As Integer
        Dim DepthIndex As Integer = 0

        If FileName.Trim = "" Then
            MsgBox("Error: Please select a file to import.", MsgBoxStyle.Information)
            Exit Sub
        End If

        Dim DataStart As Integer
        If IsNumeric(txtDataStart.Text) Then
            DataStart = txtDataStart.Text
            If DataStart < 1 Then DataStart = 1
        Else
            MsgBox("Data start must be a number.")
            Exit Sub
        End If

        Dim A As clsDataCurveToField = lstDataCurves.Items(0)
        ' Uses the fact that no other field will be a depth, or at least it wouldn't make sense otherwise.
        ' Assumes the first list item is always depth

        If A.FieldIndex <= 0 Then
            MsgBox("Please specify a column number for depth.")
            Exit Sub
        Else
            DepthIndex = A.FieldIndex
        End If

        Dim upperBound As Integer = lstDataCurves.Items.Count - 1
        Dim numberOfFieldsToAdd As Integer = 0
        Dim i As Integer

        ' The loop starts at 1 to skip the Depth entry, which is counted separately as DepthIndex.
        For i = 1 To upperBound
            If CType(lstDataCurves.Items(i), clsDataCurveToField).FieldIndex > 0 Then
                numberOfFieldsToAdd += 1
            End If
        Next i
        If numberOfFieldsToAdd = 0 Then
            MsgBox("Nothing selected")
            Exit Sub
        End If

        ' Both arrays are sized from the first pass and filled in the same order. For example,
        ' curves mapped to columns 3, 0 and 5 give DataColumns {3, 5} with the matching curves.
        Dim DataColumns(numberOfFieldsToAdd - 1) As Integer
        Dim CurvePointers(numberOfFieldsToAdd - 1) As clsDataCurve

        ' The counter is reset and reused as the write position for the second pass.
        numberOfFieldsToAdd = 0
        For i = 1 To upperBound
            If CType(lstDataCurves.Items(i), clsDataCurveToField).FieldIndex > 0 Then
                ' add to arrays:
                DataColumns(numberOfFieldsToAdd) = CType(lstDataCurves.Items(i), clsDataCurveToField).FieldIndex
                CurvePointers(numberOfFieldsToAdd) = CType(lstDataCurves.Items(i), clsDataCurveToField).DataCurve
                numberOfFieldsToAdd += 1
            End If
        Next i

        ' Existence is checked again because the file may have been removed after it was browsed.
        If Not My.Computer.FileSystem.FileExists(FileName) Then
            MsgBox("The file does not exist")
            Exit Sub
        End If
        ImportASCII(CurvePointers, DataColumns, DepthIndex, DataStart, FileName)

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub InitGui()
        ' The loop below stops at the first Nothing entry, so the returned array needs a Nothing
        ' after the last curve.
        Dim WorkPtr() As clsDataCurve = m_AllTracks.AllDataCurves()
        Dim i As Integer = 0
        Dim A As clsDataCurveToField

        lstDataCurves.Items.Clear()
        ' Entries display their Field property.
        lstDataCurves.DisplayMember = "Field"
        A = New clsDataCurveToField
        A.Depth = "Depth"
        lstDataCurves.Items.Add(A)

        Do Until WorkPtr(i) Is Nothing
            ' Non-numeric curves are left out, so they can never be mapped to a column.
            If WorkPtr(i).IsDataNumeric Then
                A = New clsDataCurveToField
                A.DataCurve = WorkPtr(i)
                A.FieldIndex = 0
                lstDataCurves.Items.Add(A)
            End If
            i += 1
        Loop
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click

        ' Non-numeric text is ignored silently. A new number is applied only when exactly one
        ' entry is selected.
        If IsNumeric(txtFieldNumber.Text) Then
            If CInt(txtFieldNumber.Text) > 0 Then
                If lstDataCurves.SelectedIndices.Count = 1 Then
                    CType(lstDataCurves.SelectedItem, clsDataCurveToField).FieldIndex = CInt(txtFieldNumber.Text)
                    UpdateListbox()
                End If
            Else
                MsgBox("number must be greater than zero.")
            End If
        End If

    End Sub

    ''' <summary>
    ''' A ListBox does not re-read an item's display text when the item changes, so the entries are
    ''' copied out, cleared and re-added to force a refresh. The selection is lost in the process.
    ''' </summary>
    Private Sub UpdateListbox()

        Dim allValues() As clsDataCurveToField
        Dim i As Integer
        Dim upperBound As Integer

        upperBound = lstDataCurves.Items.Count - 1
        ReDim allValues(upperBound)

        For i = 0 To upperBound
            allValues(i) = lstDataCurves.Items(i)
        Next i

        lstDataCurves.BeginUpdate()
        lstDataCurves.Items.Clear()
        lstDataCurves.DisplayMember = "Field"

        For i = 0 To upperBound
            lstDataCurves.Items.Add(allValues(i))
        Next i

        lstDataCurves.EndUpdate()

    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If lstDataCurves.SelectedIndices.Count = 1 Then
            ' Setting the value to 0 unmaps the entry. If this is done to the Depth entry, Import
            ' will refuse until depth is mapped again.
            CType(lstDataCurves.SelectedItem, clsDataCurveToField).FieldIndex = 0
            UpdateListbox()
        End If
    End Sub

    ''' <summary>
    ''' Replaces the tracks and rebuilds the list, which discards every mapping entered so far.
    ''' </summary>
    Private Sub MyUpdater_Update(ByVal Tracks As clsTrackObject) Handles MyUpdater.Update
        m_AllTracks = Tracks
        InitGui()
    End Sub

End Class
