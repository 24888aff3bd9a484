Module ModDepthColumnFunctions

    ''' <summary>
    ''' Asks for a cored interval and writes one code per tenth of a depth step: 0 outside, 1
    ''' recovered core, 2 unrecovered gap, 3 first cell below the interval, 4 first cell when
    ''' nothing was recovered. Returns "" on cancel, otherwise all codes joined, ten per step.
    ''' </summary>
    Function GetCoreData(ByVal DepthTrack As clsTrackItem) As String
        Dim SB As System.Text.StringBuilder
        Dim AllDataCurves() As clsDataCurve

        Dim Cel As Double 'current elevation
        Dim dVal As String 'value to put
        Dim SubCell As Integer 'cel divided into sub cells
        Dim CoreResults As String  'the 150 resulting strings for the plan
        Dim ShortCoreResult As String 'the 15 resulting chars for this cell
        Dim StartDepth As Double
        Dim EndDepth As Double 'the elevations
        Dim RecoveredDepth As Double 'how much of the plan was recovered
        Dim TotalRecovery As Double 'total cored interval (end-start)
        Dim SamplingInterval As Double 'internvals in the well  1m
        Dim ResolutionInSub As Double 'resultion in the well 0.1 m
        Dim StartWithM As Double 'start plotting with this value at the top
        Dim EndWithM As Double 'end plotting with this value
        Dim Out As String
        Dim FromWhere As Integer

        Dim CoreDataLabel As Double = 0.1 * DepthTrack.StepSize
        SB = New System.Text.StringBuilder

        Dim StartDepthDB As String
        Dim stPlanNumberLabel As String = ""
        dVal = ""
        Dim stDepth As Double
        Dim FlagStartOrStop As Boolean = False
        Dim blLastEntryWasCore As Boolean = False

        AllDataCurves = DepthTrack.GetAllDataCurves
        StartWithM = DepthTrack.StepSize

        StartDepthDB = ""
        'construct the result strings
        'get the user input
        frmEnterCore.ShowDialog()
        If Not frmEnterCore.PressedOK Then Return ""
        StartDepth = frmEnterCore.FromDepth
        EndDepth = frmEnterCore.EndDepth
        RecoveredDepth = frmEnterCore.Recovered
        ' A zero track step would give a zero loop step that never advances, so fall back to 0.1
        ' and 1.
        If CoreDataLabel = 0 Then CoreDataLabel = 0.1
        If StartWithM = 0 Then StartWithM = 1

        ' Example: step 1, start 100.3, end 101, recovered 0.5 gives one row "0001111123" for
        ' cells 100.1 to 101.0, then the loop exits because Cel reached 101.
        For ElevationCounter As Double = Fix(StartDepth) To EndDepth Step StartWithM
            For SubCell = 1 To 10
                Cel = ElevationCounter + SubCell * CoreDataLabel   'centerline of the half core interval
                ' The first matching range wins, so a cell on the start+recovered boundary gets 1,
                ' not 2. The 0.005 margins absorb rounding in Cel.
                Select Case Cel
                    Case StartDepth + CoreDataLabel - 0.005 To StartDepth + RecoveredDepth + 0.005  'core interval
                        ' "4" is written at most once per call; later cells fall back to 1 or 2.
                        If RecoveredDepth <= 0 And Not FlagStartOrStop Then   're-entry while restarting and no recovery
                            FlagStartOrStop = True
                            dVal = "4"
                        Else
                            dVal = "1"
                        End If
                    Case StartDepth + RecoveredDepth - 0.005 To EndDepth - CoreDataLabel + 0.005 'gap to next plan
                        If RecoveredDepth <= 0 And Not FlagStartOrStop Then   're-entry while restarting and no recovery
                            FlagStartOrStop = True
                            dVal = "4"
                        Else
                            dVal = "2"
                        End If
                    Case Is < EndDepth + 0.005 'last core depth
                        ' Cells above the start also land here and get 0, because dVal is still
                        ' empty or 0. Only one "3" is written, and only directly after a 1, 2 or
                        ' 4.
                        If (dVal = "1" Or dVal = "4" Or dVal = "2") And Not blLastEntryWasCore Then
                            blLastEntryWasCore = True
                            dVal = "3"
                        Else
                            dVal = "0"
                        End If
                    Case Else
                        dVal = "0"
                End Select

                SB.Append(dVal)
                stPlanNumberLabel &= dVal
            Next
            'depth control
            If AllDataCurves(0).ContainsDepth(Fix(ElevationCounter / StartWithM + 0.001) * StartWithM) Then
                ' The +0.001 keeps Fix from dropping a whole step when the division lands just
                ' under an integer, e.g. 2.9999999 to 2. The key is the counter snapped to a
                ' multiple of the step.
                StartDepthDB = CType(AllDataCurves(0).Item(Fix(ElevationCounter / StartWithM + 0.001) * StartWithM), clsDepthData).Item("Depth_LS")
                ' Merged rather than overwritten, so codes from cores entered earlier at this
                ' depth are kept.
                CType(AllDataCurves(0).Item(Fix(ElevationCounter / StartWithM + 0.001) * StartWithM), clsDepthData).Item("Depth_LS") = MergeCores(StartDepthDB, "CO" & stPlanNumberLabel)
            End If
            stPlanNumberLabel = ""
            ' The row containing EndDepth is always finished before stopping.
            If Cel >= EndDepth Then Exit For
        Next

        Return SB.ToString
    End Function
    ''' <summary>
    ''' Fills positions 3 to 12 of OldCore from NewCore only where OldCore still has "0", so codes
    ''' already stored win. Missing, "X" or blank starts as "CO" plus ten zeros. Example:
    ''' "CO0011000000" with "CO0000002223" gives "CO0011002223".
    ''' </summary>
    Private Function MergeCores(ByVal OldCore As String, ByVal NewCore As String) As String
        Dim tmpCore As String
        Dim charloop As Integer

        If OldCore Is Nothing Then OldCore = ""
        If OldCore = "X" Then OldCore = "CO0000000000"
        If OldCore.Trim() = "" Then OldCore = "CO0000000000"

        tmpCore = OldCore
        For charloop = 3 To 12
            If Mid(OldCore, charloop, 1) = "0" Then
                Mid(tmpCore, charloop, 1) = Mid(NewCore, charloop, 1)
            End If
        Next

        Return tmpCore
    End Function

    ''' <summary>
    ''' DST codes: 1 first cell below start, 2 down to end, 3 the cell at end, 0 elsewhere. Returns
    ''' "XXX" on cancel or non-positive depths. Example: step 1, start 100.3, end 100.8 gives
    ''' "0001222300".
    ''' </summary>
    Function GetDSTData(ByVal DepthTrack As clsTrackItem) As String
        Dim FormToLoadOnClose As Form
        Dim AllDataCurves() As clsDataCurve

        Dim Cel As Double 'current elevation
        Dim dVal As String 'value to put
        Dim SubCell As Integer 'cel divided into sub cells
        Dim SB As New System.Text.StringBuilder 'the resulting strings for the DST
        Dim ShortDSTResult As String 'the resulting chars for this cell
        Dim StartDepth As Double
        Dim EndDepth As Double 'the elevations
        Dim SamplingInterval As Double 'internvals in the well  1m
        Dim ResolutionInSub As Double 'resultion in the well 0.1 m
        Dim StartWithM As Double 'start plotting with this value at the top
        Dim EndWithM As Double 'end plotting with this value
        Dim Out As String
        Dim FromWhere As Integer
        Dim StartDepthDB As String = ""


        ResolutionInSub = 0.1 * DepthTrack.StepSize
        AllDataCurves = DepthTrack.GetAllDataCurves
        StartWithM = DepthTrack.StepSize

        'construct the result strings
        'get the user input
        frmEnterDepthRange.DepthItemToEdit = "DST"
        frmEnterDepthRange.ShowDialog()
        StartDepth = frmEnterDepthRange.StartDepth
        EndDepth = frmEnterDepthRange.StopDepth

        If Not frmEnterDepthRange.PressedOK Then Return "XXX"
        If StartDepth <= 0 Or EndDepth <= 0 Then Return "XXX"

        If ResolutionInSub = 0 Then ResolutionInSub = 0.1
        If StartWithM = 0 Then StartWithM = 1

        For ElevationCounter As Double = Fix(StartDepth + 0.001) To EndDepth + 0.001 Step StartWithM
            For SubCell = 1 To 10
                Cel = ElevationCounter + SubCell * ResolutionInSub  'centerline of the half core interval
                ' The "3" range is tested before the "2" range, which also contains EndDepth. When
                ' end is one cell below start, "1" wins.
                Select Case Cel
                    Case StartDepth + ResolutionInSub - 0.005 To StartDepth + ResolutionInSub + 0.005
                        dVal = "1"
                    Case EndDepth - 0.005 To EndDepth + 0.005
                        dVal = "3"
                    Case StartDepth + 2 * ResolutionInSub - 0.005 To EndDepth + 0.005
                        dVal = "2"
                    Case Else
                        dVal = "0"
                End Select

                SB.Append(dVal)
                StartDepthDB &= dVal
            Next
            'depth control
            If AllDataCurves(0).ContainsDepth(Fix(ElevationCounter / StartWithM + 0.001) * StartWithM) Then CType(AllDataCurves(0).Item(Fix(ElevationCounter / StartWithM + 0.001) * StartWithM), clsDepthData).Item("Depth_RS") = "D" & StartDepthDB
            ' Depth_RS is overwritten, and slide/rotate runs write the same field with "S", so the
            ' later entry at a depth replaces the earlier.
            StartDepthDB = ""
            ' The 0.05 margin ends the loop when Cel comes out just under EndDepth through
            ' rounding, rather than adding a row of zeros.
            If Cel >= EndDepth - 0.05 Then Exit For
        Next
        Return SB.ToString

    End Function

    ''' <summary>
    ''' Slide/Rotate codes: 1 from the first cell below start through end, 0 elsewhere. Returns
    ''' "XXX" like the DST entry.
    ''' </summary>
    Function GetSlideData(ByVal DepthTrack As clsTrackItem) As String
        Dim FormToLoadOnClose As Form
        Dim AllDataCurves() As clsDataCurve

        Dim Cel As Double 'current elevation
        Dim dVal As String 'value to put
        Dim SubCell As Integer 'cel divided into sub cells
        Dim SB As New System.Text.StringBuilder 'the resulting strings for the Slide
        Dim ShortSlideResult As String 'the resulting chars for this cell
        Dim StartDepth As Double
        Dim EndDepth As Double 'the elevations
        Dim SamplingInterval As Double 'internals in the well  1m
        Dim ResolutionInSub As Double 'resultion in the well 0.1 m
        Dim StartWithM As Double 'start plotting with this value at the top
        Dim EndWithM As Double 'end plotting with this value
        Dim Out As String
        Dim FromWhere As Integer
        Dim StartDepthDB As String = ""

        ResolutionInSub = 0.1 * DepthTrack.StepSize
        AllDataCurves = DepthTrack.GetAllDataCurves
        StartWithM = DepthTrack.StepSize

        'construct the result strings
        'get the user input
        frmEnterDepthRange.DepthItemToEdit = "Slide/Rotate"
        frmEnterDepthRange.ShowDialog()
        StartDepth = frmEnterDepthRange.StartDepth
        EndDepth = frmEnterDepthRange.StopDepth

        If Not frmEnterDepthRange.PressedOK Then Return "XXX"
        If StartDepth <= 0 Or EndDepth <= 0 Then Return "XXX"

        If ResolutionInSub = 0 Then ResolutionInSub = 0.1
        If StartWithM = 0 Then StartWithM = 1

        For ElevationCounter As Double = Fix(StartDepth) To EndDepth Step StartWithM
            For SubCell = 1 To 10
                Cel = ElevationCounter + SubCell * ResolutionInSub  'centerline of the half core interval
                Select Case Cel
                    Case StartDepth + ResolutionInSub - 0.005 To EndDepth + 0.005
                        dVal = "1"
                    Case Else
                        dVal = "0"
                End Select

                SB.Append(dVal)
                StartDepthDB &= dVal
            Next
            'depth control
            If AllDataCurves(0).ContainsDepth(Fix(ElevationCounter / StartWithM + 0.001) * StartWithM) Then CType(AllDataCurves(0).Item(Fix(ElevationCounter / StartWithM + 0.001) * StartWithM), clsDepthData).Item("Depth_RS") = "S" & StartDepthDB
            StartDepthDB = ""
            If Cel >= EndDepth - 0.05 Then Exit For
        Next
        Return SB.ToString
    End Function


End Module
