' Keeps curve data indexed by depth, draws it, edits it with the mouse, and exports it as XML
' text. clsDataCurve stores each row in a SortedList whose key is the depth as fixed-width text.
' The type of its NullData value picks the renderer, the empty value for a row, the depth
' increment, the erase routine and the export path. Mouse events pass a snapped depth to
' EditLithologyDataBase, which hands the stored row to the Find…ItemToEdit routines. clsCalcLog
' maps values onto a base-10 log scale, clsDataCurvesObject collects curves by key, and
' clsDataCurveToField builds a label that pairs a curve or depth with a source column.
Option Strict On

''' <summary>
''' Places values on a base-10 logarithmic scale for a track, measured from the track's left edge.
''' </summary>
<Serializable()> Public Class clsCalcLog
    Implements ICalcFromScale
    ''' <summary>
    ''' Multiplies the number of decades between Value and ScaleLow by UnitWidth and adds Left.
    ''' Example: Left 10, UnitWidth 50, ScaleLow 1 and Value 100 give two decades, so 2 * 50 + 10 =
    ''' 110.
    ''' </summary>
    Public Function CalcScale(ByVal Left As Double, ByVal Width As Double, ByVal UnitWidth As Double, ByVal ScaleHigh As Double, ByVal ScaleLow As Double, ByVal Value As Double) As Double Implements ICalcFromScale.CalcScale

        ' A logarithm needs a positive argument, so zero and negative values are pinned to the
        ' left edge.
        If Value <= 0 Then
            Return Left
        End If
        ' A non-positive ScaleLow would make the ratio undefined, so 1 is used in its place and
        ' the value is measured in decades from 1.
        If ScaleLow <= 0 Then ScaleLow = 1
        ' The natural log divided by ln 10 (2.302585093) gives the base-10 log of Value /
        ' ScaleLow.
        CalcScale = ((System.Math.Log(Value / ScaleLow)) / 2.302585093) * UnitWidth + Left
        ' Values below ScaleLow give a negative log and would land left of the track, so they are
        ' clamped to Left.
        If CalcScale < Left Then
            CalcScale = Left
        End If
    End Function
End Class

''' <summary>
''' One depth-indexed curve. Its rows are numbers, clsLithoData or clsDepthData objects, and the
''' type is set through NullData; the class also handles fills, moves, erases, mouse edits and XML
''' export.
''' </summary>
<Serializable()> Public Class clsDataCurve
    Implements IGUIEvents

    ''' <summary>
    ''' Keys come from Key(depth). Between 0 and 99999.99 the fixed width makes the text order match
    ''' the depth order, so index 0 is the top row and the last index is the bottom row.
    ''' </summary>
    Private m_Data As New SortedList
    ''' <summary>
    ''' The kind of row this curve holds, judged only by its runtime type (Double, clsLithoData or
    ''' clsDepthData).
    ''' </summary>
    Private m_NullData As Object
    Private m_Track As clsTrackItem
    Private m_Attributes As clsAttributes
    Private m_Scales As clsScaleObject
    Private m_Scaling As ICalcFromScale
    Private m_DataName As String
    Private m_DataKey As String
    Private m_LastDepthRendered As Double
    Private m_LastY As Double
    ''' <summary>
    ''' Previous y position of a mouse drag. MouseDown sets it to -1 to mark the start of a new
    ''' stroke.
    ''' </summary>
    Private m_LastMouseY As Double
    ''' <summary>
    ''' The renderer picked by the NullData setter. Render does nothing while this is Nothing.
    ''' </summary>
    Private m_Route As clsTypeRenderData
    Private m_Annotations As clsAnnotationObject

    ''' <summary>
    ''' Not serialized, so after deserialization this field is Nothing until ClearRegions creates a
    ''' new collection. AddRegion needs that call first.
    ''' </summary>
    <NonSerialized()> Private m_CurveRegions As New Collection

#Region "Public Properities"
    Public Property Annotations() As clsAnnotationObject
        Get
            Return m_Annotations
        End Get
        Set(ByVal Value As clsAnnotationObject)
            m_Annotations = Value
        End Set
    End Property

    Public Property LastYRendered() As Double
        Get
            Return m_LastY
        End Get
        Set(ByVal Value As Double)
            m_LastY = Value
        End Set
    End Property

    Public Property LastDepthRendered() As Double
        Get
            Return m_LastDepthRendered
        End Get
        Set(ByVal Value As Double)
            m_LastDepthRendered = Value
        End Set
    End Property

    Public Property DataKey() As String
        Get
            Return m_DataKey
        End Get
        Set(ByVal Value As String)
            m_DataKey = Value
        End Set
    End Property

    Public Property DataName() As String
        Get
            Return m_DataName
        End Get
        Set(ByVal Value As String)
            m_DataName = Value
        End Set
    End Property

    ''' <summary>
    ''' The depth goes through Key, so depths that round to the same two decimals count as the same
    ''' row: 12.3 and 12.2999 both match "00012.30".
    ''' </summary>
    Public ReadOnly Property ContainsDepth(ByVal depth As Double) As Boolean
        Get
            Return m_Data.ContainsKey(Key(depth))
        End Get
    End Property

    Public Property Scales() As clsScaleObject
        Get
            Return m_Scales
        End Get
        Set(ByVal Value As clsScaleObject)
            m_Scales = Value
        End Set
    End Property

    Public Property CurveAttributes() As clsAttributes
        Get
            Return m_Attributes
        End Get
        Set(ByVal Value As clsAttributes)
            m_Attributes = Value
        End Set
    End Property

    Public Property Scaling() As ICalcFromScale
        Get
            Return m_Scaling
        End Get
        Set(ByVal Value As ICalcFromScale)
            m_Scaling = Value
        End Set
    End Property

    Public Property Track() As clsTrackItem
        Get
            Return m_Track
        End Get
        Set(ByVal Value As clsTrackItem)
            m_Track = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting this value also chooses m_Route, so set it before calling Render, DataFill,
    ''' EraseRange or ExportXMLRecord.
    ''' </summary>
    Public Property NullData() As Object
        ' ***************************************************
        ' PURPOSE: property to return the correct object to be used to initialize a track with NewTrack Command
        '
        ' INPUT: nothing
        '
        ' RETURNS:return the generic data object
        '
        ' ASSUMPTIONS: m_NullData is
        ' LOCAL VARIABLES: none
        '***************************************************
        Get
            Return m_NullData
        End Get
        Set(ByVal Value As Object)
            m_NullData = Value
            ' A Double picks the numbers renderer, clsLithoData picks the lithology renderer and
            ' clsDepthData picks the depth-column renderer. Any other type leaves no renderer.
            If TypeOf m_NullData Is Double Then
                m_Route = New clsRenderNumbers
            ElseIf TypeOf m_NullData Is clsLithoData Then
                m_Route = New clsRenderLithology
            ElseIf TypeOf m_NullData Is clsDepthData Then
                m_Route = New clsRenderDepthColumn
            Else
                m_Route = Nothing
            End If
        End Set
    End Property

    ''' <summary>
    ''' Writes a row at every inc step from FromDepth to ToDepth, adding missing keys and replacing
    ''' existing ones. After the fill it refreshes the scale range from the new data limits.
    ''' </summary>
    Public Sub DataFill(ByVal FromDepth As Double, ByVal ToDepth As Double, ByVal inc As Double, ByVal Value As Object)
        Dim depth As Double
        Dim NumericData As clsDepthData
        Dim LithologyData As clsLithoData
        Dim Max, Min As Double

        ' Both ends are snapped down to the inc grid, and half a step of tolerance keeps the end
        ' depth despite accumulated step error. Example: 10.75 to 12.3 with inc 0.1 fills 10.7
        ' through 12.3, which is 17 keys, so a range that starts one inc past a curve's last
        ' depth leaves that depth as it was.
        Dim FirstDepth As Double = Fix(FromDepth / inc + 0.001) * inc
        Dim LastDepth As Double = Fix(ToDepth / inc + 0.001) * inc + inc / 2
        ' A numeric string such as "5" counts as a number and is stored as the Double 5. A Value
        ' of any other type writes no rows.
        If IsNumeric(Value.ToString) Or TypeOf Value Is Double Then
            For depth = FirstDepth To LastDepth Step inc
                m_Data(Key(depth)) = CDbl(Value)
            Next
        ElseIf TypeOf Value Is clsLithoData Then
            For depth = FirstDepth To LastDepth Step inc
                ' Each row gets its own new object, so an edit at one depth does not change the
                ' rows at other depths.
                LithologyData = New clsLithoData
                m_Data(Key(depth)) = LithologyData
            Next
        ElseIf TypeOf Value Is clsDepthData Then
            For depth = FirstDepth To LastDepth Step inc
                NumericData = New clsDepthData
                m_Data(Key(depth)) = NumericData
            Next
        End If
        ' FindDepthLimits can also delete bottom rows whose depth is outside 0 to 30000, so the
        ' fill may shrink before the scale sees it.
        If Not m_Scales Is Nothing Then
            FindDepthLimits(Max, Min)
            m_Scales.RefreshScaleRange(Min, Max)
        End If
    End Sub

    ''' <summary>
    ''' Shifts rows by Delta, which is snapped to the curve's own increment. Each source row moves
    ''' to depth + dD and is then reset to an empty value. Example with inc 0.1, Delta 0.5 and a
    ''' range from 10 to 12: the walk runs 12.0, 11.9 … 10.0, so row 12.0 moves to 12.5. Rows 10.0
    ''' to 10.4 end up empty.
    ''' </summary>
    Public Sub MoveData(ByVal FromDepth As Double, ByVal ToDepth As Double, ByVal StepSize As Double, ByVal Delta As Double)
        Dim depth, depth2, dD As Double
        Dim inc As Double = GetNullObjectIncrement()
        dD = Delta
        ' Adding Sign × 0.001 nudges the quotient away from zero before Fix truncates toward zero.
        ' Example: -0.3 / 0.1 evaluates to about -2.9999999; the nudge gives -3.0009999, which Fix
        ' turns into -3 rather than -2.
        dD = Fix((dD / inc) + (Math.Sign(dD) * 0.001)) * inc
        depth2 = Fix((ToDepth / inc) + (Math.Sign(ToDepth) * 0.001)) * inc
        Dim depth1 As Double = Fix((FromDepth / inc) + (Math.Sign(FromDepth) * 0.001)) * inc
        ' A downward move walks from the deep end up, and an upward move walks from the top
        ' down, so each source row is copied before it can be overwritten. Half a step past
        ' the end keeps the last row, which the summed steps can overshoot.
        If dD > 0 Then
            For depth = depth2 To depth1 - inc / 2 Step -inc
                MoveItems(depth + dD, depth)
            Next
        ElseIf dD < 0 Then
            For depth = depth1 To depth2 + inc / 2 Step inc
                MoveItems(depth + dD, depth)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Copies the row at Depth2 into Depth1, then gives Depth2 a fresh empty value of the same
    ''' kind. It does nothing unless both keys already exist, so a move never adds rows past the
    ''' filled range.
    ''' </summary>
    Private Sub MoveItems(ByVal Depth1 As Double, ByVal Depth2 As Double)

        If Me.ContainsDepth(Depth1) And Me.ContainsDepth(Depth2) Then
            m_Data(Key(Depth1)) = m_Data(Key(Depth2))
            m_Data(Key(Depth2)) = GetNullValue(m_Data(Key(Depth2)))
        End If

    End Sub

    ''' <summary>
    ''' -999.25 is the empty marker for numbers. Object rows get a new empty object, and any other
    ''' type falls back to the numeric marker.
    ''' </summary>
    Private Function GetNullValue(ByVal arg As Object) As Object

        If TypeOf arg Is Double Then Return -999.25
        If TypeOf arg Is clsLithoData Then Return New clsLithoData
        If TypeOf arg Is clsDepthData Then Return New clsDepthData
        Return -999.25

    End Function

    ''' <summary>
    ''' Numeric curves use a tenth of the track step and the other kinds use the full step. Example:
    ''' a StepSize of 0.5 gives 0.05 for numbers and 0.5 for lithology. A StepSize of 0 is treated
    ''' as 1.
    ''' </summary>
    Private Function GetNullObjectIncrement() As Double
        ' ***************************************************
        ' PURPOSE: determines the number to use to initialize the point data object
        '
        ' INPUT: none
        '
        ' RETURNS:depth increment to be used when initializing a track
        '
        ' ASSUMPTIONS:none
        ' LOCAL VARIABLES: none
        '***************************************************

        Dim StepSize As Double

        ' Needs m_Track to be set; the track's StepSize is the base for every increment.
        StepSize = m_Track.StepSize
        If StepSize = 0 Then StepSize = 1#
        If TypeOf NullData Is Double Then
            Return 0.1 * StepSize
        ElseIf TypeOf NullData Is clsDepthData Then
            Return 1 * StepSize
        ElseIf TypeOf NullData Is clsLithoData Then
            Return 1 * StepSize
        Else
            Return 1 * StepSize
        End If
    End Function

    ''' <summary>
    ''' Empties the data list and the scale object before it drops the references. m_Route,
    ''' m_Annotations and the regions are left as they are.
    ''' </summary>
    Private Sub ReleaseResources()
        If Not m_Data Is Nothing Then
            m_Data.Clear()
        End If
        If Not m_Scales Is Nothing Then
            m_Scales.Clear()
        End If
        m_NullData = Nothing
        m_Track = Nothing
        m_Attributes = Nothing
        m_Scales = Nothing
        m_Scaling = Nothing
    End Sub

    ''' <summary>
    ''' Reading a depth with no row returns Nothing and does not throw. Writing a depth adds the row
    ''' or replaces the one that is there.
    ''' </summary>
    Default Public Property Item(ByVal Depth As Double) As Object
        Get
            If m_Data.ContainsKey(Key(Depth)) Then
                Return m_Data(Key(Depth))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As Object)
            m_Data(Key(Depth)) = Value
        End Set
    End Property

    ''' <summary>
    ''' Format rounds to two decimals and pads to five integer digits. Example: 12.3 becomes
    ''' "00012.30" and 10.749 becomes "00010.75", so depths less than 0.005 apart share one key.
    ''' </summary>
    Private Function Key(ByVal arg As Double) As String
        Return Format(arg, "00000.00")
    End Function

    ''' <summary>
    ''' Passes this curve to the renderer chosen by NullData, which reads the rows between the two
    ''' depths.
    ''' </summary>
    Public Sub Render(ByVal objgraphics As IGraphicsObject, ByVal FromDepth As Double, ByVal EndDepth As Double, ByVal inc As Double, ByVal y As Double, ByVal dy As Double)
        If m_Route Is Nothing Then Return
        m_Route.Render(objgraphics, FromDepth, EndDepth, inc, y, dy, Me)
    End Sub

    ''' <summary>
    ''' The Inc argument is passed on, but each erase routine takes its own step from
    ''' GetNullObjectIncrement.
    ''' </summary>
    Public Sub EraseRange(ByVal StartDepth As Double, ByVal EndDepth As Double, ByVal Inc As Double)
        If TypeOf NullData Is Double Then
            EraseNumbers(StartDepth, EndDepth, Inc)
        ElseIf TypeOf NullData Is clsDepthData Then
            EraseDepth(StartDepth, EndDepth, Inc)
        ElseIf TypeOf NullData Is clsLithoData Then
            EraseLitho(StartDepth, EndDepth, Inc)
        End If
    End Sub

    ''' <summary>
    ''' Both ends are truncated to whole numbers before the walk. Example: 10.7 to 12.3 with a step
    ''' of 1 visits 10, 11 and 12. Only existing rows are reset to a new empty object; no keys are
    ''' added.
    ''' </summary>
    Private Sub EraseDepth(ByVal StartDepth As Double, ByVal EndDepth As Double, ByVal StepSize As Double)

        Dim depth As Double
        Dim NewData As clsDepthData
        Dim inc As Double = GetNullObjectIncrement()
        For depth = Fix(StartDepth) To Fix(EndDepth) Step inc
            If Me.ContainsDepth(depth) Then
                NewData = New clsDepthData
                Me.Item(depth) = NewData
            End If
        Next

    End Sub

    ''' <summary>
    ''' Works like EraseDepth for lithology rows: the ends are truncated to whole numbers and only
    ''' existing keys are reset.
    ''' </summary>
    Private Sub EraseLitho(ByVal StartDepth As Double, ByVal EndDepth As Double, ByVal StepSize As Double)

        Dim depth As Double
        Dim NewData As clsLithoData
        Dim inc As Double = GetNullObjectIncrement()
        For depth = Fix(StartDepth) To Fix(EndDepth) Step inc
            If Me.ContainsDepth(depth) Then
                NewData = New clsLithoData
                Me.Item(depth) = NewData
            End If
        Next

    End Sub

    ''' <summary>
    ''' Sets each existing numeric row from StartDepth to EndDepth to the -999.25 marker and keeps
    ''' the keys.
    ''' </summary>
    Private Sub EraseNumbers(ByVal StartDepth As Double, ByVal EndDepth As Double, ByVal StepSize As Double)

        Dim Depth, CurrentDepth As Double

        Dim inc As Double = GetNullObjectIncrement()
        ' Half a step past the end keeps the end row, which the summed steps can overshoot.
        For Depth = StartDepth To EndDepth + inc / 2 Step inc
            ' Snapping with a tolerance of 0.05 step removes summation error from the loop.
            ' Example: Depth 10.29999 with inc 0.1 gives 102.9999 + 0.05, which Fix makes 103, so
            ' the row is 10.3.
            CurrentDepth = Fix(Depth / inc + 0.05) * inc
            If Me.ContainsDepth(CurrentDepth) Then
                Me.Item(CurrentDepth) = -999.25
            End If
        Next

    End Sub

    ''' <summary>
    ''' Deletes the keys themselves, not just their values. It uses the caller's inc from
    ''' whole-number truncated ends, so with a fractional inc only rows on that grid are removed.
    ''' </summary>
    Public Sub RemoveRange(ByVal StartDepth As Double, ByVal EndDepth As Double, ByVal inc As Double)
        Dim depth As Double
        For depth = Fix(StartDepth) To Fix(EndDepth) Step inc
            If ContainsDepth(depth) Then
                m_Data.Remove(Key(depth))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the first and last keys as Min and Max. An empty curve, or a track whose grid is a
    ''' text column, reports the sentinels -99999 and 99999 instead.
    ''' </summary>
    Public Sub FindDepthLimits(ByRef Max As Double, ByRef Min As Double)

        ' ***************************************************
        ' PURPOSE: to find the top and bottom depths of the data
        '
        ' INPUT: none
        '
        ' RETURNS:depths of the top and bottom of the data
        '
        ' ASSUMPTIONS: data might be corrupted
        ' LOCAL VARIABLES: none
        '***************************************************

        Dim i, j As Integer
        Dim newdepth As Double
        Dim MaxDepth As Double = -99999
        Dim MinDepth As Double = 99999
        i = 0
        j = 0
        newdepth = 0
        If m_Data.Count = 0 Then
            Max = -99999
            Min = 99999
            Exit Sub
        End If
        ' A text-column grid has no depth range of its own, so it reports the sentinels and its
        ' rows are left as they are.
        If TypeOf Me.m_Track.Grid Is clsDrawTextColumn Then
            Max = -99999
            Min = 99999
            Return
        End If

        ' Removes rows from the bottom while their depth is at or below 0 or above 30000, and
        ' stops at the first row in range. Rows at the top are not checked.
        Do While m_Data.Count > 0
            i = m_Data.Count - 1

            newdepth = Val(m_Data.GetKey(i).ToString)

            If (newdepth <= 0) Or (newdepth > 30000) Then
                m_Data.RemoveAt(i)
            Else
                Exit Do
            End If
        Loop

        If m_Data.Count = 0 Then
            Max = -99999
            Min = 99999
            Exit Sub
        End If
        ' The list is sorted, so the last key is the deepest row and the first key is the
        ' shallowest row.
        MaxDepth = CDbl(m_Data.GetKey(m_Data.Count - 1))
        MinDepth = CDbl(m_Data.GetKey(0))
        Max = MaxDepth
        Min = MinDepth

    End Sub

#End Region

#Region "Gui Methods"
    Public Sub MouseDblClick(ByVal sender As System.Windows.Forms.PictureBox, ByVal e As System.EventArgs) Implements IGUIEvents.MouseDblClick

    End Sub

    ''' <summary>
    ''' Starts a new edit stroke. The -1 tells MouseMove to begin just above the pointer. Both flags
    ''' are set in the shared selection before the row under the click is edited.
    ''' </summary>
    Public Sub MouseDown(ByVal x As Double, ByVal y As Double, ByVal SelectedItems As clsAllSelectedItems) Implements IGUIEvents.MouseDown
        Dim StepSize As Double = Me.Track.StepSize
        If StepSize = 0 Then StepSize = 1
        m_LastMouseY = -1
        SelectedItems.Item("Por_Set") = "1"
        SelectedItems.Item("Grn_Set") = "1"
        EditLithologyDataBase(x, y, StepSize, SelectedItems)

    End Sub

    Public Sub MouseUp(ByVal sender As System.Windows.Forms.PictureBox, ByVal e As System.Windows.Forms.MouseEventArgs) Implements IGUIEvents.MouseUp

    End Sub

    Public Sub Paint(ByVal sender As System.Windows.Forms.PictureBox, ByVal e As System.Windows.Forms.PaintEventArgs) Implements IGUIEvents.Paint

    End Sub

    ''' <summary>
    ''' Edits every row between the last pointer y and the current y at quarter-step spacing, so a
    ''' fast drag does not skip rows.
    ''' </summary>
    Public Sub MouseMove(ByVal x As Double, ByVal y As Double, ByVal SelectedItems As clsAllSelectedItems) Implements IGUIEvents.MouseMove
        Dim i As Double
        Dim StepSize As Double = Me.Track.StepSize

        If StepSize = 0 Then StepSize = 1
        ' At the start of a stroke the walk begins 0.1 above y, so the first move has a span to
        ' cover.
        If m_LastMouseY <= 0 Then
            m_LastMouseY = y - 0.1
        End If
        ' Keeps the start and end at least 0.1 apart, because Sign(0) would give a step of zero.
        ' Example: last 100 and y 100.05 make last 99.95 and the step +0.25 × StepSize.
        If Math.Abs(m_LastMouseY - y) < 0.1 Then
            m_LastMouseY = y - 0.1
        End If

        ' And binds tighter than Or, so the test passes when the lithology type is "Lithology", or
        ' x is between columns 3 and 4, or x is between columns 5 and 6.
        If CStr(SelectedItems.Item("LithologyType")) = "Lithology" Or (x >= Me.Track.GridColumn(3)) And (x <= Me.Track.GridColumn(4)) Or (x >= Me.Track.GridColumn(5)) And (x <= Me.Track.GridColumn(6)) Then

            If TypeOf Me.NullData Is clsLithoData Then
                If TypeOf Me.Track.Grid Is clsDrawLitho Then

                    ' On the narrow lithology grid, x must lie between column 3 and column 6. The
                    ' empty cases only accept the position; any x outside those columns ends the
                    ' move.
                    Select Case x
                        Case Me.Track.GridColumn(4) To Me.Track.GridColumn(5)
                        Case Me.Track.GridColumn(3) To Me.Track.GridColumn(4)
                        Case Me.Track.GridColumn(5) To Me.Track.GridColumn(6)
                        Case Else
                            Exit Sub
                    End Select

                    For i = m_LastMouseY To y Step System.Math.Sign(y - m_LastMouseY) * 0.25 * StepSize
                        EditLithologyDataBase(x, i, StepSize, SelectedItems)
                    Next

                    ' Saving y makes the next move continue from here, so rows are not edited
                    ' twice.
                    m_LastMouseY = y

                ElseIf TypeOf Me.Track.Grid Is clsDrawWideLitho Then
                    For i = m_LastMouseY To y Step System.Math.Sign(y - m_LastMouseY) * 0.25 * StepSize
                        EditLithologyDataBase(x, i, StepSize, SelectedItems)
                    Next
                    m_LastMouseY = y
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Snaps the depth down to the StepSize grid with a tolerance of 0.001 step. Example: Depth
    ''' 12.7 with step 0.5 gives 25.4 + 0.001, which Fix makes 25, so the row is 12.5. Depths with
    ''' no row are skipped. Rows of other kinds are not edited.
    ''' </summary>
    Private Sub EditLithologyDataBase(ByVal x As Double, ByVal Depth As Double, ByVal StepSize As Double, ByVal SelectedItems As clsAllSelectedItems)
        Dim DepthData As clsDepthData
        Dim LithologyData As clsLithoData

        If TypeOf Me.NullData Is clsLithoData Then

            If Not Me.Item(Fix((Depth / StepSize) + 0.001) * StepSize) Is Nothing Then
                LithologyData = CType(Me.Item(Fix((Depth / StepSize) + 0.001) * StepSize), clsLithoData)
                ' ***************************************************
                ' PURPOSE: to determine the lithology type, short name, and long name when/if the user clicks on the track
                '
                ' INPUT: Depth,StepSize were the depth at which to start looking for the lithology file
                '
                ' RETURNS:LithologyData is the lithology information for the first litho type found
                '
                ' ASSUMPTIONS:a series of lithologies start at 0 and increase by StepSize until 3000
                ' LOCAL VARIABLES: none
                '***************************************************

                If TypeOf Me.Track.Grid Is clsDrawLitho Then
                    ' The narrow grid passes the whole track and the wide grid passes only the
                    ' step size, so the two grids call different forms of FindLithoItemToEdit.
                    FindLithoItemToEdit(x, Depth, LithologyData, SelectedItems, Me.Track)
                ElseIf TypeOf Me.Track.Grid Is clsDrawWideLitho Then
                    FindLithoItemToEdit(x, Depth, LithologyData, SelectedItems, Me.Track.StepSize)
                End If
            End If
        ElseIf TypeOf Me.NullData Is clsDepthData Then
            If Not Me.Item(Fix((Depth / StepSize) + 0.001) * StepSize) Is Nothing Then
                DepthData = CType(Me.Item(Fix((Depth / StepSize) + 0.001) * StepSize), clsDepthData)

                FindDepthItemToEdit(x, Depth, DepthData, SelectedItems, Me.Track)

            End If
        End If
    End Sub


#End Region

    ''' <summary>
    ''' Clears all rows and annotations, then fills StartDepth to EndDepth with empty values at the
    ''' increment for this curve's kind. An unknown kind leaves the curve empty and skips the scale
    ''' setup.
    ''' </summary>
    Public Sub InitTemplate(ByVal StartDepth As Double, ByVal EndDepth As Double)
        Dim Increment As Double
        Dim NullData As Object = Me.NullData
        Dim Inc1 As Double = Me.Track.StepSize
        m_Annotations = Nothing
        If Inc1 = 0 Then Inc1 = 1
        m_Data.Clear()
        If TypeOf NullData Is Double Then
            Increment = 0.1 * Inc1
        ElseIf TypeOf NullData Is clsLithoData Then
            Increment = 1 * Inc1
        ElseIf TypeOf NullData Is clsDepthData Then
            Increment = 1 * Inc1
        Else
            Increment = 0
        End If
        If Increment > 0 Then
            DataFill(StartDepth, EndDepth, Increment, NullData)
            If Not m_Scales Is Nothing Then
                m_Scales.InitTemplate(StartDepth, EndDepth)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Summarizes the numeric rows in a depth range. A PlotWhich of 1 or 3 returns the maximum,
    ''' starting from -999.25, so an empty range returns -999.25. A PlotWhich of 2 returns the mean
    ''' of the values above -990. Example: rows 5, -999.25 and 7 give a maximum of 7 and a mean of
    ''' 6. Any other PlotWhich returns 0, the default for a Double function.
    ''' </summary>
    Public Function ExportNumber(ByVal FromDepth As Double, ByVal ToDepth As Double) As Double

        Dim i As Double
        Dim inc As Double
        Dim data2 As Double
        Dim SumData As Double
        Dim n As Double
        Dim TypeData As Integer
        Dim Datum As Double
        inc = GetNullObjectIncrement()
        TypeData = CInt(m_Attributes.Item("PlotWhich"))
        data2 = -999.25
        SumData = 0
        n = 0
        ' An extra 0.05 past ToDepth keeps the last row when the summed steps overshoot it.
        For i = FromDepth To ToDepth + 0.05 Step inc
            If ContainsDepth(i) Then
                Datum = CDbl(Item(i))
                Select Case TypeData
                    Case 1, 3
                        If Datum > data2 Then
                            data2 = Datum
                        End If
                    Case 2
                        If Datum > -990 Then
                            SumData += Datum
                            n += 1
                        End If
                End Select

            End If
        Next i
        Select Case TypeData
            Case 1, 3
                Return data2
            Case 2
                If n > 0 Then
                    Return SumData / n
                Else
                    Return -999.25
                End If
        End Select
    End Function

    Public ReadOnly Property IsDataNumeric() As Boolean
        Get
            If TypeOf Me.NullData Is Double Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Checks whether the point falls in any region recorded by AddRegion. Each tested region is
    ''' set as the clip of gr, so the caller's Graphics keeps the clip of the last region tested.
    ''' </summary>
    Public Function IsCurveSelected(ByVal gr As Drawing.Graphics, ByVal x As Double, ByVal y As Double) As Boolean

        If m_CurveRegions Is Nothing Then
            Return False
        End If
        If m_CurveRegions.Count = 0 Then
            Return False
        End If
        For Each reg As Drawing.Region In m_CurveRegions
            If reg Is Nothing Then Continue For
            gr.Clip = reg
            If IsPointInRegion(reg, x, y) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Creates the collection again when deserialization has left it Nothing, then empties it.
    ''' </summary>
    Public Sub ClearRegions()
        If m_CurveRegions Is Nothing Then
            m_CurveRegions = New Collection
        End If
        m_CurveRegions.Clear()
    End Sub

    Public Sub AddRegion(ByVal arg As Drawing.Region)
        m_CurveRegions.Add(arg)
    End Sub

    ''' <summary>
    ''' Passes this curve and the track step to the shared interpolation routine.
    ''' </summary>
    Public Sub Interpolate()
        ModNumericDataCurveFunctions.InterpolateData(Me, Me.Track.StepSize)
    End Sub

    Public Function ExportXMLRecord(ByVal Indent As String) As String
        ' The upper-cased name, with spaces and other characters not allowed in a tag turned
        ' into underscores, becomes the XML element name. Only numeric and depth-note curves
        ' export; lithology curves return Nothing.
        Dim newDataName As String = Me.DataName.ToUpper

        Dim objxml As String = Nothing
        newDataName = XMLName(newDataName.Replace(" ", "_"))


        If TypeOf NullData Is Double Then
            objxml = ExportNumbers(Indent, newDataName)
        ElseIf TypeOf NullData Is clsDepthData Then
            objxml = ExportDepthData(Indent, newDataName)
        End If
        Return objxml
    End Function

    ''' <summary>
    ''' Builds a DEPTH_TABLE with one DEPTH_DATA entry for each non-blank field among Depth_RS,
    ''' Depth_LS and Depth_FRM. A row whose three fields are all blank writes nothing.
    ''' SecurityElement.Escape turns characters such as &lt; and &amp; into XML entities.
    ''' </summary>
    Private Function ExportDepthData(ByVal Indent As String, ByVal Root As String) As String

        Dim i As Integer
        Dim j As Integer = 0
        Dim LastIndex As Integer
        Dim DepthIndex As Double
        Dim data_LS As String
        Dim data_RS As String
        Dim data_FRM As String
        LastIndex = m_Data.Count - 1
        Dim theDepthData As clsDepthData
        Dim myxml As New System.Text.StringBuilder
        myxml.AppendLine(Indent & "<DEPTH_TABLE>")
        For i = j To LastIndex
            DepthIndex = Val(m_Data.GetKey(i).ToString)
            ' The cast assumes every row holds clsDepthData, which is true after DataFill or
            ' InitTemplate with that kind.
            theDepthData = CType(m_Data.GetByIndex(i), clsDepthData)
            data_RS = CStr(theDepthData.Item("Depth_RS"))
            data_LS = CStr(theDepthData.Item("Depth_LS"))
            data_FRM = CStr(theDepthData.Item("Depth_FRM"))
            If Not CStr(data_RS) Is Nothing Then
                If CStr(data_RS).Trim <> "" Then
                    myxml.AppendLine(Indent & vbTab & "<DEPTH_DATA>")
                    myxml.AppendLine(Indent & vbTab & vbTab & "<DEPTH_DEPTH>" & DepthIndex.ToString & "</DEPTH_DEPTH>")
                    myxml.AppendLine(Indent & vbTab & vbTab & "<DEPTH_FIELD>Depth_RS</DEPTH_FIELD>")
                    myxml.AppendLine(Indent & vbTab & vbTab & "<DEPTH_VALUE>" & System.Security.SecurityElement.Escape(data_RS) & "</DEPTH_VALUE>")
                    myxml.AppendLine(Indent & vbTab & "</DEPTH_DATA>")
                End If
            End If
            If Not CStr(data_LS) Is Nothing Then
                If CStr(data_LS).Trim <> "" Then
                    myxml.AppendLine(Indent & vbTab & "<DEPTH_DATA>")
                    myxml.AppendLine(Indent & vbTab & vbTab & "<DEPTH_DEPTH>" & DepthIndex.ToString & "</DEPTH_DEPTH>")
                    myxml.AppendLine(Indent & vbTab & vbTab & "<DEPTH_FIELD>Depth_LS</DEPTH_FIELD>")
                    myxml.AppendLine(Indent & vbTab & vbTab & "<DEPTH_VALUE>" & System.Security.SecurityElement.Escape(data_LS) & "</DEPTH_VALUE>")
                    myxml.AppendLine(Indent & vbTab & "</DEPTH_DATA>")
                End If
            End If
            If Not CStr(data_FRM) Is Nothing Then
                If CStr(data_FRM).Trim <> "" Then
                    myxml.AppendLine(Indent & vbTab & "<DEPTH_DATA>")
                    myxml.AppendLine(Indent & vbTab & vbTab & "<DEPTH_DEPTH>" & DepthIndex.ToString & "</DEPTH_DEPTH>")
                    myxml.AppendLine(Indent & vbTab & vbTab & "<DEPTH_FIELD>Depth_FRM</DEPTH_FIELD>")
                    myxml.AppendLine(Indent & vbTab & vbTab & "<DEPTH_VALUE>" & System.Security.SecurityElement.Escape(data_FRM) & "</DEPTH_VALUE>")
                    myxml.AppendLine(Indent & vbTab & "</DEPTH_DATA>")
                End If
            End If
        Next
        myxml.AppendLine(Indent & "</DEPTH_TABLE>")

        Return myxml.ToString
    End Function

    ''' <summary>
    ''' Writes the Root element with the attribute and scale records first, followed by one _RECORD
    ''' for each row. Depths and values use the current culture's ToString.
    ''' </summary>
    Private Function ExportNumbers(ByVal Indent As String, ByVal Root As String) As String

        Dim i As Integer
        Dim j As Integer = 0
        Dim LastIndex As Integer
        Dim newdepth As Double
        Dim data As Double
        LastIndex = m_Data.Count - 1

        Dim myxml As New System.Text.StringBuilder
        myxml.AppendLine(Indent & "<" & Root & ">")
        If m_Attributes IsNot Nothing Then
            myxml.Append(m_Attributes.ExportXMLRecord(Indent & vbTab, Root))
        End If
        If m_Scales IsNot Nothing Then
            myxml.AppendLine(m_Scales.ExportXMLRecord(Indent & vbTab, Root))
        End If
        For i = j To LastIndex
            newdepth = Val(m_Data.GetKey(i).ToString)
            data = Val(m_Data.GetByIndex(i).ToString)
            ' Values below -100 are skipped, which drops the -999.25 empty rows from the export.
            If data < -100 Then Continue For
            myxml.AppendLine(vbTab & Indent & "<" & Root & "_RECORD>")
            myxml.AppendLine(vbTab & vbTab & Indent & "<" & Root & "_DEPTH>" & newdepth.ToString & "</" & Root & "_DEPTH>")
            myxml.AppendLine(vbTab & vbTab & Indent & "<" & Root & "_VALUE>" & data.ToString & "</" & Root & "_VALUE>")
            myxml.AppendLine(vbTab & Indent & "</" & Root & "_RECORD>")
        Next
        myxml.AppendLine(Indent & "</" & Root & ">")
        Return myxml.ToString
    End Function


End Class

''' <summary>
''' Holds curves in a Hashtable. Add throws on a duplicate key, while the Item setter adds or
''' replaces. Integer and String keys are separate entries, so 1 and "1" do not match. Removing a
''' missing key does nothing.
''' </summary>
<Serializable()> Public Class clsDataCurvesObject
    Implements IAggregates

    Private m_AllCurves As New Hashtable(10)

    Public Sub Add(ByVal key As String, ByVal value As Object) Implements IAggregates.Add
        m_AllCurves.Add(key, value)
    End Sub

    Public Sub Clear() Implements IAggregates.Clear
        m_AllCurves.Clear()
    End Sub

    Public ReadOnly Property Count() As Integer Implements IAggregates.Count
        Get
            Return m_AllCurves.Count
        End Get
    End Property

    Public Property Item(ByVal key As Integer) As Object Implements IAggregates.Item
        Get
            If m_AllCurves.ContainsKey(key) = True Then
                Return m_AllCurves(key)
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As Object)
            m_AllCurves(key) = Value
        End Set
    End Property

    Public Property Item(ByVal key As String) As Object Implements IAggregates.Item
        Get
            If m_AllCurves.ContainsKey(key) = True Then
                Return m_AllCurves(key)
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As Object)
            m_AllCurves(key) = Value
        End Set
    End Property

    Public Sub Remove(ByVal key As Integer) Implements IAggregates.Remove
        If m_AllCurves.ContainsKey(key) = True Then
            m_AllCurves.Remove(key)
        End If
    End Sub
    Public Sub Remove(ByVal key As String) Implements IAggregates.Remove
        If m_AllCurves.ContainsKey(key) = True Then
            m_AllCurves.Remove(key)
        End If
    End Sub

End Class

''' <summary>
''' Pairs a source column or mnemonic with a target that is either a curve or a depth label. Setting
''' one target clears the other, and Field builds the text shown for the pairing.
''' </summary>
Public Class clsDataCurveToField
    Private m_Data As clsDataCurve
    Private m_FieldIndex As Integer
    Private m_FieldMnemonic As String = ""
    Private m_Depth As String = ""

    Public Property Mnemonic() As String
        Get
            Return m_FieldMnemonic
        End Get
        Set(ByVal value As String)
            m_FieldMnemonic = value
        End Set
    End Property

    Public Property DataCurve() As clsDataCurve
        Get
            Return m_Data
        End Get
        Set(ByVal value As clsDataCurve)
            m_Data = value
            m_Depth = ""
        End Set
    End Property

    Public Property FieldIndex() As Integer
        Get
            Return m_FieldIndex
        End Get
        Set(ByVal value As Integer)
            m_FieldIndex = value
        End Set
    End Property

    Public Property Depth() As String
        Get
            Return m_Depth
        End Get
        Set(ByVal value As String)
            m_Data = Nothing
            m_Depth = value
        End Set
    End Property

    Public ReadOnly Property Field() As String
        Get
            ' A curve target with index 0 shows only the curve name. Otherwise the name is padded
            ' or cut to ten characters. Example: "GR" with column 3 and no mnemonic gives "GR
            ' :from column=3".
            If m_Depth = "" And Not m_Data Is Nothing Then
                If m_FieldIndex = 0 Then
                    Return m_Data.DataName
                End If
                If m_FieldMnemonic.Trim = "" Then
                    Return (m_Data.DataName & Space(10)).Substring(0, 10) & ":from column=" & m_FieldIndex.ToString
                End If

                Return (m_Data.DataName & Space(10)).Substring(0, 10) & ":from " & m_FieldMnemonic
            ElseIf m_Depth <> "" Then
                If m_FieldIndex = 0 Then
                    Return m_Depth
                End If
                If m_FieldMnemonic.Trim = "" Then
                    Return (m_Depth & Space(10)).Substring(0, 10) & ":from column=" & m_FieldIndex.ToString
                End If

                Return (m_Depth & Space(10)).Substring(0, 10) & ":from " & m_FieldMnemonic
            Else
                ' With no target, the label is "N/A" when there is no mnemonic, the bare mnemonic
                ' when the index is 0, or the padded mnemonic followed by its column number.
                If m_FieldMnemonic.Trim = "" Then Return "N/A"
                If FieldIndex = 0 Then Return m_FieldMnemonic
                Return (m_FieldMnemonic & Space(10)).Substring(0, 10) & ":in column " & m_FieldIndex.ToString

            End If
        End Get
    End Property
End Class
