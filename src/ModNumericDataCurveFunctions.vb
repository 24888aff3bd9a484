Module ModNumericDataCurveFunctions
    Public Sub InterpolateData(ByRef Curve As clsDataCurve, ByVal StepSize As Double)
        '***************************************************************************
        'Purpose:
        'This routine interpolates the data in a single curve at small depth intervals.
        'This may become necessary when data is recorded at such intervals that curves
        'breaks are introduced when printed. Curve data is updated under calling routines.
        'Assumptions:
        '    -Curve data are saved in an array where each index represents depth
        'Inputs:
        '       Curve    - data to be interpolated
        '       StepSize     -   step size in feet to calculate TVD
        'Returns:
        '       -Interpolated data
        '   4/02/1997
        '   Updated without TVD: Aug 2006
        '***************************************************************************

        ' May be set smaller for greater resolution
        Dim MinStep As Double = StepSize * 0.1
        Dim PosLast As Double
        Dim DepthFirst As Double, DepthLast As Double
        Dim NextDepth1 As Double
        Dim NextDepth2 As Double
        Dim ValAtDepth1 As Double, ValAtDepth2 As Double
        Dim Slope As Double
        Dim i As Double
        Dim DepthRound As Double

        Curve.FindDepthLimits(DepthFirst, DepthLast)
        PosLast = DepthLast
        Do
            ' Find first point depth and value
            ValAtDepth1 = -999.25 'Invalid value
            ' This probes every tenth of StepSize. A point counts as data when it is above -999,
            ' so -999.25 is a gap.
            For NextDepth1 = PosLast To DepthFirst Step MinStep
                If Curve.ContainsDepth(NextDepth1) Then
                    If CDbl(Curve(NextDepth1)) > -999 Then
                        ValAtDepth1 = CDbl(Curve(NextDepth1))
                        PosLast = NextDepth1
                        Exit For
                    End If
                End If
            Next

            ' -999.25 stands for "not found", so the outer loop ends when no further valid point
            ' exists.
            If ValAtDepth1 = -999.25 Then Exit Do ' No more data

            ' Now find the next non -999.25 value
            ValAtDepth2 = -999.25 'Invalid value
            For NextDepth2 = PosLast + MinStep To DepthFirst Step MinStep
                If Curve.ContainsDepth(NextDepth2) Then
                    If CDbl(Curve(NextDepth2)) > -999 Then
                        ValAtDepth2 = CDbl(Curve(NextDepth2))
                        Exit For
                    End If
                End If
            Next

            If ValAtDepth2 = -999.25 Then Exit Do ' No more data
            ' The loop ends instead of interpolating when the second point is not past the first.
            If NextDepth2 < PosLast Then Exit Do ' terminate loop
            ' This is a linear fill between the two points. Values 10 at depth 100 and 20 at 102
            ' give a slope of 5, so depth 101 gets 15.
            Slope = (ValAtDepth2 - ValAtDepth1) / (NextDepth2 - PosLast)

            ' This walks in MinStep steps, the spacing of a numeric curve's points, and snaps each
            ' depth down to a multiple of MinStep. The 0.001 absorbs float error, so with MinStep
            ' 0.1, i = 2.4999 maps to 2.5, not 2.4.
            For i = PosLast To NextDepth2 Step MinStep
                ' Round to lower step size
                DepthRound = Fix(i / MinStep + 0.001) * MinStep
                ' Only existing entries are replaced; no depths are added.
                If Curve.ContainsDepth(DepthRound) Then Curve(DepthRound) = _
                (DepthRound - PosLast) * Slope + ValAtDepth1
            Next

            PosLast = NextDepth2
        Loop

    End Sub

    Public Sub CreateTVDLog(ByRef Curves() As clsDataCurve, ByRef TVDCurve As clsDataCurve, _
            ByVal StepSize As Double)
        '***************************************************************************
        'Purpose: This routine takes a log and converts it to a TVD Log.
        'Inputs:
        '    Curves()    -   array of curves to move to TVD
        '    TVDCurve    -   Curve that has values for TVD
        'Modifies:
        '   Data stored in moves curves off tracks into TVD position
        'Dependencies
        '   Requires an array of Depths of size dimTVDDataSize to be defined
        '   in GenMod iand data imported prior to this routine - PROBLEMS!!!
        'PROBLEMS
        'Not 100% accurate: 10-21-1998 and 3-17-1998 I think (
        'misinterpreted the rounding algoritm.
        'Output is not exact and no longer printed to file.
        'HISTORY:
        '   4/02/1997
        '    Enhanced: 10-21-1998 and 3-17-1998 I think (
        'misinterpreted the rounding algoritm.
        '   Updated without TVD: Aug 2006
        '***************************************************************************
        Dim DepthTVD, IntTVD, DepthAtTVD As Double
        Dim Depth As Double
        Dim TVD As Double
        Dim Slope As Double
        Dim DepthMin As Double, DepthMax As Double
        Dim Curve As clsDataCurve

        TVDCurve.FindDepthLimits(DepthMax, DepthMin)

        For Depth = DepthMin To DepthMax Step StepSize
            ' for each depth in the TVD log
            TVD = -9999
            ' There are ten probes, from Depth to Depth + 0.9 * StepSize. The largest value wins,
            ' with the depth of its probe, and -9999 remains when no probe holds a value.
            For DepthTVD = Depth To (Depth + 0.9 * StepSize) Step 0.1 * StepSize
                If TVDCurve.ContainsDepth(DepthTVD) Then
                    If CDbl(TVDCurve(DepthTVD)) > TVD Then
                        TVD = CDbl(TVDCurve(DepthTVD))
                        DepthAtTVD = DepthTVD
                    End If
                End If
            Next

            ' if TVD is in range
            Select Case TVD
                ' A TVD within the curve's depth limits shifts the other curves. Below DepthMin,
                ' including -9999, their range is erased. Above DepthMax nothing changes.
                Case DepthMin To DepthMax
                    ' The shift is TVD - MD at the probe that held the TVD, rounded to whole steps:
                    ' Fix truncates toward zero, so a TVD 3 below MD (entered one value a row, or
                    ' every tenth of a step) gives Fix(-3.5) = -3, and TVD equal to MD gives 0.
                    IntTVD = Fix(TVD - DepthAtTVD - 0.5 * StepSize)
                    If TVD > 0.0 Then
                        For Each Curve In Curves
                            If Not Curve Is Nothing Then
                                ' The TVD curve itself is matched by DataName and is never shifted
                                ' by its own values.
                                If Curve.DataName <> TVDCurve.DataName Then
                                    ' set the Curve DataCurve array between the new limits shifted
                                    Curve.MoveData(Depth, Depth + 0.9 * StepSize, StepSize, IntTVD)
                                End If
                            End If
                        Next
                    End If

                Case Is < DepthMin
                    ' or empty the tvd range of the other DataCurves
                    For Each Curve In Curves
                        If Not Curve Is Nothing Then
                            If Curve.DataName <> TVDCurve.DataName Then
                                Curve.EraseRange(Depth, Depth + 0.9 * StepSize, StepSize)
                            End If
                        End If
                    Next
            End Select


        Next Depth

    End Sub

End Module
