''' <summary>
''' Edits the values of one numeric curve, thirteen lines at a time. The boxes are a usrDataEntry
''' column driven by this form's scroll bar, resolution box and OK button, as in frmMultipleEdits.
''' The column writes into the curve while it scrolls, so Cancel puts back the values kept when
''' the curve was set.
''' </summary>
Public Class frmDataEntry
    ' Values per step on one line, by resolution entry, as usrDataEntry.SetResolution uses them.
    Private Shared ReadOnly PointsPerLine() As Integer = {1, 2, 5, 10}
    Private m_CurveData As clsDataCurve
    Private m_StepSize As Double
    Private m_Entry As usrDataEntry
    Private m_SavedValues As Hashtable

    Public WriteOnly Property EditThisDataCurve() As clsDataCurve
        Set(ByVal Value As clsDataCurve)
            m_CurveData = Value
            m_StepSize = Value.Track.StepSize
            If m_StepSize = 0 Then m_StepSize = 1
            SaveValues()
            ' A column left from an earlier curve would write its boxes into this one when the
            ' scroll bar is reset, so each curve gets a new column.
            ReleaseEntry()
            m_Entry = New usrDataEntry
            ' Both forms scale with the font, so the first box is lined up with the first depth.
            m_Entry.Location = New Point(lblDepth1.Right + 10, lblDepth1.Top - m_Entry.txtValue1.Top)
            m_Entry.DataScrollBar = ScrlData
            m_Entry.DataResolution = cmbResolution
            m_Entry.Let_DataOKButton(btnOK)
            m_Entry.Let_DataCurve(Value)
            Me.Controls.Add(m_Entry)
            UpdateDepths()
        End Set
    End Property

    ''' <summary>
    ''' Scrolls so that the first line shows the step at or above the depth, within the data.
    ''' </summary>
    Public WriteOnly Property SetDepth() As Double
        Set(ByVal Value As Double)
            Dim Position As Integer = CInt(Fix(Value / m_StepSize + 0.001) * m_StepSize * 100)
            ' Maximum - LargeChange is the last position, as usrDataEntry sets it.
            If Position > ScrlData.Maximum - ScrlData.LargeChange Then Position = ScrlData.Maximum - ScrlData.LargeChange
            If Position < ScrlData.Minimum Then Position = ScrlData.Minimum
            ScrlData.Value = Position
        End Set
    End Property

    Private Sub ReleaseEntry()
        If m_Entry Is Nothing Then Exit Sub
        ' Clearing these unhooks the column's handlers from the shared controls.
        m_Entry.DataScrollBar = Nothing
        m_Entry.DataResolution = Nothing
        m_Entry.Let_DataOKButton(Nothing)
        Me.Controls.Remove(m_Entry)
        m_Entry.Dispose()
    End Sub

    Private Sub SaveValues()
        Dim MaxDepth, MinDepth, Depth As Double
        m_CurveData.FindDepthLimits(MaxDepth, MinDepth)
        m_SavedValues = New Hashtable
        ' Numeric curves hold a value every tenth of a step from their first depth, and the column
        ' writes only where the curve has a value.
        For Depth = MinDepth To MaxDepth + m_StepSize / 20 Step m_StepSize / 10
            If m_CurveData.ContainsDepth(Depth) Then m_SavedValues(Depth) = m_CurveData(Depth)
        Next
    End Sub

    Private Sub UpdateDepths()
        Dim Ctrl As Control
        Dim Index As Integer
        ' The scroll bar raises events before the column has picked a resolution.
        If cmbResolution.SelectedIndex < 0 Then Exit Sub
        For Each Ctrl In Me.Controls
            If TypeOf Ctrl Is Label Then
                ' Line n shows the depth of box n of the column.
                Index = Ctrl.Tag
                If Index > 0 Then Ctrl.Text = Format(ScrlData.Value / 100 + (Index - 1) * m_StepSize / PointsPerLine(cmbResolution.SelectedIndex), "####0.00")
            End If
        Next
    End Sub

    Private Sub ScrlData_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ScrlData.ValueChanged
        UpdateDepths()
    End Sub

    Private Sub cmbResolution_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbResolution.SelectedIndexChanged
        UpdateDepths()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The column writes its boxes into the curve in its own Click handler of this button,
        ' which runs after this one, so the form closes once that has run.
        Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        For Each Saved As DictionaryEntry In m_SavedValues
            m_CurveData(CDbl(Saved.Key)) = Saved.Value
        Next
        Me.Close()
    End Sub
End Class
