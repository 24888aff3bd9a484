''' <summary>
''' Dialog that lists the tracks able to hold text. The caller reads PressedNext and SelectedTrack
''' after it closes.
''' </summary>
Public Class frmSelectTrack
    Private m_AllTracks As clsTrackObject
    Private m_PressedNext As Boolean
    Private m_SelectedTrack As clsTrackItem

    ''' <summary>
    ''' Assigning Updater hooks this field's Update event to MyUpdater_Update, so the list is
    ''' rebuilt whenever that object raises it.
    ''' </summary>
    Private WithEvents MyUpdater As clsMessages

    Public ReadOnly Property SelectedTrack() As clsTrackItem
        Get
            Return m_SelectedTrack
        End Get
    End Property

    Public WriteOnly Property AllTracks() As clsTrackObject
        Set(ByVal value As clsTrackObject)
            m_AllTracks = value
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

    Public ReadOnly Property PressedNext() As Boolean
        Get
            Return m_PressedNext
        End Get
    End Property

    Private Sub InitGui()
        Dim tmpTrackItem As clsTrackItem
        ' AllTracks must hold an object before this runs, because InitGui reads its track array
        ' directly.
        Dim TrackItemsArray As clsTrackItem() = m_AllTracks.AllTrackItems

        lstAllTracks.Items.Clear()
        ' The list holds the track objects themselves and shows their Name, so SelectedItem later
        ' yields the clsTrackItem.
        lstAllTracks.DisplayMember = "Name"
        For Each tmpTrackItem In TrackItemsArray
            ' Empty array slots are skipped, and only tracks that can accept text are offered.
            If (Not tmpTrackItem Is Nothing) Then
                If (tmpTrackItem.CanAcceptText) Then
                    lstAllTracks.Items.Add(tmpTrackItem)
                End If
            End If
        Next

    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        ' An index of -1 means nothing is chosen, so the dialog stays open.
        If (lstAllTracks.SelectedIndex > -1) Then
            m_SelectedTrack = lstAllTracks.SelectedItem
            m_PressedNext = True
            Me.Close()
        Else
            MsgBox("Please select a track or press 'Cancel'")
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_PressedNext = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Replaces the track set and refills the list, which clears any current selection.
    ''' </summary>
    Private Sub MyUpdater_Update(ByVal Tracks As clsTrackObject) Handles MyUpdater.Update
        m_AllTracks = Tracks
        InitGui()
    End Sub
End Class
