''' <summary>
''' Edit > Formation Lookup Wizard: a formation name or abbreviation typed in is looked up in the
''' formations read from frms.txt, and the matcher writes its answer to lblResult.
''' </summary>
Public Class frmFormationWizard

    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        FormationWizard.FindFormationMatch2(txtFormation.Text)
    End Sub

End Class
