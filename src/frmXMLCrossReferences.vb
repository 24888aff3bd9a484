''' <summary>
''' Matches the tables of an imported XML file to the log's curves or tracks. The importers fill
''' lstDataMatch with ClsDataCrossReference items and cmbMatchWith with curve or track names, and
''' after OK read each item's m_DataCurveName; an item left without a name is not imported.
''' </summary>
Public Class frmXMLCrossReferences

    Private Function SelectedLink() As ModImportGP_XML.ClsDataCrossReference
        Return TryCast(lstDataMatch.SelectedItem, ModImportGP_XML.ClsDataCrossReference)
    End Function

    Private Sub lstDataMatch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstDataMatch.SelectedIndexChanged
        If SelectedLink() Is Nothing Then Exit Sub
        cmbMatchWith.SelectedIndex = cmbMatchWith.Items.IndexOf(SelectedLink.m_DataCurveName)
    End Sub

    Private Sub cmbMatchWith_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMatchWith.SelectedIndexChanged
        Dim Link As ModImportGP_XML.ClsDataCrossReference = SelectedLink()
        If Link Is Nothing Or cmbMatchWith.SelectedIndex < 0 Then Exit Sub
        If Link.m_DataCurveName = CStr(cmbMatchWith.SelectedItem) Then Exit Sub
        Link.m_DataCurveName = CStr(cmbMatchWith.SelectedItem)
        ' Setting the item again makes the list show its new "Goes into" text.
        lstDataMatch.Items(lstDataMatch.SelectedIndex) = Link
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub frmXMLCrossReferences_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' The importers show and hide this form before ShowDialog. Mono's ShowDialog then disables
        ' every form that is open, this one as well, so it is enabled again here.
        If Me.Modal And Not Me.Enabled Then Me.Enabled = True
    End Sub
End Class
