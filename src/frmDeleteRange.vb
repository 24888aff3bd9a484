''' <summary>
''' Lets the user check data curves from a supplied track set and erase a depth interval from each
''' checked one. Assigning EditTracks fills the checklist, and Erase reads both depth boxes, rejects
''' non-positive values and calls EraseRange on each checked curve. OK hands the edited tracks to
''' the shared message object and refreshes the main screen. An Update event from that object
''' reloads the list unless the flag set by OK is pending. Cancel drops the message object without
''' handing anything on.
''' </summary>
Public Class frmDeleteRange

    Private m_AllTracks As clsTrackObject
    Private m_StartDepth As Double
    Private m_EndDepth As Double

    Public WriteOnly Property EditTracks() As clsTrackObject
        Set(ByVal value As clsTrackObject)
            m_AllTracks = value
            InitGui()
        End Set
    End Property

    Private WithEvents MyUpdater As clsMessages

    Public Property Updater() As clsMessages
        Get
            Return MyUpdater
        End Get
        Set(ByVal value As clsMessages)
            MyUpdater = value
        End Set
    End Property

    Private Sub InitGui()

        Dim aData As clsDataCurve() = m_AllTracks.AllDataCurves()
        Dim i As Integer = 0

        chkDataToRangeDelete.Items.Clear()
        chkDataToRangeDelete.DisplayMember = "DataName"

        ' Listing stops at the first Nothing entry, so any curves after a gap are never shown.
        While aData(i) IsNot Nothing
            chkDataToRangeDelete.Items.Add(aData(i))
            i += 1
        End While

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        MyUpdater = Nothing
        Form1.UpdateScreen()
        Me.Close()
    End Sub
    Private m_DoNotUpdate As Boolean
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Set before UpdateTracks so that the next Update event is skipped once instead of
        ' rebuilding the list.
        m_DoNotUpdate = True
        MyUpdater.UpdateTracks(m_AllTracks)
        Form1.UpdateScreen()
        MyUpdater = Nothing
        Me.Close()

    End Sub
    Private Sub DeleteRange()
        Dim aData As clsDataCurve
        Dim dParam As Double

        For Each aData In chkDataToRangeDelete.CheckedItems
            aData.EraseRange(m_StartDepth, m_EndDepth, dParam)
        Next

    End Sub
    Private Sub GetEraseRange()
        '--------------------------------------------------
        If IsNumeric(txtStartDepth.Text) Then
            m_StartDepth = CDbl(txtStartDepth.Text)
        Else
            ' Non-numeric text becomes -999.25; for example, "abc" then fails the non-positive
            ' check in btnErase_Click.
            m_StartDepth = -999.25
        End If

        '--------------------------------------------------
        If IsNumeric(txtEndDepth.Text) Then
            m_EndDepth = CDbl(txtEndDepth.Text)
        Else
            m_EndDepth = -999.25
        End If

    End Sub

    Private Sub btnErase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnErase.Click
        GetEraseRange()
        ' Only positivity is checked; start and end order is not compared.
        If m_StartDepth <= 0 Then
            MsgBox("Invalid starting depth")
            Return
        End If
        If m_EndDepth <= 0 Then
            MsgBox("Invalid end depth")
            Return
        End If
        DeleteRange()
    End Sub
    Private Sub MyUpdater_Update(ByVal Tracks As clsTrackObject) Handles MyUpdater.Update

        ' The event can still arrive after this form has closed.
        If Me.IsDisposed Then Exit Sub

        If m_DoNotUpdate Then
            m_DoNotUpdate = False
            Exit Sub
        End If

        m_AllTracks = Tracks
        InitGui()
    End Sub
End Class
