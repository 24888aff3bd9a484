''' <summary>
''' Holds legend entries (name, colour and dash style) and lithology values, and draws both.
''' clsLegendObject keys entries by string and draws an open-bottomed frame with a header and up to
''' eight entries in two columns of four. clsLithoData is a keyed bag of lithology properties whose
''' RenderLitho reads them by name. It passes them either to one wide-litho routine or to a set of
''' routines, each placed between the track's grid columns. Its IGUIEvents handlers are empty.
''' </summary>
<Serializable()> Public Class clsLegendItem
    Private m_Item As String
    Private m_ItemColor As System.Drawing.Color
    Private m_ItemLineStyle As System.Drawing.Drawing2D.DashStyle

    Public Property Item() As String
        Get
            Return m_Item
        End Get
        Set(ByVal Value As String)
            m_Item = Value
        End Set
    End Property
    Public Property Color() As Color
        Get
            Return m_ItemColor
        End Get
        Set(ByVal Value As Color)
            m_ItemColor = Value
        End Set
    End Property

    Public Property LineStyle() As Drawing2D.DashStyle
        Get
            Return m_ItemLineStyle
        End Get
        Set(ByVal Value As Drawing2D.DashStyle)
            m_ItemLineStyle = Value
        End Set
    End Property
End Class
''' <summary>
''' Entries are held in a Hashtable, so DrawLegend lists them in hash order rather than the order
''' they were added.
''' </summary>
<Serializable()> Public Class clsLegendObject
    Private m_LegendItems As Hashtable
    Private m_LegendHeader As String
    Private m_LegendCurveCount As Integer

    Public Sub New()
        m_LegendItems = New Hashtable(20)
    End Sub
    ''' <summary>
    ''' Hashtable.Add throws ArgumentException on a duplicate key; the Item setter adds or replaces
    ''' instead.
    ''' </summary>
    Public Sub Add(ByVal key As String, ByVal value As clsLegendItem)
        m_LegendItems.Add(key, value)
    End Sub
    Public Sub Remove(ByVal key As String)
        If m_LegendItems.ContainsKey(key) Then
            m_LegendItems.Remove(key)
        End If
    End Sub
    Default Public Property Item(ByVal key As String) As clsLegendItem
        Get
            If m_LegendItems.ContainsKey(key) Then
                Return CType(m_LegendItems.Item(key), clsLegendItem)
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As clsLegendItem)
            m_LegendItems.Item(key) = Value
        End Set
    End Property

    Public Property LegendHeader() As String
        Get
            Return m_LegendHeader
        End Get
        Set(ByVal Value As String)
            m_LegendHeader = Value
        End Set
    End Property
    Private Sub ReleaseResources()
        m_LegendItems.Clear()
    End Sub
    Public Sub DrawLegend(ByVal objgraphics As IGraphicsObject, _
        ByVal LeftMargin As Double, ByVal y As Double, ByVal wdth As Double)
        Dim tmpLegendItem As clsLegendItem

        objgraphics.PenColor = Color.Black
        objgraphics.BrushColor = Color.Black
        objgraphics.DrawingUnits = GraphicsUnit.Inch

        objgraphics.LineStyle = Drawing2D.DashStyle.Solid
        objgraphics.LineWidth = 1
        ' 0.04 * 50 is 2 units, so the frame is a left and a right side running from y - 2 to y +
        ' 2, joined by a top line at y - 2, with the bottom left open.
        objgraphics.Line(LeftMargin, y + 0.04 * 50, LeftMargin, y - 0.04 * 50)
        objgraphics.Line(LeftMargin, y - 0.04 * 50, LeftMargin + wdth, y - 0.04 * 50)
        objgraphics.Line(LeftMargin + wdth, y - 0.04 * 50, LeftMargin + wdth, y + 0.04 * 50)


        objgraphics.LineWidth = 4

        ' The header box runs from y - 1.75 to y - 1.45, just below the frame's top line.
        DrawLegendHeader(objgraphics, LeftMargin, y - 1.75, wdth)
        ' The counter must be reset because CurveLegendPlacement keeps incrementing it across
        ' calls; without this a second draw would push every entry past the eight slots.
        m_LegendCurveCount = 0
        Dim sEnum As IDictionaryEnumerator = m_LegendItems.GetEnumerator
        Do While sEnum.MoveNext
            tmpLegendItem = CType(sEnum.Value, clsLegendItem)
            PlaceLegend(objgraphics, tmpLegendItem, LeftMargin, y, wdth)
        Loop

    End Sub
    Private Sub DrawLegendHeader(ByVal objGraphics As IGraphicsObject, _
        ByVal LeftMargin As Double, ByVal StartY As Double, ByVal wdth As Double)

        objGraphics.DrawString(LeftMargin, StartY, LeftMargin + wdth, _
             StartY + 0.3, m_LegendHeader, 3)

    End Sub

    ''' <summary>
    ''' Each entry gets a 4-wide sample line from x + 0.4 to x + 0.8 at its slot height, in its own
    ''' colour and dash style, with its text drawn in a box starting at the slot's x.
    ''' </summary>
    Private Sub PlaceLegend(ByVal objgraphics As IGraphicsObject, _
        ByVal Item As clsLegendItem, ByVal LeftMargin As Double, ByVal StartY As Double, _
        ByVal wdth As Double)

        Dim CurveS As String
        Dim x, y As Double

        CurveLegendPlacement(x, y, LeftMargin, StartY, wdth)

        objgraphics.PenColor = Item.Color
        objgraphics.LineStyle = Item.LineStyle
        objgraphics.LineWidth = 4

        objgraphics.Line(x + 0.4, y, x + 0.8, y)
        CurveS = Item.Item
        objgraphics.DrawString(x, y, x + 0.5, y + 0.1, CurveS, 2)
    End Sub

    ''' <summary>
    ''' Slots 1 to 4 fill the left half and slots 5 to 8 the right half, 0.17 apart from StartY +
    ''' 0.5. Slot 3 lands at StartY + 0.84, and slot 6 at LeftMargin + wdth / 2 + 0.1, StartY +
    ''' 0.67. From slot 9 on, x and y are not set, so PlaceLegend draws at its zero-initialised
    ''' locals.
    ''' </summary>
    Private Sub CurveLegendPlacement(ByRef x As Double, ByRef y As Double, _
        ByVal LeftMargin As Double, ByVal StartY As Double, ByVal wdth As Double)
        m_LegendCurveCount += 1
        Select Case m_LegendCurveCount
            Case 1, 2, 3, 4
                x = LeftMargin + 0.1
            Case 5, 6, 7, 8
                x = LeftMargin + wdth / 2 + 0.1
        End Select

        Select Case m_LegendCurveCount
            Case 1, 2, 3, 4
                y = StartY + 0.17 * m_LegendCurveCount + 0.33
            Case 5, 6, 7, 8
                y = StartY + 0.17 * (m_LegendCurveCount - 4) + 0.33
        End Select
    End Sub
End Class

''' <summary>
''' Integer and string keys share one Hashtable, so key 1 and key "1" are distinct entries.
''' </summary>
<Serializable()> Public Class clsLithoData
    Implements IAggregates
    Implements IGUIEvents
    Private m_LithoData As Hashtable
    Public Sub New()
        m_LithoData = New Hashtable(20)
    End Sub
    ''' <summary>
    ''' Add throws on a key already present; the Item setters add or replace.
    ''' </summary>
    Public Sub Add(ByVal key As String, ByVal value As Object) Implements IAggregates.Add
        m_LithoData.Add(key, value)
    End Sub
    Public Sub Clear() Implements IAggregates.Clear
        m_LithoData.Clear()
    End Sub
    Public ReadOnly Property Count() As Integer Implements IAggregates.Count
        Get
            Return m_LithoData.Count

        End Get
    End Property
    Default Public Property Item(ByVal key As Integer) As Object Implements IAggregates.Item
        Get
            If m_LithoData.ContainsKey(key) Then
                Return m_LithoData(key)

            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As Object)
            m_LithoData(key) = Value
        End Set
    End Property
    'Access hash table by string key.
    Default Public Property Item(ByVal key As String) As Object Implements IAggregates.Item
        Get
            If m_LithoData.ContainsKey(key) Then
                Return m_LithoData(key)
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As Object)
            m_LithoData(key) = Value
        End Set
    End Property

    Public Sub Remove(ByVal key As Integer) Implements IAggregates.Remove
        If m_LithoData.ContainsKey(key) Then
            m_LithoData.Remove(key)
        End If

    End Sub
    Public Sub Remove(ByVal key As String) Implements IAggregates.Remove
        If m_LithoData.ContainsKey(key) Then
            m_LithoData.Remove(key)
        End If
    End Sub

    ''' <summary>
    ''' Each value is read by name. A missing name yields Nothing, which becomes 0 for the Byte
    ''' fields, and a stored number outside 0 to 255 fails the Byte conversion.
    ''' </summary>
    Public Sub RenderLitho(ByVal objgraphics As IGraphicsObject, ByVal y As Double, ByVal dy As Double, _
    ByVal Track As clsTrackItem)
        Dim TrackWdth As Double
        Dim TrackL As Double

        Dim ULith, LLith As String
        Dim UPerPor, LPerPor As Byte
        Dim Ugrnsz, Lgrnsz As Byte
        Dim OS, POR, Round, Sneider, Sort As String
        Dim UAcc1, UAcc2, UAcc3 As String
        Dim LAcc1, LAcc2, LAcc3 As String

        ULith = Item("ULitho")
        LLith = Item("LLitho")
        UPerPor = Item("UPerPor")
        LPerPor = Item("LPerPor")
        Ugrnsz = Item("Ugrnsz")
        Lgrnsz = Item("Lgrnsz")
        OS = Item("OS")
        POR = Item("POR")
        Round = Item("Round")
        Sort = Item("Sort")
        Sneider = Item("Sneider")
        UAcc1 = Item("Uac1")
        UAcc2 = Item("Uac2")
        UAcc3 = Item("Uac3")
        LAcc1 = Item("Lac1")
        LAcc2 = Item("Lac2")
        LAcc3 = Item("Lac3")


        TrackWdth = Track.Item("Width")
        TrackL = Track.Item("Left")


        ' A wide-litho grid gets only the two lithology names with the track's left and width;
        ' every other grid gets the per-column drawing below.
        If TypeOf Track.Grid Is clsDrawWideLitho Then

            RenderWideLitho(objgraphics, ULith, LLith, TrackL, TrackWdth, y, dy)
        Else

            ' These calls rely on GridColumn indices 1 to 9. Porosity percent spans 3–4 and grain
            ' size 5–6. OS is centred in 1–2 at 80% of that width and half a row down. POR,
            ' rounding, sorting and Sneider take 2–3, 6–7, 7–8 and 8–9. Accessories start at
            ' column 4, one row lower.
            DefLithoNET(objgraphics, ULith, LLith, y, dy, Track.GridColumn(4), _
                objgraphics.RenderInColor)

            DefPERPORNet(objgraphics, Track.GridColumn(3), _
                y, Track.GridColumn(4) - Track.GridColumn(3), dy, _
                UPerPor, LPerPor)

            DefGRNSZNet(objgraphics, Track.GridColumn(5), _
                y, Track.GridColumn(6) - Track.GridColumn(5), dy, _
                Ugrnsz, Lgrnsz)

            DefOSNet(objgraphics, 0.8 * (Track.GridColumn(2) - Track.GridColumn(1)), _
                (Track.GridColumn(1) + Track.GridColumn(2)) / 2, y + dy / 2, _
                dy, OS)

            DefPORNet(objgraphics, Track.GridColumn(3) - Track.GridColumn(2), _
                Track.GridColumn(2) + 0.02, y, dy, POR)

            DefRNDNet(objgraphics, Track.GridColumn(7) - Track.GridColumn(6), _
                Track.GridColumn(6) + 0.02, y, dy, Round)

            DefSRTNet(objgraphics, Track.GridColumn(8) - Track.GridColumn(7), _
                Track.GridColumn(7), y, dy, Sort)

            DefSNDRNet(objgraphics, Track.GridColumn(9) - Track.GridColumn(8), _
                Track.GridColumn(8) + 0.02, y, dy, Sneider)

            DefAccsNET(objgraphics, UAcc1, UAcc2, UAcc3, LAcc1, LAcc2, _
                LAcc3, Track.GridColumn(4), y + dy, dy, objgraphics.RenderInColor)
        End If
    End Sub


    Public Sub MouseDblClick(ByVal sender As System.Windows.Forms.PictureBox, _
    ByVal e As System.EventArgs) Implements IGUIEvents.MouseDblClick

    End Sub

    Public Sub MouseDown(ByVal x As Double, ByVal y As Double, _
    ByVal SelectedItems As clsAllSelectedItems) Implements IGUIEvents.MouseDown


    End Sub

    Public Sub MouseUp(ByVal sender As System.Windows.Forms.PictureBox, ByVal e As System.Windows.Forms.MouseEventArgs) Implements IGUIEvents.MouseUp

    End Sub

    Public Sub Paint(ByVal sender As System.Windows.Forms.PictureBox, ByVal e As System.Windows.Forms.PaintEventArgs) Implements IGUIEvents.Paint

    End Sub
    Public Sub MouseMove(ByVal x As Double, ByVal y As Double, _
        ByVal SelectedItems As clsAllSelectedItems) Implements IGUIEvents.MouseMove

    End Sub

End Class
