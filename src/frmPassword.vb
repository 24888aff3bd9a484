Option Strict On
Option Explicit On

''' <summary>
''' Closing a modal form does not dispose it, so Password stays readable; ClearPassword empties
''' it before reuse.
''' </summary>
Public Class frmPassword

    Private m_PressedOK As Boolean

    Public ReadOnly Property PressedOK() As Boolean
        Get
            Return m_PressedOK
        End Get
    End Property

    Public ReadOnly Property Password() As String
        Get
            ' Leading and trailing spaces are removed.
            Return txtPassword.Text.Trim
        End Get
    End Property

    Public Sub ClearPassword()
        txtPassword.Text = ""
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        m_PressedOK = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_PressedOK = False
        Me.Close()
    End Sub
End Class
