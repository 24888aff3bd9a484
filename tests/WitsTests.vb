Public Class WitsTests
    <Fact>
    Public Sub RecordsFromTwoPollsPutGasAtLagDepthAndRopAtHoleDepth()
        Dim Tracks As clsTrackObject = TestWell.Build(1000, 1100)
        Dim ROP As clsDataCurve = TestWell.Curve(Tracks, "ROP")
        Dim GAS As clsDataCurve = TestWell.Curve(Tracks, "GAS")
        ' Each poll hands on the text up to the first '!' of the last "!!", as GetDataFromSerialPort
        ' does. Depths are snapped down to the 0.1 m grid; 1200.0 lies below the log and is not added.
        ParseWitsTextIntoDataBase(Records(1050.0, 5) & "!")
        ParseWitsTextIntoDataBase("!" & vbCrLf & Records(1055.0, 5) & Record(1200.0, 1, 1))
        UpdateWell(ROP, GAS)
        For i As Integer = 0 To 9
            Assert.Equal(10.0 + i, CDbl(ROP(1050.0 + i)))
            Assert.Equal(20.0 + i, CDbl(GAS(1045.0 + i)))
        Next
        Assert.False(ROP.ContainsDepth(1200.0))
    End Sub

    <Fact>
    Public Sub TheSameCurveTwiceIsRefusedAndTheDialogLeavesTheMainFormUsable()
        Dim Main As New Form
        Main.Show()
        Dim Dialog As frmSetWitsDataCurves = PelleDex.My.MyProject.Forms.frmSetWitsDataCurves
        ' Picks ROP for both (refused with a message, which is answered), then ROP and GAS.
        Dim Stage As Integer = 0
        Dim Pick As New Timer With {.Interval = 100}
        AddHandler Pick.Tick, Sub()
                                  Dim Message As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal AndAlso f IsNot Dialog)
                                  If Message IsNot Nothing AndAlso Stage = 1 Then
                                      Message.DialogResult = DialogResult.OK
                                      Stage = 2
                                  ElseIf Message Is Nothing AndAlso Dialog.Visible AndAlso (Stage = 0 Or Stage = 2) Then
                                      Dialog.cmbSelectROPCurve.SelectedIndex = 0
                                      Dialog.cmbSelectGasCurve.SelectedIndex = Stage \ 2
                                      Dialog.BeginInvoke(New MethodInvoker(AddressOf Dialog.btnOK.PerformClick))
                                      Stage += 1
                                  ElseIf Stage >= 3 Then
                                      Stage += 1 ' still open after OK: close it, so the test fails instead of hanging
                                      If Stage > 10 Then Dialog.Close()
                                  End If
                              End Sub
        Pick.Start()
        AssignWitsChannels(TestWell.Build(1000, 1100))
        Pick.Dispose()
        Dim Chosen() As String = {Dialog.ROPData?.DataName, Dialog.GASData?.DataName}
        Dim PressedOK As Boolean = Dialog.PressedOK, MainUsable As Boolean = Main.Enabled
        Main.Dispose()
        PelleDex.My.MyProject.Forms.frmSetWitsDataCurves = Nothing
        Assert.Equal(3, Stage)
        Assert.True(PressedOK)
        Assert.Equal({"ROP", "GAS"}, Chosen)
        Assert.True(MainUsable)
    End Sub

    ''' <summary>
    ''' Count WITS records from Depth down, one metre apart, lagging 5 m, ROP 10+i and gas 20+i.
    ''' </summary>
    Private Function Records(ByVal Depth As Double, ByVal Count As Integer) As String
        Dim Text As String = ""
        For i As Integer = 0 To Count - 1
            Dim n As Integer = CInt(Depth - 1050.0) + i
            Text &= Record(Depth + i + 0.07, 10 + n, 20 + n)
        Next
        Return Text
    End Function

    Private Function Record(ByVal Depth As Double, ByVal Rop As Double, ByVal Gas As Double) As String
        Return String.Join(vbCrLf, {"&&", "0108" & Depth, "0110" & Depth, "0113" & Rop, "0139" & (Depth - 5), "0140" & Gas, "!!", ""})
    End Function
End Class
