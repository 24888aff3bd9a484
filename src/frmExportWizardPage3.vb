''' <summary>
''' Collects the destination directory and the file prefix for the export. OK checks in turn for a
''' non-blank path, a non-blank prefix and an existing directory. The first check that fails shows a
''' message and leaves the form open. Only when all three pass does PressedOK become true and the
''' form close.
''' </summary>
Public Class frmExportWizardPage3

    Private m_PressedOK As Boolean

    Public ReadOnly Property PressedOK() As Boolean
        Get
            Return m_PressedOK
        End Get
    End Property

    Public Property FilePrefix() As String
        Get
            Return txtFilePrefix.Text
        End Get
        Set(ByVal value As String)
            Dim nInd As Integer
            Dim sTemp As String
            ' Only the last part of the path is kept, and it is cut at its first dot, so
            ' C:\data\well.las.bak becomes well and .hidden becomes empty.
            sTemp = My.Computer.FileSystem.GetName(value)
            ' InStr counts from 1, so a dot at position 5 keeps the four characters before it.
            nInd = InStr(sTemp, ".")
            If nInd > 0 Then
                txtFilePrefix.Text = sTemp.Substring(0, nInd - 1)
            Else
                txtFilePrefix.Text = sTemp
            End If
        End Set
    End Property

    Public Property FilePath() As String
        Get
            Return txtFilePath.Text.Trim
        End Get
        Set(ByVal value As String)
            txtFilePath.Text = value
        End Set
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If txtFilePath.Text.Trim = "" Then
            MsgBox("Please select a destination path")
            m_PressedOK = False
            Exit Sub
        End If
        If txtFilePrefix.Text.Trim = "" Then
            MsgBox("Please enter a project name")
            m_PressedOK = False
            Exit Sub
        End If
        ' The check uses the trimmed text, and FilePath returns the text trimmed as well.
        If Not My.Computer.FileSystem.DirectoryExists(txtFilePath.Text.Trim) Then
            MsgBox("Must be an existing directory.")
            m_PressedOK = False
            Exit Sub
        End If
        m_PressedOK = True
        Me.Close()
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        If DirectoryBrowser.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtFilePath.Text = DirectoryBrowser.SelectedPath
            ' A browsed path always ends in a backslash, so C:\out becomes C:\out\, while a typed
            ' path is left as entered.
            If Not txtFilePath.Text.Trim.EndsWith("\") Then
                txtFilePath.Text = txtFilePath.Text.Trim & "\"
            End If
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_PressedOK = False
        Me.Close()
    End Sub
End Class
