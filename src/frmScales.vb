''' <summary>
''' Edits the scale bands of a numeric curve: over each depth range the track runs from the low
''' to the high scale value. The list is edited apart from the curve, and Update puts a new band
''' in place of the old one, so the curve changes only on OK.
''' </summary>
Public Class frmScales
    Private m_DataCurve As clsDataCurve
    Private m_Bands As New List(Of clsScaleItem)

    Public WriteOnly Property CurveToEdit() As clsDataCurve
        Set(ByVal Value As clsDataCurve)
            Dim i As Integer
            m_DataCurve = Value
            m_Bands.Clear()
            ' clsScaleObject is addressed from 1, as Collection is.
            For i = 1 To Value.Scales.Count
                m_Bands.Add(CType(Value.Scales.Item(i), clsScaleItem))
            Next
            Me.Text = "Scales of " & Value.DataName
            ShowBands(0)
        End Set
    End Property

    Private Function FormatBox(ByVal arg As Double) As String
        Return Format(arg, "####0.0##")
    End Function

    Private Sub ShowBands(ByVal SelectIndex As Integer)
        lstScales.Items.Clear()
        For Each Band As clsScaleItem In m_Bands
            lstScales.Items.Add(FormatBox(Band.FromDepth) & " - " & FormatBox(Band.ToDepth) & ":  " & FormatBox(Band.ScaleLow) & " to " & FormatBox(Band.ScaleHigh))
        Next
        ' Selecting loads the boxes through SelectedIndexChanged.
        If SelectIndex < lstScales.Items.Count Then lstScales.SelectedIndex = SelectIndex
    End Sub

    Private Sub lstScales_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstScales.SelectedIndexChanged
        If lstScales.SelectedIndex < 0 Then Exit Sub
        With m_Bands(lstScales.SelectedIndex)
            txtFromDepth.Text = FormatBox(.FromDepth)
            txtToDepth.Text = FormatBox(.ToDepth)
            txtScaleLow.Text = FormatBox(.ScaleLow)
            txtScaleHigh.Text = FormatBox(.ScaleHigh)
        End With
    End Sub

    ''' <summary>
    ''' The band in the boxes, with its depths in ascending order, or Nothing after a message.
    ''' </summary>
    Private Function BandFromBoxes() As clsScaleItem
        If Not (IsNumeric(txtFromDepth.Text) And IsNumeric(txtToDepth.Text)) Then
            MsgBox("Needs numeric from and to depths")
            Return Nothing
        End If
        If Not (IsNumeric(txtScaleLow.Text) And IsNumeric(txtScaleHigh.Text)) Then
            MsgBox("Needs numeric low and high scale values")
            Return Nothing
        End If
        ' A linear scale divides by the difference of the two.
        If CDbl(txtScaleLow.Text) = CDbl(txtScaleHigh.Text) Then
            MsgBox("Low and high scale values must differ")
            Return Nothing
        End If
        BandFromBoxes = New clsScaleItem
        BandFromBoxes.FromDepth = Math.Min(CDbl(txtFromDepth.Text), CDbl(txtToDepth.Text))
        BandFromBoxes.ToDepth = Math.Max(CDbl(txtFromDepth.Text), CDbl(txtToDepth.Text))
        BandFromBoxes.ScaleLow = CDbl(txtScaleLow.Text)
        BandFromBoxes.ScaleHigh = CDbl(txtScaleHigh.Text)
    End Function

    Private Sub btnAddScale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddScale.Click
        Dim Band As clsScaleItem = BandFromBoxes()
        If Band Is Nothing Then Exit Sub
        m_Bands.Add(Band)
        ShowBands(m_Bands.Count - 1)
    End Sub

    Private Sub btnUpdateScale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateScale.Click
        If lstScales.SelectedIndex < 0 Then Exit Sub
        Dim Index As Integer = lstScales.SelectedIndex
        Dim Band As clsScaleItem = BandFromBoxes()
        If Band Is Nothing Then Exit Sub
        m_Bands(Index) = Band
        ShowBands(Index)
    End Sub

    Private Sub btnDeleteScale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteScale.Click
        If lstScales.SelectedIndex < 0 Then Exit Sub
        m_Bands.RemoveAt(lstScales.SelectedIndex)
        ShowBands(0)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        m_DataCurve.Scales.Clear()
        For Each Band As clsScaleItem In m_Bands
            m_DataCurve.Scales.Add("", Band)
        Next
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
