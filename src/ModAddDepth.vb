Option Strict On

Imports System

Module ModAddDepth
    'selects the most negative depth in the template to be the new start depth
    'also resets all depth listed in menu to be later than new start depth
    Public Sub NewStartDepth(ByVal MyTracks As clsTrackObject)
        Dim NewTopDepth As Double

        'get current depth parameters
        Dim TopD, StopD, StartDepth, EndDepth As Double
        ' StartDepth holds the track step size here and is only used as the rounding unit
        ' below.
        StartDepth = MyTracks.StepSize
        MyTracks.FindDepthLimits(TopD, StopD)

        'get new start depth to use
        frmNewDepth.IWant = "New start Depth"
        frmNewDepth.ShowDialog()

        ' Cancelling leaves the template unchanged.
        If frmNewDepth.PressedOK = False Then Exit Sub
        NewTopDepth = frmNewDepth.NewDepth
        ' Rounds down to a whole multiple of five steps, and the 0.001 absorbs float error
        ' just under a multiple. Step 0.5 with 123 entered: 123/2.5 = 49.2, Fix gives 49, so
        ' 122.5.
        NewTopDepth = (Fix((NewTopDepth) / (5 * StartDepth) + 0.001)) * 5 * StartDepth

        'check to make new start depth makes sense
        If NewTopDepth >= 0 And NewTopDepth < TopD Then


            ' The span from the new top to the current bottom may not exceed 30000.
            If StopD - NewTopDepth > 30000 Then
                MsgBox("Maximum depth range of " & (30000.0).ToString & " exceeded")
                Exit Sub
            End If

            'do the work here
            MyTracks.MakeMyStartDepth(Fix(NewTopDepth + 0.001))

        Else
            MsgBox("Invalid start depth")
        End If
    End Sub

    'selects the most postive depth in the template to be the new end depth
    'also resets all depth listed in menu to be earlier than new end depth
    Public Sub NewEndDepth(ByVal MyTracks As clsTrackObject)
        Dim TopD, StopD, NewDepth, EndDepth, StartDepth As Double

        'get current depth parameters
        StartDepth = MyTracks.StepSize
        MyTracks.FindDepthLimits(TopD, StopD)

        'get new depth to use
        frmNewDepth.IWant = "New end Depth"
        frmNewDepth.ShowDialog()

        If frmNewDepth.PressedOK = False Then Exit Sub
        NewDepth = frmNewDepth.NewDepth
        ' Rounding is downward, so an entry only slightly below the next multiple can land at
        ' or above StopD and be refused.
        NewDepth = (Fix((NewDepth) / (5 * StartDepth) + 0.001)) * 5 * StartDepth

        'check to make sure its deeper than current end depth
        If NewDepth > StopD Then

            ' Keeps the total span within 30000 measured from the current top.
            If TopD + 30000 < NewDepth Then
                MsgBox("Maximum depth range of " & (30000.0).ToString & " exceeded")
                Exit Sub
            End If

            'do the work here
            MyTracks.MakeMyEndDepth(Fix(NewDepth + 0.001))

        Else
            MsgBox("Invalid end depth")
        End If
    End Sub

    'set the start and end depth of the template to form the depth rows in the menu
    Public Sub InitTemplate(ByVal MyTracks As clsTrackObject)

        'get new depth to use
        Dim StartDepth As Double
        Dim EndDepth As Double
        Dim StepSize As Double = MyTracks.StepSize

        frmEnterDepthRange.DepthItemToEdit = "Initialize Template"
        frmEnterDepthRange.ShowDialog()
        If frmEnterDepthRange.PressedOK = False Then Exit Sub

        ' Fractions are dropped before snapping. A start of 0 is accepted, but the end must be
        ' positive.
        StartDepth = Fix(frmEnterDepthRange.StartDepth)
        EndDepth = Fix(frmEnterDepthRange.StopDepth)

        If StartDepth < 0 Then Exit Sub
        If EndDepth <= 0 Then Exit Sub
        ' With step 0.25 the unit is 1.25. 1003 gives Fix(802.4008) = 802, so 1002.5.
        StartDepth = Fix((StartDepth) / (5 * StepSize) + 0.001) * 5 * StepSize
        EndDepth = Fix((EndDepth) / (5 * StepSize) + 0.001) * 5 * StepSize

        MyTracks.InitTemplate(StartDepth, EndDepth)
    End Sub

    'this allow me to set the start and end depth from the template itself
    Public Sub InitTemplate(ByVal MyTracks As clsTrackObject, ByVal StartDepth As Double, ByVal EndDepth As Double)
        Dim StepSize As Double
        Dim TopDepth As Double
        Dim BottomDepth As Double

        StepSize = MyTracks.StepSize

        ' Same limits and snapping as the dialog version, applied to values supplied by the
        ' caller.
        If StartDepth < 0 Then Exit Sub
        If EndDepth <= 0 Then Exit Sub
        StartDepth = Fix((StartDepth) / (5 * StepSize) + 0.001) * 5 * StepSize
        EndDepth = Fix((EndDepth) / (5 * StepSize) + 0.001) * 5 * StepSize

        MyTracks.InitTemplate(StartDepth, EndDepth)
    End Sub

    'allows the input of azimuth depth range
    Public Sub InputDepthRange(ByRef MinDepth As Double, ByRef MaxDepth As Double)
        frmEnterDepthRange.DepthItemToEdit = "Initialize Template"
        frmEnterDepthRange.ShowDialog()
        ' MinDepth and MaxDepth are ByRef and stay untouched on cancel or any rejected range.
        If frmEnterDepthRange.PressedOK = False Then Exit Sub

        Dim StartDepth As Double = Fix(frmEnterDepthRange.StartDepth)
        Dim EndDepth As Double = Fix(frmEnterDepthRange.StopDepth)

        ' Unlike InitTemplate, these values are not snapped to the step. Equal start and end
        ' and an end of 0 are allowed.
        If StartDepth < 0 Then Exit Sub
        If EndDepth < 0 Then Exit Sub
        If EndDepth < StartDepth Then Exit Sub

        MinDepth = StartDepth
        MaxDepth = EndDepth
    End Sub

End Module
