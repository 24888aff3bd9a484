''' <summary>
''' Edits the name of a numeric curve and the CurveAttributes that the legend, the renderers and
''' the exports read. Nothing is written to the curve before OK.
''' </summary>
Public Class frmCurveAttributes
    ' The values stored for each entry of a choice box, in list order. Line styles are the
    ' DashStyle values, hatch styles the indexes of ModRenderDataRoutines.GetHatchBrushByIndex.
    Private Shared ReadOnly LineStyles() As Integer = {0, 1, 2, 3, 4}
    Private Shared ReadOnly LineWidths() As Integer = {1, 2, 3, 4, 5}
    Private Shared ReadOnly PlotTypes() As Integer = {DataPlotType.Hatch, DataPlotType.Line}
    Private Shared ReadOnly HatchStyles() As Integer = {0, 1, 2, 3, 4, 5}
    Private Shared ReadOnly PlotFrequencies() As Integer = {AnnotationFrequency.EveryInch, AnnotationFrequency.EveryNInches, AnnotationFrequency.Every5Inches, AnnotationFrequency.Every10Inches}
    ' clsDataCurve.ExportNumber takes the maximum for 1 and the mean for 2.
    Private Shared ReadOnly PlotWhich() As Integer = {1, 2}

    Private m_DataCurve As clsDataCurve

    Public WriteOnly Property DataCurve() As clsDataCurve
        Set(ByVal Value As clsDataCurve)
            m_DataCurve = Value
            UpdateScreen()
        End Set
    End Property

    ''' <summary>
    ''' A new curve from the layout has no attributes yet, so missing ones show a default.
    ''' </summary>
    Private Function Attribute(ByVal Key As String, ByVal DefaultValue As Object) As Object
        If m_DataCurve.CurveAttributes.Item(Key) Is Nothing Then Return DefaultValue
        Return m_DataCurve.CurveAttributes.Item(Key)
    End Function

    Private Sub UpdateScreen()
        txtDataName.Text = m_DataCurve.DataName
        txtLabel.Text = CStr(Attribute("Label", ""))
        txtUnit.Text = CStr(Attribute("Unit", ""))
        btnColor.BackColor = CType(Attribute("Color", Color.Black), Color)
        ShowChoice(cmbLineStyle, LineStyles, Attribute("LineStyle", 0))
        ShowChoice(cmbLineWidth, LineWidths, Attribute("LineWidth", 1))
        ShowChoice(cmbPlotType, PlotTypes, Attribute("PlotType", DataPlotType.Line))
        ShowChoice(cmbHatchStyle, HatchStyles, Attribute("HatchStyle", 0))
        ShowChoice(cmbPlotFreq, PlotFrequencies, Attribute("PlotFreq", AnnotationFrequency.EveryInch))
        ShowChoice(cmbPlotWhich, PlotWhich, Attribute("PlotWhich", 1))
        chkPlotThisCurve.Checked = CBool(Attribute("PlotThisCurve", True))
        chkPlotAnnotation.Checked = CBool(Attribute("PlotAnnotation", False))
        chkWrap.Checked = CBool(Attribute("Wrap", False))
        chkScaling.Checked = CBool(Attribute("Scaling", False))
    End Sub

    ''' <summary>
    ''' A stored value that is not in the list leaves the box empty, and OK then keeps it.
    ''' </summary>
    Private Sub ShowChoice(ByVal Box As ComboBox, ByVal Values() As Integer, ByVal Value As Object)
        Box.SelectedIndex = Array.IndexOf(Values, CInt(Value))
    End Sub

    Private Sub StoreChoice(ByVal Box As ComboBox, ByVal Values() As Integer, ByVal Key As String)
        If Box.SelectedIndex >= 0 Then m_DataCurve.CurveAttributes.Item(Key) = Values(Box.SelectedIndex)
    End Sub

    Private Sub btnColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColor.Click
        dlgCurveColor.Color = btnColor.BackColor
        If dlgCurveColor.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        btnColor.BackColor = dlgCurveColor.Color
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The name is the curve's node in the layout and its element name in the XML exports.
        If txtDataName.Text.Trim = "" Then
            MsgBox("Needs a curve name")
            Exit Sub
        End If
        m_DataCurve.DataName = txtDataName.Text.Trim
        ' A blank label takes the name, since the legend and the LAS and WITSML exports show
        ' the curve by its label.
        If txtLabel.Text.Trim = "" Then txtLabel.Text = m_DataCurve.DataName
        With m_DataCurve.CurveAttributes
            .Item("Label") = txtLabel.Text.Trim
            .Item("Unit") = txtUnit.Text.Trim
            .Item("Color") = btnColor.BackColor
            .Item("PlotThisCurve") = chkPlotThisCurve.Checked
            .Item("PlotAnnotation") = chkPlotAnnotation.Checked
            .Item("Wrap") = chkWrap.Checked
            .Item("Scaling") = chkScaling.Checked
        End With
        StoreChoice(cmbLineStyle, LineStyles, "LineStyle")
        StoreChoice(cmbLineWidth, LineWidths, "LineWidth")
        StoreChoice(cmbPlotType, PlotTypes, "PlotType")
        StoreChoice(cmbHatchStyle, HatchStyles, "HatchStyle")
        StoreChoice(cmbPlotFreq, PlotFrequencies, "PlotFreq")
        StoreChoice(cmbPlotWhich, PlotWhich, "PlotWhich")
        Me.Close()
    End Sub

    Private Sub frmCurveAttributes_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' The callers show and hide this form before ShowDialog. Mono's ShowDialog then disables
        ' every form that is open, this one as well, so it is enabled again here.
        If Me.Modal And Not Me.Enabled Then Me.Enabled = True
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
