''' <summary>
''' File > New: the template to start from, the new project's file, the depth range and step,
''' and the plot scale and units for the new well's header. Closing a modal form does not
''' dispose it, so the values stay readable after ShowDialog and are offered again next time.
''' </summary>
Public Class frmGetTemplate
    Private m_PressedOK As Boolean
    Private m_StartDepth As Double
    Private m_EndDepth As Double
    Private m_StepSize As Double
    Private m_Scale As Double
    Private m_Error As String

    Public ReadOnly Property PressedOK() As Boolean
        Get
            Return m_PressedOK
        End Get
    End Property

    ''' <summary>
    ''' Full path of the .TGP file the new well is built from.
    ''' </summary>
    Public ReadOnly Property Template() As String
        Get
            Return txtTemplate.Text.Trim
        End Get
    End Property

    ''' <summary>
    ''' The new well's file; its extension (.bin, .zip or .enc) picks the format SaveWell writes.
    ''' </summary>
    Public ReadOnly Property ProjectFileName() As String
        Get
            Return txtProjectFile.Text.Trim
        End Get
    End Property

    Public ReadOnly Property StartDepth() As Double
        Get
            Return m_StartDepth
        End Get
    End Property

    Public ReadOnly Property EndDepth() As Double
        Get
            Return m_EndDepth
        End Get
    End Property

    ''' <summary>
    ''' Depth between two rows of the log (hdrWellStepSize); numeric curves hold ten values a step.
    ''' </summary>
    Public ReadOnly Property PlotStepSize() As Double
        Get
            Return m_StepSize
        End Get
    End Property

    ''' <summary>
    ''' The n of a 1:n plot scale (hdrWellScale), the default print scale of the well.
    ''' </summary>
    Public ReadOnly Property PlotScale() As Double
        Get
            Return m_Scale
        End Get
    End Property

    ''' <summary>
    ''' Depth unit (hdrUnit): "meter" or "feet", as LoadData and the headers compare it.
    ''' </summary>
    Public ReadOnly Property PlotUnits() As String
        Get
            Return cmbUnits.Text
        End Get
    End Property

    ''' <summary>
    ''' Unit of hole and casing sizes (hdrSubUnit): "mm" or "inch".
    ''' </summary>
    Public ReadOnly Property PlotSubUnit() As String
        Get
            Return cmbSubUnit.Text
        End Get
    End Property

    Private Sub frmGetTemplate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The print defaults (PrintingSetupOK): 1:240 and meter.
        cmbScales.SelectedIndex = 2
        cmbUnits.SelectedIndex = 0
        cmbSubUnit.SelectedIndex = 0
        dlgOpenTemplate.InitialDirectory = My.Application.Info.DirectoryPath & "\Templates"
        dlgSaveProject.InitialDirectory = My.Application.Info.DirectoryPath
    End Sub

    Private Sub btnBrowseTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseTemplate.Click
        If dlgOpenTemplate.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtTemplate.Text = dlgOpenTemplate.FileName
        End If
    End Sub

    Private Sub btnBrowseProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseProject.Click
        If dlgSaveProject.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtProjectFile.Text = dlgSaveProject.FileName
        End If
    End Sub

    ''' <summary>
    ''' A rejected OK leaves PressedOK as it was.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If ValidData() Then
            m_PressedOK = True
            Me.Close()
        Else
            MsgBox(m_Error)
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_PressedOK = False
        Me.Close()
    End Sub

    Private Function ValidData() As Boolean
        If Not My.Computer.FileSystem.FileExists(Template) Then Return Refuse(txtTemplate, "Please select a template file.")
        Dim Extension As String = UCase(ProjectFileName)
        If Not (Extension.EndsWith(".BIN") Or Extension.EndsWith(".ZIP") Or Extension.EndsWith(".ENC")) Then
            Return Refuse(txtProjectFile, "The project file must be a .bin, .zip or .enc file.")
        End If
        If Not IsNumeric(txtStartDepth.Text) Then Return Refuse(txtStartDepth, "Start depth must be a number.")
        If Not IsNumeric(txtEndDepth.Text) Then Return Refuse(txtEndDepth, "End depth must be a number.")
        If Not IsNumeric(txtStepSize.Text) Then Return Refuse(txtStepSize, "Step size must be a number.")

        m_StartDepth = CDbl(txtStartDepth.Text)
        m_EndDepth = CDbl(txtEndDepth.Text)
        m_StepSize = CDbl(txtStepSize.Text)
        ' Drops the "1:" prefix, so "1:240" gives 240.
        m_Scale = CDbl(cmbScales.Text.Substring(2))

        ' FileNew goes on only with 0 <= start < end.
        If m_StartDepth < 0 Then Return Refuse(txtStartDepth, "Depth must be positive")
        If m_StartDepth >= m_EndDepth Then Return Refuse(txtEndDepth, "Start depth must be less than end depth")
        If m_StepSize <= 0 Then Return Refuse(txtStepSize, "Step size must be more than 0")
        Return True
    End Function

    ''' <summary>
    ''' Keeps the message for btnOK and puts the cursor in the box to correct; always False.
    ''' </summary>
    Private Function Refuse(ByVal Box As TextBox, ByVal Message As String) As Boolean
        m_Error = Message
        Box.Focus()
        Return False
    End Function
End Class
