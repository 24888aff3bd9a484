Partial Class frmWellHeader
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        '
        'UsrRegexControl14
        '
        Me.UsrRegexControl14.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl14.TabIndex = 2
        Me.UsrRegexControl14.Tag = "txtRunFrom1"
        Me.UsrRegexControl14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtRunComment
        '
        Me.txtRunComment.Location = New System.Drawing.Point(150, 210)
        Me.txtRunComment.Multiline = True
        Me.txtRunComment.Name = "txtRunComment"
        Me.txtRunComment.Size = New System.Drawing.Size(290, 50)
        Me.txtRunComment.TabIndex = 5
        Me.txtRunComment.Tag = "txtRunComment1"
        '
        'txtRunLogSuite
        '
        Me.txtRunLogSuite.Location = New System.Drawing.Point(150, 180)
        Me.txtRunLogSuite.Name = "txtRunLogSuite"
        Me.txtRunLogSuite.Size = New System.Drawing.Size(290, 20)
        Me.txtRunLogSuite.TabIndex = 4
        Me.txtRunLogSuite.Tag = "txtRunLogSuite1"
        '
        'Label198
        '
        Me.Label198.AutoSize = True
        Me.Label198.Location = New System.Drawing.Point(90, 210)
        Me.Label198.Name = "Label198"
        Me.Label198.Size = New System.Drawing.Size(56, 13)
        Me.Label198.TabIndex = 10
        Me.Label198.Text = "Comments"
        '
        'Label197
        '
        Me.Label197.AutoSize = True
        Me.Label197.Location = New System.Drawing.Point(90, 180)
        Me.Label197.Name = "Label197"
        Me.Label197.Size = New System.Drawing.Size(52, 13)
        Me.Label197.TabIndex = 9
        Me.Label197.Text = "Log Suite"
        '
        'Label196
        '
        Me.Label196.AutoSize = True
        Me.Label196.Location = New System.Drawing.Point(220, 150)
        Me.Label196.Name = "Label196"
        Me.Label196.Size = New System.Drawing.Size(20, 13)
        Me.Label196.TabIndex = 6
        Me.Label196.Text = "To"
        '
        'Label195
        '
        Me.Label195.AutoSize = True
        Me.Label195.Location = New System.Drawing.Point(120, 150)
        Me.Label195.Name = "Label195"
        Me.Label195.Size = New System.Drawing.Size(30, 13)
        Me.Label195.TabIndex = 5
        Me.Label195.Text = "From"
        '
        'Label194
        '
        Me.Label194.AutoSize = True
        Me.Label194.Location = New System.Drawing.Point(190, 130)
        Me.Label194.Name = "Label194"
        Me.Label194.Size = New System.Drawing.Size(74, 13)
        Me.Label194.TabIndex = 4
        Me.Label194.Text = "Depth Interval"
        '
        'Label193
        '
        Me.Label193.AutoSize = True
        Me.Label193.Location = New System.Drawing.Point(300, 50)
        Me.Label193.Name = "Label193"
        Me.Label193.Size = New System.Drawing.Size(51, 13)
        Me.Label193.TabIndex = 3
        Me.Label193.Text = "Company"
        '
        'Label192
        '
        Me.Label192.AutoSize = True
        Me.Label192.Location = New System.Drawing.Point(90, 50)
        Me.Label192.Name = "Label192"
        Me.Label192.Size = New System.Drawing.Size(80, 13)
        Me.Label192.TabIndex = 1
        Me.Label192.Text = "Select Run No."
        '
        'cmbRunNo
        '
        Me.cmbRunNo.FormattingEnabled = True
        Me.cmbRunNo.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20"})
        Me.cmbRunNo.Location = New System.Drawing.Point(90, 70)
        Me.cmbRunNo.Name = "cmbRunNo"
        Me.cmbRunNo.Size = New System.Drawing.Size(80, 21)
        Me.cmbRunNo.TabIndex = 0
        Me.cmbRunNo.Tag = "txtRunNo"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(370, 80)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(60, 20)
        Me.TextBox5.TabIndex = 20
        Me.TextBox5.Tag = "txtHolesizeTo1"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(260, 80)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(60, 20)
        Me.TextBox6.TabIndex = 19
        Me.TextBox6.Tag = "txtHolesizeFrom1"
        '
        'Label118
        '
        Me.Label118.AutoSize = True
        Me.Label118.Location = New System.Drawing.Point(30, 50)
        Me.Label118.Name = "Label118"
        Me.Label118.Size = New System.Drawing.Size(58, 13)
        Me.Label118.TabIndex = 18
        Me.Label118.Text = "Holesize in"
        '
        'Label119
        '
        Me.Label119.AutoSize = True
        Me.Label119.Location = New System.Drawing.Point(110, 50)
        Me.Label119.Name = "Label119"
        Me.Label119.Size = New System.Drawing.Size(47, 13)
        Me.Label119.TabIndex = 17
        Me.Label119.Text = "Holesize"
        '
        'Label120
        '
        Me.Label120.AutoSize = True
        Me.Label120.Location = New System.Drawing.Point(250, 50)
        Me.Label120.Name = "Label120"
        Me.Label120.Size = New System.Drawing.Size(74, 13)
        Me.Label120.TabIndex = 16
        Me.Label120.Text = "Depth Interval"
        '
        'Label121
        '
        Me.Label121.AutoSize = True
        Me.Label121.Location = New System.Drawing.Point(340, 220)
        Me.Label121.Name = "Label121"
        Me.Label121.Size = New System.Drawing.Size(20, 13)
        Me.Label121.TabIndex = 15
        Me.Label121.Text = "To"
        '
        'Label122
        '
        Me.Label122.AutoSize = True
        Me.Label122.Location = New System.Drawing.Point(220, 220)
        Me.Label122.Name = "Label122"
        Me.Label122.Size = New System.Drawing.Size(30, 13)
        Me.Label122.TabIndex = 14
        Me.Label122.Text = "From"
        '
        'Label123
        '
        Me.Label123.AutoSize = True
        Me.Label123.Location = New System.Drawing.Point(340, 200)
        Me.Label123.Name = "Label123"
        Me.Label123.Size = New System.Drawing.Size(20, 13)
        Me.Label123.TabIndex = 13
        Me.Label123.Text = "To"
        '
        'Label124
        '
        Me.Label124.AutoSize = True
        Me.Label124.Location = New System.Drawing.Point(220, 200)
        Me.Label124.Name = "Label124"
        Me.Label124.Size = New System.Drawing.Size(30, 13)
        Me.Label124.TabIndex = 12
        Me.Label124.Text = "From"
        '
        'Label125
        '
        Me.Label125.AutoSize = True
        Me.Label125.Location = New System.Drawing.Point(340, 180)
        Me.Label125.Name = "Label125"
        Me.Label125.Size = New System.Drawing.Size(20, 13)
        Me.Label125.TabIndex = 11
        Me.Label125.Text = "To"
        '
        'Label126
        '
        Me.Label126.AutoSize = True
        Me.Label126.Location = New System.Drawing.Point(220, 180)
        Me.Label126.Name = "Label126"
        Me.Label126.Size = New System.Drawing.Size(30, 13)
        Me.Label126.TabIndex = 10
        Me.Label126.Text = "From"
        '
        'Label127
        '
        Me.Label127.AutoSize = True
        Me.Label127.Location = New System.Drawing.Point(340, 160)
        Me.Label127.Name = "Label127"
        Me.Label127.Size = New System.Drawing.Size(20, 13)
        Me.Label127.TabIndex = 9
        Me.Label127.Text = "To"
        '
        'Label128
        '
        Me.Label128.AutoSize = True
        Me.Label128.Location = New System.Drawing.Point(220, 160)
        Me.Label128.Name = "Label128"
        Me.Label128.Size = New System.Drawing.Size(30, 13)
        Me.Label128.TabIndex = 8
        Me.Label128.Text = "From"
        '
        'Label129
        '
        Me.Label129.AutoSize = True
        Me.Label129.Location = New System.Drawing.Point(340, 140)
        Me.Label129.Name = "Label129"
        Me.Label129.Size = New System.Drawing.Size(20, 13)
        Me.Label129.TabIndex = 7
        Me.Label129.Text = "To"
        '
        'Label130
        '
        Me.Label130.AutoSize = True
        Me.Label130.Location = New System.Drawing.Point(220, 140)
        Me.Label130.Name = "Label130"
        Me.Label130.Size = New System.Drawing.Size(30, 13)
        Me.Label130.TabIndex = 6
        Me.Label130.Text = "From"
        '
        'Label131
        '
        Me.Label131.AutoSize = True
        Me.Label131.Location = New System.Drawing.Point(340, 120)
        Me.Label131.Name = "Label131"
        Me.Label131.Size = New System.Drawing.Size(20, 13)
        Me.Label131.TabIndex = 5
        Me.Label131.Text = "To"
        '
        'Label132
        '
        Me.Label132.AutoSize = True
        Me.Label132.Location = New System.Drawing.Point(220, 120)
        Me.Label132.Name = "Label132"
        Me.Label132.Size = New System.Drawing.Size(30, 13)
        Me.Label132.TabIndex = 4
        Me.Label132.Text = "From"
        '
        'Label133
        '
        Me.Label133.AutoSize = True
        Me.Label133.Location = New System.Drawing.Point(340, 100)
        Me.Label133.Name = "Label133"
        Me.Label133.Size = New System.Drawing.Size(20, 13)
        Me.Label133.TabIndex = 3
        Me.Label133.Text = "To"
        '
        'Label134
        '
        Me.Label134.AutoSize = True
        Me.Label134.Location = New System.Drawing.Point(220, 100)
        Me.Label134.Name = "Label134"
        Me.Label134.Size = New System.Drawing.Size(30, 13)
        Me.Label134.TabIndex = 2
        Me.Label134.Text = "From"
        '
        'Label135
        '
        Me.Label135.AutoSize = True
        Me.Label135.Location = New System.Drawing.Point(340, 80)
        Me.Label135.Name = "Label135"
        Me.Label135.Size = New System.Drawing.Size(20, 13)
        Me.Label135.TabIndex = 1
        Me.Label135.Text = "To"
        '
        'Label136
        '
        Me.Label136.AutoSize = True
        Me.Label136.Location = New System.Drawing.Point(220, 80)
        Me.Label136.Name = "Label136"
        Me.Label136.Size = New System.Drawing.Size(30, 13)
        Me.Label136.TabIndex = 0
        Me.Label136.Text = "From"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(170, 510)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(90, 40)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(270, 510)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(90, 40)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmWellHeader
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(567, 562)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.TabGPHeader)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWellHeader"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmWellHeader"
        Me.TabGPHeader.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage7.PerformLayout()
        Me.TabPage8.ResumeLayout(False)
        Me.TabPage8.PerformLayout()
        Me.TabPage9.ResumeLayout(False)
        Me.TabPage9.PerformLayout()
        Me.TabPage10.ResumeLayout(False)
        Me.TabPage10.PerformLayout()
        Me.TabPage11.ResumeLayout(False)
        Me.TabPage11.PerformLayout()
        Me.TabPage12.ResumeLayout(False)
        Me.TabPage12.PerformLayout()
        Me.TabPage13.ResumeLayout(False)
        Me.TabPage13.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
