Partial Class frmWellHeader
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()

        '
        'Label147
        '
        Me.Label147.Name = "Label147"
        Me.Label147.Size = New System.Drawing.Size(30, 13)
        Me.Label147.TabIndex = 18
        Me.Label147.Text = "From"
        '
        'Label144
        '
        Me.Label144.AutoSize = True
        Me.Label144.Location = New System.Drawing.Point(350, 170)
        Me.Label144.Name = "Label144"
        Me.Label144.Size = New System.Drawing.Size(20, 13)
        Me.Label144.TabIndex = 14
        Me.Label144.Text = "To"
        '
        'Label145
        '
        Me.Label145.AutoSize = True
        Me.Label145.Location = New System.Drawing.Point(230, 170)
        Me.Label145.Name = "Label145"
        Me.Label145.Size = New System.Drawing.Size(30, 13)
        Me.Label145.TabIndex = 13
        Me.Label145.Text = "From"
        '
        'Label142
        '
        Me.Label142.AutoSize = True
        Me.Label142.Location = New System.Drawing.Point(350, 140)
        Me.Label142.Name = "Label142"
        Me.Label142.Size = New System.Drawing.Size(20, 13)
        Me.Label142.TabIndex = 9
        Me.Label142.Text = "To"
        '
        'Label143
        '
        Me.Label143.AutoSize = True
        Me.Label143.Location = New System.Drawing.Point(230, 140)
        Me.Label143.Name = "Label143"
        Me.Label143.Size = New System.Drawing.Size(30, 13)
        Me.Label143.TabIndex = 8
        Me.Label143.Text = "From"
        '
        'Label141
        '
        Me.Label141.AutoSize = True
        Me.Label141.Location = New System.Drawing.Point(40, 80)
        Me.Label141.Name = "Label141"
        Me.Label141.Size = New System.Drawing.Size(66, 13)
        Me.Label141.TabIndex = 4
        Me.Label141.Text = "Casing Units"
        '
        'Label140
        '
        Me.Label140.AutoSize = True
        Me.Label140.Location = New System.Drawing.Point(160, 80)
        Me.Label140.Name = "Label140"
        Me.Label140.Size = New System.Drawing.Size(27, 13)
        Me.Label140.TabIndex = 3
        Me.Label140.Text = "Size"
        '
        'Label139
        '
        Me.Label139.AutoSize = True
        Me.Label139.Location = New System.Drawing.Point(350, 110)
        Me.Label139.Name = "Label139"
        Me.Label139.Size = New System.Drawing.Size(20, 13)
        Me.Label139.TabIndex = 2
        Me.Label139.Text = "To"
        '
        'Label138
        '
        Me.Label138.AutoSize = True
        Me.Label138.Location = New System.Drawing.Point(230, 110)
        Me.Label138.Name = "Label138"
        Me.Label138.Size = New System.Drawing.Size(30, 13)
        Me.Label138.TabIndex = 1
        Me.Label138.Text = "From"
        '
        'Label137
        '
        Me.Label137.AutoSize = True
        Me.Label137.Location = New System.Drawing.Point(320, 80)
        Me.Label137.Name = "Label137"
        Me.Label137.Size = New System.Drawing.Size(74, 13)
        Me.Label137.TabIndex = 0
        Me.Label137.Text = "Depth Interval"
        '
        'TabPage10
        '
        Me.TabPage10.Controls.Add(Me.UsrRegexControl110)
        Me.TabPage10.Controls.Add(Me.UsrRegexControl109)
        Me.TabPage10.Controls.Add(Me.UsrRegexControl108)
        Me.TabPage10.Controls.Add(Me.UsrRegexControl107)
        Me.TabPage10.Controls.Add(Me.UsrRegexControl106)
        Me.TabPage10.Controls.Add(Me.UsrRegexControl105)
        Me.TabPage10.Controls.Add(Me.TextBox10)
        Me.TabPage10.Controls.Add(Me.Label163)
        Me.TabPage10.Controls.Add(Me.Label164)
        Me.TabPage10.Controls.Add(Me.TextBox9)
        Me.TabPage10.Controls.Add(Me.Label161)
        Me.TabPage10.Controls.Add(Me.Label162)
        Me.TabPage10.Controls.Add(Me.TextBox8)
        Me.TabPage10.Controls.Add(Me.TextBox7)
        Me.TabPage10.Controls.Add(Me.Label160)
        Me.TabPage10.Controls.Add(Me.Label159)
        Me.TabPage10.Controls.Add(Me.Label158)
        Me.TabPage10.Controls.Add(Me.Label157)
        Me.TabPage10.Controls.Add(Me.Label156)
        Me.TabPage10.Location = New System.Drawing.Point(4, 40)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Size = New System.Drawing.Size(562, 466)
        Me.TabPage10.TabIndex = 9
        Me.TabPage10.Text = "Mud Type"
        Me.TabPage10.UseVisualStyleBackColor = True
        '
        'UsrRegexControl110
        '
        Me.UsrRegexControl110.Location = New System.Drawing.Point(370, 260)
        Me.UsrRegexControl110.Name = "UsrRegexControl110"
        Me.UsrRegexControl110.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl110.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl110.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl110.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl110.TabIndex = 9
        Me.UsrRegexControl110.Tag = "txtMudTo3"
        Me.UsrRegexControl110.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl109
        '
        Me.UsrRegexControl109.Location = New System.Drawing.Point(370, 230)
        Me.UsrRegexControl109.Name = "UsrRegexControl109"
        Me.UsrRegexControl109.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl109.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl109.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl109.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl109.TabIndex = 6
        Me.UsrRegexControl109.Tag = "txtMudTo2"
        Me.UsrRegexControl109.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl108
        '
        Me.UsrRegexControl108.Location = New System.Drawing.Point(370, 200)
        Me.UsrRegexControl108.Name = "UsrRegexControl108"
        Me.UsrRegexControl108.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl108.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl108.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl108.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl108.TabIndex = 3
        Me.UsrRegexControl108.Tag = "txtMudTo1"
        Me.UsrRegexControl108.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl107
        '
        Me.UsrRegexControl107.Location = New System.Drawing.Point(280, 260)
        Me.UsrRegexControl107.Name = "UsrRegexControl107"
        Me.UsrRegexControl107.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl107.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl107.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl107.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl107.TabIndex = 8
        Me.UsrRegexControl107.Tag = "txtMudFrom3"
        Me.UsrRegexControl107.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl106
        '
        Me.UsrRegexControl106.Location = New System.Drawing.Point(280, 230)
        Me.UsrRegexControl106.Name = "UsrRegexControl106"
        Me.UsrRegexControl106.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl106.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl106.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl106.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl106.TabIndex = 5
        Me.UsrRegexControl106.Tag = "txtMudFrom2"
        Me.UsrRegexControl106.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl105
        '
        Me.UsrRegexControl105.Location = New System.Drawing.Point(280, 200)
        Me.UsrRegexControl105.Name = "UsrRegexControl105"
        Me.UsrRegexControl105.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl105.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl105.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl105.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl105.TabIndex = 2
        Me.UsrRegexControl105.Tag = "txtMudFrom1"
        Me.UsrRegexControl105.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(110, 260)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(100, 20)
        Me.TextBox10.TabIndex = 7
        Me.TextBox10.Tag = "txtMudType3"
        Me.TextBox10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label163
        '
        Me.Label163.AutoSize = True
        Me.Label163.Location = New System.Drawing.Point(350, 260)
        Me.Label163.Name = "Label163"
        Me.Label163.Size = New System.Drawing.Size(20, 13)
        Me.Label163.TabIndex = 15
        Me.Label163.Text = "To"
        '
        'Label164
        '
        Me.Label164.AutoSize = True
        Me.Label164.Location = New System.Drawing.Point(250, 260)
        Me.Label164.Name = "Label164"
        Me.Label164.Size = New System.Drawing.Size(30, 13)
        Me.Label164.TabIndex = 14
        Me.Label164.Text = "From"
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(110, 230)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(100, 20)
        Me.TextBox9.TabIndex = 4
        Me.TextBox9.Tag = "txtMudType2"
        Me.TextBox9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label161
        '
        Me.Label161.AutoSize = True
        Me.Label161.Location = New System.Drawing.Point(350, 230)
        Me.Label161.Name = "Label161"
        Me.Label161.Size = New System.Drawing.Size(20, 13)
        Me.Label161.TabIndex = 10
        Me.Label161.Text = "To"
        '
        'Label162
        '
        Me.Label162.AutoSize = True
        Me.Label162.Location = New System.Drawing.Point(250, 230)
        Me.Label162.Name = "Label162"
        Me.Label162.Size = New System.Drawing.Size(30, 13)
        Me.Label162.TabIndex = 9
        Me.Label162.Text = "From"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(190, 150)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(240, 20)
        Me.TextBox8.TabIndex = 0
        Me.TextBox8.Tag = "txtMudCompany"
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(110, 200)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(100, 20)
        Me.TextBox7.TabIndex = 1
        Me.TextBox7.Tag = "txtMudType1"
        Me.TextBox7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label160
        '
        Me.Label160.AutoSize = True
        Me.Label160.Location = New System.Drawing.Point(350, 200)
        Me.Label160.Name = "Label160"
        Me.Label160.Size = New System.Drawing.Size(20, 13)
        Me.Label160.TabIndex = 4
        Me.Label160.Text = "To"
        '
        'Label159
        '
        Me.Label159.AutoSize = True
        Me.Label159.Location = New System.Drawing.Point(250, 200)
        Me.Label159.Name = "Label159"
        Me.Label159.Size = New System.Drawing.Size(30, 13)
        Me.Label159.TabIndex = 3
        Me.Label159.Text = "From"
        '
        'Label158
        '
        Me.Label158.AutoSize = True
        Me.Label158.Location = New System.Drawing.Point(270, 180)
        Me.Label158.Name = "Label158"
        Me.Label158.Size = New System.Drawing.Size(73, 13)
        Me.Label158.TabIndex = 2
        Me.Label158.Text = "Depth interval"
        '
        'Label157
        '
        Me.Label157.AutoSize = True
        Me.Label157.Location = New System.Drawing.Point(130, 180)
        Me.Label157.Name = "Label157"
        Me.Label157.Size = New System.Drawing.Size(55, 13)
        Me.Label157.TabIndex = 1
        Me.Label157.Text = "Mud Type"
        '
        'Label156
        '
        Me.Label156.AutoSize = True
        Me.Label156.Location = New System.Drawing.Point(110, 150)
        Me.Label156.Name = "Label156"
        Me.Label156.Size = New System.Drawing.Size(75, 13)
        Me.Label156.TabIndex = 0
        Me.Label156.Text = "Mud Company"
        '
        'TabPage11
        '
        Me.TabPage11.Controls.Add(Me.UsrRegexControl13)
        Me.TabPage11.Controls.Add(Me.UsrRegexControl12)
        Me.TabPage11.Controls.Add(Me.UsrRegexControl11)
        Me.TabPage11.Controls.Add(Me.UsrRegexControl10)
        Me.TabPage11.Controls.Add(Me.UsrRegexControl9)
        Me.TabPage11.Controls.Add(Me.Label177)
        Me.TabPage11.Controls.Add(Me.txtSideWallComments)
        Me.TabPage11.Controls.Add(Me.txtSideWallFormation)
        Me.TabPage11.Controls.Add(Me.Label176)
        Me.TabPage11.Controls.Add(Me.Label175)
        Me.TabPage11.Controls.Add(Me.Label174)
        Me.TabPage11.Controls.Add(Me.cmbSideWallCoreNo)
        Me.TabPage11.Controls.Add(Me.Label173)
        Me.TabPage11.Controls.Add(Me.txtCoreComments)
        Me.TabPage11.Controls.Add(Me.txtCoreFormation)
        Me.TabPage11.Controls.Add(Me.Label172)
        Me.TabPage11.Controls.Add(Me.Label171)
        Me.TabPage11.Controls.Add(Me.Label170)
        Me.TabPage11.Controls.Add(Me.Label169)
        Me.TabPage11.Controls.Add(Me.Label168)
        Me.TabPage11.Controls.Add(Me.Label167)
        Me.TabPage11.Controls.Add(Me.Label166)
        Me.TabPage11.Controls.Add(Me.cmbCoreType)
        Me.TabPage11.Controls.Add(Me.Label165)
        Me.TabPage11.Controls.Add(Me.cmbCoreNo)
        Me.TabPage11.Location = New System.Drawing.Point(4, 40)
        Me.TabPage11.Name = "TabPage11"
        Me.TabPage11.Size = New System.Drawing.Size(562, 466)
        Me.TabPage11.TabIndex = 10
        Me.TabPage11.Text = "Core Summary"
        Me.TabPage11.UseVisualStyleBackColor = True
        '
        'UsrRegexControl13
        '
        Me.UsrRegexControl13.Location = New System.Drawing.Point(300, 310)
        Me.UsrRegexControl13.Name = "UsrRegexControl13"
        Me.UsrRegexControl13.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl13.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl13.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl13.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl13.TabIndex = 10
        Me.UsrRegexControl13.Tag = "txtSideWallCoreDepth1"
        Me.UsrRegexControl13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl12
        '
        Me.UsrRegexControl12.Location = New System.Drawing.Point(410, 160)
        Me.UsrRegexControl12.Name = "UsrRegexControl12"
        Me.UsrRegexControl12.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl12.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl12.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl12.Size = New System.Drawing.Size(40, 22)
        Me.UsrRegexControl12.TabIndex = 6
        Me.UsrRegexControl12.Tag = "txtCoreRecovered1"
        Me.UsrRegexControl12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl11
        '
        Me.UsrRegexControl11.Location = New System.Drawing.Point(260, 160)
        Me.UsrRegexControl11.Name = "UsrRegexControl11"
        Me.UsrRegexControl11.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl11.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl11.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl11.Size = New System.Drawing.Size(50, 22)
        Me.UsrRegexControl11.TabIndex = 5
        Me.UsrRegexControl11.Tag = "txtCoreCut1"
        Me.UsrRegexControl11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl10
        '
        Me.UsrRegexControl10.Location = New System.Drawing.Point(390, 130)
        Me.UsrRegexControl10.Name = "UsrRegexControl10"
        Me.UsrRegexControl10.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl10.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl10.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl10.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl10.TabIndex = 4
        Me.UsrRegexControl10.Tag = "txtCoreTo1"
        Me.UsrRegexControl10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl9
        '
        Me.UsrRegexControl9.Location = New System.Drawing.Point(310, 130)
        Me.UsrRegexControl9.Name = "UsrRegexControl9"
        Me.UsrRegexControl9.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl9.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl9.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl9.Size = New System.Drawing.Size(60, 20)
        Me.UsrRegexControl9.TabIndex = 3
        Me.UsrRegexControl9.Tag = "txtCoreFrom1"
        Me.UsrRegexControl9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label177
        '
        Me.Label177.AutoSize = True
        Me.Label177.Location = New System.Drawing.Point(90, 340)
        Me.Label177.Name = "Label177"
        Me.Label177.Size = New System.Drawing.Size(56, 13)
        Me.Label177.TabIndex = 24
        Me.Label177.Text = "Comments"
        '
        'txtSideWallComments
        '
        Me.txtSideWallComments.Location = New System.Drawing.Point(160, 340)
        Me.txtSideWallComments.Multiline = True
        Me.txtSideWallComments.Name = "txtSideWallComments"
        Me.txtSideWallComments.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSideWallComments.Size = New System.Drawing.Size(290, 50)
        Me.txtSideWallComments.TabIndex = 11
        Me.txtSideWallComments.Tag = "txtSideWallComments"
        '
        'txtSideWallFormation
        '
        Me.txtSideWallFormation.Location = New System.Drawing.Point(200, 310)
        Me.txtSideWallFormation.Name = "txtSideWallFormation"
        Me.txtSideWallFormation.Size = New System.Drawing.Size(90, 20)
        Me.txtSideWallFormation.TabIndex = 9
        Me.txtSideWallFormation.Tag = "txtSideWallFormation1"
        Me.txtSideWallFormation.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label176
        '
        Me.Label176.AutoSize = True
        Me.Label176.Location = New System.Drawing.Point(310, 290)
        Me.Label176.Name = "Label176"
        Me.Label176.Size = New System.Drawing.Size(36, 13)
        Me.Label176.TabIndex = 20
        Me.Label176.Text = "Depth"
        '
        'Label175
        '
        Me.Label175.AutoSize = True
        Me.Label175.Location = New System.Drawing.Point(220, 290)
        Me.Label175.Name = "Label175"
        Me.Label175.Size = New System.Drawing.Size(53, 13)
        Me.Label175.TabIndex = 19
        Me.Label175.Text = "Formation"
        '
        'Label174
        '
        Me.Label174.AutoSize = True
        Me.Label174.Location = New System.Drawing.Point(70, 280)
        Me.Label174.Name = "Label174"
        Me.Label174.Size = New System.Drawing.Size(91, 26)
        Me.Label174.TabIndex = 18
        Me.Label174.Text = "Select " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Sidewall Core No." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label174.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbSideWallCoreNo
        '
        Me.cmbSideWallCoreNo.FormattingEnabled = True
        Me.cmbSideWallCoreNo.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "40", "41", "42", "43", "44", "45", "46", "47", "48", "49", "50", "51", "52", "53", "54", "55", "56", "57", "58", "59", "60"})
        Me.cmbSideWallCoreNo.Location = New System.Drawing.Point(90, 310)
        Me.cmbSideWallCoreNo.Name = "cmbSideWallCoreNo"
        Me.cmbSideWallCoreNo.Size = New System.Drawing.Size(70, 21)
        Me.cmbSideWallCoreNo.TabIndex = 8
        Me.cmbSideWallCoreNo.Tag = "cmbSideWallCoreNo"
        '
        'Label173
        '
        Me.Label173.AutoSize = True
        Me.Label173.Location = New System.Drawing.Point(90, 190)
        Me.Label173.Name = "Label173"
        Me.Label173.Size = New System.Drawing.Size(56, 13)
        Me.Label173.TabIndex = 16
        Me.Label173.Text = "Comments"
        '
        'txtCoreComments
        '
        Me.txtCoreComments.Location = New System.Drawing.Point(160, 190)
        Me.txtCoreComments.Multiline = True
        Me.txtCoreComments.Name = "txtCoreComments"
        Me.txtCoreComments.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCoreComments.Size = New System.Drawing.Size(290, 50)
        Me.txtCoreComments.TabIndex = 7
        Me.txtCoreComments.Tag = "txtCoreComments1"
        '
        'txtCoreFormation
        '
        Me.txtCoreFormation.Location = New System.Drawing.Point(160, 130)
        Me.txtCoreFormation.Name = "txtCoreFormation"
        Me.txtCoreFormation.Size = New System.Drawing.Size(100, 20)
        Me.txtCoreFormation.TabIndex = 2
        Me.txtCoreFormation.Tag = "txtCoreFormation1"
        Me.txtCoreFormation.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label172
        '
        Me.Label172.AutoSize = True
        Me.Label172.Location = New System.Drawing.Point(340, 160)
        Me.Label172.Name = "Label172"
        Me.Label172.Size = New System.Drawing.Size(60, 13)
        Me.Label172.TabIndex = 6
        Me.Label172.Text = "Recovered"
        '
        'Label171
        '
        Me.Label171.AutoSize = True
        Me.Label171.Location = New System.Drawing.Point(230, 160)
        Me.Label171.Name = "Label171"
        Me.Label171.Size = New System.Drawing.Size(23, 13)
        Me.Label171.TabIndex = 8
        Me.Label171.Text = "Cut"
        '
        'Label170
        '
        Me.Label170.AutoSize = True
        Me.Label170.Location = New System.Drawing.Point(370, 130)
        Me.Label170.Name = "Label170"
        Me.Label170.Size = New System.Drawing.Size(20, 13)
        Me.Label170.TabIndex = 7
        Me.Label170.Text = "To"
        '
        'Label169
        '
        Me.Label169.AutoSize = True
        Me.Label169.Location = New System.Drawing.Point(280, 130)
        Me.Label169.Name = "Label169"
        Me.Label169.Size = New System.Drawing.Size(30, 13)
        Me.Label169.TabIndex = 6
        Me.Label169.Text = "From"
        '
        'Label168
        '
        Me.Label168.AutoSize = True
        Me.Label168.Location = New System.Drawing.Point(300, 110)
        Me.Label168.Name = "Label168"
        Me.Label168.Size = New System.Drawing.Size(74, 13)
        Me.Label168.TabIndex = 5
        Me.Label168.Text = "Depth Interval"
        '
        'Label167
        '
        Me.Label167.AutoSize = True
        Me.Label167.Location = New System.Drawing.Point(100, 130)
        Me.Label167.Name = "Label167"
        Me.Label167.Size = New System.Drawing.Size(53, 13)
        Me.Label167.TabIndex = 4
        Me.Label167.Text = "Formation"
        '
        'Label166
        '
        Me.Label166.AutoSize = True
        Me.Label166.Location = New System.Drawing.Point(240, 40)
        Me.Label166.Name = "Label166"
        Me.Label166.Size = New System.Drawing.Size(89, 13)
        Me.Label166.TabIndex = 3
        Me.Label166.Text = "Select Core Type"
        '
        'cmbCoreType
        '
        Me.cmbCoreType.FormattingEnabled = True
        Me.cmbCoreType.Items.AddRange(New Object() {"Conventional", "Sleeve", "Sponge", "Jam Buster", "Other"})
        Me.cmbCoreType.Location = New System.Drawing.Point(220, 70)
        Me.cmbCoreType.Name = "cmbCoreType"
        Me.cmbCoreType.Size = New System.Drawing.Size(150, 21)
        Me.cmbCoreType.TabIndex = 1
        Me.cmbCoreType.Tag = "txtCoreType1"
        '
        'Label165
        '
        Me.Label165.AutoSize = True
        Me.Label165.Location = New System.Drawing.Point(80, 40)
        Me.Label165.Name = "Label165"
        Me.Label165.Size = New System.Drawing.Size(82, 13)
        Me.Label165.TabIndex = 1
        Me.Label165.Text = "Select Core No."
        '
        'cmbCoreNo
        '
        Me.cmbCoreNo.FormattingEnabled = True
        Me.cmbCoreNo.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "40", "41", "42", "43", "44", "45", "46", "47", "48", "49", "50", "51", "52", "53", "54", "55", "56", "57", "58", "59", "60"})
        Me.cmbCoreNo.Location = New System.Drawing.Point(90, 70)
        Me.cmbCoreNo.Name = "cmbCoreNo"
        Me.cmbCoreNo.Size = New System.Drawing.Size(70, 21)
        Me.cmbCoreNo.TabIndex = 0
        Me.cmbCoreNo.Tag = "txtCoreNo"
        '
        'TabPage12
        '
        Me.TabPage12.Controls.Add(Me.UsrRegexControl114)
        Me.TabPage12.Controls.Add(Me.UsrRegexControl113)
        Me.TabPage12.Controls.Add(Me.UsrRegexControl112)
        Me.TabPage12.Controls.Add(Me.txtPPPressure)
        Me.TabPage12.Controls.Add(Me.Label191)
        Me.TabPage12.Controls.Add(Me.txtPPComments)
        Me.TabPage12.Controls.Add(Me.txtPPFormation)
        Me.TabPage12.Controls.Add(Me.Label190)
        Me.TabPage12.Controls.Add(Me.Label189)
        Me.TabPage12.Controls.Add(Me.Label188)
        Me.TabPage12.Controls.Add(Me.Label187)
        Me.TabPage12.Controls.Add(Me.cmbPressurePoint)
        Me.TabPage12.Controls.Add(Me.Label186)
        Me.TabPage12.Controls.Add(Me.Label185)
        Me.TabPage12.Controls.Add(Me.txtDSTRecovery)
        Me.TabPage12.Controls.Add(Me.txtDSTFlow)
        Me.TabPage12.Controls.Add(Me.txtDSTFormation)
        Me.TabPage12.Controls.Add(Me.txtDSTCompany)
        Me.TabPage12.Controls.Add(Me.txtDSTType)
        Me.TabPage12.Controls.Add(Me.Label184)
        Me.TabPage12.Controls.Add(Me.Label183)
        Me.TabPage12.Controls.Add(Me.Label182)
        Me.TabPage12.Controls.Add(Me.Label181)
        Me.TabPage12.Controls.Add(Me.Label180)
        Me.TabPage12.Controls.Add(Me.Label179)
        Me.TabPage12.Controls.Add(Me.Label178)
        Me.TabPage12.Controls.Add(Me.cmbDSTNo)
        Me.TabPage12.Location = New System.Drawing.Point(4, 40)
        Me.TabPage12.Name = "TabPage12"
        Me.TabPage12.Size = New System.Drawing.Size(562, 466)
        Me.TabPage12.TabIndex = 11
        Me.TabPage12.Text = "DST/Pressure Points Summary"
        Me.TabPage12.UseVisualStyleBackColor = True
        '
        'UsrRegexControl114
        '
        Me.UsrRegexControl114.Location = New System.Drawing.Point(250, 320)
        Me.UsrRegexControl114.Name = "UsrRegexControl114"
        Me.UsrRegexControl114.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl114.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl114.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl114.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl114.TabIndex = 9
        Me.UsrRegexControl114.Tag = "txtPPDepth1"
        Me.UsrRegexControl114.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl113
        '
        Me.UsrRegexControl113.Location = New System.Drawing.Point(350, 60)
        Me.UsrRegexControl113.Name = "UsrRegexControl113"
        Me.UsrRegexControl113.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl113.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl113.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl113.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl113.TabIndex = 2
        Me.UsrRegexControl113.Tag = "txtDSTTo1"
        Me.UsrRegexControl113.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl112
        '
        Me.UsrRegexControl112.Location = New System.Drawing.Point(250, 60)
        Me.UsrRegexControl112.Name = "UsrRegexControl112"
        Me.UsrRegexControl112.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl112.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl112.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl112.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl112.TabIndex = 1
        Me.UsrRegexControl112.Tag = "txtDSTFrom1"
        Me.UsrRegexControl112.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPPPressure
        '
        Me.txtPPPressure.Location = New System.Drawing.Point(380, 350)
        Me.txtPPPressure.Name = "txtPPPressure"
        Me.txtPPPressure.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.txtPPPressure.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.txtPPPressure.SignalError = System.Drawing.SystemColors.Window
        Me.txtPPPressure.Size = New System.Drawing.Size(50, 22)
        Me.txtPPPressure.TabIndex = 11
        Me.txtPPPressure.Tag = "txtPPPressure1"
        Me.txtPPPressure.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label191
        '
        Me.Label191.AutoSize = True
        Me.Label191.Location = New System.Drawing.Point(130, 380)
        Me.Label191.Name = "Label191"
        Me.Label191.Size = New System.Drawing.Size(56, 13)
        Me.Label191.TabIndex = 26
        Me.Label191.Text = "Comments"
        '
        'txtPPComments
        '
        Me.txtPPComments.Location = New System.Drawing.Point(190, 380)
        Me.txtPPComments.Multiline = True
        Me.txtPPComments.Name = "txtPPComments"
        Me.txtPPComments.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtPPComments.Size = New System.Drawing.Size(330, 50)
        Me.txtPPComments.TabIndex = 12
        Me.txtPPComments.Tag = "txtPPComments"
        '
        'txtPPFormation
        '
        Me.txtPPFormation.Location = New System.Drawing.Point(380, 320)
        Me.txtPPFormation.Name = "txtPPFormation"
        Me.txtPPFormation.Size = New System.Drawing.Size(140, 20)
        Me.txtPPFormation.TabIndex = 10
        Me.txtPPFormation.Tag = "txtPPFormation1"
        '
        'Label190
        '
        Me.Label190.AutoSize = True
        Me.Label190.Location = New System.Drawing.Point(330, 350)
        Me.Label190.Name = "Label190"
        Me.Label190.Size = New System.Drawing.Size(48, 13)
        Me.Label190.TabIndex = 21
        Me.Label190.Text = "Pressure"
        '
        'Label189
        '
        Me.Label189.AutoSize = True
        Me.Label189.Location = New System.Drawing.Point(320, 320)
        Me.Label189.Name = "Label189"
        Me.Label189.Size = New System.Drawing.Size(53, 13)
        Me.Label189.TabIndex = 20
        Me.Label189.Text = "Formation"
        '
        'Label188
        '
        Me.Label188.AutoSize = True
        Me.Label188.Location = New System.Drawing.Point(210, 320)
        Me.Label188.Name = "Label188"
        Me.Label188.Size = New System.Drawing.Size(36, 13)
        Me.Label188.TabIndex = 19
        Me.Label188.Text = "Depth"
        '
        'Label187
        '
        Me.Label187.AutoSize = True
        Me.Label187.Location = New System.Drawing.Point(80, 300)
        Me.Label187.Name = "Label187"
        Me.Label187.Size = New System.Drawing.Size(146, 13)
        Me.Label187.TabIndex = 18
        Me.Label187.Text = "Please select pressure Pt No."
        '
        'cmbPressurePoint
        '
        Me.cmbPressurePoint.FormattingEnabled = True
        Me.cmbPressurePoint.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "40", "41", "42", "43", "44", "45", "46", "47", "48", "49", "50", "51", "52", "53", "54", "55", "56", "57", "58", "59", "60"})
        Me.cmbPressurePoint.Location = New System.Drawing.Point(110, 320)
        Me.cmbPressurePoint.Name = "cmbPressurePoint"
        Me.cmbPressurePoint.Size = New System.Drawing.Size(60, 21)
        Me.cmbPressurePoint.TabIndex = 8
        Me.cmbPressurePoint.Tag = "txtPressurePoint"
        '
        'Label186
        '
        Me.Label186.AutoSize = True
        Me.Label186.Location = New System.Drawing.Point(130, 220)
        Me.Label186.Name = "Label186"
        Me.Label186.Size = New System.Drawing.Size(53, 13)
        Me.Label186.TabIndex = 16
        Me.Label186.Text = "Recovery"
        '
        'Label185
        '
        Me.Label185.AutoSize = True
        Me.Label185.Location = New System.Drawing.Point(160, 150)
        Me.Label185.Name = "Label185"
        Me.Label185.Size = New System.Drawing.Size(29, 13)
        Me.Label185.TabIndex = 15
        Me.Label185.Text = "Flow"
        '
        'txtDSTRecovery
        '
        Me.txtDSTRecovery.Location = New System.Drawing.Point(190, 220)
        Me.txtDSTRecovery.Multiline = True
        Me.txtDSTRecovery.Name = "txtDSTRecovery"
        Me.txtDSTRecovery.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDSTRecovery.Size = New System.Drawing.Size(330, 60)
        Me.txtDSTRecovery.TabIndex = 7
        Me.txtDSTRecovery.Tag = "txtDSTRecovery1"
        '
        'txtDSTFlow
        '
        Me.txtDSTFlow.Location = New System.Drawing.Point(190, 150)
        Me.txtDSTFlow.Multiline = True
        Me.txtDSTFlow.Name = "txtDSTFlow"
        Me.txtDSTFlow.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDSTFlow.Size = New System.Drawing.Size(330, 60)
        Me.txtDSTFlow.TabIndex = 6
        Me.txtDSTFlow.Tag = "txtDSTFlow1"
        '
        'txtDSTFormation
        '
        Me.txtDSTFormation.Location = New System.Drawing.Point(190, 120)
        Me.txtDSTFormation.Name = "txtDSTFormation"
        Me.txtDSTFormation.Size = New System.Drawing.Size(120, 20)
        Me.txtDSTFormation.TabIndex = 5
        Me.txtDSTFormation.Tag = "txtDSTFormation1"
        '
        'txtDSTCompany
        '
        Me.txtDSTCompany.Location = New System.Drawing.Point(190, 90)
        Me.txtDSTCompany.Name = "txtDSTCompany"
        Me.txtDSTCompany.Size = New System.Drawing.Size(120, 20)
        Me.txtDSTCompany.TabIndex = 3
        Me.txtDSTCompany.Tag = "txtDSTCompany1"
        '
        'txtDSTType
        '
        Me.txtDSTType.Location = New System.Drawing.Point(350, 90)
        Me.txtDSTType.Name = "txtDSTType"
        Me.txtDSTType.Size = New System.Drawing.Size(110, 20)
        Me.txtDSTType.TabIndex = 4
        Me.txtDSTType.Tag = "txtDSTType1"
        '
        'Label184
        '
        Me.Label184.AutoSize = True
        Me.Label184.Location = New System.Drawing.Point(140, 120)
        Me.Label184.Name = "Label184"
        Me.Label184.Size = New System.Drawing.Size(53, 13)
        Me.Label184.TabIndex = 7
        Me.Label184.Text = "Formation"
        '
        'Label183
        '
        Me.Label183.AutoSize = True
        Me.Label183.Location = New System.Drawing.Point(320, 90)
        Me.Label183.Name = "Label183"
        Me.Label183.Size = New System.Drawing.Size(31, 13)
        Me.Label183.TabIndex = 6
        Me.Label183.Text = "Type"
        '
        'Label182
        '
        Me.Label182.AutoSize = True
        Me.Label182.Location = New System.Drawing.Point(140, 90)
        Me.Label182.Name = "Label182"
        Me.Label182.Size = New System.Drawing.Size(51, 13)
        Me.Label182.TabIndex = 5
        Me.Label182.Text = "Company"
        '
        'Label181
        '
        Me.Label181.AutoSize = True
        Me.Label181.Location = New System.Drawing.Point(330, 60)
        Me.Label181.Name = "Label181"
        Me.Label181.Size = New System.Drawing.Size(20, 13)
        Me.Label181.TabIndex = 4
        Me.Label181.Text = "To"
        '
        'Label180
        '
        Me.Label180.AutoSize = True
        Me.Label180.Location = New System.Drawing.Point(220, 60)
        Me.Label180.Name = "Label180"
        Me.Label180.Size = New System.Drawing.Size(30, 13)
        Me.Label180.TabIndex = 3
        Me.Label180.Text = "From"
        '
        'Label179
        '
        Me.Label179.AutoSize = True
        Me.Label179.Location = New System.Drawing.Point(100, 40)
        Me.Label179.Name = "Label179"
        Me.Label179.Size = New System.Drawing.Size(77, 13)
        Me.Label179.TabIndex = 2
        Me.Label179.Text = "Select DST no"
        '
        'Label178
        '
        Me.Label178.AutoSize = True
        Me.Label178.Location = New System.Drawing.Point(290, 40)
        Me.Label178.Name = "Label178"
        Me.Label178.Size = New System.Drawing.Size(74, 13)
        Me.Label178.TabIndex = 1
        Me.Label178.Text = "Depth Interval"
        '
        'cmbDSTNo
        '
        Me.cmbDSTNo.FormattingEnabled = True
        Me.cmbDSTNo.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmbDSTNo.Location = New System.Drawing.Point(110, 60)
        Me.cmbDSTNo.Name = "cmbDSTNo"
        Me.cmbDSTNo.Size = New System.Drawing.Size(60, 21)
        Me.cmbDSTNo.TabIndex = 0
        Me.cmbDSTNo.Tag = "cmbDSTno"
        '
        'TabPage13
        '
        Me.TabPage13.Controls.Add(Me.txtRunCompany)
        Me.TabPage13.Controls.Add(Me.UsrRegexControl111)
        Me.TabPage13.Controls.Add(Me.UsrRegexControl14)
        Me.TabPage13.Controls.Add(Me.txtRunComment)
        Me.TabPage13.Controls.Add(Me.txtRunLogSuite)
        Me.TabPage13.Controls.Add(Me.Label198)
        Me.TabPage13.Controls.Add(Me.Label197)
        Me.TabPage13.Controls.Add(Me.Label196)
        Me.TabPage13.Controls.Add(Me.Label195)
        Me.TabPage13.Controls.Add(Me.Label194)
        Me.TabPage13.Controls.Add(Me.Label193)
        Me.TabPage13.Controls.Add(Me.Label192)
        Me.TabPage13.Controls.Add(Me.cmbRunNo)
        Me.TabPage13.Location = New System.Drawing.Point(4, 40)
        Me.TabPage13.Name = "TabPage13"
        Me.TabPage13.Size = New System.Drawing.Size(562, 466)
        Me.TabPage13.TabIndex = 12
        Me.TabPage13.Text = "Wireline Summary"
        Me.TabPage13.UseVisualStyleBackColor = True
        '
        'txtRunCompany
        '
        Me.txtRunCompany.Location = New System.Drawing.Point(220, 70)
        Me.txtRunCompany.Name = "txtRunCompany"
        Me.txtRunCompany.Size = New System.Drawing.Size(220, 20)
        Me.txtRunCompany.TabIndex = 1
        Me.txtRunCompany.Tag = "txtRunCompany"
        Me.txtRunCompany.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl111
        '
        Me.UsrRegexControl111.Location = New System.Drawing.Point(240, 150)
        Me.UsrRegexControl111.Name = "UsrRegexControl111"
        Me.UsrRegexControl111.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl111.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl111.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl111.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl111.TabIndex = 3
        Me.UsrRegexControl111.Tag = "txtRunTo1"
        Me.UsrRegexControl111.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl14
        '
        Me.UsrRegexControl14.Location = New System.Drawing.Point(150, 150)
        Me.UsrRegexControl14.Name = "UsrRegexControl14"
        Me.UsrRegexControl14.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl14.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl14.SignalError = System.Drawing.SystemColors.Window
    End Sub

End Class
