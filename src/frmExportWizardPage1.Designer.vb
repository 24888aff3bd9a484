<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmExportWizardPage1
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
        Me.btnNext = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.chkDatabases = New System.Windows.Forms.CheckedListBox
        Me.SuspendLayout()
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(30, 190)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(90, 40)
        Me.btnNext.TabIndex = 1
        Me.btnNext.Text = "Next >>"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(130, 190)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(90, 40)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'chkDatabases
        '
        Me.chkDatabases.CheckOnClick = True
        Me.chkDatabases.FormattingEnabled = True
        Me.chkDatabases.Items.AddRange(New Object() {"Synopsis", "LAS 2.0", "LAS 3.0", "XML", "GEOLOG ASCII", "GEOLOG DAT", "WITSML 1.2", "WITSML 1.3", "GPNETXML"})
        Me.chkDatabases.Location = New System.Drawing.Point(30, 20)
        Me.chkDatabases.Name = "chkDatabases"
        Me.chkDatabases.Size = New System.Drawing.Size(190, 154)
        Me.chkDatabases.TabIndex = 3
        '
        'frmExportWizardPage1
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(251, 250)
        Me.Controls.Add(Me.chkDatabases)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnNext)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmExportWizardPage1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Export Wizard"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents chkDatabases As System.Windows.Forms.CheckedListBox
End Class
