Partial Class frmWellHeader
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabGPHeader = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.txtBottomLocation = New System.Windows.Forms.TextBox
        Me.txtSurfaceLocation = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.txtCLFileNo = New System.Windows.Forms.TextBox
        Me.lblBottomHoleHints = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblLocationHints = New System.Windows.Forms.Label
        Me.UsrRegexControl8 = New usrRegexControl
        Me.UsrRegexControl7 = New usrRegexControl
        Me.UsrRegexControl6 = New usrRegexControl
        Me.UsrRegexControl5 = New usrRegexControl
        Me.UsrRegexControl3 = New usrRegexControl
        Me.UsrRegexControl1 = New usrRegexControl
        Me.Label27 = New System.Windows.Forms.Label
        Me.txtWellComments = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.txtUWI = New System.Windows.Forms.TextBox
        Me.txtLicense = New System.Windows.Forms.TextBox
        Me.txtAFE = New System.Windows.Forms.TextBox
        Me.txtField = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.cmbWellType = New System.Windows.Forms.ComboBox
        Me.txtCountry = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtProvince = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbLocation = New System.Windows.Forms.ComboBox
        Me.txtCompany = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtWellname = New System.Windows.Forms.TextBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.UsrRegexControl24 = New usrRegexControl
        Me.UsrRegexControl23 = New usrRegexControl
        Me.UsrRegexControl22 = New usrRegexControl
        Me.UsrRegexControl21 = New usrRegexControl
        Me.UsrRegexControl20 = New usrRegexControl
        Me.UsrRegexControl19 = New usrRegexControl
        Me.UsrRegexControl18 = New usrRegexControl
        Me.UsrRegexControl17 = New usrRegexControl
        Me.UsrRegexControl16 = New usrRegexControl
        Me.UsrRegexControl15 = New usrRegexControl
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.txtBC2 = New System.Windows.Forms.TextBox
        Me.txtBC1 = New System.Windows.Forms.TextBox
        Me.txtWC2 = New System.Windows.Forms.TextBox
        Me.txtWC1 = New System.Windows.Forms.TextBox
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.cmbWellStatus = New System.Windows.Forms.ComboBox
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.cmbAge4 = New System.Windows.Forms.ComboBox
        Me.cmbAge3 = New System.Windows.Forms.ComboBox
        Me.cmbAge2 = New System.Windows.Forms.ComboBox
        Me.txtProdForm3 = New System.Windows.Forms.TextBox
        Me.txtProdForm2 = New System.Windows.Forms.TextBox
        Me.txtProdForm1 = New System.Windows.Forms.TextBox
        Me.txtBottomFormation = New System.Windows.Forms.TextBox
        Me.cmbAge1 = New System.Windows.Forms.ComboBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.txtSQ3 = New System.Windows.Forms.TextBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.DateTimePicker8 = New System.Windows.Forms.DateTimePicker
        Me.DateTimePicker7 = New System.Windows.Forms.DateTimePicker
        Me.Label7 = New System.Windows.Forms.Label
        Me.DateTimePicker6 = New System.Windows.Forms.DateTimePicker
        Me.Label6 = New System.Windows.Forms.Label
        Me.DateTimePicker5 = New System.Windows.Forms.DateTimePicker
        Me.Label47 = New System.Windows.Forms.Label
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.UsrRegexControl42 = New usrRegexControl
        Me.UsrRegexControl41 = New usrRegexControl
        Me.UsrRegexControl40 = New usrRegexControl
        Me.UsrRegexControl39 = New usrRegexControl
        Me.UsrRegexControl38 = New usrRegexControl
        Me.UsrRegexControl37 = New usrRegexControl
        Me.UsrRegexControl36 = New usrRegexControl
        Me.UsrRegexControl35 = New usrRegexControl
        Me.UsrRegexControl34 = New usrRegexControl
        Me.UsrRegexControl33 = New usrRegexControl
        Me.UsrRegexControl32 = New usrRegexControl
        Me.UsrRegexControl31 = New usrRegexControl
        Me.UsrRegexControl30 = New usrRegexControl
        Me.UsrRegexControl29 = New usrRegexControl
        Me.UsrRegexControl28 = New usrRegexControl
        Me.UsrRegexControl27 = New usrRegexControl
        Me.UsrRegexControl26 = New usrRegexControl
        Me.UsrRegexControl25 = New usrRegexControl
        Me.Label74 = New System.Windows.Forms.Label
        Me.Label73 = New System.Windows.Forms.Label
        Me.Label72 = New System.Windows.Forms.Label
        Me.Label71 = New System.Windows.Forms.Label
        Me.Label70 = New System.Windows.Forms.Label
        Me.Label69 = New System.Windows.Forms.Label
        Me.Label68 = New System.Windows.Forms.Label
        Me.Label67 = New System.Windows.Forms.Label
        Me.Label66 = New System.Windows.Forms.Label
        Me.Label65 = New System.Windows.Forms.Label
        Me.Label64 = New System.Windows.Forms.Label
        Me.Label63 = New System.Windows.Forms.Label
        Me.Label62 = New System.Windows.Forms.Label
        Me.Label61 = New System.Windows.Forms.Label
        Me.Label60 = New System.Windows.Forms.Label
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.UsrRegexControl48 = New usrRegexControl
        Me.UsrRegexControl47 = New usrRegexControl
        Me.UsrRegexControl46 = New usrRegexControl
        Me.UsrRegexControl45 = New usrRegexControl
        Me.UsrRegexControl44 = New usrRegexControl
        Me.UsrRegexControl43 = New usrRegexControl
        Me.Label82 = New System.Windows.Forms.Label
        Me.Label81 = New System.Windows.Forms.Label
        Me.Label80 = New System.Windows.Forms.Label
        Me.Label79 = New System.Windows.Forms.Label
        Me.Label78 = New System.Windows.Forms.Label
        Me.Label77 = New System.Windows.Forms.Label
        Me.Label76 = New System.Windows.Forms.Label
        Me.Label75 = New System.Windows.Forms.Label
        Me.TabPage6 = New System.Windows.Forms.TabPage
        Me.DateTimePicker4 = New System.Windows.Forms.DateTimePicker
        Me.DateTimePicker3 = New System.Windows.Forms.DateTimePicker
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker
        Me.Label84 = New System.Windows.Forms.Label
        Me.Label83 = New System.Windows.Forms.Label
        Me.TabPage7 = New System.Windows.Forms.TabPage
        Me.UsrRegexControl56 = New usrRegexControl
        Me.UsrRegexControl55 = New usrRegexControl
        Me.UsrRegexControl54 = New usrRegexControl
        Me.UsrRegexControl53 = New usrRegexControl
        Me.UsrRegexControl52 = New usrRegexControl
        Me.UsrRegexControl51 = New usrRegexControl
        Me.UsrRegexControl50 = New usrRegexControl
        Me.UsrRegexControl49 = New usrRegexControl
        Me.TextBox26 = New System.Windows.Forms.TextBox
        Me.TextBox25 = New System.Windows.Forms.TextBox
        Me.TextBox24 = New System.Windows.Forms.TextBox
        Me.TextBox23 = New System.Windows.Forms.TextBox
        Me.TextBox22 = New System.Windows.Forms.TextBox
        Me.TextBox21 = New System.Windows.Forms.TextBox
        Me.Label98 = New System.Windows.Forms.Label
        Me.Label97 = New System.Windows.Forms.Label
        Me.Label96 = New System.Windows.Forms.Label
        Me.Label95 = New System.Windows.Forms.Label
        Me.Label94 = New System.Windows.Forms.Label
        Me.Label93 = New System.Windows.Forms.Label
        Me.Label92 = New System.Windows.Forms.Label
        Me.Label91 = New System.Windows.Forms.Label
        Me.Label90 = New System.Windows.Forms.Label
        Me.Label89 = New System.Windows.Forms.Label
        Me.Label88 = New System.Windows.Forms.Label
        Me.Label87 = New System.Windows.Forms.Label
        Me.Label86 = New System.Windows.Forms.Label
        Me.Label85 = New System.Windows.Forms.Label
        Me.TabPage8 = New System.Windows.Forms.TabPage
        Me.UsrRegexControl80 = New usrRegexControl
        Me.UsrRegexControl79 = New usrRegexControl
        Me.UsrRegexControl78 = New usrRegexControl
        Me.UsrRegexControl77 = New usrRegexControl
        Me.UsrRegexControl76 = New usrRegexControl
        Me.UsrRegexControl75 = New usrRegexControl
        Me.UsrRegexControl74 = New usrRegexControl
        Me.UsrRegexControl73 = New usrRegexControl
        Me.UsrRegexControl72 = New usrRegexControl
        Me.UsrRegexControl71 = New usrRegexControl
        Me.UsrRegexControl70 = New usrRegexControl
        Me.UsrRegexControl69 = New usrRegexControl
        Me.UsrRegexControl68 = New usrRegexControl
        Me.UsrRegexControl67 = New usrRegexControl
        Me.UsrRegexControl66 = New usrRegexControl
        Me.UsrRegexControl65 = New usrRegexControl
        Me.UsrRegexControl64 = New usrRegexControl
        Me.UsrRegexControl63 = New usrRegexControl
        Me.UsrRegexControl62 = New usrRegexControl
        Me.UsrRegexControl61 = New usrRegexControl
        Me.UsrRegexControl60 = New usrRegexControl
        Me.UsrRegexControl59 = New usrRegexControl
        Me.UsrRegexControl58 = New usrRegexControl
        Me.UsrRegexControl57 = New usrRegexControl
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label117 = New System.Windows.Forms.Label
        Me.Label116 = New System.Windows.Forms.Label
        Me.Label115 = New System.Windows.Forms.Label
        Me.Label113 = New System.Windows.Forms.Label
        Me.Label114 = New System.Windows.Forms.Label
        Me.Label111 = New System.Windows.Forms.Label
        Me.Label112 = New System.Windows.Forms.Label
        Me.Label109 = New System.Windows.Forms.Label
        Me.Label110 = New System.Windows.Forms.Label
        Me.Label107 = New System.Windows.Forms.Label
        Me.Label108 = New System.Windows.Forms.Label
        Me.Label105 = New System.Windows.Forms.Label
        Me.Label106 = New System.Windows.Forms.Label
        Me.Label103 = New System.Windows.Forms.Label
        Me.Label104 = New System.Windows.Forms.Label
        Me.Label101 = New System.Windows.Forms.Label
        Me.Label102 = New System.Windows.Forms.Label
        Me.Label100 = New System.Windows.Forms.Label
        Me.Label99 = New System.Windows.Forms.Label
        Me.TabPage9 = New System.Windows.Forms.TabPage
        Me.UsrRegexControl104 = New usrRegexControl
        Me.UsrRegexControl103 = New usrRegexControl
        Me.UsrRegexControl102 = New usrRegexControl
        Me.UsrRegexControl101 = New usrRegexControl
        Me.UsrRegexControl100 = New usrRegexControl
        Me.UsrRegexControl99 = New usrRegexControl
        Me.UsrRegexControl98 = New usrRegexControl
        Me.UsrRegexControl97 = New usrRegexControl
        Me.UsrRegexControl96 = New usrRegexControl
        Me.UsrRegexControl95 = New usrRegexControl
        Me.UsrRegexControl94 = New usrRegexControl
        Me.UsrRegexControl93 = New usrRegexControl
        Me.UsrRegexControl92 = New usrRegexControl
        Me.UsrRegexControl91 = New usrRegexControl
        Me.UsrRegexControl90 = New usrRegexControl
        Me.UsrRegexControl89 = New usrRegexControl
        Me.UsrRegexControl88 = New usrRegexControl
        Me.UsrRegexControl87 = New usrRegexControl
        Me.UsrRegexControl86 = New usrRegexControl
        Me.UsrRegexControl85 = New usrRegexControl
        Me.UsrRegexControl84 = New usrRegexControl
        Me.UsrRegexControl83 = New usrRegexControl
        Me.UsrRegexControl82 = New usrRegexControl
        Me.UsrRegexControl81 = New usrRegexControl
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Label154 = New System.Windows.Forms.Label
        Me.Label155 = New System.Windows.Forms.Label
        Me.Label152 = New System.Windows.Forms.Label
        Me.Label153 = New System.Windows.Forms.Label
        Me.Label150 = New System.Windows.Forms.Label
        Me.Label151 = New System.Windows.Forms.Label
        Me.Label148 = New System.Windows.Forms.Label
        Me.Label149 = New System.Windows.Forms.Label
        Me.Label146 = New System.Windows.Forms.Label
        Me.Label147 = New System.Windows.Forms.Label
        Me.Label144 = New System.Windows.Forms.Label
        Me.Label145 = New System.Windows.Forms.Label
        Me.Label142 = New System.Windows.Forms.Label
        Me.Label143 = New System.Windows.Forms.Label
        Me.Label141 = New System.Windows.Forms.Label
        Me.Label140 = New System.Windows.Forms.Label
        Me.Label139 = New System.Windows.Forms.Label
        Me.Label138 = New System.Windows.Forms.Label
        Me.Label137 = New System.Windows.Forms.Label
        Me.TabPage10 = New System.Windows.Forms.TabPage
        Me.UsrRegexControl110 = New usrRegexControl
        Me.UsrRegexControl109 = New usrRegexControl
        Me.UsrRegexControl108 = New usrRegexControl
        Me.UsrRegexControl107 = New usrRegexControl
        Me.UsrRegexControl106 = New usrRegexControl
        Me.UsrRegexControl105 = New usrRegexControl
        Me.TextBox10 = New System.Windows.Forms.TextBox
        Me.Label163 = New System.Windows.Forms.Label
        Me.Label164 = New System.Windows.Forms.Label
        Me.TextBox9 = New System.Windows.Forms.TextBox
        Me.Label161 = New System.Windows.Forms.Label
        Me.Label162 = New System.Windows.Forms.Label
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.Label160 = New System.Windows.Forms.Label
        Me.Label159 = New System.Windows.Forms.Label
        Me.Label158 = New System.Windows.Forms.Label
        Me.Label157 = New System.Windows.Forms.Label
        Me.Label156 = New System.Windows.Forms.Label
        Me.TabPage11 = New System.Windows.Forms.TabPage
        Me.UsrRegexControl13 = New usrRegexControl
        Me.UsrRegexControl12 = New usrRegexControl
        Me.UsrRegexControl11 = New usrRegexControl
        Me.UsrRegexControl10 = New usrRegexControl
        Me.UsrRegexControl9 = New usrRegexControl
        Me.Label177 = New System.Windows.Forms.Label
        Me.txtSideWallComments = New System.Windows.Forms.TextBox
        Me.txtSideWallFormation = New System.Windows.Forms.TextBox
        Me.Label176 = New System.Windows.Forms.Label
        Me.Label175 = New System.Windows.Forms.Label
        Me.Label174 = New System.Windows.Forms.Label
        Me.cmbSideWallCoreNo = New System.Windows.Forms.ComboBox
        Me.Label173 = New System.Windows.Forms.Label
        Me.txtCoreComments = New System.Windows.Forms.TextBox
        Me.txtCoreFormation = New System.Windows.Forms.TextBox
        Me.Label172 = New System.Windows.Forms.Label
        Me.Label171 = New System.Windows.Forms.Label
        Me.Label170 = New System.Windows.Forms.Label
        Me.Label169 = New System.Windows.Forms.Label
        Me.Label168 = New System.Windows.Forms.Label
        Me.Label167 = New System.Windows.Forms.Label
        Me.Label166 = New System.Windows.Forms.Label
        Me.cmbCoreType = New System.Windows.Forms.ComboBox
        Me.Label165 = New System.Windows.Forms.Label
        Me.cmbCoreNo = New System.Windows.Forms.ComboBox
        Me.TabPage12 = New System.Windows.Forms.TabPage
        Me.UsrRegexControl114 = New usrRegexControl
        Me.UsrRegexControl113 = New usrRegexControl
        Me.UsrRegexControl112 = New usrRegexControl
        Me.txtPPPressure = New usrRegexControl
        Me.Label191 = New System.Windows.Forms.Label
        Me.txtPPComments = New System.Windows.Forms.TextBox
        Me.txtPPFormation = New System.Windows.Forms.TextBox
        Me.Label190 = New System.Windows.Forms.Label
        Me.Label189 = New System.Windows.Forms.Label
        Me.Label188 = New System.Windows.Forms.Label
        Me.Label187 = New System.Windows.Forms.Label
        Me.cmbPressurePoint = New System.Windows.Forms.ComboBox
        Me.Label186 = New System.Windows.Forms.Label
        Me.Label185 = New System.Windows.Forms.Label
        Me.txtDSTRecovery = New System.Windows.Forms.TextBox
        Me.txtDSTFlow = New System.Windows.Forms.TextBox
        Me.txtDSTFormation = New System.Windows.Forms.TextBox
        Me.txtDSTCompany = New System.Windows.Forms.TextBox
        Me.txtDSTType = New System.Windows.Forms.TextBox
        Me.Label184 = New System.Windows.Forms.Label
        Me.Label183 = New System.Windows.Forms.Label
        Me.Label182 = New System.Windows.Forms.Label
        Me.Label181 = New System.Windows.Forms.Label
        Me.Label180 = New System.Windows.Forms.Label
        Me.Label179 = New System.Windows.Forms.Label
        Me.Label178 = New System.Windows.Forms.Label
        Me.cmbDSTNo = New System.Windows.Forms.ComboBox
        Me.TabPage13 = New System.Windows.Forms.TabPage
        Me.txtRunCompany = New System.Windows.Forms.TextBox
        Me.UsrRegexControl111 = New usrRegexControl
        Me.UsrRegexControl14 = New usrRegexControl
        Me.txtRunComment = New System.Windows.Forms.TextBox
        Me.txtRunLogSuite = New System.Windows.Forms.TextBox
        Me.Label198 = New System.Windows.Forms.Label
        Me.Label197 = New System.Windows.Forms.Label
        Me.Label196 = New System.Windows.Forms.Label
        Me.Label195 = New System.Windows.Forms.Label
        Me.Label194 = New System.Windows.Forms.Label
        Me.Label193 = New System.Windows.Forms.Label
        Me.Label192 = New System.Windows.Forms.Label
        Me.cmbRunNo = New System.Windows.Forms.ComboBox
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.Label118 = New System.Windows.Forms.Label
        Me.Label119 = New System.Windows.Forms.Label
        Me.Label120 = New System.Windows.Forms.Label
        Me.Label121 = New System.Windows.Forms.Label
        Me.Label122 = New System.Windows.Forms.Label
        Me.Label123 = New System.Windows.Forms.Label
        Me.Label124 = New System.Windows.Forms.Label
        Me.Label125 = New System.Windows.Forms.Label
        Me.Label126 = New System.Windows.Forms.Label
        Me.Label127 = New System.Windows.Forms.Label
        Me.Label128 = New System.Windows.Forms.Label
        Me.Label129 = New System.Windows.Forms.Label
        Me.Label130 = New System.Windows.Forms.Label
        Me.Label131 = New System.Windows.Forms.Label
        Me.Label132 = New System.Windows.Forms.Label
        Me.Label133 = New System.Windows.Forms.Label
        Me.Label134 = New System.Windows.Forms.Label
        Me.Label135 = New System.Windows.Forms.Label
        Me.Label136 = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.TabGPHeader.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.TabPage9.SuspendLayout()
        Me.TabPage10.SuspendLayout()
        Me.TabPage11.SuspendLayout()
        Me.TabPage12.SuspendLayout()
        Me.TabPage13.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabGPHeader
        '
        Me.TabGPHeader.Controls.Add(Me.TabPage1)
        Me.TabGPHeader.Controls.Add(Me.TabPage2)
        Me.TabGPHeader.Controls.Add(Me.TabPage3)
        Me.TabGPHeader.Controls.Add(Me.TabPage4)
        Me.TabGPHeader.Controls.Add(Me.TabPage5)
        Me.TabGPHeader.Controls.Add(Me.TabPage6)
        Me.TabGPHeader.Controls.Add(Me.TabPage7)
        Me.TabGPHeader.Controls.Add(Me.TabPage8)
        Me.TabGPHeader.Controls.Add(Me.TabPage9)
        Me.TabGPHeader.Controls.Add(Me.TabPage10)
        Me.TabGPHeader.Controls.Add(Me.TabPage11)
        Me.TabGPHeader.Controls.Add(Me.TabPage12)
        Me.TabGPHeader.Controls.Add(Me.TabPage13)
        Me.TabGPHeader.Location = New System.Drawing.Point(0, 0)
        Me.TabGPHeader.Multiline = True
        Me.TabGPHeader.Name = "TabGPHeader"
        Me.TabGPHeader.SelectedIndex = 0
        Me.TabGPHeader.Size = New System.Drawing.Size(570, 510)
        Me.TabGPHeader.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.txtBottomLocation)
        Me.TabPage1.Controls.Add(Me.txtSurfaceLocation)
        Me.TabPage1.Controls.Add(Me.Label24)
        Me.TabPage1.Controls.Add(Me.txtCLFileNo)
        Me.TabPage1.Controls.Add(Me.lblBottomHoleHints)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.lblLocationHints)
        Me.TabPage1.Controls.Add(Me.UsrRegexControl8)
        Me.TabPage1.Controls.Add(Me.UsrRegexControl7)
        Me.TabPage1.Controls.Add(Me.UsrRegexControl6)
        Me.TabPage1.Controls.Add(Me.UsrRegexControl5)
        Me.TabPage1.Controls.Add(Me.UsrRegexControl3)
        Me.TabPage1.Controls.Add(Me.UsrRegexControl1)
        Me.TabPage1.Controls.Add(Me.Label27)
        Me.TabPage1.Controls.Add(Me.txtWellComments)
        Me.TabPage1.Controls.Add(Me.Label25)
        Me.TabPage1.Controls.Add(Me.Label23)
        Me.TabPage1.Controls.Add(Me.Label21)
        Me.TabPage1.Controls.Add(Me.Label19)
        Me.TabPage1.Controls.Add(Me.Label18)
        Me.TabPage1.Controls.Add(Me.Label17)
        Me.TabPage1.Controls.Add(Me.Label16)
        Me.TabPage1.Controls.Add(Me.Label15)
        Me.TabPage1.Controls.Add(Me.txtUWI)
        Me.TabPage1.Controls.Add(Me.txtLicense)
        Me.TabPage1.Controls.Add(Me.txtAFE)
        Me.TabPage1.Controls.Add(Me.txtField)
        Me.TabPage1.Controls.Add(Me.Label14)
        Me.TabPage1.Controls.Add(Me.Label13)
        Me.TabPage1.Controls.Add(Me.Label12)
        Me.TabPage1.Controls.Add(Me.Label11)
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.cmbWellType)
        Me.TabPage1.Controls.Add(Me.txtCountry)
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.txtProvince)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.cmbLocation)
        Me.TabPage1.Controls.Add(Me.txtCompany)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.txtWellname)
        Me.TabPage1.Location = New System.Drawing.Point(4, 40)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(562, 466)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Well Information"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'txtBottomLocation
        '
        Me.txtBottomLocation.Location = New System.Drawing.Point(96, 208)
        Me.txtBottomLocation.Name = "txtBottomLocation"
        Me.txtBottomLocation.Size = New System.Drawing.Size(392, 20)
        Me.txtBottomLocation.TabIndex = 80
        Me.txtBottomLocation.Tag = "txtBottomHoleLocation"
        '
        'txtSurfaceLocation
        '
        Me.txtSurfaceLocation.Location = New System.Drawing.Point(96, 144)
        Me.txtSurfaceLocation.Name = "txtSurfaceLocation"
        Me.txtSurfaceLocation.Size = New System.Drawing.Size(392, 20)
        Me.txtSurfaceLocation.TabIndex = 79
        Me.txtSurfaceLocation.Tag = "txtLocation"
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(310, 110)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(80, 20)
        Me.Label24.TabIndex = 78
        Me.Label24.Text = "CL File Number"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtCLFileNo
        '
        Me.txtCLFileNo.Location = New System.Drawing.Point(400, 110)
        Me.txtCLFileNo.Name = "txtCLFileNo"
        Me.txtCLFileNo.Size = New System.Drawing.Size(90, 20)
        Me.txtCLFileNo.TabIndex = 77
        Me.txtCLFileNo.Tag = "txtCLFileNo"
        '
        'lblBottomHoleHints
        '
        Me.lblBottomHoleHints.AutoSize = True
        Me.lblBottomHoleHints.Location = New System.Drawing.Point(100, 180)
        Me.lblBottomHoleHints.Name = "lblBottomHoleHints"
        Me.lblBottomHoleHints.Size = New System.Drawing.Size(0, 13)
        Me.lblBottomHoleHints.TabIndex = 76
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(10, 200)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 30)
        Me.Label5.TabIndex = 75
        Me.Label5.Text = "Bottom hole location"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLocationHints
        '
        Me.lblLocationHints.AutoSize = True
        Me.lblLocationHints.Location = New System.Drawing.Point(100, 120)
        Me.lblLocationHints.Name = "lblLocationHints"
        Me.lblLocationHints.Size = New System.Drawing.Size(0, 13)
        Me.lblLocationHints.TabIndex = 73
        '
        'UsrRegexControl8
        '
        Me.UsrRegexControl8.Location = New System.Drawing.Point(430, 330)
        Me.UsrRegexControl8.Name = "UsrRegexControl8"
        Me.UsrRegexControl8.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl8.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl8.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl8.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl8.TabIndex = 14
        Me.UsrRegexControl8.Tag = "txtRT"
        Me.UsrRegexControl8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl7
        '
        Me.UsrRegexControl7.Location = New System.Drawing.Point(330, 330)
        Me.UsrRegexControl7.Name = "UsrRegexControl7"
        Me.UsrRegexControl7.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl7.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl7.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl7.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl7.TabIndex = 13
        Me.UsrRegexControl7.Tag = "txtGL"
        Me.UsrRegexControl7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl6
        '
        Me.UsrRegexControl6.Location = New System.Drawing.Point(220, 330)
        Me.UsrRegexControl6.Name = "UsrRegexControl6"
        Me.UsrRegexControl6.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl6.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl6.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl6.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl6.TabIndex = 12
        Me.UsrRegexControl6.Tag = "txtKBCSG"
        Me.UsrRegexControl6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl5
        '
        Me.UsrRegexControl5.Location = New System.Drawing.Point(100, 330)
        Me.UsrRegexControl5.Name = "UsrRegexControl5"
        Me.UsrRegexControl5.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl5.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl5.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl5.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl5.TabIndex = 11
        Me.UsrRegexControl5.Tag = "txtKB"
        Me.UsrRegexControl5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl3
        '
        Me.UsrRegexControl3.Location = New System.Drawing.Point(330, 360)
        Me.UsrRegexControl3.Name = "UsrRegexControl3"
        Me.UsrRegexControl3.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl3.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl3.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl3.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl3.TabIndex = 16
        Me.UsrRegexControl3.Tag = "txtTOS_MD"
        Me.UsrRegexControl3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl1
        '
        Me.UsrRegexControl1.Location = New System.Drawing.Point(100, 360)
        Me.UsrRegexControl1.Name = "UsrRegexControl1"
        Me.UsrRegexControl1.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl1.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl1.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl1.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl1.TabIndex = 15
        Me.UsrRegexControl1.Tag = "txtTOD_MD"
        Me.UsrRegexControl1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(30, 390)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(56, 13)
        Me.Label27.TabIndex = 52
        Me.Label27.Text = "Comments"
        '
        'txtWellComments
        '
        Me.txtWellComments.Location = New System.Drawing.Point(100, 390)
        Me.txtWellComments.MaxLength = 256
        Me.txtWellComments.Multiline = True
        Me.txtWellComments.Name = "txtWellComments"
        Me.txtWellComments.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtWellComments.Size = New System.Drawing.Size(390, 60)
        Me.txtWellComments.TabIndex = 19
        Me.txtWellComments.Tag = "txtWellComments"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(400, 360)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(24, 13)
        Me.Label25.TabIndex = 24
        Me.Label25.Text = "MD"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(170, 360)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(24, 13)
        Me.Label23.TabIndex = 22
        Me.Label23.Text = "MD"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(240, 360)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(81, 13)
        Me.Label21.TabIndex = 41
        Me.Label21.Text = "Top of Samples"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(30, 360)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(64, 13)
        Me.Label19.TabIndex = 39
        Me.Label19.Text = "Top of Data"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(400, 330)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(22, 13)
        Me.Label18.TabIndex = 38
        Me.Label18.Text = "RT"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(300, 330)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(27, 13)
        Me.Label17.TabIndex = 37
        Me.Label17.Text = "G.L."
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(170, 330)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(52, 13)
        Me.Label16.TabIndex = 36
        Me.Label16.Text = "K.B.-CSG"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(60, 330)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(27, 13)
        Me.Label15.TabIndex = 35
        Me.Label15.Text = "K.B."
        '
        'txtUWI
        '
        Me.txtUWI.Location = New System.Drawing.Point(370, 300)
        Me.txtUWI.MaxLength = 40
        Me.txtUWI.Name = "txtUWI"
        Me.txtUWI.Size = New System.Drawing.Size(120, 20)
        Me.txtUWI.TabIndex = 10
        Me.txtUWI.Tag = "txtUWI"
        Me.txtUWI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLicense
        '
        Me.txtLicense.Location = New System.Drawing.Point(310, 270)
        Me.txtLicense.MaxLength = 40
        Me.txtLicense.Name = "txtLicense"
        Me.txtLicense.Size = New System.Drawing.Size(180, 20)
        Me.txtLicense.TabIndex = 8
        Me.txtLicense.Tag = "txtLicense"
        Me.txtLicense.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtAFE
        '
        Me.txtAFE.Location = New System.Drawing.Point(100, 300)
        Me.txtAFE.MaxLength = 20
        Me.txtAFE.Name = "txtAFE"
        Me.txtAFE.Size = New System.Drawing.Size(150, 20)
        Me.txtAFE.TabIndex = 9
        Me.txtAFE.Tag = "txtAFE"
        Me.txtAFE.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtField
        '
        Me.txtField.Location = New System.Drawing.Point(100, 270)
        Me.txtField.MaxLength = 30
        Me.txtField.Name = "txtField"
        Me.txtField.Size = New System.Drawing.Size(150, 20)
        Me.txtField.TabIndex = 7
        Me.txtField.Tag = "txtField"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(260, 300)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(108, 13)
        Me.Label14.TabIndex = 26
        Me.Label14.Text = "Unique Well Identifier"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(60, 300)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(27, 13)
        Me.Label13.TabIndex = 25
        Me.Label13.Text = "AFE"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(260, 270)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(45, 13)
        Me.Label12.TabIndex = 24
        Me.Label12.Text = "Licence"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(60, 270)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(29, 13)
        Me.Label11.TabIndex = 23
        Me.Label11.Text = "Field"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(240, 240)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(55, 13)
        Me.Label10.TabIndex = 22
        Me.Label10.Text = "Well Type"
        '
        'cmbWellType
        '
        Me.cmbWellType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.[Append]
        Me.cmbWellType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbWellType.FormattingEnabled = True
        Me.cmbWellType.Items.AddRange(New Object() {"Exploratory", "Development", "Production", "other"})
        Me.cmbWellType.Location = New System.Drawing.Point(300, 240)
        Me.cmbWellType.Name = "cmbWellType"
        Me.cmbWellType.Size = New System.Drawing.Size(190, 21)
        Me.cmbWellType.TabIndex = 6
        Me.cmbWellType.Tag = "cmbWellType"
        '
        'txtCountry
        '
        Me.txtCountry.AutoCompleteCustomSource.AddRange(New String() {"Canada", "United States"})
        Me.txtCountry.Location = New System.Drawing.Point(100, 240)
        Me.txtCountry.MaxLength = 20
        Me.txtCountry.Name = "txtCountry"
        Me.txtCountry.Size = New System.Drawing.Size(120, 20)
        Me.txtCountry.TabIndex = 5
        Me.txtCountry.Tag = "txtCountry"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(50, 240)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(43, 13)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "Country"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(0, 140)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(90, 20)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "Surface Location"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtProvince
        '
        Me.txtProvince.AutoCompleteCustomSource.AddRange(New String() {"British Columbia", "Alberta", "Saskatchewan", "Manitoba", "Ontario", "Quebec", "Prince Edward Island", "New Found Land", "Nova Scotia", "New Brunswick", "Northwest Territory", "Yukon", "Other"})
        Me.txtProvince.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.[Append]
        Me.txtProvince.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtProvince.Location = New System.Drawing.Point(370, 80)
        Me.txtProvince.MaxLength = 40
        Me.txtProvince.Name = "txtProvince"
        Me.txtProvince.Size = New System.Drawing.Size(120, 20)
        Me.txtProvince.TabIndex = 3
        Me.txtProvince.Tag = "txtProvince"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(290, 80)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(70, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "State/County"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(50, 80)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Location"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbLocation
        '
        Me.cmbLocation.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.[Append]
        Me.cmbLocation.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbLocation.FormattingEnabled = True
        Me.cmbLocation.Items.AddRange(New Object() {"BC", "AB", "SK", "MN", "ON", "PQ", "PEI", "NF", "NS", "NB", "NWT", "YU", "USA", "Off Shore", "Other"})
        Me.cmbLocation.Location = New System.Drawing.Point(100, 80)
        Me.cmbLocation.Name = "cmbLocation"
        Me.cmbLocation.Size = New System.Drawing.Size(120, 21)
        Me.cmbLocation.TabIndex = 2
        Me.cmbLocation.Tag = "cmbLocation"
        '
        'txtCompany
        '
        Me.txtCompany.Location = New System.Drawing.Point(100, 20)
        Me.txtCompany.MaxLength = 80
        Me.txtCompany.Name = "txtCompany"
        Me.txtCompany.Size = New System.Drawing.Size(390, 20)
        Me.txtCompany.TabIndex = 0
        Me.txtCompany.Tag = "txtCompany"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(40, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Company"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(40, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Well Name"
        '
        'txtWellname
        '
        Me.txtWellname.Location = New System.Drawing.Point(100, 50)
        Me.txtWellname.MaxLength = 80
        Me.txtWellname.Name = "txtWellname"
        Me.txtWellname.Size = New System.Drawing.Size(390, 20)
        Me.txtWellname.TabIndex = 1
        Me.txtWellname.Tag = "txtWellName"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.UsrRegexControl24)
        Me.TabPage2.Controls.Add(Me.UsrRegexControl23)
        Me.TabPage2.Controls.Add(Me.UsrRegexControl22)
        Me.TabPage2.Controls.Add(Me.UsrRegexControl21)
        Me.TabPage2.Controls.Add(Me.UsrRegexControl20)
        Me.TabPage2.Controls.Add(Me.UsrRegexControl19)
        Me.TabPage2.Controls.Add(Me.UsrRegexControl18)
        Me.TabPage2.Controls.Add(Me.UsrRegexControl17)
        Me.TabPage2.Controls.Add(Me.UsrRegexControl16)
        Me.TabPage2.Controls.Add(Me.UsrRegexControl15)
        Me.TabPage2.Controls.Add(Me.TextBox2)
        Me.TabPage2.Controls.Add(Me.TextBox1)
        Me.TabPage2.Controls.Add(Me.txtBC2)
        Me.TabPage2.Controls.Add(Me.txtBC1)
        Me.TabPage2.Controls.Add(Me.txtWC2)
        Me.TabPage2.Controls.Add(Me.txtWC1)
        Me.TabPage2.Controls.Add(Me.Label46)
        Me.TabPage2.Controls.Add(Me.Label45)
        Me.TabPage2.Controls.Add(Me.Label44)
        Me.TabPage2.Controls.Add(Me.cmbWellStatus)
        Me.TabPage2.Controls.Add(Me.Label43)
        Me.TabPage2.Controls.Add(Me.Label42)
        Me.TabPage2.Controls.Add(Me.Label41)
        Me.TabPage2.Controls.Add(Me.Label40)
        Me.TabPage2.Controls.Add(Me.Label39)
        Me.TabPage2.Controls.Add(Me.cmbAge4)
        Me.TabPage2.Controls.Add(Me.cmbAge3)
        Me.TabPage2.Controls.Add(Me.cmbAge2)
        Me.TabPage2.Controls.Add(Me.txtProdForm3)
        Me.TabPage2.Controls.Add(Me.txtProdForm2)
        Me.TabPage2.Controls.Add(Me.txtProdForm1)
        Me.TabPage2.Controls.Add(Me.txtBottomFormation)
        Me.TabPage2.Controls.Add(Me.cmbAge1)
        Me.TabPage2.Controls.Add(Me.Label38)
        Me.TabPage2.Controls.Add(Me.Label37)
        Me.TabPage2.Controls.Add(Me.Label36)
        Me.TabPage2.Controls.Add(Me.Label35)
        Me.TabPage2.Controls.Add(Me.Label34)
        Me.TabPage2.Controls.Add(Me.Label33)
        Me.TabPage2.Controls.Add(Me.Label32)
        Me.TabPage2.Controls.Add(Me.txtSQ3)
        Me.TabPage2.Controls.Add(Me.Label31)
        Me.TabPage2.Controls.Add(Me.Label30)
        Me.TabPage2.Controls.Add(Me.Label29)
        Me.TabPage2.Controls.Add(Me.Label28)
        Me.TabPage2.Location = New System.Drawing.Point(4, 40)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(562, 466)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Well Info. Cont"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'UsrRegexControl24
        '
        Me.UsrRegexControl24.Location = New System.Drawing.Point(200, 140)
        Me.UsrRegexControl24.Name = "UsrRegexControl24"
        Me.UsrRegexControl24.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl24.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl24.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl24.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl24.TabIndex = 12
        Me.UsrRegexControl24.Tag = "txtTDTVD2"
        Me.UsrRegexControl24.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl23
        '
        Me.UsrRegexControl23.Location = New System.Drawing.Point(110, 140)
        Me.UsrRegexControl23.Name = "UsrRegexControl23"
        Me.UsrRegexControl23.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl23.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl23.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl23.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl23.TabIndex = 11
        Me.UsrRegexControl23.Tag = "txtTDMD2"
        Me.UsrRegexControl23.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl22
        '
        Me.UsrRegexControl22.Location = New System.Drawing.Point(200, 120)
        Me.UsrRegexControl22.Name = "UsrRegexControl22"
        Me.UsrRegexControl22.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl22.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl22.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl22.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl22.TabIndex = 10
        Me.UsrRegexControl22.Tag = "txtTDTVD1"
        Me.UsrRegexControl22.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl21
        '
        Me.UsrRegexControl21.Location = New System.Drawing.Point(110, 120)
        Me.UsrRegexControl21.Name = "UsrRegexControl21"
        Me.UsrRegexControl21.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl21.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl21.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl21.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl21.TabIndex = 9
        Me.UsrRegexControl21.Tag = "txtTDMD1"
        Me.UsrRegexControl21.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl20
        '
        Me.UsrRegexControl20.Location = New System.Drawing.Point(200, 90)
        Me.UsrRegexControl20.Name = "UsrRegexControl20"
        Me.UsrRegexControl20.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl20.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl20.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl20.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl20.TabIndex = 7
        Me.UsrRegexControl20.Tag = "txtSQTo3"
        Me.UsrRegexControl20.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl19
        '
        Me.UsrRegexControl19.Location = New System.Drawing.Point(110, 90)
        Me.UsrRegexControl19.Name = "UsrRegexControl19"
        Me.UsrRegexControl19.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl19.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl19.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl19.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl19.TabIndex = 6
        Me.UsrRegexControl19.Tag = "txtSQFrom3"
        Me.UsrRegexControl19.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl18
        '
        Me.UsrRegexControl18.Location = New System.Drawing.Point(200, 70)
        Me.UsrRegexControl18.Name = "UsrRegexControl18"
        Me.UsrRegexControl18.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl18.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl18.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl18.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl18.TabIndex = 4
        Me.UsrRegexControl18.Tag = "txtSQTo2"
        Me.UsrRegexControl18.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl17
        '
        Me.UsrRegexControl17.Location = New System.Drawing.Point(110, 70)
        Me.UsrRegexControl17.Name = "UsrRegexControl17"
        Me.UsrRegexControl17.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl17.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl17.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl17.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl17.TabIndex = 3
        Me.UsrRegexControl17.Tag = "txtSQFrom2"
        Me.UsrRegexControl17.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl16
        '
        Me.UsrRegexControl16.Location = New System.Drawing.Point(200, 50)
        Me.UsrRegexControl16.Name = "UsrRegexControl16"
        Me.UsrRegexControl16.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl16.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl16.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl16.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl16.TabIndex = 1
        Me.UsrRegexControl16.Tag = "txtSQTo1"
        Me.UsrRegexControl16.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UsrRegexControl15
        '
        Me.UsrRegexControl15.Location = New System.Drawing.Point(110, 50)
        Me.UsrRegexControl15.Name = "UsrRegexControl15"
        Me.UsrRegexControl15.RegEx = "^([-+]?(0|[1-9](\d)*)?)(\.(\d)*)?$"
        Me.UsrRegexControl15.RegExType = usrRegexControl.ExpressionType.FloatingPoint
        Me.UsrRegexControl15.SignalError = System.Drawing.SystemColors.Window
        Me.UsrRegexControl15.Size = New System.Drawing.Size(60, 22)
        Me.UsrRegexControl15.TabIndex = 0
        Me.UsrRegexControl15.Tag = "txtSQFrom1"
        Me.UsrRegexControl15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(280, 70)
        Me.TextBox2.MaxLength = 25
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(160, 20)
        Me.TextBox2.TabIndex = 5
        Me.TextBox2.Tag = "txtSQ2"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(280, 50)
        Me.TextBox1.MaxLength = 25
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(160, 20)
        Me.TextBox1.TabIndex = 2
        Me.TextBox1.Tag = "txtSQ1"
        '
        'txtBC2
        '
        Me.txtBC2.Location = New System.Drawing.Point(110, 380)
        Me.txtBC2.MaxLength = 40
        Me.txtBC2.Name = "txtBC2"
        Me.txtBC2.Size = New System.Drawing.Size(330, 20)
        Me.txtBC2.TabIndex = 25
        Me.txtBC2.Tag = "txtBC2"
        '
        'txtBC1
        '
        Me.txtBC1.Location = New System.Drawing.Point(110, 360)
        Me.txtBC1.MaxLength = 40
        Me.txtBC1.Name = "txtBC1"
        Me.txtBC1.Size = New System.Drawing.Size(330, 20)
        Me.txtBC1.TabIndex = 24
        Me.txtBC1.Tag = "txtBC1"
        '
        'txtWC2
        '
        Me.txtWC2.Location = New System.Drawing.Point(110, 330)
        Me.txtWC2.MaxLength = 40
        Me.txtWC2.Name = "txtWC2"
        Me.txtWC2.Size = New System.Drawing.Size(330, 20)
        Me.txtWC2.TabIndex = 23
        Me.txtWC2.Tag = "txtWC2"
        '
        'txtWC1
        '
        Me.txtWC1.Location = New System.Drawing.Point(110, 310)
        Me.txtWC1.MaxLength = 40
        Me.txtWC1.Name = "txtWC1"
        Me.txtWC1.Size = New System.Drawing.Size(330, 20)
        Me.txtWC1.TabIndex = 22
        Me.txtWC1.Tag = "txtWC1"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(10, 360)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(99, 13)
        Me.Label46.TabIndex = 40
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub

End Class
