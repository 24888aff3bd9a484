<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportSurvey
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
        Me.txtSurveyFilePreview = New System.Windows.Forms.TextBox
        Me.prgSurvey = New System.Windows.Forms.ProgressBar
        Me.lstDestinationTrack = New System.Windows.Forms.ListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.MDCol = New System.Windows.Forms.NumericUpDown
        Me.Label2 = New System.Windows.Forms.Label
        Me.IncCol = New System.Windows.Forms.NumericUpDown
        Me.Label3 = New System.Windows.Forms.Label
        Me.AZICol = New System.Windows.Forms.NumericUpDown
        Me.Label4 = New System.Windows.Forms.Label
        Me.TVDCol = New System.Windows.Forms.NumericUpDown
        Me.Label5 = New System.Windows.Forms.Label
        Me.NorthCol = New System.Windows.Forms.NumericUpDown
        Me.Label6 = New System.Windows.Forms.Label
        Me.VertCol = New System.Windows.Forms.NumericUpDown
        Me.Label7 = New System.Windows.Forms.Label
        Me.DogLegCol = New System.Windows.Forms.NumericUpDown
        Me.Label8 = New System.Windows.Forms.Label
        Me.BuildCol = New System.Windows.Forms.NumericUpDown
        Me.Label9 = New System.Windows.Forms.Label
        Me.TurnCol = New System.Windows.Forms.NumericUpDown
        Me.Label10 = New System.Windows.Forms.Label
        Me.EastCol = New System.Windows.Forms.NumericUpDown
        Me.btnSurveyFile = New System.Windows.Forms.Button
        Me.btnImport = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.OpenSurvey = New System.Windows.Forms.OpenFileDialog
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.btnSelectWellFile = New System.Windows.Forms.Button
        Me.dlgSelectWellFile = New System.Windows.Forms.OpenFileDialog
        CType(Me.MDCol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IncCol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AZICol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TVDCol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NorthCol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VertCol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DogLegCol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BuildCol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TurnCol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EastCol, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtSurveyFilePreview
        '
        Me.txtSurveyFilePreview.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSurveyFilePreview.Location = New System.Drawing.Point(10, 10)
        Me.txtSurveyFilePreview.Multiline = True
        Me.txtSurveyFilePreview.Name = "txtSurveyFilePreview"
        Me.txtSurveyFilePreview.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtSurveyFilePreview.Size = New System.Drawing.Size(550, 150)
        Me.txtSurveyFilePreview.TabIndex = 0
        Me.txtSurveyFilePreview.WordWrap = False
        '
        'prgSurvey
        '
        Me.prgSurvey.Location = New System.Drawing.Point(10, 340)
        Me.prgSurvey.Name = "prgSurvey"
        Me.prgSurvey.Size = New System.Drawing.Size(550, 20)
        Me.prgSurvey.TabIndex = 1
        '
        'lstDestinationTrack
        '
        Me.lstDestinationTrack.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstDestinationTrack.FormattingEnabled = True
        Me.lstDestinationTrack.ItemHeight = 14
        Me.lstDestinationTrack.Location = New System.Drawing.Point(10, 190)
        Me.lstDestinationTrack.Name = "lstDestinationTrack"
        Me.lstDestinationTrack.Size = New System.Drawing.Size(190, 144)
        Me.lstDestinationTrack.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(220, 190)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 26)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Measured" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Depth" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MDCol
        '
        Me.MDCol.Location = New System.Drawing.Point(280, 190)
        Me.MDCol.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.MDCol.Name = "MDCol"
        Me.MDCol.Size = New System.Drawing.Size(40, 20)
        Me.MDCol.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(230, 220)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Deviation"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'IncCol
        '
        Me.IncCol.Location = New System.Drawing.Point(280, 220)
        Me.IncCol.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.IncCol.Name = "IncCol"
        Me.IncCol.Size = New System.Drawing.Size(40, 20)
        Me.IncCol.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(230, 250)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(49, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Direction"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AZICol
        '
        Me.AZICol.Location = New System.Drawing.Point(280, 250)
        Me.AZICol.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.AZICol.Name = "AZICol"
        Me.AZICol.Size = New System.Drawing.Size(40, 20)
        Me.AZICol.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(250, 280)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(29, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "TVD"
        '
        'TVDCol
        '
        Me.TVDCol.Location = New System.Drawing.Point(280, 280)
        Me.TVDCol.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.TVDCol.Name = "TVDCol"
        Me.TVDCol.Size = New System.Drawing.Size(40, 20)
        Me.TVDCol.TabIndex = 10
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(230, 310)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(45, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Latitude"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NorthCol
        '
        Me.NorthCol.Location = New System.Drawing.Point(280, 310)
        Me.NorthCol.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NorthCol.Name = "NorthCol"
        Me.NorthCol.Size = New System.Drawing.Size(40, 20)
        Me.NorthCol.TabIndex = 12
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(350, 220)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(38, 13)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "V'Sect"
        '
        'VertCol
        '
        Me.VertCol.Location = New System.Drawing.Point(390, 220)
        Me.VertCol.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.VertCol.Name = "VertCol"
        Me.VertCol.Size = New System.Drawing.Size(40, 20)
        Me.VertCol.TabIndex = 14
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(350, 250)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(35, 13)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "D'Leg"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DogLegCol
        '
        Me.DogLegCol.Location = New System.Drawing.Point(390, 250)
        Me.DogLegCol.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.DogLegCol.Name = "DogLegCol"
        Me.DogLegCol.Size = New System.Drawing.Size(40, 20)
        Me.DogLegCol.TabIndex = 16
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(350, 280)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(30, 13)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "Build"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BuildCol
        '
        Me.BuildCol.Location = New System.Drawing.Point(390, 280)
        Me.BuildCol.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.BuildCol.Name = "BuildCol"
        Me.BuildCol.Size = New System.Drawing.Size(40, 20)
        Me.BuildCol.TabIndex = 18
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(350, 310)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(29, 13)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "Turn"
        '
        'TurnCol
        '
        Me.TurnCol.Location = New System.Drawing.Point(390, 310)
        Me.TurnCol.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.TurnCol.Name = "TurnCol"
        Me.TurnCol.Size = New System.Drawing.Size(40, 20)
        Me.TurnCol.TabIndex = 20
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(340, 190)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(54, 13)
        Me.Label10.TabIndex = 21
        Me.Label10.Text = "Departure"
        '
        'EastCol
        '
        Me.EastCol.Location = New System.Drawing.Point(390, 190)
        Me.EastCol.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.EastCol.Name = "EastCol"
        Me.EastCol.Size = New System.Drawing.Size(40, 20)
        Me.EastCol.TabIndex = 22
        '
        'btnSurveyFile
        '
        Me.btnSurveyFile.ForeColor = System.Drawing.Color.Red
        Me.btnSurveyFile.Location = New System.Drawing.Point(460, 220)
        Me.btnSurveyFile.Name = "btnSurveyFile"
        Me.btnSurveyFile.Size = New System.Drawing.Size(100, 30)
        Me.btnSurveyFile.TabIndex = 23
        Me.btnSurveyFile.Text = "Select Survey File"
        Me.btnSurveyFile.UseVisualStyleBackColor = True
        '
        'btnImport
        '
        Me.btnImport.Location = New System.Drawing.Point(460, 260)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(100, 30)
        Me.btnImport.TabIndex = 24
        Me.btnImport.Text = "Import"
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(460, 300)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 30)
        Me.btnCancel.TabIndex = 25
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'OpenSurvey
        '
        Me.OpenSurvey.Filter = "Text Files (*.txt)|*.txt|Ascii (*.asc)|*.asc"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(280, 170)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(99, 13)
        Me.Label11.TabIndex = 26
        Me.Label11.Text = "Column (0=no data)"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(390, 170)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(42, 13)
        Me.Label12.TabIndex = 27
        Me.Label12.Text = "Column"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(20, 170)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(165, 13)
        Me.Label13.TabIndex = 28
        Me.Label13.Text = "Select Destination Track for Data"
        '
        'btnSelectWellFile
        '
        Me.btnSelectWellFile.ForeColor = System.Drawing.Color.Red
        Me.btnSelectWellFile.Location = New System.Drawing.Point(460, 180)
        Me.btnSelectWellFile.Name = "btnSelectWellFile"
        Me.btnSelectWellFile.Size = New System.Drawing.Size(100, 30)
        Me.btnSelectWellFile.TabIndex = 29
        Me.btnSelectWellFile.Text = "Select Wellfile"
        Me.btnSelectWellFile.UseVisualStyleBackColor = True
        '
        'dlgSelectWellFile
        '
        Me.dlgSelectWellFile.Filter = "Word files|*.doc"
        '
        'frmImportSurvey
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(574, 368)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnSelectWellFile)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnImport)
        Me.Controls.Add(Me.btnSurveyFile)
        Me.Controls.Add(Me.EastCol)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.TurnCol)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.BuildCol)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.DogLegCol)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.VertCol)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.NorthCol)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TVDCol)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.AZICol)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.IncCol)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.MDCol)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lstDestinationTrack)
        Me.Controls.Add(Me.prgSurvey)
        Me.Controls.Add(Me.txtSurveyFilePreview)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmImportSurvey"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import Surveys"
        CType(Me.MDCol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IncCol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AZICol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TVDCol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NorthCol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VertCol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DogLegCol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BuildCol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TurnCol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EastCol, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtSurveyFilePreview As System.Windows.Forms.TextBox
    Friend WithEvents prgSurvey As System.Windows.Forms.ProgressBar
    Friend WithEvents lstDestinationTrack As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MDCol As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents IncCol As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents AZICol As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TVDCol As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents NorthCol As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents VertCol As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents DogLegCol As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents BuildCol As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TurnCol As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents EastCol As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnSurveyFile As System.Windows.Forms.Button
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents OpenSurvey As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents btnSelectWellFile As System.Windows.Forms.Button
    Friend WithEvents dlgSelectWellFile As System.Windows.Forms.OpenFileDialog
End Class
