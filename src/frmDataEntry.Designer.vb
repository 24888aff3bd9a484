<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDataEntry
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbResolution = New System.Windows.Forms.ComboBox
        Me.ScrlData = New System.Windows.Forms.VScrollBar
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblDepth1 = New System.Windows.Forms.Label
        Me.lblDepth2 = New System.Windows.Forms.Label
        Me.lblDepth3 = New System.Windows.Forms.Label
        Me.lblDepth4 = New System.Windows.Forms.Label
        Me.lblDepth5 = New System.Windows.Forms.Label
        Me.lblDepth6 = New System.Windows.Forms.Label
        Me.lblDepth7 = New System.Windows.Forms.Label
        Me.lblDepth8 = New System.Windows.Forms.Label
        Me.lblDepth9 = New System.Windows.Forms.Label
        Me.lblDepth10 = New System.Windows.Forms.Label
        Me.lblDepth11 = New System.Windows.Forms.Label
        Me.lblDepth12 = New System.Windows.Forms.Label
        Me.lblDepth13 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Tag = "-1"
        Me.Label1.Text = "Data Resolution"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbResolution
        '
        Me.cmbResolution.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbResolution.FormattingEnabled = True
        Me.cmbResolution.Items.AddRange(New Object() {"1     point per line", "2   points per line", "5   points per line", "10 points per line"})
        Me.cmbResolution.Location = New System.Drawing.Point(100, 10)
        Me.cmbResolution.Name = "cmbResolution"
        Me.cmbResolution.Size = New System.Drawing.Size(150, 21)
        Me.cmbResolution.TabIndex = 1
        '
        'ScrlData
        '
        Me.ScrlData.LargeChange = 100
        Me.ScrlData.Location = New System.Drawing.Point(160, 70)
        Me.ScrlData.Maximum = 11000
        Me.ScrlData.Minimum = 10000
        Me.ScrlData.Name = "ScrlData"
        Me.ScrlData.Size = New System.Drawing.Size(20, 260)
        Me.ScrlData.SmallChange = 10
        Me.ScrlData.TabIndex = 2
        Me.ScrlData.Value = 10000
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(10, 370)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(70, 30)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(90, 370)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(70, 30)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblDepth1
        '
        Me.lblDepth1.Location = New System.Drawing.Point(10, 70)
        Me.lblDepth1.Name = "lblDepth1"
        Me.lblDepth1.Size = New System.Drawing.Size(60, 20)
        Me.lblDepth1.TabIndex = 6
        Me.lblDepth1.Tag = "1"
        Me.lblDepth1.Text = "0.00"
        Me.lblDepth1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDepth2
        '
        Me.lblDepth2.Location = New System.Drawing.Point(10, 90)
        Me.lblDepth2.Name = "lblDepth2"
        Me.lblDepth2.Size = New System.Drawing.Size(60, 20)
        Me.lblDepth2.TabIndex = 7
        Me.lblDepth2.Tag = "2"
        Me.lblDepth2.Text = "0.00"
        Me.lblDepth2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDepth3
        '
        Me.lblDepth3.Location = New System.Drawing.Point(10, 110)
        Me.lblDepth3.Name = "lblDepth3"
        Me.lblDepth3.Size = New System.Drawing.Size(60, 20)
        Me.lblDepth3.TabIndex = 8
        Me.lblDepth3.Tag = "3"
        Me.lblDepth3.Text = "0.00"
        Me.lblDepth3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDepth4
        '
        Me.lblDepth4.Location = New System.Drawing.Point(10, 130)
        Me.lblDepth4.Name = "lblDepth4"
        Me.lblDepth4.Size = New System.Drawing.Size(60, 20)
        Me.lblDepth4.TabIndex = 9
        Me.lblDepth4.Tag = "4"
        Me.lblDepth4.Text = "0.00"
        Me.lblDepth4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDepth5
        '
        Me.lblDepth5.Location = New System.Drawing.Point(10, 150)
        Me.lblDepth5.Name = "lblDepth5"
        Me.lblDepth5.Size = New System.Drawing.Size(60, 20)
        Me.lblDepth5.TabIndex = 10
        Me.lblDepth5.Tag = "5"
        Me.lblDepth5.Text = "0.00"
        Me.lblDepth5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDepth6
        '
        Me.lblDepth6.Location = New System.Drawing.Point(10, 170)
        Me.lblDepth6.Name = "lblDepth6"
        Me.lblDepth6.Size = New System.Drawing.Size(60, 20)
        Me.lblDepth6.TabIndex = 11
        Me.lblDepth6.Tag = "6"
        Me.lblDepth6.Text = "0.00"
        Me.lblDepth6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDepth7
        '
        Me.lblDepth7.Location = New System.Drawing.Point(10, 190)
        Me.lblDepth7.Name = "lblDepth7"
        Me.lblDepth7.Size = New System.Drawing.Size(60, 20)
        Me.lblDepth7.TabIndex = 12
        Me.lblDepth7.Tag = "7"
        Me.lblDepth7.Text = "0.00"
        Me.lblDepth7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDepth8
        '
        Me.lblDepth8.Location = New System.Drawing.Point(10, 210)
        Me.lblDepth8.Name = "lblDepth8"
        Me.lblDepth8.Size = New System.Drawing.Size(60, 20)
        Me.lblDepth8.TabIndex = 13
        Me.lblDepth8.Tag = "8"
        Me.lblDepth8.Text = "0.00"
        Me.lblDepth8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDepth9
        '
        Me.lblDepth9.Location = New System.Drawing.Point(10, 230)
        Me.lblDepth9.Name = "lblDepth9"
        Me.lblDepth9.Size = New System.Drawing.Size(60, 20)
        Me.lblDepth9.TabIndex = 14
        Me.lblDepth9.Tag = "9"
        Me.lblDepth9.Text = "0.00"
        Me.lblDepth9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDepth10
        '
        Me.lblDepth10.Location = New System.Drawing.Point(10, 250)
        Me.lblDepth10.Name = "lblDepth10"
        Me.lblDepth10.Size = New System.Drawing.Size(60, 20)
        Me.lblDepth10.TabIndex = 15
        Me.lblDepth10.Tag = "10"
        Me.lblDepth10.Text = "0.00"
        Me.lblDepth10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDepth11
        '
        Me.lblDepth11.Location = New System.Drawing.Point(10, 270)
        Me.lblDepth11.Name = "lblDepth11"
        Me.lblDepth11.Size = New System.Drawing.Size(60, 20)
        Me.lblDepth11.TabIndex = 16
        Me.lblDepth11.Tag = "11"
        Me.lblDepth11.Text = "0.00"
        Me.lblDepth11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDepth12
        '
        Me.lblDepth12.Location = New System.Drawing.Point(10, 290)
        Me.lblDepth12.Name = "lblDepth12"
        Me.lblDepth12.Size = New System.Drawing.Size(60, 20)
        Me.lblDepth12.TabIndex = 17
        Me.lblDepth12.Tag = "12"
        Me.lblDepth12.Text = "0.00"
        Me.lblDepth12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDepth13
        '
        Me.lblDepth13.Location = New System.Drawing.Point(10, 310)
        Me.lblDepth13.Name = "lblDepth13"
        Me.lblDepth13.Size = New System.Drawing.Size(60, 20)
        Me.lblDepth13.TabIndex = 18
        Me.lblDepth13.Tag = "13"
        Me.lblDepth13.Text = "0.00"
        Me.lblDepth13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmDataEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(260, 440)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblDepth13)
        Me.Controls.Add(Me.lblDepth12)
        Me.Controls.Add(Me.lblDepth11)
        Me.Controls.Add(Me.lblDepth10)
        Me.Controls.Add(Me.lblDepth9)
        Me.Controls.Add(Me.lblDepth8)
        Me.Controls.Add(Me.lblDepth7)
        Me.Controls.Add(Me.lblDepth6)
        Me.Controls.Add(Me.lblDepth5)
        Me.Controls.Add(Me.lblDepth4)
        Me.Controls.Add(Me.lblDepth3)
        Me.Controls.Add(Me.lblDepth2)
        Me.Controls.Add(Me.lblDepth1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.ScrlData)
        Me.Controls.Add(Me.cmbResolution)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmDataEntry"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Edit Curve Data"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbResolution As System.Windows.Forms.ComboBox
    Friend WithEvents ScrlData As System.Windows.Forms.VScrollBar
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblDepth1 As System.Windows.Forms.Label
    Friend WithEvents lblDepth2 As System.Windows.Forms.Label
    Friend WithEvents lblDepth3 As System.Windows.Forms.Label
    Friend WithEvents lblDepth4 As System.Windows.Forms.Label
    Friend WithEvents lblDepth5 As System.Windows.Forms.Label
    Friend WithEvents lblDepth6 As System.Windows.Forms.Label
    Friend WithEvents lblDepth7 As System.Windows.Forms.Label
    Friend WithEvents lblDepth8 As System.Windows.Forms.Label
    Friend WithEvents lblDepth9 As System.Windows.Forms.Label
    Friend WithEvents lblDepth10 As System.Windows.Forms.Label
    Friend WithEvents lblDepth11 As System.Windows.Forms.Label
    Friend WithEvents lblDepth12 As System.Windows.Forms.Label
    Friend WithEvents lblDepth13 As System.Windows.Forms.Label
End Class
