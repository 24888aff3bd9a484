'SKELETON: to be replaced
Public Class frmScales
    Inherits System.Windows.Forms.Form
    Public CurveToEdit As clsDataCurve
End Class
