''' <summary>
''' Dialog that lists file names for the user to pick; the caller reads PressedOK and SelectedFile
''' after it closes.
''' </summary>
Public Class frmSelectFileToOpen
    Private m_FileCollection As Collection
    Private m_SelectedFile As String = ""
    Private m_PressedOK As Boolean

    Public Property AllFiles() As Collection
        Get
            Return m_FileCollection
        End Get
        Set(ByVal value As Collection)
            m_FileCollection = value
            ' Setting AllFiles rebuilds the list at once, so the collection must not be Nothing.
            InitGui()
        End Set
    End Property

    Public Property SelectedFile() As String
        Get
            Return m_SelectedFile
        End Get
        Set(ByVal value As String)
            m_SelectedFile = value
        End Set
    End Property

    Public Property PressedOK() As Boolean
        Get
            Return m_PressedOK
        End Get
        Set(ByVal value As Boolean)
            m_PressedOK = value
        End Set
    End Property


    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' A blank or all-space value counts as no selection. The item highlighted in the list,
        ' if any, is taken here; otherwise the value from the SelectedFile setter is kept.
        If (lstFiles.SelectedItem IsNot Nothing) Then
            m_SelectedFile = lstFiles.SelectedItem.ToString
        End If
        If (Not m_SelectedFile.Trim = "") Then
            m_PressedOK = True
            ' A ShowDialog form is not disposed on Close, so its state stays readable.
            Me.Close()
        Else
            MsgBox("Select a file, otherwise press 'cancel'")
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_PressedOK = False
        Me.Close()
    End Sub

    Private Sub lstFiles_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstFiles.MouseUp
        If (lstFiles.SelectedItem IsNot Nothing) Then
            m_SelectedFile = lstFiles.SelectedItem.ToString
        End If
    End Sub

    Private Sub InitGui()
        lstFiles.Items.Clear()
        Dim tmpFilename As String
        For Each tmpFilename In m_FileCollection
            ' Shows only the name part, so SelectedFile gets "well1.las" from "C:\data\well1.las",
            ' not the full path.
            lstFiles.Items.Add(My.Computer.FileSystem.GetName(tmpFilename))
        Next
    End Sub

End Class
