'SKELETON: members to be replaced by real ones in their own files
Partial Class frmImportLAS
    Private Sub lstGPVariables_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
    End Sub
    Private Sub lstLASVariables_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
    End Sub
End Class
