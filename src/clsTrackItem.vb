' Acts as one display track: a Hashtable holds the track's settings (such as "TrackID", "Left",
' "Width" and the render depths) alongside its child objects, and the type of the assigned grid
' (m_Grid) decides status text, text acceptance and whether the track counts as numeric. Render
' reads the depth window and unit height from that table, has the grid draw itself, resizes the
' per-row scale arrays, then has RenderData draw every clsDataCurve entry and, on numeric tracks,
' the arrows. Mouse events, depth-limit queries, template resets and XML export all walk the same
' table and act on the clsDataCurve entries they find. Compare orders tracks left to right by
' their "Left" setting.
Imports System.Drawing.Graphics

<Serializable()> _
Public Class clsTrackItem
    Implements IAggregates
    Implements IComparer
    Implements IGUIEvents

    ''' <summary>
    ''' Prefix for keys handed out by NewDataKey, giving "DataKey0", "DataKey1" and so on.
    ''' </summary>
    Private Const DATAKEY As String = "DataKey"

    ''' <summary>
    ''' Starts with 101 slots, but Render re-dimensions both scale arrays on every pass to fit the
    ''' drawing height.
    ''' </summary>
    Private m_ToScaleLocation(100) As Double
    Private m_FromScaleLocation(100) As Double
    Private m_Grid As IDraw
    ''' <summary>
    ''' Mixes plain settings and child objects under string keys, and may also hold integer keys
    ''' through the Integer overloads below; entries are visited in Hashtable order, which is not
    ''' insertion order.
    ''' </summary>
    Private m_Objects As New System.Collections.Hashtable(20)

    Private m_StartDepth As Double
    Private m_StopDepth As Double
    Private m_Inc As Double
    ''' <summary>
    ''' Both markers hold -99999 after RenderData when no curve drew anything.
    ''' </summary>
    Private m_LastDepthRendered As Double
    Private m_LastYRendered As Double
    Private m_StepSize As Double
    Private m_Status As String

    ''' <summary>
    ''' Allocated with 1001 slots only in RenderData, so DataValues needs a render to have run
    ''' first, and each render discards earlier values.
    ''' </summary>
    Private m_DataValues() As String

    ''' <summary>
    ''' m_Status is a shared buffer: it is reset to the track name plus a space, then InitStatus
    ''' appends grid-specific text, so each call returns only its own result.
    ''' </summary>
    Public Function GetStatus(ByVal x As Double, ByVal SelectedItems As clsAllSelectedItems) As String
        m_Status = Name & " "
        InitStatus(x, SelectedItems)
        Return m_Status
    End Function

    Public Property DataValues(ByVal Index As Integer) As String
        Get
            ' Unset slots read as an empty string instead of Nothing.
            If m_DataValues(Index) Is Nothing Then
                Return ""
            Else
                Return m_DataValues(Index)
            End If
        End Get
        Set(ByVal Value As String)
            m_DataValues(Index) = Value
        End Set
    End Property

    Public Property StepSize() As Double
        Get
            ' A zero step size is replaced by 1 on read and stored, so the grid offset in Render
            ' and the fill sizes in MakeMyStartDepth and MakeMyEndDepth never use zero.
            If m_StepSize = 0 Then
                m_StepSize = 1
            End If
            Return m_StepSize
        End Get
        Set(ByVal Value As Double)
            m_StepSize = Value
        End Set
    End Property

    Public ReadOnly Property FixedTextBoxWidth() As Boolean
        Get
            ' True only for lithology-text and text-column grids.
            If TypeOf m_Grid Is clsDrawLithoText Then
                Return True
            ElseIf TypeOf m_Grid Is clsDrawTextColumn Then
                Return True
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property CanAcceptText() As Boolean
        Get
            ' Each branch returns at once; any grid type not listed, including a missing grid,
            ' falls through and accepts text.
            If TypeOf m_Grid Is clsDrawLitho Then
                Return False
            ElseIf TypeOf m_Grid Is clsDrawWideLitho Then
                Return True
            ElseIf TypeOf m_Grid Is clsDrawTextColumn Then
                Return True
            ElseIf TypeOf m_Grid Is clsDrawDepthColumn Then
                Return False
            End If
            Return True
        End Get
    End Property

    Public ReadOnly Property Name() As String
        Get
            ' Returns Nothing when no "TrackID" entry has been stored.
            Return m_Objects.Item("TrackID")
        End Get
    End Property

    Public Property FromScaleLocation(ByVal index As Integer) As Double
        Get
            Return m_FromScaleLocation(index)
        End Get
        Set(ByVal Value As Double)
            m_FromScaleLocation(index) = Value
        End Set
    End Property

    Public Property ToScaleLocation(ByVal index As Integer) As Double
        Get
            Return m_ToScaleLocation(index)
        End Get
        Set(ByVal Value As Double)
            m_ToScaleLocation(index) = Value
        End Set
    End Property

    Public Sub New(ByVal Grid As IDraw)
        m_Grid = Grid
    End Sub

    ''' <summary>
    ''' Leaves m_Grid as Nothing, so Grid must be set before Render, GridColumn or any grid-based
    ''' property is used.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Public Property Grid() As IDraw
        Get
            Return m_Grid
        End Get
        Set(ByVal Value As IDraw)
            m_Grid = Value
        End Set
    End Property

    Public ReadOnly Property LastDepthRendered() As Double
        Get
            Return m_LastDepthRendered
        End Get
    End Property

    Public ReadOnly Property LastYRendered() As Double
        Get
            Return m_LastYRendered
        End Get
    End Property

    ''' <summary>
    ''' Only lithology, wide-lithology and depth-column grids append text; for other grids the
    ''' status stays as the name and a space.
    ''' </summary>
    Private Sub InitStatus(ByVal x As Double, ByVal SelectedItems As clsAllSelectedItems)
        If TypeOf m_Grid Is clsDrawLitho Then
            m_Status = m_Status & GetLithologyStatus(x, SelectedItems, Me)
            Exit Sub
        ElseIf TypeOf m_Grid Is clsDrawWideLitho Then
            m_Status = m_Status & GetLithologyStatus(x, SelectedItems, Me)
            Exit Sub
        ElseIf TypeOf m_Grid Is clsDrawDepthColumn Then
            m_Status = m_Status & GetDepthStatus(x, SelectedItems, Me)
            Exit Sub
        End If
    End Sub

    Public Sub Render(ByVal objgraphics As IGraphicsObject, ByVal y As Double)
        Dim MaxY As Double = objgraphics.Height, i As Integer

        m_StartDepth = Item("Rndr_startdepth")
        m_StopDepth = Item("Rndr_stopdepth")
        m_Inc = Item("UnitHeight")
        ' Shifts the grid up so its lines follow a five-step cycle from depth zero, e.g. start
        ' depth 12, step 1, unit height 10: CLng(12.0001) = 12, 12 Mod 5 = 2, yy = -20, two rows
        ' above y. The small addend pushes exact halves upward instead of CLng's round-to-even.
        Dim yy As Double = -(CLng(m_StartDepth / StepSize + 0.0001) Mod 5) * m_Inc
        If m_StepSize = 0 Then m_StepSize = 1
        'does the grid
        m_Grid.DrawGrid(objgraphics, yy + y, Me)

        'redeclare arrays
        i = MaxY / m_Inc + 25
        ReDim m_ToScaleLocation(i)
        ReDim m_FromScaleLocation(i)
        'clear them
        Array.Clear(m_ToScaleLocation, 0, m_ToScaleLocation.Length)
        Array.Clear(m_FromScaleLocation, 0, m_FromScaleLocation.Length)

        'renders it's own data
        RenderData(objgraphics, y)
    End Sub

    ''' <summary>
    ''' Resets the last-rendered markers, draws each curve over the current depth window, and keeps
    ''' the depth of whichever curve reached the greatest Y; that depth then bounds the arrows drawn
    ''' on numeric tracks.
    ''' </summary>
    Private Sub RenderData(ByVal objgraphics As IGraphicsObject, ByVal y As Double)
        Dim itm As DictionaryEntry, MaxDepth As Double = -99999, MaxY As Double = -99999
        m_LastDepthRendered = -99999
        m_LastYRendered = -99999
        ReDim m_DataValues(1000)

        For Each itm In m_Objects
            If TypeOf itm.Value Is clsDataCurve Then
                CType(itm.Value, clsDataCurve).Render(objgraphics, m_StartDepth, m_StopDepth, m_StepSize, y, m_Inc)
                MaxDepth = CType(itm.Value, clsDataCurve).LastDepthRendered
                MaxY = CType(itm.Value, clsDataCurve).LastYRendered
                ' Example: curves ending at Y 300 (depth 1500) and Y 420 (depth 1620) leave
                ' LastYRendered 420 and LastDepthRendered 1620, whatever their visiting order.
                If MaxY > m_LastYRendered Then
                    m_LastDepthRendered = MaxDepth
                    m_LastYRendered = MaxY
                End If
            End If
        Next

        'numeric tracks render arrows
        If Not IsNumeric Then Exit Sub
        Dim Arrow As clsArrowObject
        Arrow = Item("objArrows")
        ' Arrows are drawn only once AddArrow or stored data has created the "objArrows"
        ' container.
        If Arrow Is Nothing Then Exit Sub
        Dim Left As Double, Width As Double
        TrackVariables(Left, Width)
        Arrow.RenderArrows(objgraphics, m_StartDepth, LastDepthRendered, Left, y, Width, m_StepSize, m_Inc)
    End Sub

#Region " Dictionary Members "

    ''' <summary>
    ''' Hashtable.Add throws on a duplicate key; the Item setters overwrite instead.
    ''' </summary>
    Public Sub Add(ByVal key As String, ByVal value As Object) Implements IAggregates.Add
        m_Objects.Add(key, value)
    End Sub

    Public Sub Clear() Implements IAggregates.Clear
        m_Objects.Clear()
    End Sub

    Public ReadOnly Property Count() As Integer Implements IAggregates.Count
        Get
            Return m_Objects.Count
        End Get
    End Property

    ''' <summary>
    ''' An Integer key is stored boxed and is distinct from the same digits as a String key.
    ''' </summary>
    Default Public Overloads Property Item(ByVal key As Integer) As Object Implements IAggregates.Item
        Get
            If m_Objects.ContainsKey(key) Then
                Return m_Objects.Item(key)
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As Object)
            m_Objects.Item(key) = Value
        End Set
    End Property

    Default Public Overloads Property Item(ByVal key As String) As Object Implements IAggregates.Item
        Get
            If m_Objects.ContainsKey(key) Then
                Return m_Objects.Item(key)
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As Object)
            m_Objects.Item(key) = Value
        End Set
    End Property

    ''' <summary>
    ''' Removing a key that is not present does nothing.
    ''' </summary>
    Public Sub Remove(ByVal key As Integer) Implements IAggregates.Remove
        If m_Objects.ContainsKey(key) Then
            m_Objects.Remove(key)
        End If
    End Sub

    Public Sub Remove(ByVal key As String) Implements IAggregates.Remove
        If m_Objects.ContainsKey(key) Then
            m_Objects.Remove(key)
        End If
    End Sub

#End Region


    Public ReadOnly Property IsInTrack(ByVal x As Double) As Boolean
        Get
            Dim TrackLeft As Double, TrackWidth As Double
            TrackLeft = Item("Left")
            TrackWidth = Item("Width")
            ' Both edges count as inside, e.g. Left 100 and Width 50 accept x from 100 through
            ' 150.
            If x >= TrackLeft And x <= TrackLeft + TrackWidth Then Return True
            Return False
        End Get
    End Property

    Public ReadOnly Property GridColumn(ByVal Column As Integer) As Double
        Get
            Return m_Grid.GridColumn(Column)
        End Get
    End Property

    Public ReadOnly Property IsNumeric() As Boolean
        Get
            ' Any other grid type reaches End Get and returns the default False.
            If TypeOf m_Grid Is clsDrawLinear Or TypeOf m_Grid Is clsDrawLog Then
                Return True
            End If
        End Get
    End Property

    Public ReadOnly Property GetAllDataCurves() As clsDataCurve()
        Get
            Return AllData()
        End Get
    End Property

    ''' <summary>
    ''' The array is sized to every table entry, not just curves, so non-curve entries leave
    ''' trailing Nothing slots, e.g. 5 entries with 2 curves give 2 curves then 3 Nothing; callers
    ''' must skip Nothing. An empty table gives a zero-length array.
    ''' </summary>
    Private Function AllData() As clsDataCurve()
        Dim Data(m_Objects.Count - 1) As clsDataCurve, i As Integer, itm As DictionaryEntry
        i = 0
        For Each itm In m_Objects
            If TypeOf itm.Value Is clsDataCurve Then
                Data(i) = itm.Value
                i = i + 1
            End If
        Next
        Return Data
    End Function

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim TrackX As clsTrackItem
        Dim TrackY As clsTrackItem, LeftX As Double, LeftY As Double

        ' Nothing sorts after any track; otherwise tracks sort ascending by their "Left" setting,
        ' with equal values tying.
        If x Is Nothing And y Is Nothing Then Return 0
        If x Is Nothing Then Return 1
        If y Is Nothing Then Return -1

        TrackX = x
        TrackY = y
        LeftX = TrackX.Item("Left")
        LeftY = TrackY.Item("Left")
        If LeftX < LeftY Then Return -1
        If LeftX = LeftY Then Return 0
        If LeftX > LeftY Then Return 1
    End Function

    Public ReadOnly Property GetNewDataKey() As String
        Get
            Return NewDataKey()
        End Get
    End Property

    ''' <summary>
    ''' Returns the first free key from DataKey0 through DataKey100, or an empty string when all 101
    ''' are taken.
    ''' </summary>
    Private Function NewDataKey() As String
        Dim i As Integer
        For i = 0 To 100 'covers many more stacked tracks than are possible
            If Item(DATAKEY & i.ToString.Trim) Is Nothing Then
                Return DATAKEY & i.ToString.Trim
            End If
        Next
        Return ""
    End Function

#Region " GUI events "

    Public Sub MouseDblClick(ByVal sender As System.Windows.Forms.PictureBox, ByVal e As System.EventArgs) Implements IGUIEvents.MouseDblClick
        'do nothing
    End Sub

    Public Sub MouseDown(ByVal x As Double, ByVal y As Double, ByVal SelectedItems As clsAllSelectedItems) Implements IGUIEvents.MouseDown
        DataCurveMouseDown(x, y, SelectedItems)
    End Sub

    Private Sub DataCurveMouseDown(ByVal x As Double, ByVal y As Double, ByVal SelectedItems As clsAllSelectedItems)
        Dim itm As DictionaryEntry
        ' Every curve receives the event; none is skipped after an earlier curve handles it.
        For Each itm In Me.m_Objects
            'put track data stuff in here that needs to be rendered with the
            'data
            'clsTrackItem should be stowed object
            If TypeOf itm.Value Is clsDataCurve Then
                CType(itm.Value, clsDataCurve).MouseDown(x, y, SelectedItems)
            End If
        Next
    End Sub


    Public Sub MouseUp(ByVal sender As System.Windows.Forms.PictureBox, ByVal e As System.Windows.Forms.MouseEventArgs) Implements IGUIEvents.MouseUp
        'do nothing
    End Sub

    Public Sub Paint(ByVal sender As System.Windows.Forms.PictureBox, ByVal e As System.Windows.Forms.PaintEventArgs) Implements IGUIEvents.Paint
        'do nothing
    End Sub

    Public Sub FindDepthLimits(ByRef MaxDepth As Double, ByRef MinDepth As Double)
        ' The -99999 and 99999 seeds survive when the track holds no curves, so callers get
        ' MaxDepth -99999 and MinDepth 99999 in that case.
        Dim itm As DictionaryEntry, DMax As Double = -99999, DMin As Double = 99999, DepthA As Double, DepthB As Double
        For Each itm In Me.m_Objects
            'put track data stuff in here that needs to be rendered with the
            'data
            'clsTrackItem should be stowed object
            If TypeOf itm.Value Is clsDataCurve Then
                CType(itm.Value, clsDataCurve).FindDepthLimits(DepthA, DepthB)
                ' The first value from each curve feeds the running maximum and the second the
                ' running minimum.
                If DepthA > DMax Then DMax = DepthA
                If DepthB < DMin Then DMin = DepthB
            End If
        Next
        MaxDepth = DMax
        MinDepth = DMin
    End Sub

    Public Sub MouseMove(ByVal x As Double, ByVal y As Double, ByVal SelectedItems As clsAllSelectedItems) Implements IGUIEvents.MouseMove
        DataCurveMouseMove(x, y, SelectedItems)
    End Sub

    Private Sub DataCurveMouseMove(ByVal x As Double, ByVal y As Double, ByVal SelectedItems As clsAllSelectedItems)
        Dim itm As DictionaryEntry

        For Each itm In Me.m_Objects
            'put track data stuff in here that needs to be rendered with the
            'data
            'clsTrackItem should be stowed object
            If TypeOf itm.Value Is clsDataCurve Then
                CType(itm.Value, clsDataCurve).MouseMove(x, y, SelectedItems)
            End If
        Next
    End Sub


#End Region

    ''' <summary>
    ''' For each curve, the fill step depends on its null-data type: Double uses a tenth of the step
    ''' size, lithology and depth data a whole step, and any other type is not filled. The curve is
    ''' then filled with its null value from NewDepth up to the bound returned into xMaxDepth, less
    ''' one fill step plus 0.001; with step 1 and Double data, that ends 0.099 short of that bound.
    ''' </summary>
    Public Sub MakeMyStartDepth(ByVal NewDepth As Double)
        If m_StepSize = 0 Then m_StepSize = 1
        Dim itm As DictionaryEntry, HorizonSize As Double, DataType As Object
        Dim xMaxDepth As Double, xMinDepth As Double
        For Each itm In Me.m_Objects
            If TypeOf itm.Value Is clsDataCurve Then
                DataType = CType(itm.Value, clsDataCurve).NullData
                CType(itm.Value, clsDataCurve).FindDepthLimits(xMinDepth, xMaxDepth)
                If TypeOf DataType Is Double Then
                    HorizonSize = 0.1 * m_StepSize
                ElseIf TypeOf DataType Is clsLithoData Then
                    HorizonSize = 1 * m_StepSize
                ElseIf TypeOf DataType Is clsDepthData Then
                    HorizonSize = 1 * m_StepSize
                Else
                    HorizonSize = 0
                End If
                If HorizonSize > 0 Then
                    'fill region with nulls
                    'just filling it is buggy because different curves might be
                    'different starts and the other curve may not have reached the
                    'same depth - somehow has to be made to be continuous
                    CType(itm.Value, clsDataCurve).DataFill(NewDepth, xMaxDepth - HorizonSize + 0.001, HorizonSize, DataType)
                End If

            End If

        Next
    End Sub

    ''' <summary>
    ''' Mirrors MakeMyStartDepth at the other end: each curve is filled with its null value from one
    ''' fill step past the bound returned into xMinDepth through NewDepth, using the same per-type
    ''' step sizes.
    ''' </summary>
    Public Sub MakeMyEndDepth(ByVal NewDepth As Double)
        If m_StepSize = 0 Then m_StepSize = 1
        Dim itm As DictionaryEntry, HorizonSize As Double, DataType As Object
        Dim xMaxDepth As Double, xMinDepth As Double
        For Each itm In Me.m_Objects
            If TypeOf itm.Value Is clsDataCurve Then
                DataType = CType(itm.Value, clsDataCurve).NullData
                CType(itm.Value, clsDataCurve).FindDepthLimits(xMinDepth, xMaxDepth)
                If TypeOf DataType Is Double Then
                    HorizonSize = 0.1 * m_StepSize
                ElseIf TypeOf DataType Is clsLithoData Then
                    HorizonSize = 1 * m_StepSize
                ElseIf TypeOf DataType Is clsDepthData Then
                    HorizonSize = 1 * m_StepSize
                Else
                    HorizonSize = 0
                End If
                If HorizonSize > 0 Then
                    'fill region with nulls
                    'just filling it is buggy because different curves might be
                    'different starts and the other curve may not have reached the
                    'same depth - somehow has to be made to be continuous
                    CType(itm.Value, clsDataCurve).DataFill(xMinDepth + HorizonSize, NewDepth, HorizonSize, DataType)
                End If

            End If
        Next
    End Sub


    ''' <summary>
    ''' Clears the text, arrow and bitmap containers that exist, then has every curve set itself up
    ''' for the new depth range; missing containers are left absent.
    ''' </summary>
    Public Sub InitTemplate(ByVal StartDepth As Double, ByVal EndDepth As Double)
        Dim itm As DictionaryEntry
        Dim objText As clsTextObject = Item("objText")
        Dim objArrows As clsArrowObject = Item("objArrows")
        Dim objBitmxp As clsBitmapObject = Item("objImage")
        If objText IsNot Nothing Then
            objText.ClearText()
        End If
        If objArrows IsNot Nothing Then
            objArrows.ClearArrows()
        End If
        If objBitmxp IsNot Nothing Then
            objBitmxp.ClearBitmaps()
        End If
        For Each itm In Me.m_Objects
            If TypeOf itm.Value Is clsDataCurve Then
                CType(itm.Value, clsDataCurve).InitTemplate(StartDepth, EndDepth)
            End If
        Next
    End Sub


#Region " Objects "

    Public Sub AddObject(ByVal obj As Object)
        ' Only arrow items are handled; any other object is ignored, and DeleteObject does the
        ' same.
        If TypeOf obj Is clsArrowItem Then
            AddArrow(CType(obj, clsArrowItem))
        End If
    End Sub

    Public Sub DeleteObject(ByVal obj As Object)
        If TypeOf obj Is clsArrowItem Then
            DeleteArrow(CType(obj, clsArrowItem))
        End If
    End Sub

    Public Function ArrowAtMouse(ByVal gr As System.Drawing.Graphics, ByVal x As Double, ByVal y As Double) As clsArrowItem
        Dim ObjArrows As clsArrowObject
        ObjArrows = Item("objArrows")
        ' Exit Function returns Nothing when the track has no arrow container yet.
        If ObjArrows Is Nothing Then Exit Function
        Return ObjArrows.ArrowAtMouse(gr, x, y)
    End Function

    Private Sub DeleteArrow(ByVal arg As clsArrowItem)
        Dim ObjArrows As clsArrowObject
        ObjArrows = Item("objArrows")
        If ObjArrows Is Nothing Then Exit Sub
        ObjArrows.RemoveArrow(arg)
    End Sub

    Private Sub AddArrow(ByVal arg As clsArrowItem)
        Dim ObjArrows As clsArrowObject
        ObjArrows = Item("objArrows")
        ' Creates the arrow container on first use, which also makes RenderData start drawing
        ' arrows for numeric tracks.
        If ObjArrows Is Nothing Then
            ObjArrows = New clsArrowObject
            Item("objArrows") = ObjArrows
        End If
        ObjArrows.AddArrow(arg)
    End Sub

#End Region

    Private Sub TrackVariables(ByRef Left As Double, ByRef Width As Double)
        Left = Item("Left")
        Width = Item("Width")
    End Sub

#Region " XML Output "

    ''' <summary>
    ''' The header is the track name upper-cased with spaces turned into underscores and passed
    ''' through XMLName. Text records come first and only when CanAcceptText allows them, then each
    ''' numeric or depth-data curve; curves of other data types are not written. Every record is
    ''' indented one tab deeper than Indent.
    ''' </summary>
    Public Function ExportXMLData(ByVal Indent As String) As String
        Dim Builder As New System.Text.StringBuilder, Data() As clsDataCurve
        Dim itm As clsDataCurve, HeaderName As String

        Data = AllData()
        HeaderName = Name.ToUpper
        HeaderName = XMLName(HeaderName.Replace(" ", "_"))
        'First output the text stuff
        If CanAcceptText Then
            Dim objText As clsTextObject
            objText = Item("objText")
            If objText IsNot Nothing Then
                Builder.Append(objText.ExportXMLTextRecords(Indent & vbTab, HeaderName))
            End If
        End If
        'Record each of the data items
        If Data IsNot Nothing Then
            For Each itm In Data
                ' Skips the trailing Nothing slots that AllData leaves for non-curve entries.
                If itm IsNot Nothing Then
                    If itm.IsDataNumeric Then
                        Builder.Append(itm.ExportXMLRecord(Indent & vbTab))
                    ElseIf TypeOf itm.NullData Is clsDepthData Then
                        Builder.Append(itm.ExportXMLRecord(Indent & vbTab))
                    End If
                End If
            Next
        End If
        Return Builder.ToString
    End Function

#End Region


End Class
