Imports System.Text.RegularExpressions

Public Class usrRegexControl


#Region " Declerations  "
    'Helper Class will allow easy implimentation of Regex expressions.

    Private myRegEx As Regex = Nothing
    Private m_Pattern As String
    Private m_ValidMatch As Boolean = False
    Private m_ValidEntry As ExpressionType


    'Common Regex Tests...
    ' ^\d+$                             Check whether string consists of one or more digits without any spaces.
    ' ^[+-]?\d*\.?\d*$                  Check numerals with optional + or - sign and optional . separator.

    Private StoredExpressions() As String = {"", _
                                            "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$", _
                                            "^([-+]?(0|[1-9](\d)*)?)$", _
                                            "(?i)^(180?|1[0-7](\d)?|[1-9](\d)?|\d)$", _
                                            "^(90?|[1-8](\d)?|\d)$", _
                                            "(?i)^([1-5](\d)?|\d)(\.\d{0,2})?(N|S|E|W)?$", _
                                            "(?i)^([1-5](\d)?|\d)(\.\d{0,2})?(N|S|E|W)?$"}
    '                                                                       ^\d+$                             == any number of integers.
    'Require decimal format "." or ","      ^([-+]?(0|[1-9])(\d+)?)((\.|\,)(\d)+)?$
    'Floating Point according to Microsoft  ^([-+]?(0|[1-9](\d)*)?)((\.|\,)(\d)+)?$

    Public Enum ExpressionType As Byte
        ''' <summary>
        ''' Each value is also the index of its pattern in StoredExpressions, so the enum and the
        ''' array must stay in the same order.
        ''' </summary>
        Custom = 0
        ''' <summary>
        ''' Every part is optional so each prefix can be typed: "", "-", "." and "-0." match, but
        ''' "01" does not.
        ''' </summary>
        FloatingPoint = 1
        FixedPoint = 2
        ''' <summary>
        ''' Accepts 0 to 180 and its prefixes, such as "18" before "180"; "181" and leading zeros
        ''' are rejected.
        ''' </summary>
        Longitude = 3
        Latitude = 4
        ''' <summary>
        ''' 0 to 59, up to two decimals, then an optional N, S, E or W in either case.
        ''' </summary>
        Minutes = 5
        Seconds = 6
    End Enum
#End Region


#Region " Control Properties  "

    Public Overrides Property Text() As String
        Get
            Return txtNumber.Text
        End Get
        Set(ByVal Value As String)
            txtNumber.Text = Value
        End Set
    End Property

    Public Property TextAlign() As System.Windows.Forms.HorizontalAlignment
        Get
            Return txtNumber.TextAlign
        End Get
        Set(ByVal Value As System.Windows.Forms.HorizontalAlignment)
            txtNumber.TextAlign = Value
        End Set
    End Property

    Public Property SignalError() As Color
        Get
            Return txtNumber.BackColor
        End Get
        Set(ByVal Value As Color)
            txtNumber.BackColor = Value
        End Set
    End Property

    <ComponentModel.Description("Regular Expression.")> _
    Public Property RegEx() As String
        Get
            Return m_Pattern
        End Get

        Set(ByVal Value As String)
            m_Pattern = Value
            'RegEx won't work for MaskedText Input...
            If Value Is Nothing Then
                Exit Property
            Else
                If Value.Trim = "" Then
                    Exit Property
                End If
            End If
            ' The pattern is stored under any type but compiled only under Custom; choosing a
            ' stored type later replaces it.
            If m_ValidEntry = ExpressionType.Custom Then
                myRegEx = New Regex(m_Pattern)
            End If
        End Set
    End Property

    Public Property RegExType() As ExpressionType
        Get
            Return m_ValidEntry
        End Get
        Set(ByVal Value As ExpressionType)
            m_ValidEntry = Value
            If Value = ExpressionType.Custom Then
                Exit Property
            End If
            m_Pattern = StoredExpressions(CByte(Value))
            myRegEx = New Regex(m_Pattern)
        End Set
    End Property
#End Region


#Region " Control Events  "
    Private Sub txtNumber_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumber.KeyDown
        'Fix the BackSpace/Del feature!
        Dim s As String = ""
        ' Backspace removes the character before the caret and Delete the one after it. With a
        ' selection, the selected text is removed and the clipboard is left as it was.
        If e.KeyCode = Keys.Back Or e.KeyCode = Keys.Delete Then
            If txtNumber.SelectionLength > 0 Then
                txtNumber.SelectedText = ""
                e.Handled = True
                Exit Sub
            Else
                If txtNumber.Text.Trim = "" Then Exit Sub
            End If
            ' Example: "123" with the caret at 2 gives "1" & "3" = "13", with the caret at 1. At
            ' caret 0 the text is reassigned unchanged.
            Dim del2 As Integer = txtNumber.SelectionStart - If(e.KeyCode = Keys.Delete, 0, 1)
            Dim del1 As Integer = del2 + 1
            If del2 >= 0 Then s = txtNumber.Text.Substring(0, del2)
            If del1 <= txtNumber.Text.Length Then
                s = s & txtNumber.Text.Substring(del1)
            End If
            txtNumber.Text = s
            If del2 >= 0 Then
                txtNumber.SelectionStart = del2
                txtNumber.SelectionLength = 0 ' Prevents the highlighting that occurs after deleting text.
            End If
            e.Handled = True
        End If
    End Sub

    Private Sub txtNumber_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumber.KeyPress
        ' The candidate is the text with the key inserted at the caret position, replacing any
        ' selection.
        Dim s As String = txtNumber.Text.Substring(0, txtNumber.SelectionStart) & e.KeyChar & _
            txtNumber.Text.Substring(txtNumber.SelectionStart + txtNumber.SelectionLength)

        ' With no compiled pattern, as under Custom before RegEx is set, every typed character is
        ' rejected.
        If myRegEx Is Nothing Then
            e.Handled = True
            Exit Sub
        End If

        m_ValidMatch = False

        If myRegEx.IsMatch(s) Then m_ValidMatch = True

        If Not m_ValidMatch Then e.Handled = True

    End Sub

#End Region

End Class
