' A modal dialog that asks for a depth and accepts it only if it is numeric, not negative and at
' most 30000. The caller can set IWant to fill the prompt label, then show the form and check
' PressedOK before using NewDepth. A rejected entry keeps the dialog open and leaves PressedOK
' False.
Option Strict On
Option Explicit On

''' <summary>
''' Both buttons close the dialog; a form shown with ShowDialog is not disposed on Close, so the
''' caller can still read PressedOK and NewDepth.
''' </summary>
Public Class FrmNewDepth

    Private m_pressedOK As Boolean = False
    Private m_Depth As Double = 0

    Public ReadOnly Property PressedOK() As Boolean
        Get
            Return m_pressedOK
        End Get
    End Property

    Public ReadOnly Property NewDepth() As Double
        Get
            Return m_Depth
        End Get
    End Property

    Public WriteOnly Property IWant() As String

        Set(ByVal DepthWanted As String)
            Label1.Text = DepthWanted
        End Set

    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Cleared first so every early exit from validation reports False; only the path that
        ' reaches Close sets it True.
        m_pressedOK = False
        If IsNumeric(txtNewDepth.Text) Then
            m_Depth = CDbl(txtNewDepth.Text)
            If m_Depth < 0 Then
                ' For example, "-5" passes IsNumeric and converts to -5, so it is replaced by
                ' -999.25 and the dialog stays open.
                m_Depth = -999.25
                MsgBox("Depth must be positive")
                Exit Sub
            End If
        Else
            MsgBox("Depth must be numeric")
            m_Depth = -999.25
            Exit Sub
        End If
        If m_Depth < 0 Then
            MsgBox("Depth must be positive")
            Exit Sub
        End If
        If m_Depth > 30000 Then
            MsgBox("Depth cannot exceed 30000 units")
            Exit Sub
        End If
        m_pressedOK = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_pressedOK = False
        Me.Close()
    End Sub

    Private Sub txtNewDepth_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNewDepth.KeyPress
        ' Character code 13 is Enter; it moves focus to OK, so a second Enter activates that
        ' button.
        If Asc(e.KeyChar) = 13 Then
            btnOK.Focus()
        End If
    End Sub

End Class
