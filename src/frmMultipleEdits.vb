''' <summary>
''' Lets the user check numeric curves from a list and edit them side by side, with one usrDataEntry
''' control per checked curve, all driven by a shared depth scrollbar. Let_AllTracks must be called
''' first: it stores the tracks and step size and fills the list. Scrollbar values hold depth times
''' 100. Resolution, chosen through the resolution combo, is the scroll step in those units and sets
''' the depth spacing of the numbered row labels. Moving the scrollbar relabels the rows and redraws
''' the curves on Form1.
''' </summary>
Public Class frmMultipleEdits
    Private Const SCROLLBAR_SCALE As Integer = 100
    Private m_Tracks As clsTrackObject
    Private Resolution As Integer
    Dim m_Top As Integer = 40
    Dim m_Left As Integer = 215
    Dim m_StepSize As Double
    ''' <summary>
    ''' Every pixel measure is scaled by m_DPIx / 96, so DPIx must be set before ClearUserControls
    ''' or PopulateGui run. For example, 144 gives CInt(215 * 1.5) = 322, because CInt rounds the .5
    ''' to even.
    ''' </summary>
    Dim m_DPIx As Double


    Public Property DPIx() As Double
        Get
            Return Me.m_DPIx
        End Get
        Set(ByVal value As Double)
            Me.m_DPIx = value
        End Set
    End Property


    ''' <summary>
    ''' The step size is stored before the GUI is built because SetResolution later derives
    ''' Resolution from it; ClearUserControls removes entry controls left from an earlier call.
    ''' </summary>
    Public Sub Let_AllTracks(ByRef AllTracks As clsTrackObject)
        m_Tracks = AllTracks
        m_StepSize = m_Tracks.StepSize
        ClearUserControls()
        InitGui()
    End Sub

    Private Sub InitGui()
        Dim DataCurves() As clsDataCurve
        Dim Index As Integer

        DataCurves = m_Tracks.AllDataCurves
        chkItemsToEdit.Items.Clear()

        chkItemsToEdit.DisplayMember = "DataName"

        ' Walks the array up to the first Nothing, so the array must hold a Nothing after its last
        ' curve. Only numeric curves are listed, and each one is shown by its DataName.
        While Not DataCurves(Index) Is Nothing
            If DataCurves(Index).IsDataNumeric Then
                chkItemsToEdit.Items.Add(DataCurves(Index))
            End If
            Index = Index + 1
        End While

    End Sub
    Private Sub GotoDepth(ByVal Depth As Double)
        Dim NewDepth As Integer

        ' Resolution stays 0 until a data resolution has been picked.
        If Resolution = 0 Then Exit Sub

        ' Fix truncates, so the depth snaps down to a multiple of Resolution. With Depth 12.34 and
        ' Resolution 50: 1234 / 50 + 0.005 = 24.685, which gives 24 * 50 = 1200, that is 12.00.
        ' The result is then clamped between Minimum and Maximum - LargeChange, the highest value
        ' the bar can be scrolled to.
        NewDepth = (Fix(Depth * 100 / Resolution + 0.005)) * Resolution

        If NewDepth < ScrlData.Minimum Then
            ScrlData.Value = ScrlData.Minimum
        ElseIf NewDepth > (ScrlData.Maximum - ScrlData.LargeChange) Then
            ScrlData.Value = (ScrlData.Maximum - ScrlData.LargeChange)
        Else
            ScrlData.Value = NewDepth
        End If


    End Sub
    Private Sub UpdateScreen(ByVal StartDepth As Double)
        Dim Control As Control
        Dim Index As Integer
        Dim CurrentDepth As Double
        Dim StepSize As Double

        StepSize = m_Tracks.StepSize
        If StepSize = 0# Then
            StepSize = 1.0#
        End If

        CurrentDepth = StartDepth

        ' A label with a positive Tag n is a row label showing StartDepth + (n - 1) * Resolution /
        ' 100. With start 12.00, Resolution 50 and Tag 3, it shows 13.00.
        For Each Control In Me.Controls
            If TypeOf Control Is Label Then
                Index = Control.Tag
                If Index > 0 Then
                    Control.Text = LabelText(CurrentDepth + (Index - 1) * Resolution / 100)

                End If
            End If
        Next


    End Sub
    Private Function LabelText(ByVal Arg As Double) As String

        LabelText = Format(Arg, "####0.00")
    End Function
    Private Sub SetResolution(ByVal Index As Integer)

        ' Resolution is the scroll units per row: 100 * step divided by 1, 2, 5 or 10. A step of
        ' 0.5 gives 50, 25, 10 or 5, and LargeChange jumps ten rows. Any other index, such as -1
        ' when nothing is selected, leaves Resolution unchanged.
        Select Case Index
            Case 0 'Every point on every line
                Resolution = CInt(100 * m_StepSize / 1)
                ScrlData.SmallChange = Resolution
                ScrlData.LargeChange = 10 * Resolution
            Case 1 ' Every other point on every line
                Resolution = CInt(100 * m_StepSize / 2)
                ScrlData.SmallChange = Resolution
                ScrlData.LargeChange = 10 * Resolution
            Case 2 'Every 5th point on every line
                Resolution = CInt(100 * m_StepSize / 5)
                ScrlData.SmallChange = Resolution
                ScrlData.LargeChange = 10 * Resolution
            Case 3
                Resolution = CInt(100 * m_StepSize / 10)
                ScrlData.SmallChange = Resolution
                ScrlData.LargeChange = 10 * Resolution
        End Select

        ' Resolution stays 0 until a data resolution has been picked.
        If Resolution = 0 Then Exit Sub

        ' CInt rounds to nearest, so the position snaps to the closest multiple of Resolution,
        ' kept no lower than Minimum.
        ScrlData.Value = Math.Max(ScrlData.Minimum, (CInt(ScrlData.Value / Resolution)) * Resolution)
        ' Dividing by 100 turns scroll units back into a depth.
        UpdateScreen(CDbl(ScrlData.Value / 100))

    End Sub


    Private Sub cmbDataResolution_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDataResolution.SelectedIndexChanged
        SetResolution(cmbDataResolution.SelectedIndex)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' OK redraws only the curves on Form1, while Button1 redraws the whole screen.
        Form1.UpdateCurvesOnly()
        Me.Close()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Form1.UpdateScreen()
        Me.Close()
    End Sub

    Private Sub ScrlData_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ScrlData.ValueChanged
        ' Mono raises ValueChanged while InitializeComponent sets Minimum, before any tracks exist.
        If m_Tracks Is Nothing Then Exit Sub
        ' Relabels the rows at the new depth, then redraws the curves so the log follows the
        ' scroll.
        UpdateScreen(CDbl(ScrlData.Value / 100))
        UpdateLog()
    End Sub

    Private Sub chkItemsToEdit_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chkItemsToEdit.MouseUp
        ' Rebuilds every entry control from the current checked set, then reapplies the resolution
        ' so the labels and scroll position match it.
        ClearUserControls()
        PopulateGui()
        SetResolution(cmbDataResolution.SelectedIndex)
    End Sub

    Private Sub ClearUserControls()
        Dim Control As Control
        Dim NoneFound As Boolean

        ' The For Each restarts after each removal because changing Me.Controls during enumeration
        ' breaks the enumerator. The loop ends after a full pass finds no entry control.
        Do While Not NoneFound
            NoneFound = True
            For Each Control In Me.Controls
                If TypeOf Control Is usrDataEntry Then
                    Me.Controls.Remove(Control)
                    Control.Dispose()
                    NoneFound = False
                    Exit For
                End If
            Next

        Loop
        Me.Width = 317
        m_Left = CInt(215 * m_DPIx / 96)

    End Sub
    Private Sub PopulateGui()
        Dim Curve As clsDataCurve
        Dim Control As usrDataEntry
        m_Left = CInt(215 * m_DPIx / 96)

        ' Each control sits 75 scaled pixels right of the previous one. Once a control reaches the
        ' scrollbar's left edge, the form widens by the same amount. Each control gets the
        ' scrollbar, combo and OK button so it can work with them.
        For Each Curve In chkItemsToEdit.CheckedItems

            Control = New usrDataEntry

            Control.Left = m_Left
            Control.Top = CInt(40 * m_DPIx / 96)

            Control.Height = CInt(321 * m_DPIx / 96)
            Control.Width = CInt(74 * m_DPIx / 96)
            Control.Visible = True
            Control.DataScrollBar = ScrlData
            Control.DataResolution = cmbDataResolution
            Control.Let_DataOKButton(btnOK)
            Control.Let_DataCurve(Curve)
            Me.Controls.Add(Control)
            If (m_Left + Control.Width) >= ScrlData.Left Then
                Me.Width = Me.Width + CInt(75 * m_DPIx / 96)
            End If
            m_Left = m_Left + CInt(75 * m_DPIx / 96)

        Next

    End Sub

    Private Sub UpdateLog()
        Form1.UpdateCurvesOnly()

    End Sub

    Private Sub btnGotoDepth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGotoDepth.Click
        Dim NewDepth As Double
        If chkItemsToEdit.CheckedItems.Count = 0 Then
            MsgBox("Select some curves to edit")
            Exit Sub
        End If

        ' Val returns 0 for non-numeric text or a cancelled prompt, so the view then goes to the
        ' scrollbar Minimum.
        NewDepth = Val(InputBox("Enter the depth you want to go to."))

        GotoDepth(NewDepth)
    End Sub
End Class
