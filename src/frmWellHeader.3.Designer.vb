Partial Class frmWellHeader
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Me.TextBox26.Size = New System.Drawing.Size(310, 20)
        Me.TextBox26.TabIndex = 13
        Me.TextBox26.Tag = "txtPersonnelComments"
        Me.TextBox25.Location = New System.Drawing.Point(120, 100)
        Me.TextBox25.MaxLength = 60
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(310, 20)
        Me.TextBox25.TabIndex = 0
        Me.TextBox25.Tag = "txtConsultingFirm"
        Me.TextBox24.Location = New System.Drawing.Point(120, 240)
        Me.TextBox24.MaxLength = 40
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(170, 20)
        Me.TextBox24.TabIndex = 10
        Me.TextBox24.Tag = "txtPersonnel4"
        Me.TextBox23.Location = New System.Drawing.Point(120, 210)
        Me.TextBox23.MaxLength = 40
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(170, 20)
        Me.TextBox23.TabIndex = 7
        Me.TextBox23.Tag = "txtPersonnel3"
        Me.TextBox22.Location = New System.Drawing.Point(120, 180)
        Me.TextBox22.MaxLength = 40
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(170, 20)
        Me.TextBox22.TabIndex = 4
        Me.TextBox22.Tag = "txtPersonnel2"
        Me.TextBox21.Location = New System.Drawing.Point(120, 150)
        Me.TextBox21.MaxLength = 40
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(170, 20)
        Me.TextBox21.TabIndex = 1
        Me.TextBox21.Tag = "txtPersonnel1"
        Me.Label98.AutoSize = True
        Me.Label98.Location = New System.Drawing.Point(60, 290)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(56, 13)
        Me.Label98.TabIndex = 13
        Me.Label98.Text = "Comments"
        Me.Label97.AutoSize = True
        Me.Label97.Location = New System.Drawing.Point(410, 240)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(20, 13)
        Me.Label97.TabIndex = 12
        Me.Label97.Text = "To"
        Me.Label96.AutoSize = True
        Me.Label96.Location = New System.Drawing.Point(410, 210)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(20, 13)
        Me.Label96.TabIndex = 11
        Me.Label96.Text = "To"
        Me.Label95.AutoSize = True
        Me.Label95.Location = New System.Drawing.Point(410, 180)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(20, 13)
        Me.Label95.TabIndex = 10
        Me.Label95.Text = "To"
        Me.Label94.AutoSize = True
        Me.Label94.Location = New System.Drawing.Point(410, 150)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(20, 13)
        Me.Label94.TabIndex = 9
        Me.Label94.Text = "To"
        Me.Label93.AutoSize = True
        Me.Label93.Location = New System.Drawing.Point(310, 240)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(30, 13)
        Me.Label93.TabIndex = 8
        Me.Label93.Text = "From"
        Me.Label92.AutoSize = True
        Me.Label92.Location = New System.Drawing.Point(310, 210)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(30, 13)
        Me.Label92.TabIndex = 7
        Me.Label92.Text = "From"
        Me.Label91.AutoSize = True
        Me.Label91.Location = New System.Drawing.Point(310, 180)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(30, 13)
        Me.Label91.TabIndex = 6
        Me.Label91.Text = "From"
        Me.Label90.AutoSize = True
        Me.Label90.Location = New System.Drawing.Point(310, 150)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(30, 13)
        Me.Label90.TabIndex = 5
        Me.Label90.Text = "From"
        Me.Label89.AutoSize = True
        Me.Label89.Location = New System.Drawing.Point(60, 240)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(54, 13)
        Me.Label89.TabIndex = 4
        Me.Label89.Text = "Personnel"
        Me.Label88.AutoSize = True
        Me.Label88.Location = New System.Drawing.Point(60, 210)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(54, 13)
        Me.Label88.TabIndex = 3
        Me.Label88.Text = "Personnel"
        Me.Label87.AutoSize = True
        Me.Label87.Location = New System.Drawing.Point(60, 180)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(54, 13)
        Me.Label87.TabIndex = 2
        Me.Label87.Text = "Personnel"
        Me.Label86.AutoSize = True
        Me.Label86.Location = New System.Drawing.Point(60, 150)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(54, 13)
        Me.Label86.TabIndex = 1
        Me.Label86.Text = "Personnel"
        Me.Label85.AutoSize = True
        Me.Label85.Location = New System.Drawing.Point(30, 100)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(78, 13)
        Me.Label85.TabIndex = 0
        Me.Label85.Text = "Consulting Firm"
        Me.TabPage8.Controls.Add(Me.UsrRegexControl80)
        Me.TabPage8.Controls.Add(Me.UsrRegexControl79)
        Me.TabPage8.Controls.Add(Me.UsrRegexControl78)
        Me.TabPage8.Controls.Add(Me.UsrRegexControl77)
        Me.TabPage8.Controls.Add(Me.UsrRegexControl76)
        Me.TabPage8.Controls.Add(Me.UsrRegexControl75)
        Me.TabPage8.Controls.Add(Me.UsrRegexControl74)
        Me.TabPage8.Controls.Add(Me.UsrRegexControl73)
        Me.TabPage8.Controls.Add(Me.UsrRegexControl72)
        Me.TabPage8.Controls.Add(Me.UsrRegexControl71)
        Me.TabPage8.Controls.Add(Me.UsrRegexControl70)
        Me.TabPage8.Controls.Add(Me.UsrRegexControl69)
        Me.TabPage8.Controls.Add(Me.UsrRegexControl68)
        Me.TabPage8.Controls.Add(Me.UsrRegexControl67)
        Me.TabPage8.Controls.Add(Me.UsrRegexControl66)
        Me.TabPage8.Controls.Add(Me.UsrRegexControl65)
        Me.TabPage8.Controls.Add(Me.UsrRegexControl64)
        Me.TabPage8.Controls.Add(Me.UsrRegexControl63)
        Me.TabPage8.Controls.Add(Me.UsrRegexControl62)
        Me.TabPage8.Controls.Add(Me.UsrRegexControl61)
        Me.TabPage8.Controls.Add(Me.UsrRegexControl60)
        Me.TabPage8.Controls.Add(Me.UsrRegexControl59)
        Me.TabPage8.Controls.Add(Me.UsrRegexControl58)
        Me.TabPage8.Controls.Add(Me.UsrRegexControl57)
        Me.TabPage8.Controls.Add(Me.TextBox3)
        Me.TabPage8.Controls.Add(Me.Label117)
        Me.TabPage8.Controls.Add(Me.Label116)
        Me.TabPage8.Controls.Add(Me.Label115)
        Me.TabPage8.Controls.Add(Me.Label113)
        Me.TabPage8.Controls.Add(Me.Label114)
        Me.TabPage8.Controls.Add(Me.Label111)
        Me.TabPage8.Controls.Add(Me.Label112)
        Me.TabPage8.Controls.Add(Me.Label109)
        Me.TabPage8.Controls.Add(Me.Label110)
        Me.TabPage8.Controls.Add(Me.Label107)
        Me.TabPage8.Controls.Add(Me.Label108)
        Me.TabPage8.Controls.Add(Me.Label105)
        Me.TabPage8.Controls.Add(Me.Label106)
        Me.TabPage8.Controls.Add(Me.Label103)
        Me.TabPage8.Controls.Add(Me.Label104)
        Me.TabPage8.Controls.Add(Me.Label101)
        Me.TabPage8.Controls.Add(Me.Label102)
        Me.TabPage8.Controls.Add(Me.Label100)
        Me.TabPage8.Controls.Add(Me.Label99)
        Me.TabPage8.Location = New System.Drawing.Point(4, 40)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Size = New System.Drawing.Size(562, 466)
        Me.TabPage8.TabIndex = 7
        Me.TabPage8.Text = "Holesize"
        Me.TabPage8.UseVisualStyleBackColor = True
        Me.UsrRegexControl80.Location = New System.Drawing.Point(400, 320)
        Me.UsrRegexControl80.Name = "UsrRegexControl80"
        Me.UsrRegexControl80.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl80.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl80.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl80.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl80.TabIndex = 24
        Me.UsrRegexControl80.Tag = "txtHoleSizeTo8"
        Me.UsrRegexControl80.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl79.Location = New System.Drawing.Point(400, 290)
        Me.UsrRegexControl79.Name = "UsrRegexControl79"
        Me.UsrRegexControl79.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl79.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl79.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl79.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl79.TabIndex = 21
        Me.UsrRegexControl79.Tag = "txtHoleSizeTo7"
        Me.UsrRegexControl79.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl78.Location = New System.Drawing.Point(400, 260)
        Me.UsrRegexControl78.Name = "UsrRegexControl78"
        Me.UsrRegexControl78.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl78.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl78.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl78.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl78.TabIndex = 18
        Me.UsrRegexControl78.Tag = "txtHoleSizeTo6"
        Me.UsrRegexControl78.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl77.Location = New System.Drawing.Point(400, 230)
        Me.UsrRegexControl77.Name = "UsrRegexControl77"
        Me.UsrRegexControl77.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl77.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl77.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl77.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl77.TabIndex = 15
        Me.UsrRegexControl77.Tag = "txtHoleSizeTo5"
        Me.UsrRegexControl77.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl76.Location = New System.Drawing.Point(400, 200)
        Me.UsrRegexControl76.Name = "UsrRegexControl76"
        Me.UsrRegexControl76.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl76.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl76.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl76.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl76.TabIndex = 12
        Me.UsrRegexControl76.Tag = "txtHoleSizeTo4"
        Me.UsrRegexControl76.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl75.Location = New System.Drawing.Point(400, 170)
        Me.UsrRegexControl75.Name = "UsrRegexControl75"
        Me.UsrRegexControl75.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl75.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl75.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl75.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl75.TabIndex = 9
        Me.UsrRegexControl75.Tag = "txtHoleSizeTo3"
        Me.UsrRegexControl75.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl74.Location = New System.Drawing.Point(400, 140)
        Me.UsrRegexControl74.Name = "UsrRegexControl74"
        Me.UsrRegexControl74.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl74.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl74.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl74.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl74.TabIndex = 6
        Me.UsrRegexControl74.Tag = "txtHoleSizeTo2"
        Me.UsrRegexControl74.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl73.Location = New System.Drawing.Point(400, 110)
        Me.UsrRegexControl73.Name = "UsrRegexControl73"
        Me.UsrRegexControl73.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl73.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl73.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl73.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl73.TabIndex = 3
        Me.UsrRegexControl73.Tag = "txtHoleSizeTo1"
        Me.UsrRegexControl73.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl72.Location = New System.Drawing.Point(290, 320)
        Me.UsrRegexControl72.Name = "UsrRegexControl72"
        Me.UsrRegexControl72.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl72.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl72.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl72.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl72.TabIndex = 23
        Me.UsrRegexControl72.Tag = "txtHoleSizeFrom8"
        Me.UsrRegexControl72.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl71.Location = New System.Drawing.Point(290, 290)
        Me.UsrRegexControl71.Name = "UsrRegexControl71"
        Me.UsrRegexControl71.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl71.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl71.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl71.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl71.TabIndex = 20
        Me.UsrRegexControl71.Tag = "txtHoleSizeFrom7"
        Me.UsrRegexControl71.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl70.Location = New System.Drawing.Point(290, 260)
        Me.UsrRegexControl70.Name = "UsrRegexControl70"
        Me.UsrRegexControl70.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl70.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl70.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl70.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl70.TabIndex = 17
        Me.UsrRegexControl70.Tag = "txtHoleSizeFrom6"
        Me.UsrRegexControl70.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl69.Location = New System.Drawing.Point(290, 230)
        Me.UsrRegexControl69.Name = "UsrRegexControl69"
        Me.UsrRegexControl69.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl69.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl69.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl69.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl69.TabIndex = 14
        Me.UsrRegexControl69.Tag = "txtHoleSizeFrom5"
        Me.UsrRegexControl69.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl68.Location = New System.Drawing.Point(290, 200)
        Me.UsrRegexControl68.Name = "UsrRegexControl68"
        Me.UsrRegexControl68.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl68.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl68.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl68.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl68.TabIndex = 11
        Me.UsrRegexControl68.Tag = "txtHoleSizeFrom4"
        Me.UsrRegexControl68.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl67.Location = New System.Drawing.Point(290, 170)
        Me.UsrRegexControl67.Name = "UsrRegexControl67"
        Me.UsrRegexControl67.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl67.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl67.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl67.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl67.TabIndex = 8
        Me.UsrRegexControl67.Tag = "txtHoleSizeFrom3"
        Me.UsrRegexControl67.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl66.Location = New System.Drawing.Point(290, 140)
        Me.UsrRegexControl66.Name = "UsrRegexControl66"
        Me.UsrRegexControl66.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl66.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl66.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl66.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl66.TabIndex = 5
        Me.UsrRegexControl66.Tag = "txtHoleSizeFrom2"
        Me.UsrRegexControl66.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl65.Location = New System.Drawing.Point(290, 110)
        Me.UsrRegexControl65.Name = "UsrRegexControl65"
        Me.UsrRegexControl65.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl65.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl65.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl65.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl65.TabIndex = 2
        Me.UsrRegexControl65.Tag = "txtHoleSizeFrom1"
        Me.UsrRegexControl65.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl64.Location = New System.Drawing.Point(160, 320)
        Me.UsrRegexControl64.Name = "UsrRegexControl64"
        Me.UsrRegexControl64.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl64.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl64.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl64.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl64.TabIndex = 22
        Me.UsrRegexControl64.Tag = "txtHoleSize8"
        Me.UsrRegexControl64.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl63.Location = New System.Drawing.Point(160, 290)
        Me.UsrRegexControl63.Name = "UsrRegexControl63"
        Me.UsrRegexControl63.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl63.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl63.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl63.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl63.TabIndex = 19
        Me.UsrRegexControl63.Tag = "txtHoleSize7"
        Me.UsrRegexControl63.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl62.Location = New System.Drawing.Point(160, 260)
        Me.UsrRegexControl62.Name = "UsrRegexControl62"
        Me.UsrRegexControl62.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl62.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl62.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl62.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl62.TabIndex = 16
        Me.UsrRegexControl62.Tag = "txtHoleSize6"
        Me.UsrRegexControl62.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl61.Location = New System.Drawing.Point(160, 230)
        Me.UsrRegexControl61.Name = "UsrRegexControl61"
        Me.UsrRegexControl61.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl61.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl61.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl61.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl61.TabIndex = 13
        Me.UsrRegexControl61.Tag = "txtHoleSize5"
        Me.UsrRegexControl61.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl60.Location = New System.Drawing.Point(160, 200)
        Me.UsrRegexControl60.Name = "UsrRegexControl60"
        Me.UsrRegexControl60.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl60.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl60.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl60.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl60.TabIndex = 10
        Me.UsrRegexControl60.Tag = "txtHoleSize4"
        Me.UsrRegexControl60.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl59.Location = New System.Drawing.Point(160, 170)
        Me.UsrRegexControl59.Name = "UsrRegexControl59"
        Me.UsrRegexControl59.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl59.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl59.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl59.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl59.TabIndex = 7
        Me.UsrRegexControl59.Tag = "txtHoleSize3"
        Me.UsrRegexControl59.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl58.Location = New System.Drawing.Point(160, 140)
        Me.UsrRegexControl58.Name = "UsrRegexControl58"
        Me.UsrRegexControl58.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl58.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl58.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl58.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl58.TabIndex = 4
        Me.UsrRegexControl58.Tag = "txtHoleSize2"
        Me.UsrRegexControl58.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl57.Location = New System.Drawing.Point(160, 110)
        Me.UsrRegexControl57.Name = "UsrRegexControl57"
        Me.UsrRegexControl57.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl57.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl57.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl57.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl57.TabIndex = 1
        Me.UsrRegexControl57.Tag = "txtHoleSize1"
        Me.UsrRegexControl57.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBox3.AutoCompleteCustomSource.AddRange(New String() {"mm", "inch"})
        Me.TextBox3.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.TextBox3.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.TextBox3.Enabled = False
        Me.TextBox3.Location = New System.Drawing.Point(70, 110)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(60, 20)
        Me.TextBox3.TabIndex = 0
        Me.TextBox3.Tag = "hdrSubUnit"
        Me.TextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Label117.AutoSize = True
        Me.Label117.Location = New System.Drawing.Point(70, 80)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(58, 13)
        Me.Label117.TabIndex = 18
        Me.Label117.Text = "Holesize in"
        Me.Label116.AutoSize = True
        Me.Label116.Location = New System.Drawing.Point(160, 80)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(47, 13)
        Me.Label116.TabIndex = 17
        Me.Label116.Text = "Holesize"
        Me.Label115.AutoSize = True
        Me.Label115.Location = New System.Drawing.Point(330, 80)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(74, 13)
        Me.Label115.TabIndex = 16
        Me.Label115.Text = "Depth Interval"
        Me.Label113.AutoSize = True
        Me.Label113.Location = New System.Drawing.Point(370, 320)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(20, 13)
        Me.Label113.TabIndex = 15
        Me.Label113.Text = "To"
        Me.Label114.AutoSize = True
        Me.Label114.Location = New System.Drawing.Point(250, 320)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(30, 13)
        Me.Label114.TabIndex = 14
        Me.Label114.Text = "From"
        Me.Label111.AutoSize = True
        Me.Label111.Location = New System.Drawing.Point(370, 290)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(20, 13)
        Me.Label111.TabIndex = 13
        Me.Label111.Text = "To"
        Me.Label112.AutoSize = True
        Me.Label112.Location = New System.Drawing.Point(250, 290)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(30, 13)
        Me.Label112.TabIndex = 12
        Me.Label112.Text = "From"
        Me.Label109.AutoSize = True
        Me.Label109.Location = New System.Drawing.Point(370, 260)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(20, 13)
        Me.Label109.TabIndex = 11
        Me.Label109.Text = "To"
        Me.Label110.AutoSize = True
        Me.Label110.Location = New System.Drawing.Point(250, 260)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(30, 13)
        Me.Label110.TabIndex = 10
        Me.Label110.Text = "From"
        Me.Label107.AutoSize = True
        Me.Label107.Location = New System.Drawing.Point(370, 230)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(20, 13)
        Me.Label107.TabIndex = 9
        Me.Label107.Text = "To"
        Me.Label108.AutoSize = True
        Me.Label108.Location = New System.Drawing.Point(250, 230)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(30, 13)
        Me.Label108.TabIndex = 8
        Me.Label108.Text = "From"
        Me.Label105.AutoSize = True
        Me.Label105.Location = New System.Drawing.Point(370, 200)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(20, 13)
        Me.Label105.TabIndex = 7
        Me.Label105.Text = "To"
        Me.Label106.AutoSize = True
        Me.Label106.Location = New System.Drawing.Point(250, 200)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(30, 13)
        Me.Label106.TabIndex = 6
        Me.Label106.Text = "From"
        Me.Label103.AutoSize = True
        Me.Label103.Location = New System.Drawing.Point(370, 170)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(20, 13)
        Me.Label103.TabIndex = 5
        Me.Label103.Text = "To"
        Me.Label104.AutoSize = True
        Me.Label104.Location = New System.Drawing.Point(250, 170)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(30, 13)
        Me.Label104.TabIndex = 4
        Me.Label104.Text = "From"
        Me.Label101.AutoSize = True
        Me.Label101.Location = New System.Drawing.Point(370, 140)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(20, 13)
        Me.Label101.TabIndex = 3
        Me.Label101.Text = "To"
        Me.Label102.AutoSize = True
        Me.Label102.Location = New System.Drawing.Point(250, 140)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(30, 13)
        Me.Label102.TabIndex = 2
        Me.Label102.Text = "From"
        Me.Label100.AutoSize = True
        Me.Label100.Location = New System.Drawing.Point(370, 110)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(20, 13)
        Me.Label100.TabIndex = 1
        Me.Label100.Text = "To"
        Me.Label99.AutoSize = True
        Me.Label99.Location = New System.Drawing.Point(250, 110)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(30, 13)
        Me.Label99.TabIndex = 0
        Me.Label99.Text = "From"
        Me.TabPage9.Controls.Add(Me.UsrRegexControl104)
        Me.TabPage9.Controls.Add(Me.UsrRegexControl103)
        Me.TabPage9.Controls.Add(Me.UsrRegexControl102)
        Me.TabPage9.Controls.Add(Me.UsrRegexControl101)
        Me.TabPage9.Controls.Add(Me.UsrRegexControl100)
        Me.TabPage9.Controls.Add(Me.UsrRegexControl99)
        Me.TabPage9.Controls.Add(Me.UsrRegexControl98)
        Me.TabPage9.Controls.Add(Me.UsrRegexControl97)
        Me.TabPage9.Controls.Add(Me.UsrRegexControl96)
        Me.TabPage9.Controls.Add(Me.UsrRegexControl95)
        Me.TabPage9.Controls.Add(Me.UsrRegexControl94)
        Me.TabPage9.Controls.Add(Me.UsrRegexControl93)
        Me.TabPage9.Controls.Add(Me.UsrRegexControl92)
        Me.TabPage9.Controls.Add(Me.UsrRegexControl91)
        Me.TabPage9.Controls.Add(Me.UsrRegexControl90)
        Me.TabPage9.Controls.Add(Me.UsrRegexControl89)
        Me.TabPage9.Controls.Add(Me.UsrRegexControl88)
        Me.TabPage9.Controls.Add(Me.UsrRegexControl87)
        Me.TabPage9.Controls.Add(Me.UsrRegexControl86)
        Me.TabPage9.Controls.Add(Me.UsrRegexControl85)
        Me.TabPage9.Controls.Add(Me.UsrRegexControl84)
        Me.TabPage9.Controls.Add(Me.UsrRegexControl83)
        Me.TabPage9.Controls.Add(Me.UsrRegexControl82)
        Me.TabPage9.Controls.Add(Me.UsrRegexControl81)
        Me.TabPage9.Controls.Add(Me.TextBox4)
        Me.TabPage9.Controls.Add(Me.Label154)
        Me.TabPage9.Controls.Add(Me.Label155)
        Me.TabPage9.Controls.Add(Me.Label152)
        Me.TabPage9.Controls.Add(Me.Label153)
        Me.TabPage9.Controls.Add(Me.Label150)
        Me.TabPage9.Controls.Add(Me.Label151)
        Me.TabPage9.Controls.Add(Me.Label148)
        Me.TabPage9.Controls.Add(Me.Label149)
        Me.TabPage9.Controls.Add(Me.Label146)
        Me.TabPage9.Controls.Add(Me.Label147)
        Me.TabPage9.Controls.Add(Me.Label144)
        Me.TabPage9.Controls.Add(Me.Label145)
        Me.TabPage9.Controls.Add(Me.Label142)
        Me.TabPage9.Controls.Add(Me.Label143)
        Me.TabPage9.Controls.Add(Me.Label141)
        Me.TabPage9.Controls.Add(Me.Label140)
        Me.TabPage9.Controls.Add(Me.Label139)
        Me.TabPage9.Controls.Add(Me.Label138)
        Me.TabPage9.Controls.Add(Me.Label137)
        Me.TabPage9.Location = New System.Drawing.Point(4, 40)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Size = New System.Drawing.Size(562, 466)
        Me.TabPage9.TabIndex = 8
        Me.TabPage9.Text = "Casing"
        Me.TabPage9.UseVisualStyleBackColor = True
        Me.UsrRegexControl104.Location = New System.Drawing.Point(380, 320)
        Me.UsrRegexControl104.Name = "UsrRegexControl104"
        Me.UsrRegexControl104.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl104.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl104.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl104.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl104.TabIndex = 24
        Me.UsrRegexControl104.Tag = "txtCasingTo8"
        Me.UsrRegexControl104.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl103.Location = New System.Drawing.Point(380, 290)
        Me.UsrRegexControl103.Name = "UsrRegexControl103"
        Me.UsrRegexControl103.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl103.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl103.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl103.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl103.TabIndex = 21
        Me.UsrRegexControl103.Tag = "txtCasingTo7"
        Me.UsrRegexControl103.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl102.Location = New System.Drawing.Point(380, 260)
        Me.UsrRegexControl102.Name = "UsrRegexControl102"
        Me.UsrRegexControl102.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl102.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl102.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl102.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl102.TabIndex = 18
        Me.UsrRegexControl102.Tag = "txtCasingTo6"
        Me.UsrRegexControl102.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl101.Location = New System.Drawing.Point(380, 230)
        Me.UsrRegexControl101.Name = "UsrRegexControl101"
        Me.UsrRegexControl101.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl101.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl101.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl101.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl101.TabIndex = 15
        Me.UsrRegexControl101.Tag = "txtCasingTo5"
        Me.UsrRegexControl101.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl100.Location = New System.Drawing.Point(380, 200)
        Me.UsrRegexControl100.Name = "UsrRegexControl100"
        Me.UsrRegexControl100.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl100.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl100.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl100.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl100.TabIndex = 12
        Me.UsrRegexControl100.Tag = "txtCasingTo4"
        Me.UsrRegexControl100.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl99.Location = New System.Drawing.Point(380, 170)
        Me.UsrRegexControl99.Name = "UsrRegexControl99"
        Me.UsrRegexControl99.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl99.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl99.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl99.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl99.TabIndex = 9
        Me.UsrRegexControl99.Tag = "txtCasingTo3"
        Me.UsrRegexControl99.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl98.Location = New System.Drawing.Point(380, 140)
        Me.UsrRegexControl98.Name = "UsrRegexControl98"
        Me.UsrRegexControl98.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl98.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl98.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl98.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl98.TabIndex = 6
        Me.UsrRegexControl98.Tag = "txtCasingTo2"
        Me.UsrRegexControl98.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl97.Location = New System.Drawing.Point(380, 110)
        Me.UsrRegexControl97.Name = "UsrRegexControl97"
        Me.UsrRegexControl97.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl97.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl97.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl97.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl97.TabIndex = 3
        Me.UsrRegexControl97.Tag = "txtCasingTo1"
        Me.UsrRegexControl97.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl96.Location = New System.Drawing.Point(270, 320)
        Me.UsrRegexControl96.Name = "UsrRegexControl96"
        Me.UsrRegexControl96.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl96.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl96.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl96.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl96.TabIndex = 23
        Me.UsrRegexControl96.Tag = "txtCasingFrom8"
        Me.UsrRegexControl96.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl95.Location = New System.Drawing.Point(270, 290)
        Me.UsrRegexControl95.Name = "UsrRegexControl95"
        Me.UsrRegexControl95.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl95.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl95.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl95.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl95.TabIndex = 20
        Me.UsrRegexControl95.Tag = "txtCasingFrom7"
        Me.UsrRegexControl95.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl94.Location = New System.Drawing.Point(270, 260)
        Me.UsrRegexControl94.Name = "UsrRegexControl94"
        Me.UsrRegexControl94.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl94.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl94.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl94.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl94.TabIndex = 17
        Me.UsrRegexControl94.Tag = "txtCasingFrom6"
        Me.UsrRegexControl94.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl93.Location = New System.Drawing.Point(270, 230)
        Me.UsrRegexControl93.Name = "UsrRegexControl93"
        Me.UsrRegexControl93.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl93.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl93.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl93.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl93.TabIndex = 14
        Me.UsrRegexControl93.Tag = "txtCasingFrom5"
        Me.UsrRegexControl93.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl92.Location = New System.Drawing.Point(270, 200)
        Me.UsrRegexControl92.Name = "UsrRegexControl92"
        Me.UsrRegexControl92.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl92.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl92.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl92.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl92.TabIndex = 11
        Me.UsrRegexControl92.Tag = "txtCasingFrom4"
        Me.UsrRegexControl92.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl91.Location = New System.Drawing.Point(270, 170)
        Me.UsrRegexControl91.Name = "UsrRegexControl91"
        Me.UsrRegexControl91.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl91.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl91.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl91.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl91.TabIndex = 8
        Me.UsrRegexControl91.Tag = "txtCasingFrom3"
        Me.UsrRegexControl91.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl90.Location = New System.Drawing.Point(270, 140)
        Me.UsrRegexControl90.Name = "UsrRegexControl90"
        Me.UsrRegexControl90.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl90.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl90.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl90.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl90.TabIndex = 5
        Me.UsrRegexControl90.Tag = "txtCasingFrom2"
        Me.UsrRegexControl90.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl89.Location = New System.Drawing.Point(270, 110)
        Me.UsrRegexControl89.Name = "UsrRegexControl89"
        Me.UsrRegexControl89.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl89.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl89.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl89.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl89.TabIndex = 2
        Me.UsrRegexControl89.Tag = "txtCasingFrom1"
        Me.UsrRegexControl89.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl88.Location = New System.Drawing.Point(150, 320)
        Me.UsrRegexControl88.Name = "UsrRegexControl88"
        Me.UsrRegexControl88.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl88.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl88.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl88.Size = New System.Drawing.Size(50, 22)
        Me.UsrRegexControl88.TabIndex = 22
        Me.UsrRegexControl88.Tag = "txtCasingSize8"
        Me.UsrRegexControl88.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl87.Location = New System.Drawing.Point(150, 290)
        Me.UsrRegexControl87.Name = "UsrRegexControl87"
        Me.UsrRegexControl87.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl87.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl87.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl87.Size = New System.Drawing.Size(50, 22)
        Me.UsrRegexControl87.TabIndex = 19
        Me.UsrRegexControl87.Tag = "txtCasingSize7"
        Me.UsrRegexControl87.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl86.Location = New System.Drawing.Point(150, 260)
        Me.UsrRegexControl86.Name = "UsrRegexControl86"
        Me.UsrRegexControl86.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl86.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl86.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl86.Size = New System.Drawing.Size(50, 22)
        Me.UsrRegexControl86.TabIndex = 16
        Me.UsrRegexControl86.Tag = "txtCasingSize6"
        Me.UsrRegexControl86.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl85.Location = New System.Drawing.Point(150, 230)
        Me.UsrRegexControl85.Name = "UsrRegexControl85"
        Me.UsrRegexControl85.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl85.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl85.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl85.Size = New System.Drawing.Size(50, 22)
        Me.UsrRegexControl85.TabIndex = 13
        Me.UsrRegexControl85.Tag = "txtCasingSize5"
        Me.UsrRegexControl85.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl84.Location = New System.Drawing.Point(150, 200)
        Me.UsrRegexControl84.Name = "UsrRegexControl84"
        Me.UsrRegexControl84.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl84.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl84.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl84.Size = New System.Drawing.Size(50, 22)
        Me.UsrRegexControl84.TabIndex = 10
        Me.UsrRegexControl84.Tag = "txtCasingSize4"
        Me.UsrRegexControl84.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl83.Location = New System.Drawing.Point(150, 170)
        Me.UsrRegexControl83.Name = "UsrRegexControl83"
        Me.UsrRegexControl83.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl83.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl83.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl83.Size = New System.Drawing.Size(50, 22)
        Me.UsrRegexControl83.TabIndex = 7
        Me.UsrRegexControl83.Tag = "txtCasingSize3"
        Me.UsrRegexControl83.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl82.Location = New System.Drawing.Point(150, 140)
        Me.UsrRegexControl82.Name = "UsrRegexControl82"
        Me.UsrRegexControl82.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl82.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl82.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl82.Size = New System.Drawing.Size(50, 22)
        Me.UsrRegexControl82.TabIndex = 4
        Me.UsrRegexControl82.Tag = "txtCasingSize2"
        Me.UsrRegexControl82.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UsrRegexControl81.Location = New System.Drawing.Point(150, 110)
        Me.UsrRegexControl81.Name = "UsrRegexControl81"
        Me.UsrRegexControl81.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl81.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl81.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl81.Size = New System.Drawing.Size(50, 22)
        Me.UsrRegexControl81.TabIndex = 1
        Me.UsrRegexControl81.Tag = "txtCasingSize1"
        Me.UsrRegexControl81.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBox4.AutoCompleteCustomSource.AddRange(New String() {"mm", "inch"})
        Me.TextBox4.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.TextBox4.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.TextBox4.Enabled = False
        Me.TextBox4.Location = New System.Drawing.Point(50, 110)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(50, 20)
        Me.TextBox4.TabIndex = 0
        Me.TextBox4.Tag = "hdrSubUnit"
        Me.TextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Label154.AutoSize = True
        Me.Label154.Location = New System.Drawing.Point(350, 320)
        Me.Label154.Name = "Label154"
        Me.Label154.Size = New System.Drawing.Size(20, 13)
        Me.Label154.TabIndex = 39
        Me.Label154.Text = "To"
        Me.Label155.AutoSize = True
        Me.Label155.Location = New System.Drawing.Point(230, 320)
        Me.Label155.Name = "Label155"
        Me.Label155.Size = New System.Drawing.Size(30, 13)
        Me.Label155.TabIndex = 38
        Me.Label155.Text = "From"
        Me.Label152.AutoSize = True
        Me.Label152.Location = New System.Drawing.Point(350, 290)
        Me.Label152.Name = "Label152"
        Me.Label152.Size = New System.Drawing.Size(20, 13)
        Me.Label152.TabIndex = 34
        Me.Label152.Text = "To"
        Me.Label153.AutoSize = True
        Me.Label153.Location = New System.Drawing.Point(230, 290)
        Me.Label153.Name = "Label153"
        Me.Label153.Size = New System.Drawing.Size(30, 13)
        Me.Label153.TabIndex = 33
        Me.Label153.Text = "From"
        Me.Label150.AutoSize = True
        Me.Label150.Location = New System.Drawing.Point(350, 260)
        Me.Label150.Name = "Label150"
        Me.Label150.Size = New System.Drawing.Size(20, 13)
        Me.Label150.TabIndex = 29
        Me.Label150.Text = "To"
        Me.Label151.AutoSize = True
        Me.Label151.Location = New System.Drawing.Point(230, 260)
        Me.Label151.Name = "Label151"
        Me.Label151.Size = New System.Drawing.Size(30, 13)
        Me.Label151.TabIndex = 28
        Me.Label151.Text = "From"
        Me.Label148.AutoSize = True
        Me.Label148.Location = New System.Drawing.Point(350, 230)
        Me.Label148.Name = "Label148"
        Me.Label148.Size = New System.Drawing.Size(20, 13)
        Me.Label148.TabIndex = 24
        Me.Label148.Text = "To"
        Me.Label149.AutoSize = True
        Me.Label149.Location = New System.Drawing.Point(230, 230)
        Me.Label149.Name = "Label149"
        Me.Label149.Size = New System.Drawing.Size(30, 13)
        Me.Label149.TabIndex = 23
        Me.Label149.Text = "From"
        Me.Label146.AutoSize = True
        Me.Label146.Location = New System.Drawing.Point(350, 200)
        Me.Label146.Name = "Label146"
        Me.Label146.Size = New System.Drawing.Size(20, 13)
        Me.Label146.TabIndex = 19
        Me.Label146.Text = "To"
        Me.Label147.AutoSize = True
        Me.Label147.Location = New System.Drawing.Point(230, 200)
    End Sub
End Class
