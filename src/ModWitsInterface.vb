Module ModWitsInterface

    ' def dame las variables para capturar el texto de wits y pasarlo a la base de datos
    Private PromptRecord As String
    Private LastLagDepth As Double   ' last depth data occured
    Private LastHoleDepth As Double   ' last depth data occured
    Private LastBitDepth As Double   ' last depth data occured
    Private ROPFromWitsData As clsDataCurve
    Private GASFromWitsData As clsDataCurve
    Private WitsFile As String = ""
    Private Data As New SortedList   'A dictionary to hold updated Wits data
    Private DataCounter As Integer = 0
    Public UpdatedWitsInformation As Boolean
    Private WithEvents WitsCommPort As IO.Ports.SerialPort
    Private SerialPortName As String

    ''' <summary>
    ''' Initializes the Wits Interface and asigns track information
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub AssignWitsChannels(ByRef AllTracks As clsTrackObject)
        UpdatedWitsInformation = False

        frmSetWitsDataCurves.Tracks = AllTracks
        frmSetWitsDataCurves.ShowDialog()
        If (frmSetWitsDataCurves.PressedOK) Then
            ROPFromWitsData = frmSetWitsDataCurves.ROPData
            GASFromWitsData = frmSetWitsDataCurves.GASData
        Else
            ROPFromWitsData = Nothing
            GASFromWitsData = Nothing
        End If
        ' The port name is taken even when the dialog is cancelled.
        SerialPortName = frmSetWitsDataCurves.SerialPortName
    End Sub

    ''' <summary>
    ''' This method initializes the Wits data simulation from file
    ''' </summary>
    ''' <param name="FileName">The filename containing the data to be parsed</param>
    ''' <remarks></remarks>
    Public Sub InitWitsData(ByVal FileName As String)
        WitsFile = My.Computer.FileSystem.ReadAllText(FileName) ' lee el archivo
    End Sub

    Public Sub InitWitsCommPort(ByRef Port As IO.Ports.SerialPort)
        WitsCommPort = Port
        ' AssignWitsChannels must run first so SerialPortName is set.
        WitsCommPort.PortName = SerialPortName

        PromptRecord = "&&" + vbCrLf
        PromptRecord += "0111-9999" + vbCrLf
        PromptRecord += "!!" + vbCrLf
    End Sub

    ''' <summary>
    ''' This method is intended to test wits with a file input
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SimulateWitsInput()
        Dim tenp As String

        Dim randonnumber As Double
        randonnumber = 40.0 * Rnd(1)

        ' Rnd(1) is in [0, 1), so each chunk is 40 to about 80 characters, or what remains of the
        ' file text when that is shorter.
        tenp = WitsFile.Substring(0, Math.Min(40 + randonnumber, WitsFile.Length))
        WitsFile = WitsFile.Substring(Math.Min(40 + randonnumber, WitsFile.Length))

        'Parses the Wits data and adds them to the Data sorted list
        ParseWitsTextIntoDataBase(tenp)

        'Once enough data has accumilated in the list it will be used to update all curves.
        If (Data.Count >= 20) Then
            If (ROPFromWitsData Is Nothing) = False And (GASFromWitsData Is Nothing) = False Then
                UpdateWell(ROPFromWitsData, GASFromWitsData)
                UpdatedWitsInformation = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' This method is intended to perform the data input from the serial port
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GetDataFromSerialPort()
        ' Each poll sends the prompt record before reading what has arrived.
        WitsCommPort.Write(PromptRecord)

        ' Only what has arrived is read (Mono's ReadExisting waits when nothing has). Partial
        ' records are kept in WitsFile for the next poll.
        If WitsCommPort.BytesToRead > 0 Then WitsFile += WitsCommPort.ReadExisting()

        'Parse text into database
        'Searching for the last complete record first
        Dim CompleteRecordLocation As Integer = WitsFile.LastIndexOf("!!") + 1 ' v. 1.2.26

        ' LastIndexOf gives -1 when no "!!" exists, so the value is 0 and we wait. The split falls
        ' between the two '!' characters. Under 100 characters before it also waits for more
        ' input.
        If CompleteRecordLocation < 100 Then
            Exit Sub
        End If

        Dim tempString As String
        tempString = WitsFile.Substring(0, CompleteRecordLocation)
        WitsFile = WitsFile.Substring(CompleteRecordLocation)

        ParseWitsTextIntoDataBase(tempString)

        'Once enough data has accumilated in the list it will be used to update all curves.
        If (Data.Count >= 20) Then
            If (ROPFromWitsData Is Nothing) = False And (GASFromWitsData Is Nothing) = False Then
                UpdateWell(ROPFromWitsData, GASFromWitsData)
                UpdatedWitsInformation = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the data from Wits into the curves form the well.
    ''' </summary>
    ''' <param name="ROP">The ROP curve</param>
    ''' <param name="GAS ">The GAS curve </param>
    ''' <remarks></remarks>
    Public Sub UpdateWell(ByRef ROP As clsDataCurve, ByRef GAS As clsDataCurve)
        Dim Stepsize As Double

        Stepsize = ROP.Track.StepSize

        ' A zero step would make FixDepth divide by zero.
        If Stepsize = 0.0 Then Stepsize = 1.0

        Dim itemindex As DictionaryEntry

        For Each itemindex In Data
            Dim WitsRecord As ClsWitsData

            WitsRecord = itemindex.Value
            Dim tempy As Double

            If WitsRecord.LagDepth > 0 Then

                ' Only depths already on the curve are written. No new rows are added.
                If GAS.ContainsDepth(FixDepth(WitsRecord.LagDepth, Stepsize)) Then
                    tempy = WitsRecord.Gas

                    If tempy < -150 Then tempy = -999.25

                    GAS.Item(FixDepth(WitsRecord.LagDepth, Stepsize)) = tempy

                End If

            End If

            'Assigns ROP data at a specific depth
            If WitsRecord.HoleDepth > 0 Then

                If ROP.ContainsDepth(FixDepth(WitsRecord.HoleDepth, Stepsize)) Then
                    tempy = WitsRecord.Rop

                    If tempy < 0 Then tempy = -999.25

                    ROP.Item(FixDepth(WitsRecord.HoleDepth, Stepsize)) = tempy

                End If ' exist

            End If 'newdepth

        Next

        ' Cleared after writing, so the next update waits for 20 new records.
        Data.Clear()
    End Sub

    Private Function FixDepth(ByVal depth As Double, ByVal StepSize As Double) As Double
        ' Rounds down to a grid of 0.1 * StepSize. The +0.005 on the quotient absorbs floating
        ' error just below a grid line. With StepSize 1, a depth of 1234.56 gives 12345.605, then
        ' Fix 12345, then 1234.5.
        Return Fix((depth) / (0.1 * StepSize) + 0.005) * (0.1 * StepSize)
    End Function

    ''' <summary>
    ''' Parses the Wits data into the DataBase
    ''' </summary>
    ''' <param name="WitsDataInput">This is the string of wits data to be parsed</param>
    ''' <remarks></remarks>
    Public Sub ParseWitsTextIntoDataBase(ByVal WitsDataInput As String)
        Dim MatchValue As String
        Dim LastGoodMatchIndex As Integer     'Stores most recent complete data segment

        'Defines a numeric regular expression
        Dim NumberExp As String = "(\+|\-)?([1-9]{1}\d*|[0]{1})(\.\d*)?"

        'Defines individual field regular expression
        Dim BitDepthExp As String = "(\r\n)?0108\s*(?<BitDepth>" + NumberExp + ")\s*(\r\n)"
        Dim HoleDepthExp As String = "(\r\n)?0110\s*(?<HoleDepth>" + NumberExp + ")\s*(\r\n)"
        Dim LagDapthExp As String = "(\r\n)?0139\s*(?<LagDepth>" + NumberExp + ")\s*(\r\n)"
        Dim LaggedGasExp As String = "(\r\n)?0140\s*(?<LaggedGas>" + NumberExp + ")\s*(\r\n)"
        Dim ROPExp As String = "(\r\n)?0113(?<ROP>" + NumberExp + ")\s*(\r\n)"

        'Compund fields into search expression
        Dim SearchExp As String = "(" + BitDepthExp + "|" + HoleDepthExp + "|" + LagDapthExp + "|" + LaggedGasExp + "|" + ROPExp + ")"

        'Creates the regular expression
        Dim MyRegExp As New System.Text.RegularExpressions.Regex(SearchExp, System.Text.RegularExpressions.RegexOptions.Multiline)
        ' Static values persist between calls, so depth, gas and ROP from separate chunks combine.
        ' -999 means not yet seen, and the > 0 checks below reject it.
        Static CurrentLagDepth As Double = -999
        Static CurrentHoleDepth As Double = -999
        Static CurrentBitDepth As Double = -999
        Static LastLaggedGas As Double = -999
        Static LastROP As Double = -999
        Static LastLaggedGasPPM As Double = -999

        ' Static, so text carries across calls and a field split between chunks can still match.
        Static TempData As String = "" ' tiene wits residual - no tiene '!!' - no es trama completa 


        LastGoodMatchIndex = 0

        Try
            TempData += WitsDataInput
            'Searches for all occurences on the data
            Dim MatchCollection As Text.RegularExpressions.MatchCollection
            MatchCollection = MyRegExp.Matches(TempData)
            Dim dataexists As Boolean = False

            'examines all matches on collection to make sure data is captured
            For Each MyMatch As Text.RegularExpressions.Match In MatchCollection
                'Verifies that the match takes place after on already known completed data
                If MyMatch.Index + MyMatch.Length > LastGoodMatchIndex Then
                    'Update the last good match index
                    LastGoodMatchIndex = MyMatch.Index + MyMatch.Length
                End If

                'Reads the captured data into the data 
                If MyMatch.Groups("BitDepth").Success Then
                    MatchValue = MyMatch.Result("${BitDepth}")

                    CurrentBitDepth = CDbl(MatchValue)
                End If

                'Reads the captured data into the data
                If MyMatch.Groups("HoleDepth").Success Then
                    MatchValue = MyMatch.Result("${HoleDepth}")

                    CurrentHoleDepth = CDbl(MatchValue)
                End If

                'Reads the captured data into the data
                If MyMatch.Groups("LagDepth").Success Then
                    MatchValue = MyMatch.Result("${LagDepth}")

                    CurrentLagDepth = CDbl(MatchValue)
                End If

                'Reads the captured data into the data
                If MyMatch.Groups("LaggedGas").Success Then
                    MatchValue = MyMatch.Result("${LaggedGas}")

                    LastLaggedGas = CDbl(MatchValue)
                    'Inteded to compute peak value for gas.
                    If LastLaggedGas > LastLaggedGasPPM Then LastLaggedGasPPM = LastLaggedGas
                End If

                'Reads the captured data into the data
                If MyMatch.Groups("ROP").Success Then
                    MatchValue = MyMatch.Result("${ROP}")

                    LastROP = CDbl(MatchValue)
                End If

                ' One record can carry both a lag/gas pair and a hole/ROP pair.
                Dim WitsRecord As New ClsWitsData

                'Saves data that is new to the  database
                If (CurrentLagDepth <> LastLagDepth) And LastLaggedGasPPM >= 0 And CurrentLagDepth > 0 Then
                    WitsRecord.LagDepth = CurrentLagDepth
                    WitsRecord.Gas = LastLaggedGasPPM
                    dataexists = True
                    ' Resets the peak so the next lag record needs a fresh gas reading of at least
                    ' 0.
                    LastLaggedGasPPM = -9999
                    LastLagDepth = CurrentLagDepth
                End If

                If (CurrentHoleDepth <> LastHoleDepth) And CurrentHoleDepth > 0 And LastROP > 0 Then
                    WitsRecord.HoleDepth = CurrentHoleDepth
                    WitsRecord.Rop = LastROP
                    dataexists = True
                    LastHoleDepth = CurrentHoleDepth
                    ' Each ROP reading is used once. A new hole depth with no fresh ROP is
                    ' skipped.
                    LastROP = -9999
                End If

                If dataexists = True Then
                    dataexists = False
                    ' Keys rise with arrival, so the SortedList iterates in arrival order. The
                    ' counter is never reset, so keys stay unique after Data.Clear.
                    DataCounter = DataCounter + 1

                    Data.Add(DataCounter, WitsRecord)
                End If
            Next

            'Removes all data that had already been processed.
            TempData = TempData.Substring(LastGoodMatchIndex)


        Catch ex As Exception
            ' On error TempData is not trimmed, so the same text is parsed again on the next call.
            ModErrorlog.ErrorEvent(ex)
            MsgBox(ex.Message)
        End Try
    End Sub


End Module
