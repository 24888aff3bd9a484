''' <summary>
''' Mouse and paint events handed down from the log's picture box.
''' </summary>
Public Interface IGUIEvents
    Sub MouseDblClick(ByVal sender As System.Windows.Forms.PictureBox, ByVal e As System.EventArgs)
    Sub MouseDown(ByVal x As Double, ByVal y As Double, ByVal SelectedItems As clsAllSelectedItems)
    Sub MouseUp(ByVal sender As System.Windows.Forms.PictureBox, ByVal e As System.Windows.Forms.MouseEventArgs)
    Sub MouseMove(ByVal x As Double, ByVal y As Double, ByVal SelectedItems As clsAllSelectedItems)
    Sub Paint(ByVal sender As System.Windows.Forms.PictureBox, ByVal e As System.Windows.Forms.PaintEventArgs)
End Interface
