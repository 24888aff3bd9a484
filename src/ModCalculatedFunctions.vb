''' <summary>
''' Derives ratio curves from curves named C1 to C5 on a track log, and builds a ratio plot log from
''' a template file. InitRatioPlot loads the template, sizes it to the source log's depth range and
''' then calls FillRatioPlotData. FillOilIndicator works on a single log that holds both its inputs
''' and its OI output. Both fill routines find curves by trimmed, upper-cased DataName, walk depth
''' in tenth-of-step increments and read inputs through ReturnCxData. They write -999.25 wherever a
''' ratio cannot be formed.
''' </summary>
Module ModCalculatedFunctions
    Private Function DepthKey(ByVal Depth As Double) As String
        Return Format(Depth, "00000.0")
    End Function

    Public Sub FillOilIndicator(ByRef MainLog As clsTrackObject)
        Dim AllCurves() As clsDataCurve = MainLog.AllDataCurves
        Dim dcC1, dcC3, dcC4, dcOI As clsDataCurve
        Dim C1, C3, C4, OI, dStep As Double
        Dim i As Double
        Dim fltDepthA, fltDepthB As Double

        dcC1 = Nothing
        dcC3 = Nothing
        dcC4 = Nothing
        dcOI = Nothing
        OI = 0

        Dim C As clsDataCurve = Nothing
        C1 = 0
        C3 = Nothing
        C4 = Nothing
        dStep = 0.1 * MainLog.StepSize
        i = 0
        fltDepthA = 0
        fltDepthB = 0

        MainLog.FindDepthLimits(fltDepthA, fltDepthB)

        ' Matching ignores case and surrounding spaces, and if two curves share a name the later
        ' one wins. A missing C1, C3 or C4 curve is tolerated because ReturnCxData reads it as
        ' zero.
        For Each C In AllCurves
            If C Is Nothing = False Then
                Select Case C.DataName.ToUpper.Trim
                    Case Is = "C1"
                        dcC1 = C
                    Case Is = "C3"
                        dcC3 = C
                    Case Is = "C4"
                        dcC4 = C
                    Case Is = "OI"
                        dcOI = C

                End Select
            End If

        Next
        If dcOI Is Nothing Then Exit Sub

        ' The extra 0.02 lets the loop still visit the last depth when repeated Double additions
        ' of dStep drift slightly past fltDepthB.
        For i = fltDepthA To fltDepthB + 0.02 Step dStep
            C1 = ReturnCxData(i, dcC1)
            C3 = ReturnCxData(i, dcC3)
            C4 = ReturnCxData(i, dcC4)

            ' Example: C1=50, C3=2 and C4=3 give OI=10. C1=500 gives 100, which is capped to 95.
            ' C1=0 gives 0, which is under 0.01 and becomes -999.25.
            If C3 + C4 > 0 Then
                OI = C1 / (C3 + C4)
                If OI > 95 Then OI = 95
                If OI < 0.01 Then OI = -999.25
            Else : OI = -999.25
            End If

            ' Only depths already present in the OI curve are overwritten; no samples are added.
            If dcOI.ContainsDepth(i) Then dcOI.Item(i) = OI

        Next

    End Sub

    Public Sub FillRatioPlotData(ByRef MainLog As clsTrackObject, ByRef RatioLog As clsTrackObject)
        Dim AllCurves() As clsDataCurve = MainLog.AllDataCurves
        Dim dcC1, dcC2, dcC3, dcC4, dcC5 As clsDataCurve
        Dim C1, C2, C3, C4, C5, dStep As Double
        Dim Balance, Wetness, Character As Double
        Dim i As Double
        Dim fltDepthA, fltDepthB As Double

        Dim AllRatioCurves() As clsDataCurve = RatioLog.AllDataCurves
        Dim dcBalance, dcWetness, dcCharacter As clsDataCurve
        Dim iPhasome As Integer
        Dim I_Found, II_Found As Boolean

        dcC1 = Nothing
        dcC2 = Nothing
        dcC3 = Nothing
        dcC4 = Nothing
        dcC5 = Nothing

        ' Step and depth range come from RatioLog, so the output grid decides which depths of the
        ' input curves are sampled.
        dStep = 0.1 * RatioLog.StepSize

        dcWetness = Nothing
        dcBalance = Nothing
        dcCharacter = Nothing
        iPhasome = 0
        II_Found = False
        I_Found = False

        If MainLog Is Nothing Then Exit Sub
        If AllCurves Is Nothing Then Exit Sub
        If RatioLog Is Nothing Then Exit Sub
        RatioLog.FindDepthLimits(fltDepthA, fltDepthB)

        Dim C As clsDataCurve = Nothing
        For Each C In AllCurves
            If C Is Nothing = False Then
                Select Case C.DataName.ToUpper.Trim
                    Case Is = "C1"
                        Console.WriteLine("C1 detected")
                        dcC1 = C
                        I_Found = True
                    Case Is = "C2"
                        Console.WriteLine("C2 detected")
                        dcC2 = C
                    Case Is = "C3"
                        Console.WriteLine("C3 detected")
                        dcC3 = C
                        II_Found = True
                    Case Is = "C4"
                        Console.WriteLine("C4 detected")
                        dcC4 = C
                        II_Found = True
                    Case Is = "C5"
                        Console.WriteLine("C5 detected")
                        dcC5 = C
                        II_Found = True
                End Select
            End If
        Next
        ' C1 plus at least one of C3, C4 or C5 is required; C2 is optional.
        If Not (II_Found) Or Not (I_Found) Then
            MsgBox("Not enough Cx chromats detected in log")
            Exit Sub
        End If

        For Each C In AllRatioCurves
            If C Is Nothing = False Then
                Select Case C.DataName.ToUpper.Trim
                    Case Is = "WETNESS"
                        dcWetness = C
                    Case Is = "BALANCE"
                        dcBalance = C
                    Case Is = "CHARACTER"
                        dcCharacter = C
                End Select
            End If
        Next
        ' A missing output curve aborts silently, unlike a missing input.
        If dcWetness Is Nothing Then Exit Sub
        If dcBalance Is Nothing Then Exit Sub
        If dcCharacter Is Nothing Then Exit Sub
        Console.WriteLine("RatioOK")
        For i = fltDepthA To fltDepthB + 0.02 Step dStep
            C1 = ReturnCxData(i, dcC1)
            C2 = ReturnCxData(i, dcC2)
            C3 = ReturnCxData(i, dcC3)
            C4 = ReturnCxData(i, dcC4)
            C5 = ReturnCxData(i, dcC5)

            ' With C1=80, C2=10, C3=5, C4=3 and C5=2: Wetness = 20/100*100 = 20, Balance = 90/10 =
            ' 9 and Character = 5/5 = 1. Each ratio falls back to -999.25 when a sum it uses is
            ' zero.
            If C1 + C2 + C3 + C4 + C5 > 0 And C2 + C3 + C4 + C5 > 0 Then
                Wetness = (C2 + C3 + C4 + C5) / (C1 + C2 + C3 + C4 + C5) * 100
            Else : Wetness = -999.25
            End If
            If C3 + C4 + C5 > 0 And C1 + C2 > 0 Then
                Balance = (C1 + C2) / (C3 + C4 + C5)
            Else : Balance = -999.25
            End If

            If C3 > 0 And C4 + C5 > 0 Then
                Character = (C4 + C5) / C3
            Else : Character = -999.25
            End If

            If dcWetness.ContainsDepth(i) Then dcWetness.Item(i) = Wetness
            If dcBalance.ContainsDepth(i) Then dcBalance.Item(i) = Balance
            If dcCharacter.ContainsDepth(i) Then dcCharacter.Item(i) = Character
        Next

    End Sub

    ''' <summary>
    ''' Returns 0 when the curve is Nothing or has no sample at Depth, and clamps negative readings
    ''' to 0, so the callers' guards only need to test sums above zero.
    ''' </summary>
    Private Function ReturnCxData(ByVal Depth As Double, ByVal Cx As clsDataCurve) As Double
        Dim dValue As Double
        If Cx Is Nothing = False Then
            If Cx.ContainsDepth(Depth) Then
                dValue = CDbl(Cx.Item(Depth))
            Else : dValue = 0
            End If
        Else
            dValue = 0
        End If
        If dValue < 0 Then dValue = 0
        Return dValue
    End Function

    Public Function InitRatioPlot(ByRef Tracks As clsTrackObject, ByVal Template As String) As clsTrackObject
        Dim strPath As String = My.Application.Info.DirectoryPath & "\Templates\"
        Dim RatioPlotLog As clsTrackObject = Nothing
        Dim Project As clsWellProject
        Dim stepsize, FromDepth, ToDepth As Double
        stepsize = Tracks.StepSize
        Tracks.FindDepthLimits(FromDepth, ToDepth)

        ' An empty or nonexistent Template name falls back to RatioLinLog.TGP. If that file is
        ' missing too, the function returns Nothing.
        If Template <> "" Then
            If My.Computer.FileSystem.FileExists(strPath & Template) Then
                strPath = strPath & Template
            Else : strPath = strPath & "RatioLinLog.TGP"
            End If
        Else
            strPath = strPath & "RatioLinLog.TGP"
        End If
        If My.Computer.FileSystem.FileExists(strPath) Then
            Dim formatter As System.Runtime.Serialization.IFormatter
            formatter = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter

            Dim stream As New System.IO.FileStream(strPath, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
            Try
                ' The template is a serialized clsWellProject whose objTrack entry holds the track
                ' layout. Its step size is replaced by the source log's, so the fill loop samples
                ' at the source resolution.
                Project = CType(formatter.Deserialize(stream), clsWellProject)
                'close the stream object
                stream.Close()
                RatioPlotLog = CType(Project.Item("objTrack"), clsTrackObject)
                RatioPlotLog.StepSize = stepsize

            Catch eX As Exception
                stream.Close()
                ' Any failure reading or casting the template is logged and returned as Nothing.
                ModErrorlog.ErrorEvent(eX)
                Return Nothing
            End Try
            'close the stream object
            stream.Close()
            ' This must run before filling, because FillRatioPlotData takes its depth limits from
            ' this log.
            InitTemplate(RatioPlotLog, FromDepth, ToDepth)
            'fill log with data
            FillRatioPlotData(Tracks, RatioPlotLog)

            Return RatioPlotLog
        Else : Return Nothing
        End If
    End Function

End Module
