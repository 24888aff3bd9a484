<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrDataEntry
    Inherits System.Windows.Forms.UserControl

    'UserControl1 overrides dispose to clean up the component list.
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
        Me.txtValue1 = New System.Windows.Forms.TextBox
        Me.txtValue2 = New System.Windows.Forms.TextBox
        Me.txtValue3 = New System.Windows.Forms.TextBox
        Me.txtValue4 = New System.Windows.Forms.TextBox
        Me.txtValue5 = New System.Windows.Forms.TextBox
        Me.txtValue6 = New System.Windows.Forms.TextBox
        Me.txtValue7 = New System.Windows.Forms.TextBox
        Me.txtValue8 = New System.Windows.Forms.TextBox
        Me.txtValue9 = New System.Windows.Forms.TextBox
        Me.txtValue10 = New System.Windows.Forms.TextBox
        Me.txtValue11 = New System.Windows.Forms.TextBox
        Me.txtValue12 = New System.Windows.Forms.TextBox
        Me.txtValue13 = New System.Windows.Forms.TextBox
        Me.lblItemToEdit = New System.Windows.Forms.Label
        Me.btnInterpolate = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'txtValue1
        '
        Me.txtValue1.Location = New System.Drawing.Point(0, 30)
        Me.txtValue1.Name = "txtValue1"
        Me.txtValue1.Size = New System.Drawing.Size(70, 20)
        Me.txtValue1.TabIndex = 0
        Me.txtValue1.Tag = "1"
        Me.txtValue1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtValue2
        '
        Me.txtValue2.Location = New System.Drawing.Point(0, 50)
        Me.txtValue2.Name = "txtValue2"
        Me.txtValue2.Size = New System.Drawing.Size(70, 20)
        Me.txtValue2.TabIndex = 1
        Me.txtValue2.Tag = "2"
        Me.txtValue2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtValue3
        '
        Me.txtValue3.Location = New System.Drawing.Point(0, 70)
        Me.txtValue3.Name = "txtValue3"
        Me.txtValue3.Size = New System.Drawing.Size(70, 20)
        Me.txtValue3.TabIndex = 2
        Me.txtValue3.Tag = "3"
        Me.txtValue3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtValue4
        '
        Me.txtValue4.Location = New System.Drawing.Point(0, 90)
        Me.txtValue4.Name = "txtValue4"
        Me.txtValue4.Size = New System.Drawing.Size(70, 20)
        Me.txtValue4.TabIndex = 3
        Me.txtValue4.Tag = "4"
        Me.txtValue4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtValue5
        '
        Me.txtValue5.Location = New System.Drawing.Point(0, 110)
        Me.txtValue5.Name = "txtValue5"
        Me.txtValue5.Size = New System.Drawing.Size(70, 20)
        Me.txtValue5.TabIndex = 4
        Me.txtValue5.Tag = "5"
        Me.txtValue5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtValue6
        '
        Me.txtValue6.Location = New System.Drawing.Point(0, 130)
        Me.txtValue6.Name = "txtValue6"
        Me.txtValue6.Size = New System.Drawing.Size(70, 20)
        Me.txtValue6.TabIndex = 5
        Me.txtValue6.Tag = "6"
        Me.txtValue6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtValue7
        '
        Me.txtValue7.Location = New System.Drawing.Point(0, 150)
        Me.txtValue7.Name = "txtValue7"
        Me.txtValue7.Size = New System.Drawing.Size(70, 20)
        Me.txtValue7.TabIndex = 6
        Me.txtValue7.Tag = "7"
        Me.txtValue7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtValue8
        '
        Me.txtValue8.Location = New System.Drawing.Point(0, 170)
        Me.txtValue8.Name = "txtValue8"
        Me.txtValue8.Size = New System.Drawing.Size(70, 20)
        Me.txtValue8.TabIndex = 7
        Me.txtValue8.Tag = "8"
        Me.txtValue8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtValue9
        '
        Me.txtValue9.Location = New System.Drawing.Point(0, 190)
        Me.txtValue9.Name = "txtValue9"
        Me.txtValue9.Size = New System.Drawing.Size(70, 20)
        Me.txtValue9.TabIndex = 8
        Me.txtValue9.Tag = "9"
        Me.txtValue9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtValue10
        '
        Me.txtValue10.Location = New System.Drawing.Point(0, 210)
        Me.txtValue10.Name = "txtValue10"
        Me.txtValue10.Size = New System.Drawing.Size(70, 20)
        Me.txtValue10.TabIndex = 9
        Me.txtValue10.Tag = "10"
        Me.txtValue10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtValue11
        '
        Me.txtValue11.Location = New System.Drawing.Point(0, 230)
        Me.txtValue11.Name = "txtValue11"
        Me.txtValue11.Size = New System.Drawing.Size(70, 20)
        Me.txtValue11.TabIndex = 10
        Me.txtValue11.Tag = "11"
        Me.txtValue11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtValue12
        '
        Me.txtValue12.Location = New System.Drawing.Point(0, 250)
        Me.txtValue12.Name = "txtValue12"
        Me.txtValue12.Size = New System.Drawing.Size(70, 20)
        Me.txtValue12.TabIndex = 11
        Me.txtValue12.Tag = "12"
        Me.txtValue12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtValue13
        '
        Me.txtValue13.Location = New System.Drawing.Point(0, 270)
        Me.txtValue13.Name = "txtValue13"
        Me.txtValue13.Size = New System.Drawing.Size(70, 20)
        Me.txtValue13.TabIndex = 12
        Me.txtValue13.Tag = "13"
        Me.txtValue13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblItemToEdit
        '
        Me.lblItemToEdit.Location = New System.Drawing.Point(0, 0)
        Me.lblItemToEdit.Name = "lblItemToEdit"
        Me.lblItemToEdit.Size = New System.Drawing.Size(70, 20)
        Me.lblItemToEdit.TabIndex = 13
        Me.lblItemToEdit.Text = "Curve"
        Me.lblItemToEdit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnInterpolate
        '
        Me.btnInterpolate.Location = New System.Drawing.Point(0, 290)
        Me.btnInterpolate.Name = "btnInterpolate"
        Me.btnInterpolate.Size = New System.Drawing.Size(70, 30)
        Me.btnInterpolate.TabIndex = 14
        Me.btnInterpolate.Text = "Interpolate"
        Me.btnInterpolate.UseVisualStyleBackColor = True
        '
        'usrDataEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.btnInterpolate)
        Me.Controls.Add(Me.lblItemToEdit)
        Me.Controls.Add(Me.txtValue13)
        Me.Controls.Add(Me.txtValue12)
        Me.Controls.Add(Me.txtValue11)
        Me.Controls.Add(Me.txtValue10)
        Me.Controls.Add(Me.txtValue9)
        Me.Controls.Add(Me.txtValue8)
        Me.Controls.Add(Me.txtValue7)
        Me.Controls.Add(Me.txtValue6)
        Me.Controls.Add(Me.txtValue5)
        Me.Controls.Add(Me.txtValue4)
        Me.Controls.Add(Me.txtValue3)
        Me.Controls.Add(Me.txtValue2)
        Me.Controls.Add(Me.txtValue1)
        Me.Name = "usrDataEntry"
        Me.Size = New System.Drawing.Size(74, 321)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtValue1 As System.Windows.Forms.TextBox
    Friend WithEvents txtValue2 As System.Windows.Forms.TextBox
    Friend WithEvents txtValue3 As System.Windows.Forms.TextBox
    Friend WithEvents txtValue4 As System.Windows.Forms.TextBox
    Friend WithEvents txtValue5 As System.Windows.Forms.TextBox
    Friend WithEvents txtValue6 As System.Windows.Forms.TextBox
    Friend WithEvents txtValue7 As System.Windows.Forms.TextBox
    Friend WithEvents txtValue8 As System.Windows.Forms.TextBox
    Friend WithEvents txtValue9 As System.Windows.Forms.TextBox
    Friend WithEvents txtValue10 As System.Windows.Forms.TextBox
    Friend WithEvents txtValue11 As System.Windows.Forms.TextBox
    Friend WithEvents txtValue12 As System.Windows.Forms.TextBox
    Friend WithEvents txtValue13 As System.Windows.Forms.TextBox
    Friend WithEvents lblItemToEdit As System.Windows.Forms.Label
    Friend WithEvents btnInterpolate As System.Windows.Forms.Button

End Class
