' A text box takes dictated or typed lithology descriptions. When manual entry is off, every text
' change rewrites the text through ConvertSneiderFirst and then ConvertHomoPhones. When it is on,
' only the Convert button processes the text: it applies ConvertHomoPhones, then passes the text
' and three labels to ExtractDepthRange. The Busy flag stops the text rewrite from re-entering its
' own handler.
Option Strict On
Option Explicit On

Public Class frmNaturalLanguageInterface

    ''' <summary>
    ''' True while TextChanged rewrites the text; each Text assignment raises TextChanged again, so
    ''' without this flag the handler would recurse.
    ''' </summary>
    Dim Busy As Boolean = False

    Private Sub btnConvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConvert.Click
        txtLongHand.Text = ConvertHomoPhones(txtLongHand.Text)
        ExtractDepthRange(txtLongHand.Text, lblFrom, lblEnd, lblAout)
        txtLongHand.SelectionStart = txtLongHand.Text.Length
    End Sub

    Private Sub txtLongHand_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLongHand.TextChanged
        If chkManualEntry.Checked = False And Busy = False Then
            Busy = True
            txtLongHand.Text = ConvertSneiderFirst(txtLongHand.Text)
            txtLongHand.Text = ConvertHomoPhones(txtLongHand.Text)
            ' Assigning Text puts the caret at the start, so it is moved back to the end for
            ' further input.
            txtLongHand.SelectionStart = txtLongHand.Text.Length
            ' The label grows to fit its text, within the 48 to 960 pixel height limits set on
            ' load.
            lblAout.Height = lblAout.PreferredHeight
            Busy = False
        End If
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The width is fixed at 336 while the height may range from 48 to 960.
        Dim m As New System.Drawing.Size(336, 960)
        Dim N As New System.Drawing.Size(336, 48)

        ' Convert is usable only in manual mode; the CheckStateChanged handler keeps this in step.
        btnConvert.Enabled = chkManualEntry.Checked

        Me.Text = "Dragon naturally speaking  Lithology description processor."

        lblAout.Text = ""
        lblFrom.Text = ""
        lblEnd.Text = ""

        lblAout.MaximumSize = m
        lblAout.MinimumSize = N

    End Sub

    Private Sub chkManualEntry_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkManualEntry.CheckStateChanged
        btnConvert.Enabled = chkManualEntry.Checked
    End Sub

    Private Sub btnCopyToClipboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyToClipboard.Click
        ' Clipboard.SetText rejects null or empty text, so an empty label is skipped.
        If Not String.IsNullOrEmpty(lblAout.Text) Then Clipboard.SetText(lblAout.Text)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
    End Sub

    Private Sub btnAutoTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAutoTest.Click
        AutoTest(txtLongHand.Text)
    End Sub

End Class
