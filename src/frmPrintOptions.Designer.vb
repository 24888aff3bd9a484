<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintOptions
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtEndDepth = New System.Windows.Forms.TextBox
        Me.txtStartDepth = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.chkCreateTiff = New System.Windows.Forms.CheckBox
        Me.txtCopies = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.chkAppendCores = New System.Windows.Forms.CheckBox
        Me.RadWide = New System.Windows.Forms.RadioButton
        Me.RadNarrow = New System.Windows.Forms.RadioButton
        Me.cmbScales = New System.Windows.Forms.ComboBox
        Me.chkLog = New System.Windows.Forms.CheckBox
        Me.chkHeader = New System.Windows.Forms.CheckBox
        Me.btnPrint = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.chkFitWidth = New System.Windows.Forms.CheckBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.CmbClientLogos = New System.Windows.Forms.ComboBox
        Me.CmbContractorLogo = New System.Windows.Forms.ComboBox
        Me.RadRatioPlot = New System.Windows.Forms.RadioButton
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtEndDepth)
        Me.GroupBox1.Controls.Add(Me.txtStartDepth)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 10)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(140, 126)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Depth Interval"
        '
        'txtEndDepth
        '
        Me.txtEndDepth.Location = New System.Drawing.Point(80, 60)
        Me.txtEndDepth.Name = "txtEndDepth"
        Me.txtEndDepth.Size = New System.Drawing.Size(50, 20)
        Me.txtEndDepth.TabIndex = 3
        Me.txtEndDepth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtStartDepth
        '
        Me.txtStartDepth.Location = New System.Drawing.Point(80, 30)
        Me.txtStartDepth.Name = "txtStartDepth"
        Me.txtStartDepth.Size = New System.Drawing.Size(50, 20)
        Me.txtStartDepth.TabIndex = 2
        Me.txtStartDepth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(10, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 20)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "End Depth"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Start Depth"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadRatioPlot)
        Me.GroupBox2.Controls.Add(Me.chkCreateTiff)
        Me.GroupBox2.Controls.Add(Me.txtCopies)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.chkAppendCores)
        Me.GroupBox2.Controls.Add(Me.RadWide)
        Me.GroupBox2.Controls.Add(Me.RadNarrow)
        Me.GroupBox2.Controls.Add(Me.cmbScales)
        Me.GroupBox2.Controls.Add(Me.chkLog)
        Me.GroupBox2.Controls.Add(Me.chkHeader)
        Me.GroupBox2.Location = New System.Drawing.Point(160, 10)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(192, 126)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Print Options"
        '
        'chkCreateTiff
        '
        Me.chkCreateTiff.AutoSize = True
        Me.chkCreateTiff.Location = New System.Drawing.Point(8, 72)
        Me.chkCreateTiff.Name = "chkCreateTiff"
        Me.chkCreateTiff.Size = New System.Drawing.Size(82, 17)
        Me.chkCreateTiff.TabIndex = 8
        Me.chkCreateTiff.Text = "Create TIFF"
        Me.chkCreateTiff.UseVisualStyleBackColor = True
        '
        'txtCopies
        '
        Me.txtCopies.Location = New System.Drawing.Point(128, 96)
        Me.txtCopies.MaxLength = 2
        Me.txtCopies.Name = "txtCopies"
        Me.txtCopies.Size = New System.Drawing.Size(32, 20)
        Me.txtCopies.TabIndex = 7
        Me.txtCopies.Text = "1"
        Me.txtCopies.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(88, 96)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Copies"
        '
        'chkAppendCores
        '
        Me.chkAppendCores.AutoSize = True
        Me.chkAppendCores.Location = New System.Drawing.Point(8, 56)
        Me.chkAppendCores.Name = "chkAppendCores"
        Me.chkAppendCores.Size = New System.Drawing.Size(105, 17)
        Me.chkAppendCores.TabIndex = 5
        Me.chkAppendCores.Text = "Append all cores"
        Me.chkAppendCores.UseVisualStyleBackColor = True
        '
        'RadWide
        '
        Me.RadWide.AutoSize = True
        Me.RadWide.Location = New System.Drawing.Point(112, 32)
        Me.RadWide.Name = "RadWide"
        Me.RadWide.Size = New System.Drawing.Size(50, 17)
        Me.RadWide.TabIndex = 4
        Me.RadWide.TabStop = True
        Me.RadWide.Text = "Wide"
        Me.RadWide.UseVisualStyleBackColor = True
        '
        'RadNarrow
        '
        Me.RadNarrow.AutoSize = True
        Me.RadNarrow.Checked = True
        Me.RadNarrow.Location = New System.Drawing.Point(112, 16)
        Me.RadNarrow.Name = "RadNarrow"
        Me.RadNarrow.Size = New System.Drawing.Size(59, 17)
        Me.RadNarrow.TabIndex = 3
        Me.RadNarrow.TabStop = True
        Me.RadNarrow.Text = "Narrow"
        Me.RadNarrow.UseVisualStyleBackColor = True
        '
        'cmbScales
        '
        Me.cmbScales.FormattingEnabled = True
        Me.cmbScales.Items.AddRange(New Object() {"1:48", "1:200", "1:240", "1:480", "1:500", "1:600", "1:1200", "1:2400"})
        Me.cmbScales.Location = New System.Drawing.Point(8, 96)
        Me.cmbScales.Name = "cmbScales"
        Me.cmbScales.Size = New System.Drawing.Size(62, 21)
        Me.cmbScales.TabIndex = 2
        Me.cmbScales.Text = "1:240"
        '
        'chkLog
        '
        Me.chkLog.AutoSize = True
        Me.chkLog.Location = New System.Drawing.Point(8, 40)
        Me.chkLog.Name = "chkLog"
        Me.chkLog.Size = New System.Drawing.Size(44, 17)
        Me.chkLog.TabIndex = 1
        Me.chkLog.Text = "Log"
        Me.chkLog.UseVisualStyleBackColor = True
        '
        'chkHeader
        '
        Me.chkHeader.AutoSize = True
        Me.chkHeader.Location = New System.Drawing.Point(8, 24)
        Me.chkHeader.Name = "chkHeader"
        Me.chkHeader.Size = New System.Drawing.Size(61, 17)
        Me.chkHeader.TabIndex = 0
        Me.chkHeader.Text = "Header"
        Me.chkHeader.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(88, 264)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(80, 40)
        Me.btnPrint.TabIndex = 2
        Me.btnPrint.Text = "Print"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(176, 264)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(80, 40)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "Cancel"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkFitWidth)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.CmbClientLogos)
        Me.GroupBox3.Controls.Add(Me.CmbContractorLogo)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 144)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(344, 110)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Select Header bitmaps"
        '
        'chkFitWidth
        '
        Me.chkFitWidth.AutoSize = True
        Me.chkFitWidth.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkFitWidth.Location = New System.Drawing.Point(70, 80)
        Me.chkFitWidth.Name = "chkFitWidth"
        Me.chkFitWidth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFitWidth.Size = New System.Drawing.Size(104, 17)
        Me.chkFitWidth.TabIndex = 4
        Me.chkFitWidth.Text = "Fit to page width"
        Me.chkFitWidth.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(70, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 20)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Client Logos"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(50, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 20)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Contractor Logos"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CmbClientLogos
        '
        Me.CmbClientLogos.FormattingEnabled = True
        Me.CmbClientLogos.Location = New System.Drawing.Point(160, 50)
        Me.CmbClientLogos.Name = "CmbClientLogos"
        Me.CmbClientLogos.Size = New System.Drawing.Size(130, 21)
        Me.CmbClientLogos.TabIndex = 1
        '
        'CmbContractorLogo
        '
        Me.CmbContractorLogo.FormattingEnabled = True
        Me.CmbContractorLogo.Location = New System.Drawing.Point(160, 20)
        Me.CmbContractorLogo.Name = "CmbContractorLogo"
        Me.CmbContractorLogo.Size = New System.Drawing.Size(130, 21)
        Me.CmbContractorLogo.TabIndex = 0
        '
        'RadRatioPlot
        '
        Me.RadRatioPlot.AutoSize = True
        Me.RadRatioPlot.Location = New System.Drawing.Point(112, 48)
        Me.RadRatioPlot.Name = "RadRatioPlot"
        Me.RadRatioPlot.Size = New System.Drawing.Size(71, 17)
        Me.RadRatioPlot.TabIndex = 9
        Me.RadRatioPlot.TabStop = True
        Me.RadRatioPlot.Text = "Ratio Plot"
        Me.RadRatioPlot.UseVisualStyleBackColor = True
        '
        'frmPrintOptions
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(366, 317)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPrintOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Enter Print Options"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtEndDepth As System.Windows.Forms.TextBox
    Friend WithEvents txtStartDepth As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkLog As System.Windows.Forms.CheckBox
    Friend WithEvents chkHeader As System.Windows.Forms.CheckBox
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents cmbScales As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CmbClientLogos As System.Windows.Forms.ComboBox
    Friend WithEvents CmbContractorLogo As System.Windows.Forms.ComboBox
    Friend WithEvents chkFitWidth As System.Windows.Forms.CheckBox
    Friend WithEvents RadWide As System.Windows.Forms.RadioButton
    Friend WithEvents RadNarrow As System.Windows.Forms.RadioButton
    Friend WithEvents chkAppendCores As System.Windows.Forms.CheckBox
    Friend WithEvents txtCopies As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkCreateTiff As System.Windows.Forms.CheckBox
    Friend WithEvents RadRatioPlot As System.Windows.Forms.RadioButton
End Class
