'SKELETON: to be replaced
Public Class frmFormationWizard
    Inherits System.Windows.Forms.Form
    Friend lblResult As New Label
End Class
