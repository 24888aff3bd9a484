''' <summary>
''' A modal dialog for entering a core run: the top and bottom depths of the interval and the length
''' recovered. The caller shows it, reads PressedOK and, if that is True, reads FromDepth, EndDepth
''' and Recovered, which parse the three text boxes on each read. OK closes the form only after
''' ValidInput accepts every field; otherwise the message it left in m_Error is shown and the form
''' stays open. Enter moves focus from box to box and then to OK, and every box selects its whole
''' text on focus.
''' </summary>
Public Class frmEnterCore
    Private m_pressedOK As Boolean
    Private m_Error As String

    Public ReadOnly Property FromDepth() As Double
        Get

            ' The text is parsed on each read, and IsNumeric guards CDbl, so non-numeric text
            ' returns -999.25 rather than raising a conversion error.
            If (IsNumeric(txtFromDepth.Text)) Then
                Return CDbl(txtFromDepth.Text)
            Else
                Return -999.25
            End If

        End Get
    End Property

    Public ReadOnly Property EndDepth() As Double
        Get

            If (IsNumeric(txtEndDepth.Text)) Then
                Return CDbl(txtEndDepth.Text)
            Else
                Return -999.25
            End If

        End Get
    End Property

    Public ReadOnly Property Recovered() As Double
        Get

            If (IsNumeric(txtRecovered.Text)) Then
                Return CDbl(txtRecovered.Text)
            Else
                Return -999.25
            End If

        End Get
    End Property

    ''' <summary>
    ''' PressedOK is True only after ValidInput passed on OK; Cancel sets it False.
    ''' </summary>
    Public ReadOnly Property PressedOK() As Boolean
        Get
            Return m_pressedOK
        End Get
    End Property

    ''' <summary>
    ''' Closing a ShowDialog form does not dispose it, so the text boxes stay alive for the property getters.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If (ValidInput()) Then
            m_pressedOK = True
            Me.Close()
        Else
            m_pressedOK = False
            MsgBox(m_Error)
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_pressedOK = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure, which sets m_Error and focuses the
    ''' offending box. All three numeric checks come before any CDbl, so the conversions below
    ''' cannot fail. Equal From and To passes.
    ''' </summary>
    Private Function ValidInput() As Boolean
        If (Not IsNumeric(txtFromDepth.Text)) Then
            m_Error = "From must be a number"
            txtFromDepth.Focus()
            Return False
        End If
        If (Not IsNumeric(txtEndDepth.Text)) Then
            m_Error = "To must be a number"
            txtEndDepth.Focus()
            Return False
        End If

        If (Not IsNumeric(txtRecovered.Text)) Then
            m_Error = "Recovered must be a number"
            txtRecovered.Focus()
            Return False
        End If

        Dim dRTop, dRBot, dRRec As Double
        dRTop = CDbl(txtFromDepth.Text)
        dRBot = CDbl(txtEndDepth.Text)
        dRRec = CDbl(txtRecovered.Text)

        If (dRTop > dRBot) Then
            m_Error = "From must be a less than To."
            txtFromDepth.Focus()
            Return False
        End If

        ' The 0.001 tolerance absorbs rounding. With From 100 and To 103, Recovered 3.0005 passes
        ' (2.9995 ≤ 3), but 3.002 fails (3.001 > 3).
        If (dRRec - 0.001 > dRBot - dRTop) Then
            m_Error = "Recovered exceeds depth interval"
            txtRecovered.Focus()
            Return False
        End If

        ' Ordering and recovery are checked before sign. So From -5, To -2 passes those tests and
        ' is rejected here.
        If (dRTop <= 0) Then
            m_Error = "Depth must be positive"
            txtFromDepth.Focus()
            Return False
        End If

        If (dRBot <= 0) Then
            m_Error = "Depth must be positive"
            txtEndDepth.Focus()
            Return False
        End If

        If (dRRec < 0) Then
            m_Error = "Recovered must be zero or positive"
            txtRecovered.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' ValidInput's Focus calls also land here, so a rejected value comes back fully selected and
    ''' typing replaces it.
    ''' </summary>
    Private Sub HighLightText(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles txtFromDepth.GotFocus, txtRecovered.GotFocus, txtEndDepth.GotFocus
        Dim txtBox As TextBox = CType(Sender, TextBox)
        txtBox.SelectAll()
    End Sub

    Private Sub txtFromDepth_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFromDepth.KeyPress
        ' Character code 13 is Enter, and the three handlers chain focus From, To, Recovered, then
        ' OK.
        If (Asc(e.KeyChar) = 13) Then
            txtEndDepth.Focus()
        End If
    End Sub

    Private Sub txtEndDepth_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEndDepth.KeyPress
        If (Asc(e.KeyChar) = 13) Then
            txtRecovered.Focus()
        End If
    End Sub

    Private Sub txtRecovered_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRecovered.KeyPress
        If (Asc(e.KeyChar) = 13) Then
            btnOK.Focus()
        End If
    End Sub
End Class
