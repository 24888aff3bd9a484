''' <summary>
''' Lets the user pick which numeric data curves to export and how many points go on each line.
''' Setting AllTracks fills the checked list from the track object's curves, and so does an Update
''' event from the attached updater. Next copies the checked curves into SelectedCurves and closes
''' the form. Cancel closes it with PressedNext false. Both buttons drop the updater first, so later
''' Update events no longer touch the form. The caller reads PressedNext, SelectedCurves and
''' PointsPerLine after the form closes.
''' </summary>
Public Class frmExportWizardPage2

    Private m_SelectedCurves() As clsDataCurve
    Private m_PressedNext As Boolean
    Private m_AllTracks As clsTrackObject
    Private m_PointsPerLine As Integer

    Private WithEvents MyUpdater As clsMessages

    Public ReadOnly Property PointsPerLine() As Integer
        Get
            ' If no resolution was ever picked, the field is still 0, so the first read stores 1
            ' and returns it.
            If m_PointsPerLine <= 0 Then
                 m_PointsPerLine = 1
            End If
            Return m_PointsPerLine
        End Get
    End Property

    Public ReadOnly Property PressedNext() As Boolean
        Get
            Return m_PressedNext
        End Get
    End Property

    Public ReadOnly Property SelectedCurves() As clsDataCurve()
        Get
            Return m_SelectedCurves
        End Get
    End Property

    Public WriteOnly Property AllTracks() As clsTrackObject
        Set(ByVal value As clsTrackObject)
            m_AllTracks = value
            InitGui()
        End Set
    End Property

    Public Property Updater() As clsMessages
        Get
            Return MyUpdater
        End Get
        Set(ByVal value As clsMessages)
            MyUpdater = value
        End Set
    End Property

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        MyUpdater = Nothing
        m_PressedNext = False
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim nNumItems As Integer
        Dim nCurrItem As Integer
        ' With nothing checked, the form stays open and PressedNext stays false.
        If chkCurvesToExport.CheckedItems.Count = 0 Then
            m_PressedNext = False
            Exit Sub
        End If
        nNumItems = chkCurvesToExport.CheckedItems.Count - 1
        ReDim m_SelectedCurves(nNumItems)
        For nCurrItem = 0 To nNumItems
            m_SelectedCurves(nCurrItem) = DirectCast(chkCurvesToExport.CheckedItems(nCurrItem), clsDataCurve)
        Next nCurrItem
        MyUpdater = Nothing
        m_PressedNext = True
        Me.Close()
    End Sub

    Private Sub InitGui()
        Dim CurrCurve() As clsDataCurve
        Dim nInc As Integer

        CurrCurve = m_AllTracks.AllDataCurves
        chkCurvesToExport.Items.Clear()
        ' The items stay clsDataCurve objects and are only shown by their DataName, which lets
        ' Button1 cast them straight back.
        chkCurvesToExport.DisplayMember = "DataName"
        ' The curve array is read up to its first Nothing entry, and curves that are not numeric
        ' are skipped.
        Do While Not (CurrCurve(nInc) Is Nothing)
            If CurrCurve(nInc).IsDataNumeric Then
                chkCurvesToExport.Items.Add(CurrCurve(nInc))
            End If
            nInc = nInc + 1
        Loop
    End Sub

    Private Sub cmbResolution_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbResolution.SelectedIndexChanged
        ' Index 2 gives 5 points per line. Any other index, such as -1 after the selection is
        ' cleared, gives 1.
        Select Case cmbResolution.SelectedIndex
            Case 0
                m_PointsPerLine = 1
            Case 1
                m_PointsPerLine = 2
            Case 2
                m_PointsPerLine = 5
            Case 3
                m_PointsPerLine = 10
            Case Else
                m_PointsPerLine = 1
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilding clears the list, so any ticks the user had set are lost.
    ''' </summary>
    Private Sub MyUpdater_Update(ByVal Tracks As clsTrackObject) Handles MyUpdater.Update
        m_AllTracks = Tracks
        InitGui()
    End Sub
End Class
