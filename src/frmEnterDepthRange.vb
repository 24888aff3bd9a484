''' <summary>
''' A modal dialog that edits a start and stop depth pair. The caller may set a caption through
''' DepthItemToEdit and a bracketed interval string through DepthInterval, which is split at once
''' into the two text boxes. On OK, ValidData parses, checks and stores both depths, and the form
''' closes only if they pass. Afterwards PressedOK tells the caller whether StartDepth and StopDepth
''' hold accepted values.
''' </summary>
Public Class frmEnterDepthRange
    Private m_pressedOK As Boolean
    Private m_StartDepth As Double
    Private m_StopDepth As Double
    Private m_Interval As String
    Private m_Error As String

    Public WriteOnly Property DepthInterval() As String
        Set(ByVal value As String)
            ' The string is parsed as soon as it is set, so it must be assigned before the form is
            ' shown for the boxes to be prefilled.
            m_Interval = value
            ParseDepthInterval()
        End Set
    End Property

    Public WriteOnly Property DepthItemToEdit() As String
        Set(ByVal value As String)
            GroupBox1.Text = value
        End Set
    End Property

    Public ReadOnly Property StartDepth() As Double
        Get
            Return m_StartDepth
        End Get
    End Property

    Public ReadOnly Property StopDepth() As Double
        Get
            Return m_StopDepth
        End Get
    End Property

    Public ReadOnly Property PressedOK() As Boolean
        Get
            Return m_pressedOK
        End Get
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If (ValidData()) Then
            m_pressedOK = True
            Me.Close()
        Else
            MsgBox(m_Error)
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_pressedOK = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' The split uses brackets, hyphen and space with empty entries removed. For example, "[100 -
    ''' 200]" gives "100" and "200".
    ''' </summary>
    Private Sub ParseDepthInterval()
        Dim Strings(4) As String
        Dim Delimiters(3) As String
        Delimiters(0) = "["
        Delimiters(1) = "]"
        Delimiters(2) = "-"
        Delimiters(3) = " "

        If (Not m_Interval Is Nothing) Then
            If (m_Interval.Trim <> "") Then
                Strings = m_Interval.Split(Delimiters, StringSplitOptions.RemoveEmptyEntries)
            End If
        End If

        ' At least two tokens fill the boxes from the first two; any further tokens are ignored.
        If (Strings.Length >= 2) Then
            txtStartDepth.Text = Strings(0)
            txtStopDepth.Text = Strings(1)
        End If
    End Sub

    ''' <summary>
    ''' The two depths are stored in the fields behind StartDepth and StopDepth before the range
    ''' checks run. Start equal to stop is accepted.
    ''' </summary>
    Private Function ValidData() As Boolean
        If (Not IsNumeric(txtStartDepth.Text)) Then
            m_Error = "Start depth must be a number."
            txtStartDepth.Focus()
            Return False
        End If
        If (Not IsNumeric(txtStopDepth.Text)) Then
            m_Error = "Stop depth must be a number."
            txtStopDepth.Focus()
            Return False
        End If

        m_StartDepth = CDbl(txtStartDepth.Text)
        m_StopDepth = CDbl(txtStopDepth.Text)

        If (m_StartDepth > m_StopDepth) Then
            m_Error = "Start depth must be less than stop depth"
            txtStartDepth.Focus()
            Return False
        End If

        ' This check runs after the order check, so start -3 with stop 5 passes ordering and fails
        ' here.
        If (m_StartDepth <= 0) Then
            m_Error = "Depth must be positive"
            txtStartDepth.Focus()
            Return False
        End If

        If (m_StopDepth <= 0) Then
            m_Error = "Depth must be positive"
            txtStopDepth.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Enter (code 13) in the start box moves to stop, and Enter in the stop box moves to OK.
    ''' </summary>
    Private Sub txtStartDepth_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStartDepth.KeyPress
        If (Asc(e.KeyChar) = 13) Then
            txtStopDepth.Focus()
        End If
    End Sub

    Private Sub HighLightText(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles txtStartDepth.GotFocus, txtStopDepth.GotFocus
        Dim txtBox As TextBox = CType(Sender, TextBox)
        txtBox.SelectAll()
    End Sub

    Private Sub txtStopDepth_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStopDepth.KeyPress
        If (Asc(e.KeyChar) = 13) Then
            btnOK.Focus()
        End If
    End Sub

    Private Sub txtStartDepth_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStartDepth.TextChanged
    End Sub
End Class
