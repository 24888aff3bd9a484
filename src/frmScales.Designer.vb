<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmScales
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
        Me.lstScales = New System.Windows.Forms.ListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtFromDepth = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtToDepth = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtScaleLow = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtScaleHigh = New System.Windows.Forms.TextBox
        Me.btnAddScale = New System.Windows.Forms.Button
        Me.btnDeleteScale = New System.Windows.Forms.Button
        Me.btnUpdateScale = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lstScales
        '
        Me.lstScales.FormattingEnabled = True
        Me.lstScales.Location = New System.Drawing.Point(10, 10)
        Me.lstScales.Name = "lstScales"
        Me.lstScales.Size = New System.Drawing.Size(200, 251)
        Me.lstScales.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(220, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(130, 20)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "From depth"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFromDepth
        '
        Me.txtFromDepth.Location = New System.Drawing.Point(220, 30)
        Me.txtFromDepth.Name = "txtFromDepth"
        Me.txtFromDepth.Size = New System.Drawing.Size(130, 20)
        Me.txtFromDepth.TabIndex = 2
        Me.txtFromDepth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(220, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(130, 20)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "To depth"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtToDepth
        '
        Me.txtToDepth.Location = New System.Drawing.Point(220, 75)
        Me.txtToDepth.Name = "txtToDepth"
        Me.txtToDepth.Size = New System.Drawing.Size(130, 20)
        Me.txtToDepth.TabIndex = 4
        Me.txtToDepth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(220, 100)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(130, 20)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Scale low"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtScaleLow
        '
        Me.txtScaleLow.Location = New System.Drawing.Point(220, 120)
        Me.txtScaleLow.Name = "txtScaleLow"
        Me.txtScaleLow.Size = New System.Drawing.Size(130, 20)
        Me.txtScaleLow.TabIndex = 6
        Me.txtScaleLow.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(220, 145)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(130, 20)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Scale high"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtScaleHigh
        '
        Me.txtScaleHigh.Location = New System.Drawing.Point(220, 165)
        Me.txtScaleHigh.Name = "txtScaleHigh"
        Me.txtScaleHigh.Size = New System.Drawing.Size(130, 20)
        Me.txtScaleHigh.TabIndex = 8
        Me.txtScaleHigh.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnAddScale
        '
        Me.btnAddScale.Location = New System.Drawing.Point(10, 275)
        Me.btnAddScale.Name = "btnAddScale"
        Me.btnAddScale.Size = New System.Drawing.Size(60, 30)
        Me.btnAddScale.TabIndex = 9
        Me.btnAddScale.Text = "Add"
        Me.btnAddScale.UseVisualStyleBackColor = True
        '
        'btnDeleteScale
        '
        Me.btnDeleteScale.Location = New System.Drawing.Point(80, 275)
        Me.btnDeleteScale.Name = "btnDeleteScale"
        Me.btnDeleteScale.Size = New System.Drawing.Size(60, 30)
        Me.btnDeleteScale.TabIndex = 10
        Me.btnDeleteScale.Text = "Delete"
        Me.btnDeleteScale.UseVisualStyleBackColor = True
        '
        'btnUpdateScale
        '
        Me.btnUpdateScale.Location = New System.Drawing.Point(150, 275)
        Me.btnUpdateScale.Name = "btnUpdateScale"
        Me.btnUpdateScale.Size = New System.Drawing.Size(60, 30)
        Me.btnUpdateScale.TabIndex = 11
        Me.btnUpdateScale.Text = "Update"
        Me.btnUpdateScale.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(220, 275)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(60, 30)
        Me.btnOK.TabIndex = 12
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(290, 275)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(60, 30)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmScales
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(360, 315)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnUpdateScale)
        Me.Controls.Add(Me.btnDeleteScale)
        Me.Controls.Add(Me.btnAddScale)
        Me.Controls.Add(Me.txtScaleHigh)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtScaleLow)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtToDepth)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtFromDepth)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lstScales)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmScales"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Curve Scales"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstScales As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFromDepth As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtToDepth As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtScaleLow As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtScaleHigh As System.Windows.Forms.TextBox
    Friend WithEvents btnAddScale As System.Windows.Forms.Button
    Friend WithEvents btnDeleteScale As System.Windows.Forms.Button
    Friend WithEvents btnUpdateScale As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
