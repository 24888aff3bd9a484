Module ModLS

    ' Symbol names
    Private Symbols() As String = {"NF", "RF", "CO", "SI", "C", "D", "W", "P", "FRM"}
    ''' <summary>
    ''' Expand is parallel to Symbols, and the same index gives the full name. Both arrays must keep
    ''' the same length and order.
    ''' </summary>
    Private Expand() As String = {"Normal Fault", "Reverse Fault", "Core", "Sidewall Core", "Casing", "DST", "Wireline", "Perforated", "Formation Top"}


    ''' <summary>
    ''' The track is split at its midpoint. The left half reports the Depth_LS symbol, the right
    ''' half Depth_RS, and anything outside returns "".
    ''' </summary>
    Public Function GetDepthStatus(ByVal x As Double, _
                                   ByVal SelectedItems As clsAllSelectedItems, ByVal TrackToMonitor As clsTrackItem) As String
        ' ********************************************************************************************
        ' Purpose:      Determine which item is pointed at with the mouse
        ' Inputs:       x                 -   mouse x position in inches
        '               SelectedItems     -   all Selected items used for display
        '               TrackToMonitor    -   clsTrackItem class used for location / size of track
        ' Returns:      The DepthTest item being pointed at
        ' Date:   July, 2006
        ' ********************************************************************************************
        Dim EleLength As Double
        Dim LeftTrack As Double
        Dim DepthStatusTemp As String ' Depth Test on RS
        Dim DepthStatus As String   ' Depth test on Ls
        Dim width As Double

        ' Get left side of track
        LeftTrack = CDbl(TrackToMonitor.Item("Left"))
        ' Get width of track
        width = CDbl(TrackToMonitor.Item("Width"))

        DepthStatusTemp = CStr(SelectedItems.Item("Depth_RS"))
        DepthStatus = CStr(SelectedItems.Item("Depth_LS"))
        ' Expand to non abbreviated values
        If Not DepthStatus Is Nothing Then If DepthStatus.Trim <> "" Then DepthStatus = Expand(Array.IndexOf(Symbols, DepthStatus))
        If Not DepthStatusTemp Is Nothing Then If DepthStatusTemp.Trim <> "" Then DepthStatusTemp = Expand(Array.IndexOf(Symbols, DepthStatusTemp))

        ' Get item at position x
        EleLength = x
        ' Case ranges are inclusive and the first match wins, so the midpoint belongs to the left
        ' half. With Left 1 and width 2, x = 2.0 returns the left value, x = 3.0 the right, and x
        ' above 3 returns "".
        Select Case EleLength
            Case Is < LeftTrack
                Return ""
            Case LeftTrack To (LeftTrack + 0.5 * width)
                Return DepthStatus
            Case (LeftTrack + 0.5 * width) To (LeftTrack + width)
                Return DepthStatusTemp
            Case Else
                Return ""
        End Select
    End Function

    Public Sub FindDepthItemToEdit(ByVal x As Double, ByVal Depth As Double, ByVal DepthToEdit As clsDepthData, _
                 ByVal SelectedItems As clsAllSelectedItems, ByVal TrackToEdit As clsTrackItem)
        ' ********************************************************************************************
        ' Purpose:      Determine which item is pointed at with the mouse
        ' Inputs:       x                 -   mouse x position in inches
        '               Depth             -   Depth value y position in inches
        '               DepthToEdit       -   clsDepthData structure that receives the depth items
        '               SelectedItems     -   all Selected items used for display
        '               TrackToEdit    -   clsTrackItem class used for location / size of track
        ' Date:   July, 2006
        ' ********************************************************************************************

        Dim LeftTrack, Width As Double
        Dim DepthStatusTemp As String
        Dim DepthStatus As String
        Dim DepthTopForm As String

        LeftTrack = CDbl(TrackToEdit.Item("Left"))
        Width = CDbl(TrackToEdit.Item("Width"))
        DepthStatusTemp = CStr(SelectedItems.Item("Depth_RS"))
        DepthStatus = CStr(SelectedItems.Item("Depth_LS"))
        DepthTopForm = CStr(SelectedItems.Item("Depth_FRM"))

        If DepthTopForm Is Nothing Then DepthTopForm = ""
        ' In delete mode both sides become "X" before the position test, so whichever half is
        ' clicked receives the delete marker.
        If CBool(SelectedItems.Item("Menu_Delete")) Then
            ' If in Delete mode, set both DEpth Statii to "X" 
            DepthStatusTemp = "X" : DepthStatus = "X" : DepthToEdit.Item("Depth_FRM") = ""
        End If
        ' A click outside the track leaves DepthToEdit unchanged, apart from the delete-mode
        ' clearing above.
        Select Case x
            Case Is < LeftTrack
                ' Way to the left, do nothing.
            Case LeftTrack To (LeftTrack + 0.5 * Width)
                ' If selected on left side of track, set either the formation top
                ' or the Depth range left side
                If DepthTopForm.Trim <> "" Then
                    ' A pending formation top takes precedence over the left symbol. It is
                    ' consumed here, so the next left-half click edits Depth_LS.
                    DepthToEdit.Item("Depth_FRM") = DepthTopForm
                    SelectedItems.Item("Depth_FRM") = ""
                Else
                    DepthToEdit.Item("Depth_LS") = DepthStatus
                End If
            Case (LeftTrack + 0.5 * Width) To (LeftTrack + Width)
                ' If selected on right side of track, set the Depth range right side

                DepthToEdit.Item("Depth_RS") = DepthStatusTemp
        End Select
    End Sub

    ''' <summary>
    ''' mflag becomes 1 only when a known symbol is drawn. An unknown code draws no symbol, leaves
    ''' mflag at 0 and returns "".
    ''' </summary>
    Public Function DefLSNet(ByVal objgraphics As IGraphicsObject, ByVal x As Double, ByVal y As Double, _
                             ByVal w As Double, ByVal inc As Double, ByRef mflag As Integer, _
                             ByVal LSTAT As String, ByVal FRM As String) As String
        '******************************************************************************************************************************************************
        '*                                                                                                                                                    *
        '*    This function creates the net symbols that represent some Litho Items in the file.                                                              *
        '*                                                                                                                                                    *
        '*      PASSED/RETURNED                                                                                                                               *
        '*        X     -> WHERE THE ORIGIN OF THE SYMBOL IS LOCATED                                                                                          *
        '*        Y     -> WHERE THE ORIGIN OF THE SYMBOL IS LOCATED                                                                                          *
        '*        W     -> THE WIDTH OF THE SYMBOL                                                                                                            *
        '*        INC   -> THE HEIGHT OF THE SYMBOL                                                                                                           *
        '*        MFLAG -> RETURNS A 1 ON SUCCESSFUL COMPLETION OF THE FUNCTION                                                                                *
        '*        LSTAT -> PASSES THE SYMBOL NAME OF THE SYMBOL TO CREATE                                                                                     *
        '*        FRM   -> FORMATION NAME (PREFIXED WITH "FRM") TO LABEL
        '*  function returns the full name of the litho Item passed into the function 
        Dim TmpStat2 As String
        Dim array As Integer
        Dim LSName As String

        LSName = ""

        If String.IsNullOrEmpty(LSTAT) Then LSTAT = "  "
        mflag = 0
        objgraphics.DrawingUnits = System.Drawing.GraphicsUnit.Inch
        objgraphics.LineStyle = System.Drawing.Drawing2D.DashStyle.Solid
        objgraphics.LineWidth = 1
        objgraphics.PenColor = System.Drawing.Color.Black
        objgraphics.BrushColor = System.Drawing.Color.Black


        'SELECT CASE ON SYMBOL ABBREVIATION
        TmpStat2 = (LSTAT & " ").Substring(0, 2)
        ' LSTAT is padded with a space before two characters are taken, so a one-digit code like
        ' "1" becomes "1 " and matches the numeric aliases. Nothing or an empty code was already
        ' replaced by two spaces.
        Select Case TmpStat2
            Case "NF", "1 "
                ' net symbol = normal fault
                ' symbol dependency: beddnet
                objgraphics.Line(x + 0.02, y, x + w + 0.02, y - inc)
                objgraphics.Line(x + w / 3 + 0.02, y, x + w + w / 3 + 0.02, y - inc)
                objgraphics.Line(x + 2 * w / 3 + 0.02, y, x + w + 2 * w / 3 + 0.02, y - inc)
                objgraphics.Line(x + w + 2 * w / 3 + 0.02, y - inc, x + w + 2 * w / 3 + 0.02, y - inc + 0.05)
                objgraphics.Line(x + 0.02, y, x + 0.02, y - 0.05)
                mflag = 1
                LSName = "Normal Fault"

            Case "RF", "2 "
                ' net symbol = reverse fault
                ' symbol dependency: beddnet
                objgraphics.Line(x + 0.02, y, x + w + 0.02, y - inc)
                objgraphics.Line(x + w / 3 + 0.02, y, x + w + w / 3 + 0.02, y - inc)
                objgraphics.Line(x + 2 * w / 3 + 0.02, y, x + w + 2 * w / 3 + 0.02, y - inc)
                ' These are the same three diagonals as the normal fault, but the end ticks here
                ' are horizontal rather than vertical.
                objgraphics.Line(x + 2 * w / 3 + 0.02, y, x + 0.05 + 2 * w / 3 + 0.02, y)
                objgraphics.Line(x + w + 0.02, y - inc, x + w - 0.05 + 0.02, y - inc)
                mflag = 1
                LSName = "Reverse Fault"

            Case "CO", "3 "

                ' net symbol = core
                ' symbol dependency: lithology
                Dim yCo As Double
                ' After the "CO" prefix, each character codes one band inc/10 tall. The first band
                ' starts at y - inc and each next one is inc/10 further. For "CO12" the first band
                ' is filled and the second gets only a right-edge line. "0" or any other character
                ' leaves its band blank but still advances.
                array = 2
                If TmpStat2 = "CO" Then
                    yCo = y
                    While array < LSTAT.Length
                        Select Case LSTAT.Substring(array, 1)
                            Case "0"
                            Case "1" ' shades 1/3
                                objgraphics.Rectangle(x, yCo - inc, x + w + 0.005, yCo - inc + inc / 10, True)

                            Case "2" ' shades 1/2
                                objgraphics.Line(x + w, yCo - inc, x + w, yCo - inc + inc / 10)

                            Case "3" ' cross hatch ??
                                objgraphics.Line(x + w, yCo - inc, x + w, yCo - inc + inc / 10)
                                objgraphics.Line(x, yCo - inc + inc / 10, x + w, yCo - inc + inc / 10)

                            Case "4" ' shows core recovery??
                                objgraphics.Line(x + w, yCo - inc, x + w, yCo - inc + inc / 10)
                                objgraphics.Line(x, yCo - inc, x + w, yCo - inc)

                        End Select
                        yCo = yCo + inc / 10
                        array = array + 1
                    End While
                Else
                    ' The numeric alias draws an "I" label instead of bands.
                    objgraphics.DrawString(x + 0.01, y - inc, x + 0.15, y - inc + 0.14, "I", 10)
                End If
                mflag = 1
                LSName = "Core"

            Case "SI", "4 "
                'net symbol = sidewall core
                'symbol dependency: LITHOLOGY

                Dim XX_SI As Double = 0.0
                ' Vertical lines every 0.005 in, each reaching XX_SI either side of y - inc/2,
                ' build a filled triangle. Its point is at x and its base is inc tall at x +
                ' inc/2.
                While XX_SI <= inc / 2.0
                    objgraphics.Line(x + XX_SI, y - inc / 2.0 - XX_SI, x + XX_SI, y - inc / 2.0 + XX_SI)
                    XX_SI = XX_SI + 0.005
                End While
                mflag = 1
                LSName = "Sidewall core"


            Case Else
                LSName = ""

        End Select

        ' Also add any formation name (if passed)
        If FRM.Length > 3 AndAlso FRM.Substring(0, 3) = "FRM" Then
            ' Only a name longer than the bare "FRM" prefix is drawn, with the prefix stripped.
            ' FRM must not be Nothing because its Length is read first. The label is drawn even
            ' when no symbol matched.
            Using lblFont As New Font("Arial", 7, FontStyle.Regular, GraphicsUnit.Point)
                objgraphics.DrawString(lblFont, FRM.Substring(3), _
                                    x, y - inc, 48, 14.4, HorizontalAlignment.Center)
            End Using
        End If

        Return LSName
    End Function

End Module
