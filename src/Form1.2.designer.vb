Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents txtZoom As System.Windows.Forms.TextBox
    Friend WithEvents GPMenus As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SymbolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LithologyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuFirstLitho As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AccessoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StringerTextureToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FossilsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOilstainToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRoundingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSortingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPorosityToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSneiderRockIndexToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuAccessoryMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuStringerMenuToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFossilMenuToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OilStainToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RoundingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SortingMenuToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SneiderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PorosityMenuToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DepthColumnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLeftDepthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LeftDepthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRightDepthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RightDepthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OilStainContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
    Friend WithEvents tmrTimerout As System.Windows.Forms.Timer
    Friend WithEvents HScrollBar1 As System.Windows.Forms.HScrollBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrinterSetupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintPreviewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UndoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator

End Class
