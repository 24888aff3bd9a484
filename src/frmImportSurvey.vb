''' <summary>
''' Imports a survey text file into a track chosen by the user. Setting AllTracks, or an Update
''' event from the shared updater, rebuilds the destination list. The user picks a survey file,
''' whose text is read and previewed, and a well file. The user also sets ten column numbers. Import
''' then passes the file text, the column map, a delimiter string, the progress bar and the well
''' file path to ImportSurvey.
''' </summary>
Public Class frmImportSurvey

    Dim m_AllTracks As clsTrackObject
    Dim m_SurveyFileContent As String
    Dim m_FileName As String
    Dim m_WellFile As String
    Private WithEvents MyUpdater As clsMessages

    Public Property AllTracks() As clsTrackObject
        Get
            Return m_AllTracks
        End Get
        Set(ByVal value As clsTrackObject)
            m_AllTracks = value
            ' Assigning the track object rebuilds the destination list, so AllTracks must be set
            ' before the list holds any tracks.
            InitGui()
        End Set
    End Property

    Public Property Updater() As clsMessages
        Get
            Return MyUpdater
        End Get
        Set(ByVal value As clsMessages)
            MyUpdater = value
        End Set
    End Property


    Private Sub InitGui()
        '1) List all tracks that can receive "Text" (definitive and Interp Text Tracks) 
        Dim i As Integer
        Dim TrackItems() As clsTrackItem = m_AllTracks.AllTrackItems
        i = 0
        lstDestinationTrack.Items.Clear()
        lstDestinationTrack.DisplayMember = "Name"
        ' Scanning stops at the first Nothing entry, so tracks after a gap are not listed.
        While TrackItems(i) IsNot Nothing
            If TrackItems(i).CanAcceptText Then
                lstDestinationTrack.Items.Add(TrackItems(i))
            End If
            i += 1
        End While


    End Sub


    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Form1.UpdateScreen()
        ' Clearing the WithEvents field detaches MyUpdater_Update, so a closed form no longer
        ' reacts to track updates.
        MyUpdater = Nothing
        Me.Close()
    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        ' The index order is MD, inclination, azimuth, TVD, north, east, vertical, dogleg, build,
        ' turn, and ImportSurvey receives them in that order.
        Dim ColNum(9) As Integer
        If lstDestinationTrack.SelectedItems.Count = 0 Then
            MsgBox("Error: Please select a track to receive this data", MsgBoxStyle.Information)
            Exit Sub
        End If

        If m_FileName Is Nothing OrElse m_FileName.Trim = "" Then
            MsgBox("Error: Please select a file to import.", MsgBoxStyle.Information)
            Exit Sub
        End If

        Dim DestinationTrack As clsTrackItem
        DestinationTrack = lstDestinationTrack.SelectedItem

        ColNum(0) = MDCol.Value
        ColNum(1) = IncCol.Value
        ColNum(2) = AZICol.Value
        ColNum(3) = TVDCol.Value
        ColNum(4) = NorthCol.Value
        ColNum(5) = EastCol.Value
        ColNum(6) = VertCol.Value
        ColNum(7) = DogLegCol.Value
        ColNum(8) = BuildCol.Value
        ColNum(9) = TurnCol.Value

        ' Cancel stays disabled while ImportSurvey runs and is enabled again once it returns.
        btnCancel.Enabled = False
        ' The delimiter string holds both a space and a tab.
        ImportSurvey(m_AllTracks, DestinationTrack, ColNum, m_SurveyFileContent, " " & vbTab, prgSurvey, m_WellFile)
        btnCancel.Enabled = True
    End Sub

    Private Sub btnSurveyFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSurveyFile.Click
        Dim tmpTextArr() As String
        Dim NumLines As Integer
        Dim i As Integer

        Dim tmpDR As DialogResult

        tmpDR = OpenSurvey.ShowDialog
        If tmpDR = Windows.Forms.DialogResult.Cancel Then Exit Sub

        btnSurveyFile.ForeColor = Color.Red
        m_FileName = OpenSurvey.FileName

        If My.Computer.FileSystem.FileExists(m_FileName) Then
            Try
                btnSurveyFile.ForeColor = Color.Green
                m_SurveyFileContent = My.Computer.FileSystem.ReadAllText(m_FileName)
                tmpTextArr = Split(m_SurveyFileContent, vbCrLf, 10)
                NumLines = UBound(tmpTextArr)
                txtSurveyFilePreview.Clear()
                ' i starts at 0 because a local Integer defaults to zero.
                While i <= NumLines
                    txtSurveyFilePreview.Text &= tmpTextArr(i) & vbCrLf
                    i = i + 1
                End While
            Catch ex As Exception
                ' Read errors go to ErrorEvent, and the button stays green because it turned green
                ' before the read.
                ErrorEvent(ex)
            End Try
        End If


    End Sub

    Private Sub btnSelectWellFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectWellFile.Click
        Dim tmpDR As DialogResult
        btnSelectWellFile.ForeColor = Color.Red

        tmpDR = dlgSelectWellFile.ShowDialog
        If tmpDR = Windows.Forms.DialogResult.Cancel Then Exit Sub

        m_WellFile = dlgSelectWellFile.FileName
        If My.Computer.FileSystem.FileExists(m_WellFile) Then
            btnSelectWellFile.ForeColor = Color.Green
        Else
            btnSelectWellFile.ForeColor = Color.Red
        End If

    End Sub

    ''' <summary>
    ''' A replaced track set clears and relists the destinations, so any earlier selection is lost.
    ''' </summary>
    Private Sub MyUpdater_Update(ByVal Tracks As clsTrackObject) Handles MyUpdater.Update
        m_AllTracks = Tracks
        InitGui()
    End Sub

End Class
