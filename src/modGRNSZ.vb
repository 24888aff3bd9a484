Option Strict On
Option Explicit On
Imports System.Drawing.Drawing2D

Module ModGRNSZ
    ''' <summary>
    ''' Kept between calls so that a whole drag either sets or clears bits, as decided on its first
    ''' hit.
    ''' </summary>
    Dim mblnSetBit As Boolean
    ''' <summary>
    ''' X position from the previous call; each call sweeps from here to the new x.
    ''' </summary>
    Dim mdblLastX As Double
    ''' <summary>
    ''' This routine updates the grain size information of the lithology object.
    ''' </summary>
    ''' <param name="LithoItem">The lithoData object to be edited.</param>
    ''' <param name="Depth">The depth</param>
    ''' <param name="x">The lateral coordinate of the mouse.</param>
    ''' <param name="Left">The left-edge (total coordinates) of the lithology track.</param>
    ''' <param name="Width">The total width of the lithology track.</param>
    ''' <param name="StepSize">The screen resolution.</param>
    ''' <param name="SelectedItems">For item selection</param>
    ''' <remarks>Grain Size information is stored in the "Ugrnsz" and "Lgrnsz" elements of the lithoData object. 
    ''' The screen area can be (arbitrarily) divided in two parts (upper and lower ) while the horizontal area can be divided into
    ''' six parts (numbered 0 - 5). The upper and/or lower parts are labeled by specific values, which are bytes, one bit for each
    ''' of the 6 horizontal segments. eg. an lgrnsz value of 5 (0000000101) means that the segments 0 and 2 are set. The bit
    ''' numbers always starts from the left which is represented by the low-order bit. The bits are set for the corresponding segments
    ''' as values increase. eg. value 3 will mean that segment 0 and segment 1 are set (0000000011). A value of 10 will mean that
    ''' segments 1 and 3 are set (0000001010), similar to the previous. A value of 63 means that all sections are set 
    ''' (0000111111)</remarks>
    Public Sub UpdateGrainSize(ByVal LithoItem As clsLithoData, ByVal Depth As Double, _
    ByVal x As Double, ByVal Left As Double, ByVal Width As Double, ByVal StepSize As Double, ByVal SelectedItems As clsAllSelectedItems)
        Dim grnsz As Byte
        Dim Key As String, Part As Byte, Ndx As Integer, NewBit As Byte, kk As Byte, Combined As Byte, Sign As Integer, LastSelected As String
        Dim Rndr_StartDepth As Double
        ' A zero step would divide by zero below. Cell start example: Depth 2.37 with step 0.1
        ' gives Fix(23.701) = 23, so 2.3; the 0.001 keeps 2.3 itself from truncating to 2.2
        ' through rounding.
        If StepSize = 0 Then StepSize = 1
        'Determine the starting depth of the cell using the screen-step value
        Rndr_StartDepth = Fix(Depth / StepSize + 0.001) * StepSize
        Key = ""
        Part = 0
        NewBit = &H1
        kk = &H2
        LastSelected = CStr(SelectedItems("Grn_Set"))
        ' A Grn_Set of "1" marks the start of a drag, so the sweep begins at the current x.
        If LastSelected = "1" Then
            mdblLastX = x
        End If
        Sign = Math.Sign(x - mdblLastX)
        ' A zero sign would make the For step zero, so a still mouse counts as moving right.
        If Sign = 0 Then Sign = 1
        'Loop through each segment for detection
        Dim d As Double = Depth
        ' With step 0.1 and cell 2.3, depths 2.30 to 2.35 go to Ugrnsz and 2.35 to 2.40 to Lgrnsz;
        ' the midpoint matches the first test. Fix truncates toward zero, so a negative depth is
        ' less than its computed start, neither half matches, and nothing changes.
        If d >= Rndr_StartDepth AndAlso d <= Rndr_StartDepth + 0.5 * StepSize Then
            'If we enter this loop, then we are dealing with the upper part of the distribution
            Key = "Ugrnsz"
        ElseIf d >= Rndr_StartDepth + 0.5 * StepSize AndAlso d <= Rndr_StartDepth + 1.0 * StepSize Then
            'if we enter this loop, then we are dealing with the lower part of the distribution
            Key = "Lgrnsz"
        End If
        If Key = "" Then Exit Sub
        For Ndx = 1 To 6
            'Loop through all 6 horizontal segments, checking each for detection.
            Dim X1 As Double = mdblLastX
            Dim X2 As Double = x
            Dim a As Double
            ' Steps are a twelfth of the width, half a segment, so a fast drag still hits every
            ' segment it fully crosses. The loop always runs at least once, at X1.
            For a = X1 To X2 + Sign * Width / 12 Step Sign * Width / 12
                Dim xx As Double = a
                If Sign * (xx - X2) > 0 Then xx = X2
                ' Neighbouring segments share an edge, so a point on it matches both.
                If xx >= Left + (Ndx - 1) * Width / 6 AndAlso xx <= Left + Ndx * Width / 6 Then
                    grnsz = CByte(LithoItem(Key))
                    ' Only the first hit of a drag decides the mode: clear when that bit is
                    ' already set, otherwise set.
                    If LastSelected = "1" Then
                        SelectedItems("Grn_Set") = "0"     ' last number doesn't matter now that it's set.
                        LastSelected = "0"
                        Combined = CByte(grnsz Or NewBit)
                        If Combined = grnsz Then
                            mblnSetBit = False ' grain size no change, so we are deleting 
                        Else
                            mblnSetBit = True ' grain size changed, so set bit
                        End If
                    End If
                    If Not mblnSetBit Then   'bitwise shift and check for segment detection.
                        'deletion is requested, and bit is set, so delete the bit.
                        If (grnsz And NewBit) <> 0 Then grnsz = grnsz Xor NewBit
                    Else
                        grnsz = CByte(grnsz Or NewBit)
                    End If
                    LithoItem(Key) = grnsz
                    ' One hit per segment is enough; go on to the next segment.
                    Exit For
                End If
            Next
            ' Bits 1, 2, 4 up to 32 belong to segments 1 to 6; after the last pass NewBit is 64,
            ' still a valid Byte.
            NewBit = CByte(NewBit * kk)
        Next
        mdblLastX = x
    End Sub

    ''' <summary>
    ''' Each set bit fills one sixth of width w over half the cell height inc; the low-order bit is
    ''' the leftmost segment.
    ''' </summary>
    Private Sub SetGRNSZ(ByVal objgraphics As IGraphicsObject, ByVal x As Double, ByVal y As Double, ByVal w As Double, ByVal inc As Double, ByVal GRNSZ As Byte)
        Dim Bit As Int32 = 1
        For i As Integer = 1 To 6
            If (GRNSZ And Bit) <> 0 Then
                objgraphics.Rectangle(x + (i - 1) * w / 6, y, x + i * w / 6, y + inc / 2, True)
            End If
            Bit *= 2
        Next
    End Sub
    ''' <summary>
    ''' This is an un-used routine that was intended to obey the guidelines of the OHNET standard.
    ''' </summary>
    Public Sub DefGRNSZNet(ByVal objgraphics As IGraphicsObject, ByVal x As Double, ByVal y As Double, ByVal w As Double, ByVal inc As Double, _
    ByVal UGRN As Byte, ByVal LGRN As Byte)
        objgraphics.LineStyle = DashStyle.Solid
        objgraphics.LineWidth = 1
        objgraphics.PenColor = Color.Black
        objgraphics.BrushColor = Color.Black
        SetGRNSZ(objgraphics, x, y, w, inc, UGRN)
        ' The lower half starts inc / 2 below the upper half.
        SetGRNSZ(objgraphics, x, y + inc / 2, w, inc, LGRN)
    End Sub

End Module
