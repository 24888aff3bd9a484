''' <summary>
''' Edits a depth-indexed data curve through thirteen text boxes that show consecutive depths, with
''' a vertical scrollbar whose units are depth times 100 choosing the depth of the first box. The
''' host must hand in the scrollbar and the resolution combo box before Let_DataCurve, which reads
''' the curve's depth limits and step size and sizes the bar. Moving the bar or changing the
''' resolution first writes the boxes back to the curve at CurrentPosition, the depth they were
''' filled from, and only then repaints from the new depth. OK and Interpolate also write the boxes
''' back. The resolution index splits one step into 1, 2, 5 or 10 parts, which sets both the spacing
''' of the boxes and how far the bar snaps.
''' </summary>
Public Class usrDataEntry
    Private Const SCROLLBAR_SCALE As Integer = 100
    Private WithEvents ScrlData As VScrollBar
    Private WithEvents cmbResolution As ComboBox
    Private WithEvents btnOK As Button

    ' A CurrentPosition of -1 means nothing is pending; a log from depth 0 has a position 0.
    Private CurrentPosition As Integer = -1
    Private Resolution As Integer
    Private MaxDepth, MinDepth As Double
    Private m_CurveData As clsDataCurve
    Private m_StepSize As Double
    Private m_Inc As Double
    Private m_LastDepth As Double

    Private WriteOnly Property SetDepth() As Double
        Set(ByVal value As Double)
            ' Scrollbar units are depth times 100. The 0.001 keeps a depth just below a step
            ' boundary from truncating one step short. For example, 10.4999 with step 0.5 gives
            ' Fix(20.9998+0.001)=21, so Value is 1050. It is kept from Minimum to the last
            ' position, Maximum - LargeChange.
            ScrlData.Value = Math.Max(ScrlData.Minimum, Math.Min(Fix(value / m_StepSize + 0.001) * m_StepSize * 100, ScrlData.Maximum - ScrlData.LargeChange))
        End Set
    End Property

    Public WriteOnly Property DataScrollBar() As VScrollBar
        Set(ByVal value As VScrollBar)
            ScrlData = value
        End Set
    End Property

    Public WriteOnly Property DataResolution() As ComboBox
        Set(ByVal value As ComboBox)
            cmbResolution = value
        End Set
    End Property

    Public Sub Let_DataOKButton(ByRef value As Button)
        btnOK = value
    End Sub

    Public Sub Let_DataCurve(ByRef value As clsDataCurve)
        ' Edits pending on the previous curve are saved to it, so the reset below cannot write them
        ' into this one.
        If CurrentPosition >= 0 Then UpdateData(CurrentPosition / 100) : CurrentPosition = -1
        m_CurveData = value
        m_StepSize = m_CurveData.Track.StepSize()
        ' A zero step size is replaced by 1 so the divisions by m_StepSize elsewhere stay defined.
        If m_StepSize = 0 Then m_StepSize = 1
        ' The value -1 fails the d > 1 test in cmbResolution_SelectedIndexChanged, so no depth
        ' from the previous curve is restored while resetting.
        m_LastDepth = -1
        InitGui()
        SetResolution(cmbResolution.SelectedIndex)
    End Sub

    Private Sub InitGui()
        'Get the data limits.
        m_CurveData.FindDepthLimits(MaxDepth, MinDepth)
        Console.WriteLine("Max=" & MaxDepth.ToString & " min=" & MinDepth.ToString)
        ScrlData.Minimum = Fix(MinDepth * 100)
        ' This first Maximum is provisional: SetResolution, called at the end of Let_DataCurve,
        ' replaces it.
        SetScrollBarMaximumValue((MaxDepth - (2.1 * m_StepSize)) * 100)
        ' LargeChange is ten steps and SmallChange one step in scrollbar units. With step 0.5 they
        ' are 500 and 50. The 0.0001 guards the conversion to Integer.
        ScrlData.LargeChange = 1000 * m_StepSize + 0.0001
        ScrlData.SmallChange = 1000 * m_StepSize / 10 + 0.0001
        ScrlData.Value = ScrlData.Minimum
        cmbResolution.SelectedIndex = 0
        Resolution = 1 * SCROLLBAR_SCALE
        lblItemToEdit.Text = m_CurveData.DataName
        UpdateScreen(ScrlData.Value / 100)
    End Sub

    Private Function TextBoxText(ByVal Value As Double) As String
        ' Every numeric box is written back by UpdateData, so values the user did not edit return
        ' to the curve rounded to two decimals.
        TextBoxText = Format(Value, "####0.00")
    End Function

    Private Sub UpdateData(ByVal StartDepth As Double)
        Dim Ctrl As Control
        Dim Depth As Double
        Dim Index As Integer

        Depth = StartDepth
        For Each Ctrl In Me.Controls
            If TypeOf Ctrl Is TextBox Then
                ' Only text boxes with a positive Tag take part, and the Tag gives the box's
                ' position from 1 to 13.
                Index = Ctrl.Tag

                If IsNumeric(Ctrl.Text) And Index > 0 Then
                    ' Box k sits at StartDepth + (k-1)*StepSize/m_Inc. With start 100, step 0.5
                    ' and m_Inc 2, box 5 is at 101.0. A depth is written only where the curve has it.
                    If m_CurveData.ContainsDepth(Depth + (Index - 1) * m_StepSize / m_Inc) Then
                        m_CurveData(Depth + (Index - 1) * m_StepSize / m_Inc) = CDbl(Ctrl.Text)
                    End If
                End If

            End If
        Next
    End Sub

    Private Sub UpdateScreen(ByVal StartDepth As Double)
        Dim Ctrl As Control
        Dim Depth As Double
        Dim Index As Integer

        Depth = StartDepth
        For Each Ctrl In Me.Controls
            If TypeOf Ctrl Is TextBox Then
                Index = Ctrl.Tag
                If Index > 0 Then
                    ' A box whose depth is not in the curve keeps its previous text.
                    If m_CurveData.ContainsDepth(Depth + (Index - 1) * m_StepSize / m_Inc) Then Ctrl.Text = TextBoxText(m_CurveData(Depth + (Index - 1) * m_StepSize / m_Inc))
                End If
            End If
        Next
    End Sub

    Private Sub HighlightText(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txtValue1.GotFocus, txtValue2.GotFocus, txtValue3.GotFocus, txtValue4.GotFocus, txtValue5.GotFocus, txtValue6.GotFocus, txtValue7.GotFocus, txtValue8.GotFocus, txtValue9.GotFocus, txtValue10.GotFocus, txtValue11.GotFocus, txtValue12.GotFocus, txtValue13.GotFocus
        Dim Data As TextBox

        Data = Sender
        Data.SelectAll()
    End Sub

    Private Sub GotoNextItem(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtValue1.KeyPress, txtValue2.KeyPress, txtValue3.KeyPress, txtValue4.KeyPress, txtValue5.KeyPress, txtValue6.KeyPress, txtValue7.KeyPress, txtValue8.KeyPress, txtValue9.KeyPress, txtValue10.KeyPress, txtValue11.KeyPress, txtValue12.KeyPress, txtValue13.KeyPress
        Dim Index As Integer
        Dim Data As TextBox = sender

        ' Only Enter (character 13) acts. Other keys are left to the text box.
        If Asc(e.KeyChar) <> 13 Then Exit Sub

        Index = Data.Tag
        If Index > 0 And Index < 13 Then
            SetFocusToItem(Index + 1)
        ElseIf Index = 13 Then
            ' At or past the last position, Enter in box 13 stays put instead of scrolling.
            If ScrlData.Value >= ScrlData.Maximum - ScrlData.LargeChange Then Exit Sub
            ' Resolution is one box spacing in scrollbar units, so the view shifts by one box. Box
            ' 13 keeps focus and then shows the next depth, which SelectAll reselects for typing.
            ScrlData.Value = ScrlData.Value + Resolution
            Data.SelectAll()
        Else
            Exit Sub
        End If
    End Sub

    Private Sub SetFocusToItem(ByVal IndexTo As Integer)
        Dim Ctrl As Control
        Dim Index As Integer

        For Each Ctrl In Me.Controls
            If TypeOf Ctrl Is TextBox Then
                Index = Ctrl.Tag
                If Index = IndexTo Then
                    Ctrl.Focus()
                    Exit Sub
                End If
            End If
        Next
    End Sub

    Private Sub ScrlData_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ScrlData.ValueChanged
        ' A zero Resolution would make the snap below divide by zero, so it is rebuilt from the
        ' combo box first.
        If Resolution = 0 Then SetResolution(cmbResolution.SelectedIndex)
        ' The value is snapped to the nearest multiple of Resolution. With Resolution 50, 1230
        ' becomes CInt(24.6)*50 = 1250. Setting Value here raises this handler again, but the
        ' snapped value is already a multiple, so the second pass changes nothing.
        ScrlData.Value = Math.Max(ScrlData.Minimum, CInt(ScrlData.Value / Resolution) * Resolution)
        ' The edits shown are saved at their old depth before UpdateScreen overwrites the boxes.
        If CurrentPosition >= 0 Then UpdateData(CurrentPosition / 100)
        m_LastDepth = ScrlData.Value / 100
        UpdateScreen(ScrlData.Value / 100)
        CurrentPosition = ScrlData.Value
    End Sub

    Private Sub cmbResolution_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbResolution.SelectedIndexChanged
        ' The depth is captured first because SetResolution resets the bar to Minimum, and its
        ' ValueChanged handler overwrites m_LastDepth.
        Dim d As Double = m_LastDepth
        SetResolution(cmbResolution.SelectedIndex)
        If d > 1 Then SetDepth = d
    End Sub

    Private Sub SetResolution(ByVal Index As Integer)
        If CurrentPosition >= 0 Then
            UpdateData(CurrentPosition / 100)
            CurrentPosition = -1
        End If

        ' Maximum is set so that the last position, Maximum - LargeChange, puts box 13 on
        ' MaxDepth. With MaxDepth 200, step 0.5 and index 1, the last start depth is 197 and box
        ' 13 is at 197 + 12*0.25 = 200. Resolution is an Integer, so fractional results are
        ' rounded.
        Select Case Index
            Case 0
                Resolution = 1 * SCROLLBAR_SCALE * m_StepSize
                SetScrollBarMaximumValue((MaxDepth - 12 * m_StepSize) * 100)
                m_Inc = 1
            Case 1
                Resolution = SCROLLBAR_SCALE * m_StepSize / 2
                SetScrollBarMaximumValue((MaxDepth - 12 * m_StepSize / 2) * 100)
                m_Inc = 2
            Case 2
                Resolution = SCROLLBAR_SCALE * m_StepSize / 5
                SetScrollBarMaximumValue((MaxDepth - 12 * m_StepSize / 5) * 100)
                m_Inc = 5
            Case 3
                Resolution = SCROLLBAR_SCALE * m_StepSize / 10
                SetScrollBarMaximumValue((MaxDepth - 12 * m_StepSize / 10) * 100)
                m_Inc = 10
            Case Else
                ' An out-of-range index keeps the previous m_Inc.
                Resolution = 1 * SCROLLBAR_SCALE * m_StepSize
                SetScrollBarMaximumValue((MaxDepth - 12 * m_StepSize) * 100)
        End Select

        ' The bar is always at Minimum here, after SetScrollBarMaximumValue, so the display
        ' restarts at the top. cmbResolution_SelectedIndexChanged restores the earlier depth
        ' afterwards.
        ScrlData.Value = Math.Max(ScrlData.Minimum, CInt(ScrlData.Value / Resolution) * Resolution)
        UpdateScreen(ScrlData.Value / 100)
        CurrentPosition = ScrlData.Value
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' With nothing pending, the boxes are taken to belong to the depth the bar shows.
        If CurrentPosition < 0 Then CurrentPosition = ScrlData.Value
        If CurrentPosition >= 0 Then
            UpdateData(CurrentPosition / 100)
        End If
    End Sub

    Private Sub SetScrollBarMaximumValue(ByVal Arg As Double)
        ' Moving to Minimum first keeps Value within range when Maximum shrinks. Callers lose
        ' their position and must restore it themselves.
        ScrlData.Value = ScrlData.Minimum
        ScrlData.Maximum = Arg + ScrlData.LargeChange
    End Sub

    Private Sub Interpolate()
        Dim LoopCount As Integer
        Dim CompoundToList As Integer
        Dim CompoundMax As Integer
        Dim m As Integer
        Dim n As Integer
        Dim p As Double
        ' Slots 1 to 13 map to the boxes, and slot 0 is unused.
        Dim Item(13) As TextBox
        Dim Index As Double
        Dim value1 As Double
        Dim value2 As Double
        Dim Location1 As Double
        Dim Location2 As Double


        LoopCount = 0
        CompoundToList = 1
        CompoundMax = 0
        m = 0
        n = 0
        Item(1) = txtValue1
        Item(2) = txtValue2
        Item(3) = txtValue3
        Item(4) = txtValue4
        Item(5) = txtValue5
        Item(6) = txtValue6
        Item(7) = txtValue7
        Item(8) = txtValue8
        Item(9) = txtValue9
        Item(10) = txtValue10
        Item(11) = txtValue11
        Item(12) = txtValue12
        Item(13) = txtValue13


' Each pass finds the next two boxes holding positive numbers and fills the boxes between them on
' a straight line. Zero, negative and non-numeric boxes count as gaps. With box 2 = 10 and box 5 =
' 16, box 3 becomes 12 and box 4 becomes 14.
Loop1:
        m = CompoundToList
        While (m <= 13)
            If IsNumeric(Item(m).Text) Then 'found the first compound (ie popiulated field
                If CDbl(Item(m).Text) > 0 Then
                    value2 = Item(m).Text 'The start compound
                    Location2 = m
                    LoopCount += 1
                    CompoundMax = m + 1
                    Exit While
                End If
            End If
            m += 1
        End While


        ' No positive box remains from CompoundToList onward, so nothing more can be filled.
        If LoopCount = 0 Then Exit Sub

        If CompoundMax < 13 Then
            'So there is room to search for the next one
            n = CompoundMax
            While n <= 13
                If IsNumeric(Item(n).Text) Then
                    If CDbl(Item(n).Text) > 0 Then
                        LoopCount += 1
                        value1 = Item(n).Text  'the end value
                        Location1 = n
                        ' The end box of this pair becomes the start of the next pass. It is
                        ' always beyond the previous start, so the passes move forward and end
                        ' when no second box is found.
                        CompoundToList = n 'restart the search here
                        Exit While
                    End If
                End If
                n += 1
            End While
        End If

        If LoopCount <> 2 Then Exit Sub

        For Index = Location2 + 1 To Location1 - 1
            p = value2 + (Index - Location2) * (value1 - value2) / (Location1 - Location2)
            Item(Index).Text = Format(p, "#####0.00")
        Next

        ' The filled boxes are written to the curve after each pair, not only at the end.
        UpdateInterpolate()

        LoopCount = 0 'reset the counter
        GoTo Loop1

    End Sub

    Private Sub UpdateInterpolate()
        If Resolution = 0 Then SetResolution(cmbResolution.SelectedIndex)
        ScrlData.Value = Math.Max(ScrlData.Minimum, CInt(ScrlData.Value / Resolution) * Resolution)
        ' Nothing is written while CurrentPosition is -1.
        If CurrentPosition >= 0 Then
            UpdateData(CurrentPosition / 100)
        End If

    End Sub

    Private Sub btnInterpolate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInterpolate.Click
        Interpolate()
    End Sub

    Private Sub TextBoxMouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtValue10.MouseWheel, txtValue9.MouseWheel, txtValue8.MouseWheel, txtValue7.MouseWheel, txtValue6.MouseWheel, txtValue5.MouseWheel, txtValue4.MouseWheel, txtValue3.MouseWheel, txtValue2.MouseWheel, txtValue1.MouseWheel, txtValue13.MouseWheel, txtValue12.MouseWheel, txtValue11.MouseWheel

        Dim MaxVal As Double
        Dim MinVal As Double
        Dim Value As Double
        Dim tb As TextBox

        MaxVal = ScrlData.Maximum - ScrlData.LargeChange
        MinVal = ScrlData.Minimum
        Value = ScrlData.Value
        tb = sender
        ' Wheeling down (negative Delta) moves one step deeper, and wheeling up moves one step
        ' shallower. The result is kept from Minimum to the last position, and ValueChanged then
        ' snaps it to Resolution.
        If e.Delta < 0 Then
            Value += ScrlData.SmallChange
        Else
            Value -= ScrlData.SmallChange
        End If
        If Value >= MaxVal Then
            Value = MaxVal
        End If
        If Value <= MinVal Then
            Value = MinVal
        End If
        ScrlData.Value = Value
        tb.Focus()

    End Sub
End Class
