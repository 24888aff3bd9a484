<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNaturalLanguageInterface
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtLongHand = New System.Windows.Forms.TextBox
        Me.btnConvert = New System.Windows.Forms.Button
        Me.lblFrom = New System.Windows.Forms.Label
        Me.lblEnd = New System.Windows.Forms.Label
        Me.lblAout = New System.Windows.Forms.Label
        Me.chkManualEntry = New System.Windows.Forms.CheckBox
        Me.btnCopyToClipboard = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.txtTestData = New System.Windows.Forms.TextBox
        Me.btnAutoTest = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'txtLongHand
        '
        Me.txtLongHand.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLongHand.Location = New System.Drawing.Point(40, 32)
        Me.txtLongHand.Multiline = True
        Me.txtLongHand.Name = "txtLongHand"
        Me.txtLongHand.Size = New System.Drawing.Size(592, 240)
        Me.txtLongHand.TabIndex = 0
        '
        'btnConvert
        '
        Me.btnConvert.Location = New System.Drawing.Point(240, 280)
        Me.btnConvert.Name = "btnConvert"
        Me.btnConvert.Size = New System.Drawing.Size(104, 40)
        Me.btnConvert.TabIndex = 1
        Me.btnConvert.Text = "To shorthand"
        Me.btnConvert.UseVisualStyleBackColor = True
        '
        'lblFrom
        '
        Me.lblFrom.Location = New System.Drawing.Point(40, 288)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(104, 16)
        Me.lblFrom.TabIndex = 2
        Me.lblFrom.Text = "Label1"
        '
        'lblEnd
        '
        Me.lblEnd.Location = New System.Drawing.Point(40, 312)
        Me.lblEnd.Name = "lblEnd"
        Me.lblEnd.Size = New System.Drawing.Size(104, 16)
        Me.lblEnd.TabIndex = 3
        Me.lblEnd.Text = "Label1"
        '
        'lblAout
        '
        Me.lblAout.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAout.Location = New System.Drawing.Point(40, 368)
        Me.lblAout.Name = "lblAout"
        Me.lblAout.Size = New System.Drawing.Size(592, 104)
        Me.lblAout.TabIndex = 4
        Me.lblAout.Text = "Label1"
        '
        'chkManualEntry
        '
        Me.chkManualEntry.AutoSize = True
        Me.chkManualEntry.Location = New System.Drawing.Point(152, 296)
        Me.chkManualEntry.Name = "chkManualEntry"
        Me.chkManualEntry.Size = New System.Drawing.Size(87, 17)
        Me.chkManualEntry.TabIndex = 5
        Me.chkManualEntry.Text = "Manual entry"
        Me.chkManualEntry.UseVisualStyleBackColor = True
        '
        'btnCopyToClipboard
        '
        Me.btnCopyToClipboard.Location = New System.Drawing.Point(352, 280)
        Me.btnCopyToClipboard.Name = "btnCopyToClipboard"
        Me.btnCopyToClipboard.Size = New System.Drawing.Size(120, 40)
        Me.btnCopyToClipboard.TabIndex = 6
        Me.btnCopyToClipboard.Text = "Copy to clipboard"
        Me.btnCopyToClipboard.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(480, 280)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(64, 40)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "test"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'txtTestData
        '
        Me.txtTestData.Location = New System.Drawing.Point(40, 336)
        Me.txtTestData.Name = "txtTestData"
        Me.txtTestData.Size = New System.Drawing.Size(584, 20)
        Me.txtTestData.TabIndex = 9
        '
        'btnAutoTest
        '
        Me.btnAutoTest.Location = New System.Drawing.Point(552, 280)
        Me.btnAutoTest.Name = "btnAutoTest"
        Me.btnAutoTest.Size = New System.Drawing.Size(80, 40)
        Me.btnAutoTest.TabIndex = 10
        Me.btnAutoTest.Text = "Auto Test"
        Me.btnAutoTest.UseVisualStyleBackColor = True
        Me.btnAutoTest.Visible = False
        '
        'frmNaturalLanguageInterface
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(705, 607)
        Me.Controls.Add(Me.btnAutoTest)
        Me.Controls.Add(Me.txtTestData)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btnCopyToClipboard)
        Me.Controls.Add(Me.chkManualEntry)
        Me.Controls.Add(Me.lblAout)
        Me.Controls.Add(Me.lblEnd)
        Me.Controls.Add(Me.lblFrom)
        Me.Controls.Add(Me.btnConvert)
        Me.Controls.Add(Me.txtLongHand)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmNaturalLanguageInterface"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtLongHand As System.Windows.Forms.TextBox
    Friend WithEvents btnConvert As System.Windows.Forms.Button
    Friend WithEvents lblFrom As System.Windows.Forms.Label
    Friend WithEvents lblEnd As System.Windows.Forms.Label
    Friend WithEvents lblAout As System.Windows.Forms.Label
    Friend WithEvents chkManualEntry As System.Windows.Forms.CheckBox
    Friend WithEvents btnCopyToClipboard As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents txtTestData As System.Windows.Forms.TextBox
    Friend WithEvents btnAutoTest As System.Windows.Forms.Button
End Class
