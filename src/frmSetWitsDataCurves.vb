Public Class frmSetWitsDataCurves
    Private m_Tracks As clsTrackObject
    Private m_PressedOK As Boolean
    Private m_ROPData As clsDataCurve
    Private m_GASData As clsDataCurve

    Public Property Tracks() As clsTrackObject
        Get
            Return m_Tracks
        End Get
        Set(ByVal value As clsTrackObject)
            m_Tracks = value
            InitGui()
        End Set
    End Property

    Public ReadOnly Property PressedOK() As Boolean
        Get
            Return m_PressedOK
        End Get
    End Property

    Public ReadOnly Property ROPData() As clsDataCurve
        Get
            Return m_ROPData
        End Get
    End Property

    Public ReadOnly Property GASData() As clsDataCurve
        Get
            Return m_GASData
        End Get
    End Property

    ''' <summary>
    ''' An empty combo text, for example when no ports were found, falls back to "COM1". Typed text
    ''' is returned as entered.
    ''' </summary>
    Public ReadOnly Property SerialPortName() As String
        Get
            Dim tmpText As String = cmbSerialPorts.Text
            If (tmpText = "") Then
                Return "COM1"
            End If
            Return cmbSerialPorts.Text
        End Get
    End Property

    Private Sub InitGui()
        Dim tmpData As clsDataCurve
        Dim PortName As String

        ' Both curve boxes get the same numeric curves in the same order, so equal indexes mean
        ' the same curve.
        Dim AllDataCurves As clsDataCurve() = m_Tracks.AllDataCurves()
        cmbSelectGasCurve.Items.Clear()
        cmbSelectGasCurve.DisplayMember = "DataName"
        cmbSelectROPCurve.Items.Clear()
        cmbSelectROPCurve.DisplayMember = "DataName"
        cmbSerialPorts.Items.Clear()
        For Each tmpData In AllDataCurves
            If ((Not tmpData Is Nothing) AndAlso tmpData.IsDataNumeric) Then
                cmbSelectGasCurve.Items.Add(tmpData)
                cmbSelectROPCurve.Items.Add(tmpData)
            End If
        Next
        For Each PortName In My.Computer.Ports.SerialPortNames
            cmbSerialPorts.Items.Add(PortName.Trim)
        Next
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_PressedOK = False
        Me.DialogResult = DialogResult.Cancel ' not Hide: Mono re-enables the main form only when a dialog closes
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        m_PressedOK = True
        ' This rejects a missing pick in either box as well as the same curve in both. For
        ' example, ROP index 2 with Gas index 2 fails, and so does -1 with -1.
        If ((Not (cmbSelectGasCurve.SelectedIndex = cmbSelectROPCurve.SelectedIndex)) And _
        (cmbSelectGasCurve.SelectedIndex >= 0) And (cmbSelectROPCurve.SelectedIndex >= 0)) Then
            ' ROPData and GASData change only here. Cancel or a rejected OK leaves the earlier
            ' values.
            m_ROPData = cmbSelectROPCurve.SelectedItem
            m_GASData = cmbSelectGasCurve.SelectedItem
            Me.DialogResult = DialogResult.OK
        Else
            ' PressedOK goes back to False and the form stays open for another try.
            m_PressedOK = False
            MsgBox("ROP and Gas should be different.")
        End If
    End Sub
End Class
