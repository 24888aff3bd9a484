<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportAscii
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
Me.txtfileMonitor = New System.Windows.Forms.TextBox
Me.lstDataCurves = New System.Windows.Forms.ListBox
Me.txtFieldNumber = New System.Windows.Forms.TextBox
Me.btnAdd = New System.Windows.Forms.Button
Me.btnDelete = New System.Windows.Forms.Button
Me.OpenFileToImport = New System.Windows.Forms.OpenFileDialog
Me.btnBrowse = New System.Windows.Forms.Button
Me.btnImport = New System.Windows.Forms.Button
Me.btnCancel = New System.Windows.Forms.Button
Me.Label1 = New System.Windows.Forms.Label
Me.txtDataStart = New System.Windows.Forms.TextBox
Me.prgImport = New System.Windows.Forms.ProgressBar
Me.lblStatus = New System.Windows.Forms.Label
Me.SuspendLayout()
'
'txtfileMonitor
'
Me.txtfileMonitor.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txtfileMonitor.Location = New System.Drawing.Point(20, 10)
Me.txtfileMonitor.Multiline = True
Me.txtfileMonitor.Name = "txtfileMonitor"
Me.txtfileMonitor.ScrollBars = System.Windows.Forms.ScrollBars.Both
Me.txtfileMonitor.Size = New System.Drawing.Size(470, 190)
Me.txtfileMonitor.TabIndex = 0
Me.txtfileMonitor.WordWrap = False
'
'lstDataCurves
'
Me.lstDataCurves.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.lstDataCurves.FormattingEnabled = True
Me.lstDataCurves.ItemHeight = 14
Me.lstDataCurves.Location = New System.Drawing.Point(20, 210)
Me.lstDataCurves.Name = "lstDataCurves"
Me.lstDataCurves.Size = New System.Drawing.Size(200, 172)
Me.lstDataCurves.TabIndex = 1
'
'txtFieldNumber
'
Me.txtFieldNumber.Location = New System.Drawing.Point(240, 330)
Me.txtFieldNumber.Name = "txtFieldNumber"
Me.txtFieldNumber.Size = New System.Drawing.Size(60, 20)
Me.txtFieldNumber.TabIndex = 2
Me.txtFieldNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
'
'btnAdd
'
Me.btnAdd.Location = New System.Drawing.Point(240, 360)
Me.btnAdd.Name = "btnAdd"
Me.btnAdd.Size = New System.Drawing.Size(60, 24)
Me.btnAdd.TabIndex = 3
Me.btnAdd.Text = "<< Add"
Me.btnAdd.UseVisualStyleBackColor = True
'
'btnDelete
'
Me.btnDelete.Location = New System.Drawing.Point(240, 300)
Me.btnDelete.Name = "btnDelete"
Me.btnDelete.Size = New System.Drawing.Size(60, 24)
Me.btnDelete.TabIndex = 4
Me.btnDelete.Text = "Remove"
Me.btnDelete.UseVisualStyleBackColor = True
'
'OpenFileToImport
'
Me.OpenFileToImport.FileName = "OpenFileDialog1"
'
'btnBrowse
'
Me.btnBrowse.Location = New System.Drawing.Point(400, 210)
Me.btnBrowse.Name = "btnBrowse"
Me.btnBrowse.Size = New System.Drawing.Size(90, 30)
Me.btnBrowse.TabIndex = 5
Me.btnBrowse.Text = "Browse"
Me.btnBrowse.UseVisualStyleBackColor = True
'
'btnImport
'
Me.btnImport.Location = New System.Drawing.Point(400, 250)
Me.btnImport.Name = "btnImport"
Me.btnImport.Size = New System.Drawing.Size(90, 30)
Me.btnImport.TabIndex = 6
Me.btnImport.Text = "Import"
Me.btnImport.UseVisualStyleBackColor = True
'
'btnCancel
'
Me.btnCancel.Location = New System.Drawing.Point(400, 290)
Me.btnCancel.Name = "btnCancel"
Me.btnCancel.Size = New System.Drawing.Size(90, 30)
Me.btnCancel.TabIndex = 7
Me.btnCancel.Text = "Exit"
Me.btnCancel.UseVisualStyleBackColor = True
'
'Label1
'
Me.Label1.Location = New System.Drawing.Point(230, 210)
Me.Label1.Name = "Label1"
Me.Label1.Size = New System.Drawing.Size(60, 30)
Me.Label1.TabIndex = 8
Me.Label1.Text = "Data starts" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "at line ="
Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
'
'txtDataStart
'
Me.txtDataStart.Location = New System.Drawing.Point(290, 220)
Me.txtDataStart.Name = "txtDataStart"
Me.txtDataStart.Size = New System.Drawing.Size(50, 20)
Me.txtDataStart.TabIndex = 9
Me.txtDataStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
'
'prgImport
'
Me.prgImport.Location = New System.Drawing.Point(310, 360)
Me.prgImport.Name = "prgImport"
Me.prgImport.Size = New System.Drawing.Size(180, 20)
Me.prgImport.TabIndex = 10
'
'lblStatus
'
Me.lblStatus.AutoSize = True
Me.lblStatus.Location = New System.Drawing.Point(310, 340)
Me.lblStatus.Name = "lblStatus"
Me.lblStatus.Size = New System.Drawing.Size(79, 13)
Me.lblStatus.TabIndex = 11
Me.lblStatus.Text = "Status: Waiting"
'
'frmImportAscii
'
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
Me.ClientSize = New System.Drawing.Size(511, 413)
Me.Controls.Add(Me.lblStatus)
Me.Controls.Add(Me.prgImport)
Me.Controls.Add(Me.txtDataStart)
Me.Controls.Add(Me.Label1)
Me.Controls.Add(Me.btnCancel)
Me.Controls.Add(Me.btnImport)
Me.Controls.Add(Me.btnBrowse)
Me.Controls.Add(Me.btnDelete)
Me.Controls.Add(Me.btnAdd)
Me.Controls.Add(Me.txtFieldNumber)
Me.Controls.Add(Me.lstDataCurves)
Me.Controls.Add(Me.txtfileMonitor)
Me.MaximizeBox = False
Me.MinimizeBox = False
Me.Name = "frmImportAscii"
Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
Me.Text = "Text Import Ascii"
Me.ResumeLayout(False)
Me.PerformLayout()

    End Sub 
    Friend WithEvents txtfileMonitor As System.Windows.Forms.TextBox
    Friend WithEvents lstDataCurves As System.Windows.Forms.ListBox
    Friend WithEvents txtFieldNumber As System.Windows.Forms.TextBox
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents OpenFileToImport As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDataStart As System.Windows.Forms.TextBox
    Friend WithEvents prgImport As System.Windows.Forms.ProgressBar
    Friend WithEvents lblStatus As System.Windows.Forms.Label
End Class
