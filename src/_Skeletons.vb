'SKELETON: members to be replaced by real ones in their own files
Partial Module ModShorthandFunctions
    Private Sub FillInLithology(ByVal row As Integer, ByVal ParseData2(,) As String, ByVal StepSize As Double, ByVal col As Integer)
    End Sub
End Module
Partial Class frmImportLAS
    Private Sub lstGPVariables_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
    End Sub
    Private Sub lstLASVariables_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
    End Sub
End Class
