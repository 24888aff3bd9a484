Module ModPerPOR

    ''' <summary>
    ''' These are kept between calls, so a drag stroke continues from the last x with the same
    ''' set-or-clear decision.
    ''' </summary>
    Private ActionEmpty As Boolean
    Private LastBarXPos As Double

    Public Sub UpdatePercentPorosity(ByVal LithoItem As clsLithoData, ByVal Depth As Double, _
                ByVal x As Double, ByVal Left As Double, ByVal Width As Double, ByVal StepSize As Double, _
                ByVal SelectedItems As clsAllSelectedItems)
        ' ****************************************************************************************
        ' Purpose: Upade the PerPor value in a given LithoItem to be used to work with
        '   data which has the upper and lower part of each foot filled in in 5 separate 
        '   increments.
        ' Input:    LithoItem      -   structure class with data to be updeated in  
        '           Depth           -   The top of the foot to be updated
        '           x               -   mouse x position in inches
        '           Left            -   X position on the screen of the left side of the track
        '           Width           -   Width of the track in inches
        '           SelectedItems   -   Structure to pass parameter values
        ' Returns:  LithoItem       -   The updated structure class sent back
        ' History: Aprox 2000
        '          Aug 2006, Stripped File back down to curves only and brought back
        '              up to most resent code.
        ' ****************************************************************************************
        Dim n, PerPorData As Byte
        Dim PerPorItemName As String
        Dim Div As Integer
        Dim ActionLast, ActionCur, DivFactor As Byte
        Dim TopOfInc As Double
        Dim xDir As Integer

        'Find Top of the foot
        TopOfInc = Fix(Depth / StepSize + 0.001) * StepSize
        PerPorItemName = ""

        ' Initialize the stating values of the bar
        ActionLast = 0
        ' ActionCur is the bit for the current fifth and is halved each pass: 16, 8, 4, 2, 1 for
        ' fifths 1 to 5 from the left.
        ActionCur = 16
        DivFactor = 2

        ' Get the keyword to see if this is the first point selected to set the bar or
        ' we are continuing from a previous point
        Dim BarKeyWord As String
        BarKeyWord = CStr(SelectedItems.Item("Por_Set"))
        ' "1" marks the start of a new stroke. The first tick that lands in a fifth resets it to
        ' "0".
        If BarKeyWord = "1" Then
            ' first pass on this bar -set bar position marker (LastBarxPos)
            LastBarXPos = x
        End If

        ' Set the direction that the track is to be set - increasing x or desreasing
        ' track is updated depending on the last value of x (LastBarXPos vs current xPosition
        xDir = Math.Sign(x - LastBarXPos)
        ' No movement counts as rightward, so the loop step is never zero.
        If xDir = 0 Then xDir = 1

        ' Determine which half of foot is being updated
        Select Case Depth
            ' The midpoint belongs to the upper half. With StepSize 1, depth 12.3 updates UPerPor
            ' and 12.7 updates LPerPor.
            Case TopOfInc To (TopOfInc + 0.5 * StepSize)
                PerPorItemName = "UPerPor"
            Case (TopOfInc + 0.5 * StepSize) To (TopOfInc + StepSize)
                PerPorItemName = "LPerPor"
            Case Else
                Exit Sub
        End Select

        For Div = 1 To 5
            ' Change the bars from 0-1/5 (i.e. first interval) to 4/5-5/5.
            Dim i As Double
            ' This samples from the last x every tenth of the width, then the current x. The first
            ' sample inside this fifth changes its bit and leaves, so a fifth changes at most once
            ' per call. With Left 0 and Width 1, fifth 3 spans 0.4 to 0.6 and uses bit 4.
            For i = LastBarXPos To x + xDir * Width / 10 Step (xDir * Width / 10)
                ' Determine boundries to update depending on number of bars divided
                Select Case If(xDir * (i - x) > 0, x, i)
                    Case (Left + (Div - 1) * Width / 5) To (Left + Div * Width / 5)
                        PerPorData = CByte(LithoItem.Item(PerPorItemName))

                        ' if first tick on track, decide whether the bar is being set
                        ' or removed, otherwise using old value.
                        If BarKeyWord = "1" Then
                            SelectedItems.Item("Por_Set") = "0"
                            BarKeyWord = "0"
                            ' The first fifth touched fixes the mode. If its bit was already set
                            ' the stroke clears bits; otherwise it sets them.
                            n = PerPorData Or ActionCur
                            If n = PerPorData Then
                                ActionEmpty = False
                            Else
                                ActionEmpty = True
                            End If
                        End If

                        If ActionEmpty Then
                            PerPorData = PerPorData Or ActionCur
                        Else
                            ' If previous bar was empty, does not change anything
                            If (PerPorData And ActionCur) <> 0 Then PerPorData = PerPorData Xor ActionCur
                        End If

                        LithoItem.Item(PerPorItemName) = PerPorData

                        Exit For
                End Select
            Next

            ActionCur = ActionCur \ DivFactor
        Next
        LastBarXPos = x

    End Sub
    ''' <summary>
    ''' Bit 16 paints the leftmost fifth, down to bit 1 for the rightmost, and each box is inc/2
    ''' tall. A value of 24 (16 + 8) fills the left two fifths.
    ''' </summary>
    Private Sub SetPerPor(ByVal objgraphics As IGraphicsObject, ByVal x As Double, ByVal y As Double, ByVal w As Double, ByVal inc As Double, ByVal PerPor As Byte)
        '******************************************************************************************************************************************************
        '   Paints the percent porosity bars for one half of a foot.
        '******************************************************************************************************************************************************
        Dim PaintBox As Integer
        Dim j As Integer

        PaintBox = 16

        For j = 1 To 5
            If (PerPor And PaintBox) <> 0 Then
                objgraphics.Rectangle(x + (j - 1) * w / 5, _
                    y, x + j * w / 5, y + inc / 2, True)
            End If
            PaintBox = PaintBox \ 2
        Next
    End Sub

    Public Sub DefPERPORNet(ByVal objgraphics As IGraphicsObject, ByVal x As Double, ByVal y As Double, ByVal w As Double, _
            ByVal inc As Double, ByVal Upor As Byte, ByVal Lpor As Byte)
        '******************************************************************************************************************************************************

        '    x      -> WHERE THE ORIGIN OF THE SYMBOL IS LOCATED
        '    y      -> WHERE THE ORIGIN OF THE SYMBOL IS LOCATED
        '    w      -> THE WIDTH OF THE SYMBOL
        '    inc    -> THE HEIGHT OF THE SYMBOL
        '
        '******************************************************************************************************************************************************
        objgraphics.LineStyle = System.Drawing.Drawing2D.DashStyle.Solid
        objgraphics.LineWidth = 1
        objgraphics.PenColor = System.Drawing.Color.Black
        objgraphics.BrushColor = System.Drawing.Color.Black

        SetPerPor(objgraphics, x, y, w, inc, Upor)
        ' The lower half is painted inc/2 below the upper half.
        SetPerpor(objgraphics, x, y + inc / 2, w, inc, Lpor)

    End Sub

End Module
