' Lists the numeric data curves of a track set in a checked list and interpolates the checked ones
' on request. Tracks arrive either through EditTracks or through the message object's Update
' event, and both paths rebuild the list from scratch. After interpolating, the form sends the
' tracks out through the message object, setting a flag first so that the next Update event it
' receives is skipped once. It then asks the main form to redraw its curves.
Option Explicit On
Option Strict On
Public Class frmInterpolateData
    Private m_AllTracks As clsTrackObject
    Private m_StartDepth As Double
    Private m_EndDepth As Double
    Private m_Amount As Double
    Public WriteOnly Property EditTracks() As clsTrackObject
        Set(ByVal value As clsTrackObject)
            m_AllTracks = value
            Call InitGui()
        End Set
    End Property
    Private WithEvents MyUpdater As clsMessages
    Private m_DoNotUpdate As Boolean
    Public Property Updater() As clsMessages
        Get
            Return MyUpdater
        End Get
        Set(ByVal value As clsMessages)
            MyUpdater = value
        End Set
    End Property

    Private Sub InitGui()
        Dim tmpDataCurves() As clsDataCurve = m_AllTracks.AllDataCurves
        Dim i As Integer = 0
        chkInterpolateData.Items.Clear()
        ' The list shows each curve's DataName, but the items stay clsDataCurve objects, which
        ' InterpolateSelected reads back from CheckedItems.
        chkInterpolateData.DisplayMember = "DataName"
        ' The array is read up to its first Nothing entry. Non-numeric curves are left out.
        Do While tmpDataCurves(i) IsNot Nothing
            If tmpDataCurves(i).IsDataNumeric = True Then
                chkInterpolateData.Items.Add(tmpDataCurves(i))
            End If
            i = i + 1
        Loop
    End Sub

    Private Sub MyUpdater_Update(ByVal Tracks As clsTrackObject) Handles MyUpdater.Update
        If Me.IsDisposed Then Exit Sub
        ' The flag is consumed here, so only one update is skipped and later ones rebuild the list
        ' as usual.
        If m_DoNotUpdate Then
            m_DoNotUpdate = False
            Exit Sub
        End If
        Console.WriteLine("update interpolate")
        m_AllTracks = Tracks
        Call InitGui()
    End Sub

    Private Sub InterpolateSelected()
        Dim tmpCurveData As clsDataCurve
        For Each tmpCurveData In chkInterpolateData.CheckedItems
            Call tmpCurveData.Interpolate()
        Next
    End Sub

    Private Sub btnInterpolate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInterpolate.Click
        Call InterpolateSelected()
        ' Must be set before UpdateTracks so that the Update event it may raise does not rebuild
        ' the list.
        m_DoNotUpdate = True
        Call Me.MyUpdater.UpdateTracks(m_AllTracks)
        Call Form1.UpdateCurvesOnly()
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        ' Releasing the WithEvents reference detaches the Update handler, so the closed form gets
        ' no further updates.
        MyUpdater = Nothing
        Call Me.Close()
    End Sub
End Class
