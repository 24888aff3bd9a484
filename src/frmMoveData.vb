' Lets the user shift the data of chosen curves by an amount within a depth range. Curves arrive
' through EditTracks or the message object's Update event, and both rebuild the checked list.
' Clicking move reads and validates the three text boxes, applies MoveData to each checked curve,
' and invalidates the main form's picture box. OK and Cancel both release the message object and
' refresh the main screen before closing.
Option Explicit On
Option Strict On
Public Class frmMoveData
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
        chkDataToMove.Items.Clear()
        chkDataToMove.DisplayMember = "DataName"
        ' Every curve is listed, numeric or not, up to the first Nothing entry in the array.
        Do While tmpDataCurves(i) IsNot Nothing
            chkDataToMove.Items.Add(tmpDataCurves(i))
            i = i + 1
        Loop
    End Sub

    Private Sub MoveSelected()
        Dim tmpCurveData As clsDataCurve
        Dim tmpStart As Double
        ' Must run first because it fills the three fields that are checked below.
        Call GetDepthRange()
        ' Unparseable text becomes -999.25 and is caught here, as is any negative depth typed in.
        If m_StartDepth < 0 Then
            Call MsgBox("Invalid starting depth")
            Exit Sub
        End If
        If m_EndDepth < 0 Then
            Call MsgBox("Invalid end depth")
            Exit Sub
        End If
        ' An amount of zero, whether typed or produced from unparseable text, returns without a
        ' message.
        If m_Amount = 0 Then
            Exit Sub
        End If
        For Each tmpCurveData In chkDataToMove.CheckedItems
            Call tmpCurveData.MoveData(m_StartDepth, m_EndDepth, tmpStart, m_Amount)
        Next
    End Sub

    Private Sub GetDepthRange()
        If IsNumeric(txtFromDepth.Text) Then
            m_StartDepth = CDbl(txtFromDepth.Text)
        Else
            ' For example, "abc" yields -999.25, while "12.5" yields 12.5.
            m_StartDepth = -999.25
        End If
        If IsNumeric(txtEndDepth.Text) Then
            m_EndDepth = CDbl(txtEndDepth.Text)
        Else
            m_EndDepth = -999.25
        End If
        If IsNumeric(txtAmountToMove.Text) Then
            m_Amount = CDbl(txtAmountToMove.Text)
        Else
            ' Blank or non-numeric text gives 0, which MoveSelected treats as nothing to do.
            m_Amount = 0
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        MyUpdater = Nothing
        Call Form1.UpdateScreen()
        Call Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' OK and Cancel run the same steps, so neither one reverts moves already applied.
        MyUpdater = Nothing
        Call Form1.UpdateScreen()
        Call Me.Close()
    End Sub

    Private Sub btnMoveSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveSelected.Click
        Call MoveSelected()
        ' Repaints only the picture box; the fuller UpdateScreen happens when the form is closed
        ' with OK or Cancel.
        Call Form1.PictureBox1.Invalidate()
    End Sub

    Private Sub frmMoveData_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Also covers closing from the title bar, which detaches the Update handler.
        MyUpdater = Nothing
    End Sub

    Private Sub MyUpdater_Update(ByVal Tracks As clsTrackObject) Handles MyUpdater.Update
        ' Each update clears the list, so any check marks are lost.
        m_AllTracks = Tracks
        Call InitGui()
    End Sub
End Class
