<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCurveAttributes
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
        Me.txtDataName = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtLabel = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtUnit = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnColor = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmbLineStyle = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmbLineWidth = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.cmbPlotType = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.cmbHatchStyle = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.cmbPlotFreq = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.cmbPlotWhich = New System.Windows.Forms.ComboBox
        Me.chkPlotThisCurve = New System.Windows.Forms.CheckBox
        Me.chkPlotAnnotation = New System.Windows.Forms.CheckBox
        Me.chkWrap = New System.Windows.Forms.CheckBox
        Me.chkScaling = New System.Windows.Forms.CheckBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.dlgCurveColor = New System.Windows.Forms.ColorDialog
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Name"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDataName
        '
        Me.txtDataName.Location = New System.Drawing.Point(100, 10)
        Me.txtDataName.Name = "txtDataName"
        Me.txtDataName.Size = New System.Drawing.Size(130, 20)
        Me.txtDataName.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(10, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 20)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Label"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLabel
        '
        Me.txtLabel.Location = New System.Drawing.Point(100, 40)
        Me.txtLabel.Name = "txtLabel"
        Me.txtLabel.Size = New System.Drawing.Size(130, 20)
        Me.txtLabel.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(10, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(85, 20)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Unit"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtUnit
        '
        Me.txtUnit.Location = New System.Drawing.Point(100, 70)
        Me.txtUnit.Name = "txtUnit"
        Me.txtUnit.Size = New System.Drawing.Size(130, 20)
        Me.txtUnit.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(10, 100)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(85, 20)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Colour"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnColor
        '
        Me.btnColor.BackColor = System.Drawing.Color.Black
        Me.btnColor.Location = New System.Drawing.Point(100, 95)
        Me.btnColor.Name = "btnColor"
        Me.btnColor.Size = New System.Drawing.Size(30, 30)
        Me.btnColor.TabIndex = 7
        Me.btnColor.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(10, 130)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(85, 20)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Line style"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbLineStyle
        '
        Me.cmbLineStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLineStyle.FormattingEnabled = True
        Me.cmbLineStyle.Items.AddRange(New Object() {"Solid", "Dash", "Dot", "Dash Dot", "Dash Dot Dot"})
        Me.cmbLineStyle.Location = New System.Drawing.Point(100, 130)
        Me.cmbLineStyle.Name = "cmbLineStyle"
        Me.cmbLineStyle.Size = New System.Drawing.Size(130, 21)
        Me.cmbLineStyle.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(10, 160)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(85, 20)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Line width"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbLineWidth
        '
        Me.cmbLineWidth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLineWidth.FormattingEnabled = True
        Me.cmbLineWidth.Items.AddRange(New Object() {"1", "2", "3", "4", "5"})
        Me.cmbLineWidth.Location = New System.Drawing.Point(100, 160)
        Me.cmbLineWidth.Name = "cmbLineWidth"
        Me.cmbLineWidth.Size = New System.Drawing.Size(130, 21)
        Me.cmbLineWidth.TabIndex = 11
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(10, 190)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(85, 20)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Plot type"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbPlotType
        '
        Me.cmbPlotType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPlotType.FormattingEnabled = True
        Me.cmbPlotType.Items.AddRange(New Object() {"Hatch", "Line"})
        Me.cmbPlotType.Location = New System.Drawing.Point(100, 190)
        Me.cmbPlotType.Name = "cmbPlotType"
        Me.cmbPlotType.Size = New System.Drawing.Size(130, 21)
        Me.cmbPlotType.TabIndex = 13
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(10, 220)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(85, 20)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Hatch style"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbHatchStyle
        '
        Me.cmbHatchStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHatchStyle.FormattingEnabled = True
        Me.cmbHatchStyle.Items.AddRange(New Object() {"Backward Diagonal", "Vertical", "Forward Diagonal", "Horizontal", "Cross", "Diagonal Cross"})
        Me.cmbHatchStyle.Location = New System.Drawing.Point(100, 220)
        Me.cmbHatchStyle.Name = "cmbHatchStyle"
        Me.cmbHatchStyle.Size = New System.Drawing.Size(130, 21)
        Me.cmbHatchStyle.TabIndex = 15
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(10, 250)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(85, 20)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Plot frequency"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbPlotFreq
        '
        Me.cmbPlotFreq.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPlotFreq.FormattingEnabled = True
        Me.cmbPlotFreq.Items.AddRange(New Object() {"Every inch", "Every 2 inches", "Every 5 inches", "Every 10 inches"})
        Me.cmbPlotFreq.Location = New System.Drawing.Point(100, 250)
        Me.cmbPlotFreq.Name = "cmbPlotFreq"
        Me.cmbPlotFreq.Size = New System.Drawing.Size(130, 21)
        Me.cmbPlotFreq.TabIndex = 17
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(10, 280)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(85, 20)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "Value plotted"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbPlotWhich
        '
        Me.cmbPlotWhich.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPlotWhich.FormattingEnabled = True
        Me.cmbPlotWhich.Items.AddRange(New Object() {"Maximum", "Average"})
        Me.cmbPlotWhich.Location = New System.Drawing.Point(100, 280)
        Me.cmbPlotWhich.Name = "cmbPlotWhich"
        Me.cmbPlotWhich.Size = New System.Drawing.Size(130, 21)
        Me.cmbPlotWhich.TabIndex = 19
        '
        'chkPlotThisCurve
        '
        Me.chkPlotThisCurve.Location = New System.Drawing.Point(245, 10)
        Me.chkPlotThisCurve.Name = "chkPlotThisCurve"
        Me.chkPlotThisCurve.Size = New System.Drawing.Size(115, 20)
        Me.chkPlotThisCurve.TabIndex = 20
        Me.chkPlotThisCurve.Text = "Plot this curve"
        Me.chkPlotThisCurve.UseVisualStyleBackColor = True
        '
        'chkPlotAnnotation
        '
        Me.chkPlotAnnotation.Location = New System.Drawing.Point(245, 40)
        Me.chkPlotAnnotation.Name = "chkPlotAnnotation"
        Me.chkPlotAnnotation.Size = New System.Drawing.Size(115, 20)
        Me.chkPlotAnnotation.TabIndex = 21
        Me.chkPlotAnnotation.Text = "Plot annotations"
        Me.chkPlotAnnotation.UseVisualStyleBackColor = True
        '
        'chkWrap
        '
        Me.chkWrap.Location = New System.Drawing.Point(245, 70)
        Me.chkWrap.Name = "chkWrap"
        Me.chkWrap.Size = New System.Drawing.Size(115, 20)
        Me.chkWrap.TabIndex = 22
        Me.chkWrap.Text = "Wrap"
        Me.chkWrap.UseVisualStyleBackColor = True
        '
        'chkScaling
        '
        Me.chkScaling.Location = New System.Drawing.Point(245, 100)
        Me.chkScaling.Name = "chkScaling"
        Me.chkScaling.Size = New System.Drawing.Size(115, 20)
        Me.chkScaling.TabIndex = 23
        Me.chkScaling.Text = "Scaling"
        Me.chkScaling.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(200, 310)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(70, 30)
        Me.btnOK.TabIndex = 24
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(280, 310)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(70, 30)
        Me.btnCancel.TabIndex = 25
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmCurveAttributes
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(370, 350)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.chkScaling)
        Me.Controls.Add(Me.chkWrap)
        Me.Controls.Add(Me.chkPlotAnnotation)
        Me.Controls.Add(Me.chkPlotThisCurve)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.cmbPlotWhich)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.cmbPlotFreq)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.cmbHatchStyle)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cmbPlotType)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmbLineWidth)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmbLineStyle)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnColor)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtUnit)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtLabel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtDataName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCurveAttributes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Curve Properties"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDataName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtLabel As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtUnit As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnColor As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbLineStyle As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbLineWidth As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbPlotType As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmbHatchStyle As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmbPlotFreq As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmbPlotWhich As System.Windows.Forms.ComboBox
    Friend WithEvents chkPlotThisCurve As System.Windows.Forms.CheckBox
    Friend WithEvents chkPlotAnnotation As System.Windows.Forms.CheckBox
    Friend WithEvents chkWrap As System.Windows.Forms.CheckBox
    Friend WithEvents chkScaling As System.Windows.Forms.CheckBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents dlgCurveColor As System.Windows.Forms.ColorDialog
End Class
