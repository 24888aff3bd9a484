''' <summary>
''' Dialog that gathers print settings for a track log and hands them back to the caller through
''' read-only properties. The caller assigns TrackToPrint first, which reads the track's depth
''' range, fills the depth boxes and loads both logo lists. It then shows the form and reads the
''' properties after the form closes. PressedPrint tells whether Print or the other button closed
''' it. StartDepth, EndDepth and PrintScale reflect the user's input only after the Print handler
''' has run InitData.
''' </summary>
Public Class frmPrintOptions

    ''' <summary>
    ''' Set to True only by the Print button and to False by Button1, so a caller can tell a
    ''' confirmed print from a dismissal.
    ''' </summary>
    Private m_PressedPrint As Boolean
    Private m_MaxDepth As Double
    Private m_MinDepth As Double
    Private m_AllTracks As clsTrackObject
    ''' <summary>
    ''' Depth bounds taken from the track in InitScreen; InitData clamps the typed depths to them.
    ''' </summary>
    Private m_LimitLow As Double
    Private m_LimitHigh As Double
    Private m_Scale As Double
    Private ApplicationDirectory As String = My.Application.Info.DirectoryPath
    Private TypeOfHeader As clsTypePrintedHeader

    Public ReadOnly Property LogType() As Integer
        Get
            If RadNarrow.Checked Then Return enuLogType.Narrow
            If RadWide.Checked Then Return enuLogType.Narrow
            If RadRatioPlot.Checked Then Return enuLogType.GPMRatioPlot
        End Get
    End Property

    Public ReadOnly Property CreateTIFF() As Boolean
        Get
            Return chkCreateTiff.Checked
        End Get
    End Property

    ''' <summary>
    ''' Falls back to 1 for blank, non-numeric, zero or negative text, so "abc" and "-2" both give
    ''' 1, while "3" gives 3.
    ''' </summary>
    Public ReadOnly Property Copies() As Integer
        Get
            If txtCopies.Text.Trim() = "" Then Return 1
            If IsNumeric(txtCopies.Text) Then
                Dim Cop As Integer
                Cop = txtCopies.Text
                If Cop <= 0 Then Return 1
                Return Cop
            Else
                Return 1
            End If
        End Get
    End Property

    Public ReadOnly Property AppendAllCores() As Boolean
        Get
            Return chkAppendCores.Checked
        End Get
    End Property

    ''' <summary>
    ''' Returns a new header object on every read, choosing by the checked radio button; with none
    ''' checked it falls back to the narrow header.
    ''' </summary>
    Public ReadOnly Property HeaderType() As clsTypePrintedHeader
        Get
            If RadNarrow.Checked Then Return New clsPrintNarrowHeader()
            If RadWide.Checked Then Return New clsPrintWideHeader()
            If RadRatioPlot.Checked Then Return New clsPrintGPMRatioHeader
            Return New clsPrintNarrowHeader()
        End Get
    End Property

    Public ReadOnly Property FitToPageWidth() As Boolean
        Get
            Return chkFitWidth.Checked
        End Get
    End Property

    Public ReadOnly Property ContractorLogo() As String
        Get
            Return CmbContractorLogo.Text
        End Get
    End Property

    Public ReadOnly Property ClientLogo() As String
        Get
            Return CmbClientLogos.Text
        End Get
    End Property


    ''' <summary>
    ''' The setter only writes the combo text, for example 240 becomes "1:240"; the getter returns
    ''' m_Scale, which changes only when InitData parses that text on Print.
    ''' </summary>
    Public Property PrintScale() As Double
        Get
            Return m_Scale
        End Get
        Set(ByVal Value As Double)
            cmbScales.Text = "1:" & Value.ToString.Trim

        End Set
    End Property

    ''' <summary>
    ''' Assigning a track also resets the depth limits, depth boxes and logo lists, so it must
    ''' happen before the form is shown.
    ''' </summary>
    Public WriteOnly Property TrackToPrint() As clsTrackObject
        Set(ByVal Value As clsTrackObject)
            m_AllTracks = Value
            InitScreen()
        End Set
    End Property
    Public ReadOnly Property StartDepth() As Double
        Get
            Return m_MinDepth
        End Get
    End Property
    Public ReadOnly Property EndDepth() As Double
        Get
            Return m_MaxDepth
        End Get
    End Property

    Public ReadOnly Property PressedPrint() As Boolean
        Get
            Return m_PressedPrint
        End Get
    End Property

    Public ReadOnly Property PrintHeader() As Boolean
        Get
            Return chkHeader.Checked
        End Get
    End Property


    Public ReadOnly Property PrintLog() As Boolean
        Get
            Return chkLog.Checked
        End Get
    End Property

    Private Sub InitScreen()
        ' The limits found here become m_LimitLow and m_LimitHigh, the clamp bounds used later by
        ' InitData.
        m_AllTracks.FindDepthLimits(m_MinDepth, m_MaxDepth)
        m_LimitLow = m_MinDepth
        m_LimitHigh = m_MaxDepth
        txtStartDepth.Text = Format(m_MinDepth, "####0.00")
        txtEndDepth.Text = Format(m_MaxDepth, "####0.00")
        InitClientLogos()
        InitContractorLogos()

    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        InitData()
        m_PressedPrint = True
        ' Closing a ShowDialog form keeps it and its values alive for the caller to read.
        Me.Close()
    End Sub

    Private Sub InitData()
        ' Text that is not numeric becomes -999.25, which the clamping below then pulls inside the
        ' track limits.
        If IsNumeric(txtStartDepth.Text) Then
            m_MinDepth = CDbl(txtStartDepth.Text)
        Else
            m_MinDepth = -999.25
        End If
        If IsNumeric(txtEndDepth.Text) Then
            m_MaxDepth = CDbl(txtEndDepth.Text)
        Else
            m_MaxDepth = -999.25
        End If
        ' Example with limits 100 to 500: a start of 50 becomes 100 and a start of 600 becomes
        ' 499; an end of 20, or a non-numeric end, becomes 101.
        If m_MinDepth < m_LimitLow Then m_MinDepth = m_LimitLow
        If m_MinDepth > m_LimitHigh Then m_MinDepth = m_LimitHigh - 1
        If m_MaxDepth > m_LimitHigh Then m_MaxDepth = m_LimitHigh
        If m_MaxDepth < m_LimitLow Then m_MaxDepth = m_LimitLow + 1
        ' Swapping keeps the start no deeper than the end when the user typed them in reverse
        ' order.
        If m_MinDepth > m_MaxDepth Then
            Dim Temp As Double
            Temp = m_MinDepth
            m_MinDepth = m_MaxDepth
            m_MaxDepth = Temp
        End If
        ' A blank scale defaults to 240.
        If cmbScales.Text.Trim = "" Then
            m_Scale = 240
        Else
            ' Drops the "1:" prefix when present, so "1:240" gives 240.
            Dim ScaleText As String = cmbScales.Text.Trim
            If ScaleText.StartsWith("1:") Then ScaleText = ScaleText.Substring(2)
            m_Scale = CDbl(ScaleText)
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Closing through this button leaves the depth and scale fields as they were, since
        ' InitData does not run.
        m_PressedPrint = False
        Me.Close()
    End Sub


    Private Sub InitClientLogos()
        Dim Name As String
        Dim file As String

        Dim TestDir As String = ApplicationDirectory & "\ClientLogos\"
        CmbClientLogos.Items.Clear()
        ' "None" is always the first entry, so a caller can get "None" back from ClientLogo
        ' instead of a file name.
        CmbClientLogos.Items.Add("None")

        For Each file In My.Computer.FileSystem.GetFiles(TestDir)
            ' Only the file name without its folder is listed, so ClientLogo returns just that
            ' name, relative to the ClientLogos folder.
            Name = My.Computer.FileSystem.GetName(file)
            CmbClientLogos.Items.Add(Name)
        Next


    End Sub
    Private Sub InitContractorLogos()
        Dim Name As String

        Dim file As String
        Dim TestDir As String = ApplicationDirectory & "\Contractor\"
        CmbContractorLogo.Items.Clear()
        ' This list works like the client list but reads the Contractor folder under the
        ' application directory, and its first entry is also "None".
        CmbContractorLogo.Items.Add("None")

        For Each file In My.Computer.FileSystem.GetFiles(TestDir)
            Name = My.Computer.FileSystem.GetName(file)
            CmbContractorLogo.Items.Add(Name)
        Next

    End Sub

End Class
