<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditAnnotations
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
        Me.lstAllAnnotations = New System.Windows.Forms.ListBox
        Me.txtStartDepth = New System.Windows.Forms.TextBox
        Me.txtEndDepth = New System.Windows.Forms.TextBox
        Me.txtHighValue = New System.Windows.Forms.TextBox
        Me.txtLowValue = New System.Windows.Forms.TextBox
        Me.cmbAnnotationType = New System.Windows.Forms.ComboBox
        Me.btnColor = New System.Windows.Forms.Button
        Me.dlgAnnotationFillColor = New System.Windows.Forms.ColorDialog
        Me.btnAddAnnotation = New System.Windows.Forms.Button
        Me.btnDeleteAnnotation = New System.Windows.Forms.Button
        Me.btnUpdateAnnotation = New System.Windows.Forms.Button
        Me.btnExit = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmbCurveToAnnotate = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'lstAllAnnotations
        '
        Me.lstAllAnnotations.Font = New System.Drawing.Font("Courier New", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstAllAnnotations.FormattingEnabled = True
        Me.lstAllAnnotations.ItemHeight = 17
        Me.lstAllAnnotations.Location = New System.Drawing.Point(10, 10)
        Me.lstAllAnnotations.Name = "lstAllAnnotations"
        Me.lstAllAnnotations.Size = New System.Drawing.Size(210, 276)
        Me.lstAllAnnotations.TabIndex = 0
        '
        'txtStartDepth
        '
        Me.txtStartDepth.Location = New System.Drawing.Point(240, 60)
        Me.txtStartDepth.Name = "txtStartDepth"
        Me.txtStartDepth.Size = New System.Drawing.Size(110, 20)
        Me.txtStartDepth.TabIndex = 1
        Me.txtStartDepth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtEndDepth
        '
        Me.txtEndDepth.Location = New System.Drawing.Point(240, 100)
        Me.txtEndDepth.Name = "txtEndDepth"
        Me.txtEndDepth.Size = New System.Drawing.Size(110, 20)
        Me.txtEndDepth.TabIndex = 2
        Me.txtEndDepth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtHighValue
        '
        Me.txtHighValue.Location = New System.Drawing.Point(240, 140)
        Me.txtHighValue.Name = "txtHighValue"
        Me.txtHighValue.Size = New System.Drawing.Size(110, 20)
        Me.txtHighValue.TabIndex = 3
        Me.txtHighValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLowValue
        '
        Me.txtLowValue.Location = New System.Drawing.Point(240, 180)
        Me.txtLowValue.Name = "txtLowValue"
        Me.txtLowValue.Size = New System.Drawing.Size(110, 20)
        Me.txtLowValue.TabIndex = 4
        Me.txtLowValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbAnnotationType
        '
        Me.cmbAnnotationType.FormattingEnabled = True
        Me.cmbAnnotationType.Items.AddRange(New Object() {"Type 1 (Gas like)", "Type 2 (ROP like)", "Type 3 (rectangle)"})
        Me.cmbAnnotationType.Location = New System.Drawing.Point(240, 220)
        Me.cmbAnnotationType.Name = "cmbAnnotationType"
        Me.cmbAnnotationType.Size = New System.Drawing.Size(110, 21)
        Me.cmbAnnotationType.TabIndex = 5
        '
        'btnColor
        '
        Me.btnColor.BackColor = System.Drawing.Color.Red
        Me.btnColor.Location = New System.Drawing.Point(270, 260)
        Me.btnColor.Name = "btnColor"
        Me.btnColor.Size = New System.Drawing.Size(30, 30)
        Me.btnColor.TabIndex = 6
        Me.btnColor.UseVisualStyleBackColor = False
        '
        'btnAddAnnotation
        '
        Me.btnAddAnnotation.Location = New System.Drawing.Point(10, 310)
        Me.btnAddAnnotation.Name = "btnAddAnnotation"
        Me.btnAddAnnotation.Size = New System.Drawing.Size(60, 30)
        Me.btnAddAnnotation.TabIndex = 7
        Me.btnAddAnnotation.Text = "Add"
        Me.btnAddAnnotation.UseVisualStyleBackColor = True
        '
        'btnDeleteAnnotation
        '
        Me.btnDeleteAnnotation.Location = New System.Drawing.Point(80, 310)
        Me.btnDeleteAnnotation.Name = "btnDeleteAnnotation"
        Me.btnDeleteAnnotation.Size = New System.Drawing.Size(60, 30)
        Me.btnDeleteAnnotation.TabIndex = 8
        Me.btnDeleteAnnotation.Text = "Delete"
        Me.btnDeleteAnnotation.UseVisualStyleBackColor = True
        '
        'btnUpdateAnnotation
        '
        Me.btnUpdateAnnotation.Location = New System.Drawing.Point(150, 310)
        Me.btnUpdateAnnotation.Name = "btnUpdateAnnotation"
        Me.btnUpdateAnnotation.Size = New System.Drawing.Size(60, 30)
        Me.btnUpdateAnnotation.TabIndex = 9
        Me.btnUpdateAnnotation.Text = "Update"
        Me.btnUpdateAnnotation.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(220, 310)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(60, 30)
        Me.btnExit.TabIndex = 10
        Me.btnExit.Text = "Exit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(290, 310)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(60, 30)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(240, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(110, 20)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Start depth"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(240, 80)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 20)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "End Depth"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(240, 120)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 20)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Value High"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(240, 160)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 20)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Value Low"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(250, 200)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 20)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Annotation Type"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbCurveToAnnotate
        '
        Me.cmbCurveToAnnotate.FormattingEnabled = True
        Me.cmbCurveToAnnotate.Location = New System.Drawing.Point(240, 10)
        Me.cmbCurveToAnnotate.Name = "cmbCurveToAnnotate"
        Me.cmbCurveToAnnotate.Size = New System.Drawing.Size(110, 21)
        Me.cmbCurveToAnnotate.TabIndex = 17
        Me.cmbCurveToAnnotate.Text = "Select Curve"
        '
        'frmEditAnnotations
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(360, 360)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmbCurveToAnnotate)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnUpdateAnnotation)
        Me.Controls.Add(Me.btnDeleteAnnotation)
        Me.Controls.Add(Me.btnAddAnnotation)
        Me.Controls.Add(Me.btnColor)
        Me.Controls.Add(Me.cmbAnnotationType)
        Me.Controls.Add(Me.txtLowValue)
        Me.Controls.Add(Me.txtHighValue)
        Me.Controls.Add(Me.txtEndDepth)
        Me.Controls.Add(Me.txtStartDepth)
        Me.Controls.Add(Me.lstAllAnnotations)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmEditAnnotations"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Edit Annotations"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstAllAnnotations As System.Windows.Forms.ListBox
    Friend WithEvents txtStartDepth As System.Windows.Forms.TextBox
    Friend WithEvents txtEndDepth As System.Windows.Forms.TextBox
    Friend WithEvents txtHighValue As System.Windows.Forms.TextBox
    Friend WithEvents txtLowValue As System.Windows.Forms.TextBox
    Friend WithEvents cmbAnnotationType As System.Windows.Forms.ComboBox
    Friend WithEvents btnColor As System.Windows.Forms.Button
    Friend WithEvents dlgAnnotationFillColor As System.Windows.Forms.ColorDialog
    Friend WithEvents btnAddAnnotation As System.Windows.Forms.Button
    Friend WithEvents btnDeleteAnnotation As System.Windows.Forms.Button
    Friend WithEvents btnUpdateAnnotation As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbCurveToAnnotate As System.Windows.Forms.ComboBox
End Class
