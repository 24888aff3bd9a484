Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents WellfileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddAProjectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LeftSideDepthContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RightSideDepthContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents lblTrimText As System.Windows.Forms.Label
    Friend WithEvents LabelMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DeleteToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents LeftJusitifcationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RightJustificationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LeftJustify As System.Windows.Forms.ToolBarButton
    Friend WithEvents RightJustify As System.Windows.Forms.ToolBarButton
    Friend WithEvents AsciiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportLAS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportSurveys As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuDictionary As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Lithology As System.Windows.Forms.ToolBarButton
    Friend WithEvents Accessories As System.Windows.Forms.ToolBarButton
    Friend WithEvents Fossil As System.Windows.Forms.ToolBarButton
    Friend WithEvents Textures As System.Windows.Forms.ToolBarButton
    Friend WithEvents InsertImageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuAnnotations As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisableRuler As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TestWitsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmrWits As System.Windows.Forms.Timer
    Friend WithEvents WitsPortInterface As System.IO.Ports.SerialPort
    Friend WithEvents EMailErrorlogToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents Undo As System.Windows.Forms.ToolBarButton
    Friend WithEvents lblTrackStatus As System.Windows.Forms.Label
    Friend WithEvents EditArrowsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Delete As System.Windows.Forms.ToolBarButton
    Friend WithEvents Hidden1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Hidden2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Hidden3ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Hidden4ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataCurveContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents EditCurveToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem

End Class
