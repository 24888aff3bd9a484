Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteRangeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HeaderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveCurveUpDownToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExtendDepthToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InsertDepthAtTopToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExpandSampleDescriptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents GPPrinterSettings As System.Windows.Forms.PrintDialog
    Friend WithEvents GPPrintDocument As System.Drawing.Printing.PrintDocument
    Friend WithEvents GPPrintPreviewDialog As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PorosityContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RoundingContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SortingContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SneiderContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents LithologyContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AccessoryContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents StringerContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents FossilContextMenu As System.Windows.Forms.ContextMenuStrip

    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GPToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WellReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GPToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents NewWell As System.Windows.Forms.ToolBarButton
    Friend WithEvents Open As System.Windows.Forms.ToolBarButton
    Friend WithEvents ImgGPToolBar As System.Windows.Forms.ImageList
    Friend WithEvents TextToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerySmallToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SmallToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MediumToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LargeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BoldToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ItalicToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnderlineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ColorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Save As System.Windows.Forms.ToolBarButton
    Friend WithEvents Preview As System.Windows.Forms.ToolBarButton
    Friend WithEvents Print As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Bold As System.Windows.Forms.ToolBarButton
    Friend WithEvents Italic As System.Windows.Forms.ToolBarButton
    Friend WithEvents Underline As System.Windows.Forms.ToolBarButton
    Friend WithEvents LayoutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
