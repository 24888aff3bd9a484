Partial Public Class frmWellHeader
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        '
        'Label46
        '
        Me.Label46.Text = "Bottom Coordinates"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(20, 310)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(87, 13)
        Me.Label45.TabIndex = 39
        Me.Label45.Text = "Well Coordinates"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(40, 270)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(61, 13)
        Me.Label44.TabIndex = 38
        Me.Label44.Text = "Well Status"
        '
        'cmbWellStatus
        '
        Me.cmbWellStatus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cmbWellStatus.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbWellStatus.FormattingEnabled = True
        Me.cmbWellStatus.Items.AddRange(New Object() {"Unknown", "Cased Oil", "Cased Gas", "Cased Gas/Oil", "Dry &  Abandoned", "Injection", "Disposal", "Suspended"})
        Me.cmbWellStatus.Location = New System.Drawing.Point(110, 270)
        Me.cmbWellStatus.Name = "cmbWellStatus"
        Me.cmbWellStatus.Size = New System.Drawing.Size(150, 21)
        Me.cmbWellStatus.TabIndex = 21
        Me.cmbWellStatus.Tag = "cmbWS"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(10, 200)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(87, 13)
        Me.Label43.TabIndex = 36
        Me.Label43.Text = "Target Formation"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(280, 240)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(26, 13)
        Me.Label42.TabIndex = 35
        Me.Label42.Text = "Age"
        Me.Label42.Visible = False
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(280, 220)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(26, 13)
        Me.Label41.TabIndex = 34
        Me.Label41.Text = "Age"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(280, 200)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(26, 13)
        Me.Label40.TabIndex = 33
        Me.Label40.Text = "Age"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(280, 170)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(26, 13)
        Me.Label39.TabIndex = 32
        Me.Label39.Text = "Age"
        '
        'cmbAge4
        '
        Me.cmbAge4.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cmbAge4.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbAge4.FormattingEnabled = True
        Me.cmbAge4.Items.AddRange(New Object() {"Quaternary", "Tertiary", "Cretaceous", "Jurassic", "Triassic", "Permian", "Carboniferous", "Mississippian", "Late Devonian", "Mid Devonian", "Early Devonian", "Silurian", "Ordovician", "Cambrian", "Proterozoic", "Archean"})
        Me.cmbAge4.Location = New System.Drawing.Point(310, 240)
        Me.cmbAge4.Name = "cmbAge4"
        Me.cmbAge4.Size = New System.Drawing.Size(130, 21)
        Me.cmbAge4.TabIndex = 20
        Me.cmbAge4.Tag = "cmbAge4"
        Me.cmbAge4.Visible = False
        '
        'cmbAge3
        '
        Me.cmbAge3.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cmbAge3.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbAge3.FormattingEnabled = True
        Me.cmbAge3.Items.AddRange(New Object() {"Quaternary", "Tertiary", "Cretaceous", "Jurassic", "Triassic", "Permian", "Carboniferous", "Mississippian", "Late Devonian", "Mid Devonian", "Early Devonian", "Silurian", "Ordovician", "Cambrian", "Proterozoic", "Archean"})
        Me.cmbAge3.Location = New System.Drawing.Point(310, 220)
        Me.cmbAge3.Name = "cmbAge3"
        Me.cmbAge3.Size = New System.Drawing.Size(130, 21)
        Me.cmbAge3.TabIndex = 18
        Me.cmbAge3.Tag = "cmbAge3"
        '
        'cmbAge2
        '
        Me.cmbAge2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cmbAge2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbAge2.FormattingEnabled = True
        Me.cmbAge2.Items.AddRange(New Object() {"Quaternary", "Tertiary", "Cretaceous", "Jurassic", "Triassic", "Permian", "Carboniferous", "Mississippian", "Late Devonian", "Mid Devonian", "Early Devonian", "Silurian", "Ordovician", "Cambrian", "Proterozoic", "Archean"})
        Me.cmbAge2.Location = New System.Drawing.Point(310, 200)
        Me.cmbAge2.Name = "cmbAge2"
        Me.cmbAge2.Size = New System.Drawing.Size(130, 21)
        Me.cmbAge2.TabIndex = 16
        Me.cmbAge2.Tag = "cmbAge2"
        '
        'txtProdForm3
        '
        Me.txtProdForm3.Location = New System.Drawing.Point(110, 240)
        Me.txtProdForm3.MaxLength = 40
        Me.txtProdForm3.Name = "txtProdForm3"
        Me.txtProdForm3.Size = New System.Drawing.Size(150, 20)
        Me.txtProdForm3.TabIndex = 19
        Me.txtProdForm3.Tag = "txtPD3"
        Me.txtProdForm3.Visible = False
        '
        'txtProdForm2
        '
        Me.txtProdForm2.Location = New System.Drawing.Point(110, 220)
        Me.txtProdForm2.MaxLength = 40
        Me.txtProdForm2.Name = "txtProdForm2"
        Me.txtProdForm2.Size = New System.Drawing.Size(150, 20)
        Me.txtProdForm2.TabIndex = 17
        Me.txtProdForm2.Tag = "txtPD2"
        '
        'txtProdForm1
        '
        Me.txtProdForm1.Location = New System.Drawing.Point(110, 200)
        Me.txtProdForm1.MaxLength = 40
        Me.txtProdForm1.Name = "txtProdForm1"
        Me.txtProdForm1.Size = New System.Drawing.Size(150, 20)
        Me.txtProdForm1.TabIndex = 15
        Me.txtProdForm1.Tag = "txtPD1"
        '
        'txtBottomFormation
        '
        Me.txtBottomFormation.Location = New System.Drawing.Point(110, 170)
        Me.txtBottomFormation.MaxLength = 40
        Me.txtBottomFormation.Name = "txtBottomFormation"
        Me.txtBottomFormation.Size = New System.Drawing.Size(150, 20)
        Me.txtBottomFormation.TabIndex = 13
        Me.txtBottomFormation.Tag = "txtBF"
        '
        'cmbAge1
        '
        Me.cmbAge1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cmbAge1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbAge1.FormattingEnabled = True
        Me.cmbAge1.Items.AddRange(New Object() {"Quaternary", "Tertiary", "Cretaceous", "Jurassic", "Triassic", "Permian", "Carboniferous", "Mississippian", "Late Devonian", "Mid Devonian", "Early Devonian", "Silurian", "Ordovician", "Cambrian", "Proterozoic", "Archean"})
        Me.cmbAge1.Location = New System.Drawing.Point(310, 170)
        Me.cmbAge1.Name = "cmbAge1"
        Me.cmbAge1.Size = New System.Drawing.Size(130, 21)
        Me.cmbAge1.TabIndex = 14
        Me.cmbAge1.Tag = "cmbAge1"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(10, 170)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(89, 13)
        Me.Label38.TabIndex = 23
        Me.Label38.Text = "Bottom Formation"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(40, 140)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(63, 13)
        Me.Label37.TabIndex = 22
        Me.Label37.Text = "Total Depth"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(40, 120)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(63, 13)
        Me.Label36.TabIndex = 21
        Me.Label36.Text = "Total Depth"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(170, 140)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(24, 13)
        Me.Label35.TabIndex = 20
        Me.Label35.Text = "MD"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(170, 120)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(24, 13)
        Me.Label34.TabIndex = 19
        Me.Label34.Text = "MD"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(260, 140)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(55, 13)
        Me.Label33.TabIndex = 18
        Me.Label33.Text = "TVD Logs"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(260, 120)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(72, 13)
        Me.Label32.TabIndex = 17
        Me.Label32.Text = "TVD Samples"
        '
        'txtSQ3
        '
        Me.txtSQ3.Location = New System.Drawing.Point(280, 90)
        Me.txtSQ3.MaxLength = 25
        Me.txtSQ3.Name = "txtSQ3"
        Me.txtSQ3.Size = New System.Drawing.Size(160, 20)
        Me.txtSQ3.TabIndex = 8
        Me.txtSQ3.Tag = "txtSQ3"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(180, 50)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(20, 13)
        Me.Label31.TabIndex = 3
        Me.Label31.Text = "To"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(80, 50)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(30, 13)
        Me.Label30.TabIndex = 2
        Me.Label30.Text = "From"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(150, 30)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(74, 13)
        Me.Label29.TabIndex = 1
        Me.Label29.Text = "Depth Interval"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(220, 10)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(77, 13)
        Me.Label28.TabIndex = 0
        Me.Label28.Text = "Sample Quality"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Label22)
        Me.TabPage3.Controls.Add(Me.Label20)
        Me.TabPage3.Controls.Add(Me.DateTimePicker8)
        Me.TabPage3.Controls.Add(Me.DateTimePicker7)
        Me.TabPage3.Controls.Add(Me.Label7)
        Me.TabPage3.Controls.Add(Me.DateTimePicker6)
        Me.TabPage3.Controls.Add(Me.Label6)
        Me.TabPage3.Controls.Add(Me.DateTimePicker5)
        Me.TabPage3.Controls.Add(Me.Label47)
        Me.TabPage3.Location = New System.Drawing.Point(4, 40)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(562, 466)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Service"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(290, 210)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(20, 13)
        Me.Label22.TabIndex = 8
        Me.Label22.Text = "To"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(30, 210)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(30, 13)
        Me.Label20.TabIndex = 7
        Me.Label20.Text = "From"
        '
        'DateTimePicker8
        '
        Me.DateTimePicker8.Location = New System.Drawing.Point(320, 210)
        Me.DateTimePicker8.Name = "DateTimePicker8"
        Me.DateTimePicker8.Size = New System.Drawing.Size(200, 20)
        Me.DateTimePicker8.TabIndex = 6
        Me.DateTimePicker8.Tag = "dtServiceTo2"
        '
        'DateTimePicker7
        '
        Me.DateTimePicker7.Location = New System.Drawing.Point(70, 210)
        Me.DateTimePicker7.Name = "DateTimePicker7"
        Me.DateTimePicker7.Size = New System.Drawing.Size(200, 20)
        Me.DateTimePicker7.TabIndex = 5
        Me.DateTimePicker7.Tag = "dtServiceFrom2"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(290, 170)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(20, 13)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "To"
        '
        'DateTimePicker6
        '
        Me.DateTimePicker6.Location = New System.Drawing.Point(320, 170)
        Me.DateTimePicker6.Name = "DateTimePicker6"
        Me.DateTimePicker6.Size = New System.Drawing.Size(200, 20)
        Me.DateTimePicker6.TabIndex = 3
        Me.DateTimePicker6.Tag = "dtServiceTo1"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(30, 170)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(30, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "From"
        '
        'DateTimePicker5
        '
        Me.DateTimePicker5.Location = New System.Drawing.Point(70, 170)
        Me.DateTimePicker5.Name = "DateTimePicker5"
        Me.DateTimePicker5.Size = New System.Drawing.Size(200, 20)
        Me.DateTimePicker5.TabIndex = 1
        Me.DateTimePicker5.Tag = "dtServiceFrom1"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(260, 140)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(43, 13)
        Me.Label47.TabIndex = 0
        Me.Label47.Text = "Service"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.UsrRegexControl42)
        Me.TabPage4.Controls.Add(Me.UsrRegexControl41)
        Me.TabPage4.Controls.Add(Me.UsrRegexControl40)
        Me.TabPage4.Controls.Add(Me.UsrRegexControl39)
        Me.TabPage4.Controls.Add(Me.UsrRegexControl38)
        Me.TabPage4.Controls.Add(Me.UsrRegexControl37)
        Me.TabPage4.Controls.Add(Me.UsrRegexControl36)
        Me.TabPage4.Controls.Add(Me.UsrRegexControl35)
        Me.TabPage4.Controls.Add(Me.UsrRegexControl34)
        Me.TabPage4.Controls.Add(Me.UsrRegexControl33)
        Me.TabPage4.Controls.Add(Me.UsrRegexControl32)
        Me.TabPage4.Controls.Add(Me.UsrRegexControl31)
        Me.TabPage4.Controls.Add(Me.UsrRegexControl30)
        Me.TabPage4.Controls.Add(Me.UsrRegexControl29)
        Me.TabPage4.Controls.Add(Me.UsrRegexControl28)
        Me.TabPage4.Controls.Add(Me.UsrRegexControl27)
        Me.TabPage4.Controls.Add(Me.UsrRegexControl26)
        Me.TabPage4.Controls.Add(Me.UsrRegexControl25)
        Me.TabPage4.Controls.Add(Me.Label74)
        Me.TabPage4.Controls.Add(Me.Label73)
        Me.TabPage4.Controls.Add(Me.Label72)
        Me.TabPage4.Controls.Add(Me.Label71)
        Me.TabPage4.Controls.Add(Me.Label70)
        Me.TabPage4.Controls.Add(Me.Label69)
        Me.TabPage4.Controls.Add(Me.Label68)
        Me.TabPage4.Controls.Add(Me.Label67)
        Me.TabPage4.Controls.Add(Me.Label66)
        Me.TabPage4.Controls.Add(Me.Label65)
        Me.TabPage4.Controls.Add(Me.Label64)
        Me.TabPage4.Controls.Add(Me.Label63)
        Me.TabPage4.Controls.Add(Me.Label62)
        Me.TabPage4.Controls.Add(Me.Label61)
        Me.TabPage4.Controls.Add(Me.Label60)
        Me.TabPage4.Location = New System.Drawing.Point(4, 40)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(562, 466)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Sample Data"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'UsrRegexControl42
        '
        Me.UsrRegexControl42.Location = New System.Drawing.Point(370, 240)
        Me.UsrRegexControl42.Name = "UsrRegexControl42"
        Me.UsrRegexControl42.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl42.RegExType = PelleDex.usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl42.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl42.Size = New System.Drawing.Size(40, 22)
        Me.UsrRegexControl42.TabIndex = 11
        Me.UsrRegexControl42.Tag = "txtDataInterval4"
        Me.UsrRegexControl42.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl41
        '
        Me.UsrRegexControl41.Location = New System.Drawing.Point(370, 210)
        Me.UsrRegexControl41.Name = "UsrRegexControl41"
        Me.UsrRegexControl41.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl41.RegExType = PelleDex.usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl41.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl41.Size = New System.Drawing.Size(40, 22)
        Me.UsrRegexControl41.TabIndex = 8
        Me.UsrRegexControl41.Tag = "txtDataInterval3"
        Me.UsrRegexControl41.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl40
        '
        Me.UsrRegexControl40.Location = New System.Drawing.Point(370, 270)
        Me.UsrRegexControl40.Name = "UsrRegexControl40"
        Me.UsrRegexControl40.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl40.RegExType = PelleDex.usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl40.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl40.Size = New System.Drawing.Size(40, 22)
        Me.UsrRegexControl40.TabIndex = 14
        Me.UsrRegexControl40.Tag = "txtDataInterval5"
        Me.UsrRegexControl40.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl39
        '
        Me.UsrRegexControl39.Location = New System.Drawing.Point(370, 180)
        Me.UsrRegexControl39.Name = "UsrRegexControl39"
        Me.UsrRegexControl39.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl39.RegExType = PelleDex.usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl39.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl39.Size = New System.Drawing.Size(40, 22)
        Me.UsrRegexControl39.TabIndex = 5
        Me.UsrRegexControl39.Tag = "txtDataInterval2"
        Me.UsrRegexControl39.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl38
        '
        Me.UsrRegexControl38.Location = New System.Drawing.Point(370, 300)
        Me.UsrRegexControl38.Name = "UsrRegexControl38"
        Me.UsrRegexControl38.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl38.RegExType = PelleDex.usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl38.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl38.Size = New System.Drawing.Size(40, 22)
        Me.UsrRegexControl38.TabIndex = 17
        Me.UsrRegexControl38.Tag = "txtDataInterval6"
        Me.UsrRegexControl38.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl37
        '
        Me.UsrRegexControl37.Location = New System.Drawing.Point(370, 150)
        Me.UsrRegexControl37.Name = "UsrRegexControl37"
        Me.UsrRegexControl37.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl37.RegExType = PelleDex.usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl37.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl37.Size = New System.Drawing.Size(40, 22)
        Me.UsrRegexControl37.TabIndex = 2
        Me.UsrRegexControl37.Tag = "txtDataInterval1"
        Me.UsrRegexControl37.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl36
        '
        Me.UsrRegexControl36.Location = New System.Drawing.Point(290, 240)
        Me.UsrRegexControl36.Name = "UsrRegexControl36"
        Me.UsrRegexControl36.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl36.RegExType = PelleDex.usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl36.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl36.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl36.TabIndex = 10
        Me.UsrRegexControl36.Tag = "txtDataTo4"
        Me.UsrRegexControl36.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl35
        '
        Me.UsrRegexControl35.Location = New System.Drawing.Point(290, 210)
        Me.UsrRegexControl35.Name = "UsrRegexControl35"
        Me.UsrRegexControl35.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl35.RegExType = PelleDex.usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl35.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl35.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl35.TabIndex = 7
        Me.UsrRegexControl35.Tag = "txtDataTo3"
        Me.UsrRegexControl35.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl34
        '
        Me.UsrRegexControl34.Location = New System.Drawing.Point(290, 180)
        Me.UsrRegexControl34.Name = "UsrRegexControl34"
        Me.UsrRegexControl34.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl34.RegExType = PelleDex.usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl34.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl34.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl34.TabIndex = 4
        Me.UsrRegexControl34.Tag = "txtDataTo2"
        Me.UsrRegexControl34.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl33
        '
        Me.UsrRegexControl33.Location = New System.Drawing.Point(290, 270)
        Me.UsrRegexControl33.Name = "UsrRegexControl33"
        Me.UsrRegexControl33.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl33.RegExType = PelleDex.usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl33.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl33.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl33.TabIndex = 13
        Me.UsrRegexControl33.Tag = "txtDataTo5"
        Me.UsrRegexControl33.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl32
        '
        Me.UsrRegexControl32.Location = New System.Drawing.Point(290, 300)
        Me.UsrRegexControl32.Name = "UsrRegexControl32"
        Me.UsrRegexControl32.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl32.RegExType = PelleDex.usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl32.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl32.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl32.TabIndex = 16
        Me.UsrRegexControl32.Tag = "txtDataTo6"
        Me.UsrRegexControl32.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl31
        '
        Me.UsrRegexControl31.Location = New System.Drawing.Point(290, 150)
        Me.UsrRegexControl31.Name = "UsrRegexControl31"
        Me.UsrRegexControl31.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl31.RegExType = PelleDex.usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl31.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl31.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl31.TabIndex = 1
        Me.UsrRegexControl31.Tag = "txtDataTo1"
        Me.UsrRegexControl31.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl30
        '
        Me.UsrRegexControl30.Location = New System.Drawing.Point(180, 210)
        Me.UsrRegexControl30.Name = "UsrRegexControl30"
        Me.UsrRegexControl30.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl30.RegExType = PelleDex.usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl30.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl30.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl30.TabIndex = 6
        Me.UsrRegexControl30.Tag = "txtDataFrom3"
        Me.UsrRegexControl30.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl29
        '
        Me.UsrRegexControl29.Location = New System.Drawing.Point(180, 240)
        Me.UsrRegexControl29.Name = "UsrRegexControl29"
        Me.UsrRegexControl29.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl29.RegExType = PelleDex.usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl29.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl29.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl29.TabIndex = 9
        Me.UsrRegexControl29.Tag = "txtDataFrom4"
        Me.UsrRegexControl29.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl28
        '
        Me.UsrRegexControl28.Location = New System.Drawing.Point(180, 270)
        Me.UsrRegexControl28.Name = "UsrRegexControl28"
        Me.UsrRegexControl28.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl28.RegExType = PelleDex.usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl28.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl28.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl28.TabIndex = 12
        Me.UsrRegexControl28.Tag = "txtDataFrom5"
        Me.UsrRegexControl28.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl27
        '
        Me.UsrRegexControl27.Location = New System.Drawing.Point(180, 300)
        Me.UsrRegexControl27.Name = "UsrRegexControl27"
        Me.UsrRegexControl27.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl27.RegExType = PelleDex.usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl27.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl27.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl27.TabIndex = 15
        Me.UsrRegexControl27.Tag = "txtDataFrom6"
        Me.UsrRegexControl27.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl26
        '
        Me.UsrRegexControl26.Location = New System.Drawing.Point(180, 180)
        Me.UsrRegexControl26.Name = "UsrRegexControl26"
        Me.UsrRegexControl26.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl26.RegExType = PelleDex.usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl26.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl26.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl26.TabIndex = 3
        Me.UsrRegexControl26.Tag = "txtDataFrom2"
        Me.UsrRegexControl26.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl25
        '
        Me.UsrRegexControl25.Location = New System.Drawing.Point(180, 150)
        Me.UsrRegexControl25.Name = "UsrRegexControl25"
        Me.UsrRegexControl25.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl25.RegExType = PelleDex.usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl25.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl25.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl25.TabIndex = 0
        Me.UsrRegexControl25.Tag = "txtDataFrom1"
        Me.UsrRegexControl25.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(260, 300)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(23, 13)
        Me.Label74.TabIndex = 14
        Me.Label74.Text = "To:"
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(260, 270)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(23, 13)
        Me.Label73.TabIndex = 13
        Me.Label73.Text = "To:"
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(260, 240)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(23, 13)
        Me.Label72.TabIndex = 12
        Me.Label72.Text = "To:"
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(260, 210)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(23, 13)
        Me.Label71.TabIndex = 11
        Me.Label71.Text = "To:"
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(260, 180)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(23, 13)
        Me.Label70.TabIndex = 10
        Me.Label70.Text = "To:"
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(260, 150)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(23, 13)
        Me.Label69.TabIndex = 9
        Me.Label69.Text = "To:"
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(140, 300)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(33, 13)
        Me.Label68.TabIndex = 8
        Me.Label68.Text = "From:"
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(140, 270)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(33, 13)
        Me.Label67.TabIndex = 7
        Me.Label67.Text = "From:"
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(140, 240)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(33, 13)
        Me.Label66.TabIndex = 6
        Me.Label66.Text = "From:"
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(140, 210)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(33, 13)
        Me.Label65.TabIndex = 5
        Me.Label65.Text = "From:"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(140, 180)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(33, 13)
        Me.Label64.TabIndex = 4
        Me.Label64.Text = "From:"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(140, 150)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(33, 13)
        Me.Label63.TabIndex = 3
        Me.Label63.Text = "From:"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(360, 130)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(80, 13)
        Me.Label62.TabIndex = 2
        Me.Label62.Text = "Sample Interval"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(230, 130)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(74, 13)
        Me.Label61.TabIndex = 1
        Me.Label61.Text = "Depth Interval"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(240, 90)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(68, 13)
        Me.Label60.TabIndex = 0
        Me.Label60.Text = "Sample Data"
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.UsrRegexControl48)
        Me.TabPage5.Controls.Add(Me.UsrRegexControl47)
        Me.TabPage5.Controls.Add(Me.UsrRegexControl46)
        Me.TabPage5.Controls.Add(Me.UsrRegexControl45)
        Me.TabPage5.Controls.Add(Me.UsrRegexControl44)
        Me.TabPage5.Controls.Add(Me.UsrRegexControl43)
        Me.TabPage5.Controls.Add(Me.Label82)
        Me.TabPage5.Controls.Add(Me.Label81)
        Me.TabPage5.Controls.Add(Me.Label80)
        Me.TabPage5.Controls.Add(Me.Label79)
        Me.TabPage5.Controls.Add(Me.Label78)
        Me.TabPage5.Controls.Add(Me.Label77)
        Me.TabPage5.Controls.Add(Me.Label76)
        Me.TabPage5.Controls.Add(Me.Label75)
        Me.TabPage5.Location = New System.Drawing.Point(4, 40)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(562, 466)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Gas Data"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'UsrRegexControl48
        '
        Me.UsrRegexControl48.Location = New System.Drawing.Point(310, 240)
        Me.UsrRegexControl48.Name = "UsrRegexControl48"
        Me.UsrRegexControl48.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl48.RegExType = PelleDex.usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl48.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl48.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl48.TabIndex = 5
        Me.UsrRegexControl48.Tag = "txtGasTo3"
        Me.UsrRegexControl48.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl47
        '
        Me.UsrRegexControl47.Location = New System.Drawing.Point(310, 210)
        Me.UsrRegexControl47.Name = "UsrRegexControl47"
        Me.UsrRegexControl47.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl47.RegExType = PelleDex.usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl47.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl47.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl47.TabIndex = 3
        Me.UsrRegexControl47.Tag = "txtGasTo2"
        Me.UsrRegexControl47.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl46
        '
        Me.UsrRegexControl46.Location = New System.Drawing.Point(310, 180)
        Me.UsrRegexControl46.Name = "UsrRegexControl46"
        Me.UsrRegexControl46.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl46.RegExType = PelleDex.usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl46.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl46.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl46.TabIndex = 1
        Me.UsrRegexControl46.Tag = "txtGasTo1"
        Me.UsrRegexControl46.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl45
        '
        Me.UsrRegexControl45.Location = New System.Drawing.Point(210, 240)
        Me.UsrRegexControl45.Name = "UsrRegexControl45"
        Me.UsrRegexControl45.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl45.RegExType = PelleDex.usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl45.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl45.Size = New System.Drawing.Size(60, 20)
        Me.UsrRegexControl45.TabIndex = 4
        Me.UsrRegexControl45.Tag = "txtGasFrom3"
        Me.UsrRegexControl45.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl44
        '
        Me.UsrRegexControl44.Location = New System.Drawing.Point(210, 210)
        Me.UsrRegexControl44.Name = "UsrRegexControl44"
        Me.UsrRegexControl44.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl44.RegExType = PelleDex.usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl44.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl44.Size = New System.Drawing.Size(60, 20)
        Me.UsrRegexControl44.TabIndex = 2
        Me.UsrRegexControl44.Tag = "txtGasFrom2"
        Me.UsrRegexControl44.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl43
        '
        Me.UsrRegexControl43.Location = New System.Drawing.Point(210, 180)
        Me.UsrRegexControl43.Name = "UsrRegexControl43"
        Me.UsrRegexControl43.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl43.RegExType = PelleDex.usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl43.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl43.Size = New System.Drawing.Size(60, 20)
        Me.UsrRegexControl43.TabIndex = 0
        Me.UsrRegexControl43.Tag = "txtGasFrom1"
        Me.UsrRegexControl43.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Location = New System.Drawing.Point(110, 150)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(52, 13)
        Me.Label82.TabIndex = 14
        Me.Label82.Text = "Gas Data"
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Location = New System.Drawing.Point(250, 150)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(74, 13)
        Me.Label81.TabIndex = 13
        Me.Label81.Text = "Depth Interval"
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Location = New System.Drawing.Point(280, 240)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(23, 13)
        Me.Label80.TabIndex = 12
        Me.Label80.Text = "To:"
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(280, 210)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(23, 13)
        Me.Label79.TabIndex = 11
        Me.Label79.Text = "To:"
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(280, 180)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(23, 13)
        Me.Label78.TabIndex = 10
        Me.Label78.Text = "To:"
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(170, 240)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(33, 13)
        Me.Label77.TabIndex = 6
        Me.Label77.Text = "From:"
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(170, 210)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(33, 13)
        Me.Label76.TabIndex = 5
        Me.Label76.Text = "From:"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(170, 180)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(33, 13)
        Me.Label75.TabIndex = 4
        Me.Label75.Text = "From:"
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.DateTimePicker4)
        Me.TabPage6.Controls.Add(Me.DateTimePicker3)
        Me.TabPage6.Controls.Add(Me.DateTimePicker2)
        Me.TabPage6.Controls.Add(Me.DateTimePicker1)
        Me.TabPage6.Controls.Add(Me.Label84)
        Me.TabPage6.Controls.Add(Me.Label83)
        Me.TabPage6.Location = New System.Drawing.Point(4, 40)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(562, 466)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "Spud Date"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'DateTimePicker4
        '
        Me.DateTimePicker4.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.DateTimePicker4.Location = New System.Drawing.Point(370, 220)
        Me.DateTimePicker4.Name = "DateTimePicker4"
        Me.DateTimePicker4.ShowUpDown = True
        Me.DateTimePicker4.Size = New System.Drawing.Size(90, 20)
        Me.DateTimePicker4.TabIndex = 3
        Me.DateTimePicker4.Tag = "dtpTDTime1"
        '
        'DateTimePicker3
        '
        Me.DateTimePicker3.Location = New System.Drawing.Point(160, 220)
        Me.DateTimePicker3.Name = "DateTimePicker3"
        Me.DateTimePicker3.Size = New System.Drawing.Size(200, 20)
        Me.DateTimePicker3.TabIndex = 2
        Me.DateTimePicker3.Tag = "dtpTDDate1"
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.DateTimePicker2.Location = New System.Drawing.Point(370, 190)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.ShowUpDown = True
        Me.DateTimePicker2.Size = New System.Drawing.Size(90, 20)
        Me.DateTimePicker2.TabIndex = 1
        Me.DateTimePicker2.Tag = "dtpSpudTime1"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Location = New System.Drawing.Point(160, 190)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(200, 20)
        Me.DateTimePicker1.TabIndex = 0
        Me.DateTimePicker1.Tag = "dtpSpudDate1"
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Location = New System.Drawing.Point(90, 220)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(54, 13)
        Me.Label84.TabIndex = 3
        Me.Label84.Text = "T.D. Date"
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Location = New System.Drawing.Point(90, 190)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(58, 13)
        Me.Label83.TabIndex = 2
        Me.Label83.Text = "Spud Date"
        Me.Label83.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.UsrRegexControl56)
        Me.TabPage7.Controls.Add(Me.UsrRegexControl55)
        Me.TabPage7.Controls.Add(Me.UsrRegexControl54)
        Me.TabPage7.Controls.Add(Me.UsrRegexControl53)
        Me.TabPage7.Controls.Add(Me.UsrRegexControl52)
        Me.TabPage7.Controls.Add(Me.UsrRegexControl51)
        Me.TabPage7.Controls.Add(Me.UsrRegexControl50)
        Me.TabPage7.Controls.Add(Me.UsrRegexControl49)
        Me.TabPage7.Controls.Add(Me.TextBox26)
        Me.TabPage7.Controls.Add(Me.TextBox25)
        Me.TabPage7.Controls.Add(Me.TextBox24)
        Me.TabPage7.Controls.Add(Me.TextBox23)
        Me.TabPage7.Controls.Add(Me.TextBox22)
        Me.TabPage7.Controls.Add(Me.TextBox21)
        Me.TabPage7.Controls.Add(Me.Label98)
        Me.TabPage7.Controls.Add(Me.Label97)
        Me.TabPage7.Controls.Add(Me.Label96)
        Me.TabPage7.Controls.Add(Me.Label95)
        Me.TabPage7.Controls.Add(Me.Label94)
        Me.TabPage7.Controls.Add(Me.Label93)
        Me.TabPage7.Controls.Add(Me.Label92)
        Me.TabPage7.Controls.Add(Me.Label91)
        Me.TabPage7.Controls.Add(Me.Label90)
        Me.TabPage7.Controls.Add(Me.Label89)
        Me.TabPage7.Controls.Add(Me.Label88)
        Me.TabPage7.Controls.Add(Me.Label87)
        Me.TabPage7.Controls.Add(Me.Label86)
        Me.TabPage7.Controls.Add(Me.Label85)
        Me.TabPage7.Location = New System.Drawing.Point(4, 40)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Size = New System.Drawing.Size(562, 466)
        Me.TabPage7.TabIndex = 6
        Me.TabPage7.Text = "Personnel"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'UsrRegexControl56
        '
        Me.UsrRegexControl56.Location = New System.Drawing.Point(430, 240)
        Me.UsrRegexControl56.Name = "UsrRegexControl56"
        Me.UsrRegexControl56.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl56.RegExType = PelleDex.usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl56.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl56.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl56.TabIndex = 12
        Me.UsrRegexControl56.Tag = "txtPersonnelTo4"
        Me.UsrRegexControl56.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl55
        '
        Me.UsrRegexControl55.Location = New System.Drawing.Point(430, 210)
        Me.UsrRegexControl55.Name = "UsrRegexControl55"
        Me.UsrRegexControl55.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl55.RegExType = PelleDex.usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl55.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl55.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl55.TabIndex = 9
        Me.UsrRegexControl55.Tag = "txtPersonnelTo3"
        Me.UsrRegexControl55.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl54
        '
        Me.UsrRegexControl54.Location = New System.Drawing.Point(430, 180)
        Me.UsrRegexControl54.Name = "UsrRegexControl54"
        Me.UsrRegexControl54.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl54.RegExType = PelleDex.usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl54.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl54.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl54.TabIndex = 6
        Me.UsrRegexControl54.Tag = "txtPersonnelTo2"
        Me.UsrRegexControl54.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl53
        '
        Me.UsrRegexControl53.Location = New System.Drawing.Point(430, 150)
        Me.UsrRegexControl53.Name = "UsrRegexControl53"
        Me.UsrRegexControl53.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl53.RegExType = PelleDex.usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl53.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl53.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl53.TabIndex = 3
        Me.UsrRegexControl53.Tag = "txtPersonnelTo1"
        Me.UsrRegexControl53.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl52
        '
        Me.UsrRegexControl52.Location = New System.Drawing.Point(340, 210)
        Me.UsrRegexControl52.Name = "UsrRegexControl52"
        Me.UsrRegexControl52.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl52.RegExType = PelleDex.usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl52.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl52.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl52.TabIndex = 8
        Me.UsrRegexControl52.Tag = "txtPersonnelFrom3"
        Me.UsrRegexControl52.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl51
        '
        Me.UsrRegexControl51.Location = New System.Drawing.Point(340, 180)
        Me.UsrRegexControl51.Name = "UsrRegexControl51"
        Me.UsrRegexControl51.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl51.RegExType = PelleDex.usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl51.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl51.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl51.TabIndex = 5
        Me.UsrRegexControl51.Tag = "txtPersonnelFrom2"
        Me.UsrRegexControl51.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl50
        '
        Me.UsrRegexControl50.Location = New System.Drawing.Point(340, 240)
        Me.UsrRegexControl50.Name = "UsrRegexControl50"
        Me.UsrRegexControl50.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl50.RegExType = PelleDex.usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl50.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl50.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl50.TabIndex = 11
        Me.UsrRegexControl50.Tag = "txtPersonnelFrom4"
        Me.UsrRegexControl50.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl49
        '
        Me.UsrRegexControl49.Location = New System.Drawing.Point(340, 150)
        Me.UsrRegexControl49.Name = "UsrRegexControl49"
        Me.UsrRegexControl49.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl49.RegExType = PelleDex.usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl49.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl49.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl49.TabIndex = 2
        Me.UsrRegexControl49.Tag = "txtPersonnelFrom1"
        Me.UsrRegexControl49.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox26
        '
        Me.TextBox26.Location = New System.Drawing.Point(120, 290)
        Me.TextBox26.MaxLength = 60
        Me.TextBox26.Name = "TextBox26"
    End Sub

End Class
