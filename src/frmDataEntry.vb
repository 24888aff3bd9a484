'SKELETON: to be replaced
Public Class frmDataEntry
    Inherits System.Windows.Forms.Form
    Public EditThisDataCurve As clsDataCurve
    Public SetDepth As Double
    Friend cmbResolution As New ComboBox
End Class
