'SKELETON: to be replaced
Public Class frmXMLCrossReferences
    Inherits System.Windows.Forms.Form
    Friend lstDataMatch As New ListBox
    Friend cmbMatchWith As New ComboBox
End Class
