'SKELETON: to be replaced
Namespace Microsoft.Office.Interop.Excel
    Public Class Application
        Public Workbooks As New Workbooks
        Public Visible As Boolean
        Public Sub Quit()
        End Sub
    End Class
    Public Class Workbooks
        Public Function Open(ByVal Filename As String) As Workbook
            Return New Workbook
        End Function
    End Class
    Public Class Workbook
    End Class
End Namespace
