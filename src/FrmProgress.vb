'SKELETON: to be replaced
Public Class FrmProgress
    Inherits System.Windows.Forms.Form
    Friend ProgressBar1 As New ProgressBar
    Friend lblprogress As New Label
End Class
