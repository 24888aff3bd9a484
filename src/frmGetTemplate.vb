'SKELETON: to be replaced
Public Class frmGetTemplate
    Inherits System.Windows.Forms.Form
    Public PressedOK As Boolean
    Public StartDepth, EndDepth, PlotStepSize, PlotScale As Double
    Public Template, ProjectFileName, PlotUnits, PlotSubUnit As String
End Class
