'SKELETON: to be replaced
Public Class frmCurveAttributes
    Inherits System.Windows.Forms.Form
    Public DataCurve As clsDataCurve
End Class
