''' <summary>
''' Shows the main form and lets its load run through Application.DoEvents, then checks the top menu
''' captions in order and the 21 toolbar images.
''' </summary>
Public Class StartupTests
    <Fact>
    Public Sub MainFormLoadsWithItsMenusAndToolbar()
        Dim frm As New Form1
        frm.Show()
        Application.DoEvents()
        Dim menus As New List(Of String)
        For Each item As ToolStripItem In frm.GPMenus.Items
            menus.Add(item.Text.Trim)
        Next
        Assert.Equal({"File", "Edit", "Symbols", "Text", "Help"}, menus.ToArray())
        Assert.Equal(21, frm.ImgGPToolBar.Images.Count)
        frm.Dispose()
    End Sub
End Class
