''' <summary>
''' Builds a log as Edit > Layout does (frmTreeView.AddDummyTrack, frmTrackProperties.UpdateTrackItem,
''' frmTreeView.InitDataCurve), with a depth, a lithology, a text, a linear and a log track.
''' </summary>
Friend Module TestWell
    ''' <summary>
    ''' Tracks sit side by side from 0.25 in, each starting where the last one ends: depth 1,
    ''' lithology 2.5, description 2, GAS 2 and ROP 2 in wide, so GAS spans 5.75 to 7.75 and ROP
    ''' 7.75 to 9.75. StepSize goes on the track object first because AddTrack copies it into each
    ''' track.
    ''' </summary>
    Public Function Build(ByVal StartDepth As Double, ByVal EndDepth As Double, Optional ByVal StepSize As Double = 1) As clsTrackObject
        Dim Tracks As New clsTrackObject
        Tracks.StepSize = StepSize
        Dim Left As Double = 0.25
        ' Left is passed ByRef and moved on by each AddTrack call, so the order of these calls
        ' fixes where each track sits.
        AddCurve(AddTrack(Tracks, "Depth", New clsDrawDepthColumn, 1, 10, Left), "Depth Data", New clsDepthData, StartDepth, EndDepth, 1)
        AddCurve(AddTrack(Tracks, "Lithology", New clsDrawLitho, 2.5, 10, Left), "Lithology", New clsLithoData, StartDepth, EndDepth, 1)
        AddTrack(Tracks, "Description", New clsDrawTextColumn, 2, 10, Left)
        AddNumericCurve(AddTrack(Tracks, "Gas", New clsDrawLinear, 2, 10, Left), "GAS", 0, 100, StartDepth, EndDepth)
        AddNumericCurve(AddTrack(Tracks, "ROP", New clsDrawLog, 2, 2, Left), "ROP", 1, 100, StartDepth, EndDepth)
        ' Form1.UpdateScreen keeps its render settings beside the tracks.
        Tracks.Item("Rndr_startdepth") = StartDepth
        Tracks.Item("Rndr_stopdepth") = EndDepth
        Tracks.Item("Rndr_Scale") = 100
        Return Tracks
    End Function

    ''' <summary>
    ''' GetNewTrackKey supplies both the TrackKey value and the key the track is stored under. Left
    ''' is taken as the track's left edge and then moved past it; for example 0.25 with Width 1
    ''' leaves 1.25 for the next track.
    ''' </summary>
    Public Function AddTrack(ByVal Tracks As clsTrackObject, ByVal Name As String, ByVal Grid As IDraw, ByVal Width As Double, ByVal UnitWidth As Double, ByRef Left As Double) As clsTrackItem
        Dim Track As New clsTrackItem(Grid)
        Track.Add("Width", Width)
        Track.Add("Height", 3.0)
        Track.Add("UnitWidth", UnitWidth)
        Track.Add("UnitHeight", 0.25)
        Track.Add("TrackID", Name)
        Track.Add("TrackKey", Tracks.GetNewTrackKey)
        Track.Add("Left", Left)
        Track.StepSize = Tracks.StepSize
        Left += Width
        Tracks.Add(Track.Item("TrackKey"), Track)
        Return Track
    End Function

    ''' <summary>
    ''' DataFill puts NullData at every Inc from StartDepth to EndDepth, so every depth row exists
    ''' before a test writes to it; the curve is then stored on its track under its new data key.
    ''' </summary>
    Public Function AddCurve(ByVal Track As clsTrackItem, ByVal Name As String, ByVal NullData As Object, ByVal StartDepth As Double, ByVal EndDepth As Double, ByVal Inc As Double) As clsDataCurve
        Dim Curve As New clsDataCurve
        Curve.DataKey = Track.GetNewDataKey
        Curve.DataName = Name
        Curve.Track = Track
        Curve.NullData = NullData
        Curve.DataFill(StartDepth, EndDepth, Inc, NullData)
        Track.Item(Curve.DataKey) = Curve
        Return Curve
    End Function

    ''' <summary>
    ''' The single scale band covers the whole built range, and -999.25 is the null value. Values
    ''' are kept every tenth of a step, which is every 0.1 ft for the default step of 1, the same
    ''' spacing that RenderTests' Fill writes.
    ''' </summary>
    Public Function AddNumericCurve(ByVal Track As clsTrackItem, ByVal Name As String, ByVal ScaleLow As Double, ByVal ScaleHigh As Double, ByVal StartDepth As Double, ByVal EndDepth As Double) As clsDataCurve
        Dim Curve As New clsDataCurve
        Curve.Scales = New clsScaleObject
        Curve.CurveAttributes = New clsAttributes
        Curve.Scaling = New clsCalcLinear
        Dim Band As New clsScaleItem
        Band.FromDepth = StartDepth
        Band.ToDepth = EndDepth
        Band.ScaleLow = ScaleLow
        Band.ScaleHigh = ScaleHigh
        Curve.Scales.Add("", Band)
        Curve.CurveAttributes.Item("Label") = Name
        Curve.DataKey = Track.GetNewDataKey
        Curve.DataName = Name
        Curve.Track = Track
        Curve.NullData = -999.25
        Curve.DataFill(StartDepth, EndDepth, 0.1 * Track.StepSize, -999.25)
        Track.Item(Curve.DataKey) = Curve
        Return Curve
    End Function

    ''' <summary>
    ''' The curve named Name anywhere in the log.
    ''' </summary>
    Public Function Curve(ByVal Tracks As clsTrackObject, ByVal Name As String) As clsDataCurve
        ' Returns the first curve with that name across all tracks, skipping empty entries, and
        ' returns Nothing when no curve has the name.
        For Each c As clsDataCurve In Tracks.AllDataCurves
            If c IsNot Nothing AndAlso c.DataName = Name Then Return c
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' A timer that answers the modal form on screen as a user would: a message box is read into
    ''' Shown and closed, any other form is handed to Answer.
    ''' </summary>
    Public Function DialogAnswerer(ByVal Shown As List(Of String), ByVal Answer As Action(Of Form)) As Timer
        ' On each 50 ms tick only the first visible modal form is handled, so stacked dialogs are
        ' answered one per tick. The caller starts the timer before the call that opens the dialog
        ' and disposes of it afterwards.
        Dim Driver As New Timer With {.Interval = 50}
        AddHandler Driver.Tick, Sub()
                                    For Each f As Form In Application.OpenForms
                                        If f.Visible AndAlso f.Modal Then
                                            If f.GetType.Name = "MessageBoxForm" Then
                                                ' The text is read through reflection from the
                                                ' private msgbox_text field of Mono's
                                                ' MessageBoxForm, so this works only where that form
                                                ' type and field exist.
                                                Shown.Add(CStr(f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                                                f.Close()
                                            Else
                                                Answer(f)
                                            End If
                                            Exit For
                                        End If
                                    Next
                                End Sub
        Return Driver
    End Function
End Module
