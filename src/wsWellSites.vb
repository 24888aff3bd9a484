' Draws the background grids for vertical tracks placed side by side, keeps keyed values for depth
' labels, and builds XML text for one curve's descriptive fields. Each IDraw class reads the
' track's Left and Width, and where needed UnitHeight, UnitWidth or Height, from a clsTrackItem.
' It then draws lines on an IGraphicsObject whose pen colour, style and width persist between
' calls, so each routine sets them before it draws. GridColumn values are captured only as a side
' effect of DrawGrid, so they read 0 until a grid has been drawn. clsExportWITSMLCurveInfo stores
' values under element names and writes them out in a fixed element order in one of two layouts.
Option Strict On
''' <summary>
''' Stores depth-label settings as key/value pairs in a hashtable and draws a track's left and right
''' labels through RenderDepth; its IGUIEvents members have empty bodies, so mouse and paint events
''' leave it unchanged.
''' </summary>
<Serializable()> Public Class clsDepthData
    Implements IAggregates
    Implements IGUIEvents
    ''' <summary>
    ''' The initial capacity of 10 only sizes the table; it grows as more keys are added.
    ''' </summary>
    Private m_DepthData As Hashtable


    Public Sub New()
        m_DepthData = New Hashtable(10)
    End Sub

    Public Sub MouseDblClick(ByVal sender As System.Windows.Forms.PictureBox, ByVal e As System.EventArgs) Implements IGUIEvents.MouseDblClick
        ' Do nothing
    End Sub

    Public Sub MouseDown(ByVal x As Double, ByVal y As Double, ByVal SelectedItems As clsAllSelectedItems) Implements IGUIEvents.MouseDown
        ' Do nothing
    End Sub

    Public Sub MouseMove(ByVal x As Double, ByVal y As Double, ByVal SelectedItems As clsAllSelectedItems) Implements IGUIEvents.MouseMove
        ' Do nothing
    End Sub

    Public Sub MouseUp(ByVal sender As System.Windows.Forms.PictureBox, ByVal e As System.Windows.Forms.MouseEventArgs) Implements IGUIEvents.MouseUp
        ' Do nothing
    End Sub

    Public Sub Paint(ByVal sender As System.Windows.Forms.PictureBox, ByVal e As System.Windows.Forms.PaintEventArgs) Implements IGUIEvents.Paint
    End Sub

    ''' <summary>
    ''' Null keys and null values are ignored rather than stored. An existing key has its value
    ''' replaced, so adding "Depth_LS" twice keeps only the second value and Count stays 1.
    ''' </summary>
    Public Sub Add(ByVal key As String, ByVal value As Object) Implements IAggregates.Add
        If key Is Nothing Then Return
        If value Is Nothing Then Return
        If m_DepthData.ContainsKey(key) = True Then
            m_DepthData.Item(key) = value
        Else
            m_DepthData.Add(key, value)
        End If
    End Sub

    Public Sub Clear() Implements IAggregates.Clear
        m_DepthData.Clear()
    End Sub

    Public ReadOnly Property Count() As Integer Implements IAggregates.Count
        Get
            Count = m_DepthData.Count
        End Get
    End Property

    ''' <summary>
    ''' Integer and String keys are distinct hashtable keys, so Item(1) does not find an entry
    ''' stored under "1". A missing key reads as Nothing instead of raising an error, and the setter
    ''' adds the key when it is absent.
    ''' </summary>
    Default Public Property Item(ByVal key As Integer) As Object Implements IAggregates.Item
        Get
            If m_DepthData.ContainsKey(key) = False Then Return Nothing
            Return m_DepthData.Item(key)
        End Get
        Set(ByVal Value As Object)
            m_DepthData.Item(key) = Value
        End Set
    End Property

    ''' <summary>
    ''' Unlike Add, the setter accepts a Nothing value and stores it, so Count includes that key; a
    ''' Nothing key is ignored on both get and set.
    ''' </summary>
    Default Public Property Item(ByVal key As String) As Object Implements IAggregates.Item
        Get
            If key Is Nothing Then Return Nothing
            If m_DepthData.ContainsKey(key) = False Then Return Nothing
            Return m_DepthData.Item(key)
        End Get
        Set(ByVal Value As Object)
            If key Is Nothing = True Then Return
            m_DepthData.Item(key) = Value
        End Set
    End Property

    ''' <summary>
    ''' Removing a key that is not present does nothing.
    ''' </summary>
    Public Sub Remove(ByVal key As Integer) Implements IAggregates.Remove
        If m_DepthData.ContainsKey(key) = False Then Return
        m_DepthData.Remove(key)
    End Sub

    Public Sub Remove(ByVal key As String) Implements IAggregates.Remove
        If key Is Nothing Then Return
        If m_DepthData.ContainsKey(key) = False Then Return
        m_DepthData.Remove(key)
    End Sub

    ''' <summary>
    ''' Takes the left text, right text and format from this object's own store and the horizontal
    ''' position from Track. It passes them, with y + dy as the vertical position and dy, 0.1 and 0
    ''' as further arguments, to DefLSNet at the track's left edge and to DefRSNet at its right
    ''' edge.
    ''' </summary>
    Public Sub RenderDepth(ByVal objgraphics As IGraphicsObject, ByVal y As Double, ByVal dy As Double, ByVal Track As clsTrackItem)
        Dim DepthLS As String = CType(Item("Depth_LS"), String)
        Dim DepthRS As String = CType(Item("Depth_RS"), String)
        Dim DepthFormat As String = CType(Item("Depth_FRM"), String)
        ' Track must hold values CDbl can convert under "Left" and "Width"; for example, Left 1.5
        ' and Width 2 give Right 3.5.
        Dim Left As Double = CDbl(Track.Item("Left"))
        Dim TrackWidth As Double = CDbl(Track.Item("Width"))
        Dim Right As Double = Left + TrackWidth
        ' DefLSNet receives an empty string rather than Nothing when no "Depth_FRM" entry exists;
        ' DefRSNet takes no format argument.
        If DepthFormat Is Nothing = True Then DepthFormat = ""
        DefLSNet(objgraphics, Left, y + dy, 0.1, dy, 0, DepthLS, DepthFormat)
        DefRSNet(objgraphics, Right, y + dy, 0.1, dy, 0, DepthRS)
    End Sub
End Class


''' <summary>
''' Draws only the two vertical borders of a track, from StartY to the destination's height; it
''' keeps no column positions, so GridColumn reports 0 for every column.
''' </summary>
<Serializable()> Public Class clsDrawDepthColumn
    Implements IDraw

    ' Draws the vertical borders of a track
    Private Sub DrawBorders(ByVal out As IGraphicsObject, ByVal y As Double, ByVal height As Double, ByVal Track As clsTrackItem)
        Dim Left As Double = CDbl(Track.Item("Left"))
        Dim TrackWidth As Double = CDbl(Track.Item("Width"))
        out.LineWidth = 1.0#
        out.LineStyle = Drawing2D.DashStyle.Solid

        out.PenColor = System.Drawing.Color.Black
        ' The end coordinate is the height passed in, which DrawGrid takes from Dest.Height, so it
        ' is the surface height and not StartY plus a length.
        out.Line(Left, y, Left, height)
        out.Line(Left + TrackWidth, y, Left + TrackWidth, height)
        out.LineWidth = 1.0#
    End Sub

    Public Sub DrawGrid(ByVal Dest As IGraphicsObject, ByVal StartY As Double, ByVal Track As clsTrackItem) Implements IDraw.DrawGrid
        DrawBorders(Dest, StartY, Dest.Height, Track)
    End Sub

    Public ReadOnly Property GridColumn(ByVal Column As Integer) As Double Implements IDraw.GridColumn
        Get
            Return 0.0#
        End Get
    End Property
End Class


''' <summary>
''' Draws a linear grid made of 21 evenly spaced vertical lines across the track and horizontal
''' depth lines every UnitHeight, then solid borders on top; GridColumn reports the track's left
''' edge once a grid has been drawn.
''' </summary>
<Serializable()> Public Class clsDrawLinear
    Implements IDraw
    ''' <summary>
    ''' Left edge of the track captured by the last DrawLinear call; 0 until then.
    ''' </summary>
    Private m_col As Double

    ' Draws a linear track
    Private Sub DrawLinear(ByVal out As IGraphicsObject, ByVal y As Double, ByVal height As Double, ByVal Track As clsTrackItem)
        Dim Left As Double = CDbl(Track.Item("Left"))
        Dim TrackWidth As Double = CDbl(Track.Item("Width"))
        Dim xTrack As Double
        Dim InchCounter As Integer

        m_col = Left
        out.PenColor = System.Drawing.Color.Black
        out.LineStyle = Drawing2D.DashStyle.Solid

        InchCounter = 0
        ' The step splits the width into 20 parts, giving 21 lines including both edges. The extra
        ' 0.01 keeps the right-edge line from being lost when the accumulated x slightly exceeds
        ' Left + TrackWidth through rounding. For a Width of 2, the lines fall at Left, Left +
        ' 0.1, and so on up to Left + 2.0.
        For xTrack = Left To Left + TrackWidth + 0.01 Step TrackWidth / 20.0#
            ' The left edge and every fifth line after it are solid black, and the rest are dashed
            ' in GRID_COLOR. With 21 lines the solid ones are numbers 0, 5, 10, 15 and 20, so for
            ' a Width of 2 they sit at offsets 0, 0.5, 1.0, 1.5 and 2.0.
            If InchCounter Mod 5 = 0 Then
                out.LineStyle = Drawing2D.DashStyle.Solid
                out.LineWidth = 1.0#
                out.PenColor = System.Drawing.Color.Black
            Else
                out.LineStyle = Drawing2D.DashStyle.Dash
                out.LineWidth = 1.0#
                out.PenColor = GRID_COLOR
            End If
            InchCounter += 1
            ' The vertical grid lines run 0.1 past the given height, while the borders drawn later
            ' stop at the height itself.
            out.Line(xTrack, y, xTrack, height + 0.1)
        Next xTrack

        ' Depth lines come after the vertical grid and the borders come last, so the solid black
        ' borders are painted over any dashed line lying on the track edges.
        DepthLines(out, Track, y, height)

        DrawBorders(out, y, height, Track)
    End Sub

    ' Draws the vertical borders of a track
    Private Sub DrawBorders(ByVal out As IGraphicsObject, ByVal y As Double, ByVal height As Double, ByVal Track As clsTrackItem)
        Dim Left As Double = CDbl(Track.Item("Left"))
        Dim TrackWidth As Double = CDbl(Track.Item("Width"))
        out.LineStyle = Drawing2D.DashStyle.Solid
        out.PenColor = System.Drawing.Color.Black
        out.Line(Left, y, Left, height)
        out.Line(Left + TrackWidth, y, Left + TrackWidth, height)
        out.LineWidth = 1.0#
    End Sub

    Private Sub DepthLines(ByVal objgraphics As IGraphicsObject, ByVal Track As clsTrackItem, _
        ByVal y As Double, ByVal height As Double)
        Dim ii As Integer
        ' UnitHeight is the vertical spacing between successive depth lines.
        Dim UnitHeight As Double = CDbl(Track.Item("UnitHeight"))

        Dim Left As Double = CDbl(Track.Item("Left"))
        Dim TrackWidth As Double = CDbl(Track.Item("Width"))


        ' FIRST DO MINORS AND LINES FOR EACH FOOT
        Dim CurrentDepth As Double
        ' Lines start exactly at y, and a line that lands exactly on height is still drawn because
        ' the exit test is strictly greater than. Tracing y = 0, UnitHeight = 0.25 and height = 1
        ' gives lines at 0, 0.25, 0.5, 0.75 and 1.0, and only the first of them is solid.
        CurrentDepth = y
        objgraphics.PenColor = System.Drawing.Color.Black
        ii = 0
        Do
            If ii Mod 5 = 0 Then
                objgraphics.LineWidth = 1.0#
                objgraphics.LineStyle = Drawing2D.DashStyle.Solid
                objgraphics.PenColor = System.Drawing.Color.Black
            Else
                objgraphics.LineWidth = 1.0#
                objgraphics.LineStyle = Drawing2D.DashStyle.Dash
                objgraphics.PenColor = GRID_COLOR
            End If
            objgraphics.Line(Left, CurrentDepth, Left + TrackWidth, CurrentDepth)
            CurrentDepth += UnitHeight
            If CurrentDepth > height Then Exit Do
            ii = ii + 1
            ' Caps the loop at 5001 lines, which also ends it when UnitHeight is zero or negative
            ' and CurrentDepth never passes height.
            If ii > 5000 Then Exit Do
        Loop
    End Sub

    Public Sub DrawGrid(ByVal Dest As IGraphicsObject, ByVal StartY As Double, ByVal Track As clsTrackItem) Implements IDraw.DrawGrid
        Dim Height As Double = Dest.Height
        DrawLinear(Dest, StartY, Height, Track)
    End Sub

    ''' <summary>
    ''' Column is ignored; every column reports the left edge from the last draw.
    ''' </summary>
    Public ReadOnly Property GridColumn(ByVal Column As Integer) As Double Implements IDraw.GridColumn
        Get
            Return m_col
        End Get
    End Property
End Class


''' <summary>
''' Divides a track into eight columns bounded by nine solid vertical lines, with dotted
''' subdivisions inside two of the columns, and records each boundary's x position for GridColumn.
''' The 25/32-wide column keeps that width at any track width, while the other seven columns scale
''' to fill the rest.
''' </summary>
<Serializable()> Public Class clsDrawLitho
    Implements IDraw

    ''' <summary>
    ''' Nominal column widths, reassigned on every draw; all of them except wdthLitho are multiplied
    ''' by ScaleFactor before use.
    ''' </summary>
    Private wdthOS, wdthPOR, wdthPerPOR, wdthLitho, wdthGRNSZ As Double
    Private wdthRND, wdthSRT, wdthSNDR As Double
    ''' <summary>
    ''' Holds eleven entries, indices 0 to 10. A draw fills indices 1 to 9 with the nine boundary
    ''' positions and leaves 0 and 10 at 0.
    ''' </summary>
    Private cols() As Double = New Double(10) {}

    Public Sub DrawGrid(ByVal Dest As IGraphicsObject, ByVal StartY As Double, ByVal Track As clsTrackItem) Implements IDraw.DrawGrid
        Dest.PenColor = System.Drawing.Color.Black
        Dest.LineWidth = 1.0#
        Dest.LineStyle = Drawing2D.DashStyle.Solid
        DrawLithoTrack(Dest, StartY, Track)
    End Sub

    Private Sub DrawLithoTrack(ByVal objgraphics As IGraphicsObject, ByVal y As Double, ByVal Track As clsTrackItem)
        Dim ii As Integer

        Dim Left As Double = CDbl(Track.Item("Left"))
        Dim TrackWidth As Double = CDbl(Track.Item("Width"))
        ' Right holds the destination's height and is the end coordinate of every vertical line
        ' here, so the lines run from y to the surface height.
        Dim Right As Double = objgraphics.Height

        Dim ScaleFactor, TotalWidth, CurrentX As Double
        ii = 0
        wdthOS = 1.0# / 8.0#
        wdthPOR = 1.0# / 8.0#
        wdthPerPOR = 5.0# / 16.0#
        wdthLitho = 25.0# / 32.0#
        wdthGRNSZ = 5.0# / 16.0#
        wdthRND = 1.0# / 8.0#
        wdthSRT = 1.0# / 8.0#
        wdthSNDR = 1.0# / 8.0#

        ' The nominal widths add up to 65/32 (2.03125), of which 25/32 belongs to wdthLitho.
        TotalWidth = wdthOS + wdthPOR + wdthPerPOR + wdthLitho + wdthGRNSZ + wdthRND + _
        wdthSRT + wdthSNDR
        ' The fixed-width column is taken out of both sides so the other seven columns share what
        ' remains. Their scaled widths total 40/32 × ScaleFactor = TrackWidth − 25/32, so the last
        ' boundary lands on Left + TrackWidth. For a TrackWidth of 3.28125 the factor is 2.5 /
        ' 1.25 = 2, so wdthOS becomes 0.25.
        ScaleFactor = (TrackWidth - wdthLitho) / (TotalWidth - wdthLitho)        ' Set the scale factor

        CurrentX = Left
        ii = ii + 1      ' Set the total lines so far in the litho track
        ' ii is incremented before each store, so the left edge goes into cols(1) and the ninth
        ' boundary into cols(9).
        cols(ii) = CurrentX                 ' Set the line column
        objgraphics.Line(CurrentX, y, CurrentX, Right)
        CurrentX = CurrentX + wdthOS * ScaleFactor
        ii = ii + 1                      ' Set the total lines so far in the litho track
        cols(ii) = CurrentX                 ' Set the line column
        objgraphics.Line(CurrentX, y, CurrentX, Right)

        CurrentX = CurrentX + wdthPOR * ScaleFactor
        ii = ii + 1                      ' Set the total lines so far in the litho track
        cols(ii) = CurrentX                 ' Set the line column
        objgraphics.Line(CurrentX, y, CurrentX, Right)

        'Now do the two porosity columns
        objgraphics.LineStyle = Drawing2D.DashStyle.Dot
        ' Five dotted lines, starting at the column's left boundary, split the scaled width into
        ' fifths. Subtracting 0.01 from the end keeps the loop from drawing a sixth line on the
        ' right boundary, which gets a solid line below.
        For i As Double = CurrentX To CurrentX + wdthPerPOR * ScaleFactor - 0.01 Step wdthPerPOR * ScaleFactor / 5.0#
            objgraphics.Line(i, y, i, Right)
            objgraphics.PenColor = System.Drawing.Color.FromArgb(180, 180, 180)
        Next i
        ' Solid black is restored before the boundary line so that the dotted grey state left by
        ' the loop does not carry over.
        objgraphics.PenColor = System.Drawing.Color.Black
        objgraphics.LineStyle = Drawing2D.DashStyle.Solid
        CurrentX = CurrentX + wdthPerPOR * ScaleFactor
        ii = ii + 1                      ' Set the total lines so far in the litho track
        cols(ii) = CurrentX                 ' Set the line column
        objgraphics.Line(CurrentX, y, CurrentX, Right)
        ' The lithology column is added without ScaleFactor, so it is 25/32 wide at any track
        ' width.
        CurrentX = CurrentX + wdthLitho
        ii = ii + 1                      ' Set the total lines so far in the litho track
        cols(ii) = CurrentX                 ' Set the line column
        objgraphics.Line(CurrentX, y, CurrentX, Right)

        'Now do the grainsize columns
        objgraphics.LineStyle = Drawing2D.DashStyle.Dot
        ' Follows the same pattern as the porosity column but in sixths, so it draws six dotted
        ' lines from the left boundary at steps of one sixth of the scaled width.
        For i As Double = CurrentX To CurrentX + wdthGRNSZ * ScaleFactor - 0.01 Step wdthGRNSZ * ScaleFactor / 6.0#
            objgraphics.Line(i, y, i, Right)
            objgraphics.PenColor = System.Drawing.Color.FromArgb(180, 180, 180)
        Next i
        objgraphics.PenColor = System.Drawing.Color.Black
        objgraphics.LineStyle = Drawing2D.DashStyle.Solid
        CurrentX = CurrentX + wdthGRNSZ * ScaleFactor
        ii = ii + 1                      ' Set the total lines so far in the litho track
        cols(ii) = CurrentX                 ' Set the line column
        objgraphics.Line(CurrentX, y, CurrentX, Right)

        'Now do the last three columns
        CurrentX = CurrentX + wdthRND * ScaleFactor
        ii = ii + 1                      ' Set the total lines so far in the litho track
        cols(ii) = CurrentX                 ' Set the line column
        objgraphics.Line(CurrentX, y, CurrentX, Right)

        CurrentX = CurrentX + wdthSRT * ScaleFactor
        ii = ii + 1                      ' Set the total lines so far in the litho track
        cols(ii) = CurrentX                 ' Set the line column
        objgraphics.Line(CurrentX, y, CurrentX, Right)

        CurrentX = CurrentX + wdthSNDR * ScaleFactor
        ii = ii + 1                      ' Set the total lines so far in the litho track
        cols(ii) = CurrentX                 ' Set the line column
        objgraphics.Line(CurrentX, y, CurrentX, Right)
    End Sub

    Public ReadOnly Property GridColumn(ByVal Column As Integer) As Double Implements IDraw.GridColumn
        Get
            ' Column must be between 0 and 10 or the array access raises IndexOutOfRangeException.
            ' Columns 1 to 9 return the boundaries from the last draw, and 0 and 10 return 0.
            Return cols(Column)
        End Get
    End Property

    ''' <summary>
    ''' Draws 101 black horizontal lines from Left to Right, starting at y and spaced Inc apart,
    ''' with no height limit; the first line and every fifth after it are solid, and the rest are
    ''' dashed.
    ''' </summary>
    Private Sub DepthLines(ByVal objgraphics As IGraphicsObject, ByVal Left As Double, ByVal Right As Double, _
        ByVal Inc As Double, ByVal y As Double)
        Dim ii As Integer

        ' FIRST DO MINORS AND LINES FOR EACH FOOT
        Dim CurrentDepth As Double
        CurrentDepth = y
        objgraphics.PenColor = System.Drawing.Color.Black
        ii = 0
        Do
            If ii Mod 5 = 0 Then
                objgraphics.LineWidth = 1.0#
                objgraphics.LineStyle = Drawing2D.DashStyle.Solid
            Else
                objgraphics.LineWidth = 1.0#
                objgraphics.LineStyle = Drawing2D.DashStyle.Dash
            End If
            objgraphics.Line(Left, CurrentDepth, Right, CurrentDepth)
            CurrentDepth += Inc
            ii = ii + 1
            If ii > 100 Then Exit Do
        Loop
    End Sub
End Class

''' <summary>
''' Draws only the left and right boundaries of a text track, ending at the track's own "Height"
''' entry rather than the destination height, and records Left for GridColumn.
''' </summary>
<Serializable()> Public Class clsDrawLithoText
    Implements IDraw
    Private m_Col As Double

    Public Sub DrawGrid(ByVal Dest As IGraphicsObject, ByVal StartY As Double, ByVal Track As clsTrackItem) Implements IDraw.DrawGrid
        Dest.PenColor = System.Drawing.Color.Black
        Dest.LineStyle = Drawing2D.DashStyle.Solid
        Dest.LineWidth = 1.0#
        DrawLithoText(Dest, StartY, Track)
    End Sub

    Private Sub DrawLithoText(ByVal objgraphics As IGraphicsObject, ByVal y As Double, ByVal Track As clsTrackItem)
        Dim Left As Double = CDbl(Track.Item("Left"))
        Dim TrackWidth As Double = CDbl(Track.Item("Width"))
        Dim DepthRt As Double = CDbl(Track.Item("Height"))
        m_Col = Left
        ' FIRST draw the left and right boundaries of the litho text track
        objgraphics.Line(Left, y, Left, DepthRt)
        objgraphics.Line(Left + TrackWidth, y, Left + TrackWidth, DepthRt)

    End Sub

    ''' <summary>
    ''' Column is ignored; returns the left edge from the last draw, or 0 before any draw.
    ''' </summary>
    Public ReadOnly Property GridColumn(ByVal Column As Integer) As Double Implements IDraw.GridColumn
        Get
            Return m_Col
        End Get
    End Property
End Class

''' <summary>
''' Draws a logarithmic grid made of repeated cycles, each UnitWidth wide, across the track, then
''' horizontal depth lines every UnitHeight, then the borders.
''' </summary>
<Serializable()> Public Class clsDrawLog
    Implements IDraw
    Private m_col As Double

    ' Draws an Log track
    Public Sub DrawGrid(ByVal Dest As IGraphicsObject, ByVal StartY As Double, ByVal Track As clsTrackItem) Implements IDraw.DrawGrid
        Dim Height As Double = Dest.Height
        DrawLog(Dest, StartY, Height, Track)
    End Sub
    Private Sub DrawLog(ByVal out As IGraphicsObject, ByVal StartY As Double, ByVal Height As Double, ByVal Track As clsTrackItem)
        Dim Left As Double = CDbl(Track.Item("Left"))
        Dim TrackWidth As Double = CDbl(Track.Item("Width"))
        Dim UnitWidth As Double = CDbl(Track.Item("UnitWidth"))

        m_col = Left
        out.PenColor = System.Drawing.Color.Black
        ' A cycle starts only where a whole UnitWidth still fits before the right edge, with 0.01
        ' of slack for rounding. For a Width of 3 and a UnitWidth of 1, cycles start at Left, Left
        ' + 1 and Left + 2, while a Width of 2.5 gives only two cycles.
        For i As Double = Left To Left + TrackWidth - UnitWidth + 0.01 Step UnitWidth
            ' At every user defined interval draw a cycle
            DrawLogCycle(out, i, StartY, Height, Track)
        Next
        'NOW DO MINORS AND LINES FOR EACH FOOT
        DepthLines(out, Track, StartY, Height)
        ' DepthLines can leave the pen in GRID_COLOR and DrawBorders sets no colour, so black is
        ' restored here first.
        out.PenColor = System.Drawing.Color.Black
        DrawBorders(out, StartY, Track)
    End Sub

    ' Draws a Log cycle
    Private Sub DrawLogCycle(ByVal out As IGraphicsObject, ByVal x As Double, _
        ByVal y As Double, ByVal Height As Double, ByVal Track As clsTrackItem)
        Dim xTrack As Double
        Dim lWorkPower, UnitWidth As Double

        ' Each line sits at x plus log10(n) × UnitWidth for n from 1 to 10. So n = 1 lands on x, n
        ' = 2 at about 0.301 of the width, n = 5 at about 0.699, and n = 10 on x + UnitWidth,
        ' where the next cycle's first line also falls.
        UnitWidth = CDbl(Track.Item("UnitWidth"))
        ' Draw 9 lines between base lines
        For lWorkPower = 1 To 10
            ' Develop the Log layout and place the xPos to the layout position
            xTrack = x + Math.Log(lWorkPower) / Math.Log(10) * UnitWidth
            ' The two cycle boundaries are solid black, and the eight lines between them are
            ' dashed in GRID_COLOR.
            If lWorkPower = 1 Or lWorkPower = 10 Then
                out.LineWidth = 1.0#
                out.LineStyle = Drawing2D.DashStyle.Solid
                out.PenColor = System.Drawing.Color.Black
            Else
                out.LineWidth = 1.0#
                out.LineStyle = Drawing2D.DashStyle.Dash
                out.PenColor = GRID_COLOR
            End If
            ' Like the linear grid, these vertical lines extend 0.1 beyond the given height.
            out.Line(xTrack, y, xTrack, Height + 0.1)
        Next lWorkPower
    End Sub

    ' Draws the vertical borders of a track
    Private Sub DrawBorders(ByVal out As IGraphicsObject, ByVal y As Double, ByVal Track As clsTrackItem)
        ' The borders end at the track's "Height" entry, not at the destination height that the
        ' grid lines use.
        Dim Left As Double = CDbl(Track.Item("Left"))
        Dim TrackWidth As Double = CDbl(Track.Item("Width"))
        Dim DepthRt As Double = CDbl(Track.Item("Height"))
        out.LineStyle = Drawing2D.DashStyle.Solid
        out.Line(Left, y, Left, DepthRt)
        out.Line(Left + TrackWidth, y, Left + TrackWidth, DepthRt)
        out.LineWidth = 1.0#
    End Sub

    ''' <summary>
    ''' Uses the same stepping as the linear grid's depth lines: from y every UnitHeight until past
    ''' height, capped at 5001 lines.
    ''' </summary>
    Private Sub DepthLines(ByVal objgraphics As IGraphicsObject, ByVal Track As clsTrackItem, _
        ByVal y As Double, ByVal height As Double)
        Dim ii As Integer
        Dim UnitHeight As Double = CDbl(Track.Item("UnitHeight"))

        Dim Left As Double = CDbl(Track.Item("Left"))
        Dim TrackWidth As Double = CDbl(Track.Item("Width"))


        ' FIRST DO MINORS AND LINES FOR EACH FOOT
        Dim CurrentDepth As Double
        CurrentDepth = y
        objgraphics.PenColor = System.Drawing.Color.Black
        ii = 0
        Do
            If ii Mod 5 = 0 Then
                objgraphics.LineWidth = 1.0#
                objgraphics.LineStyle = Drawing2D.DashStyle.Solid
                objgraphics.PenColor = System.Drawing.Color.Black
            Else
                objgraphics.LineWidth = 1.0#
                objgraphics.LineStyle = Drawing2D.DashStyle.Dash
                objgraphics.PenColor = GRID_COLOR
            End If
            objgraphics.Line(Left, CurrentDepth, Left + TrackWidth, CurrentDepth)
            CurrentDepth += UnitHeight
            If CurrentDepth > height Then Exit Do
            ii = ii + 1
            If ii > 5000 Then Exit Do
        Loop
    End Sub

    Public ReadOnly Property GridColumn(ByVal Column As Integer) As Double Implements IDraw.GridColumn
        Get
            Return m_col
        End Get
    End Property
End Class

''' <summary>
''' Inherits everything from clsDrawDepthColumn, so it draws the same two borders and reports 0 for
''' every column.
''' </summary>
<Serializable()> Public Class clsDrawTextColumn
    Inherits clsDrawDepthColumn

End Class

''' <summary>
''' Draws only the two outer borders of a track, from StartY to the destination's height.
''' </summary>
<Serializable()> Public Class clsDrawWideLitho
    Implements IDraw

    Public Sub DrawGrid(ByVal Dest As IGraphicsObject, ByVal StartY As Double, ByVal Track As clsTrackItem) Implements IDraw.DrawGrid
        Dest.PenColor = System.Drawing.Color.Black
        Dest.LineWidth = 1.0#
        Dest.LineStyle = Drawing2D.DashStyle.Solid
        DrawLithoTrack(Dest, StartY, Track)
    End Sub

    ''' <summary>
    ''' The getter assigns nothing, so it returns the Double default of 0 for every column.
    ''' </summary>
    Public ReadOnly Property GridColumn(ByVal Column As Integer) As Double Implements IDraw.GridColumn
        Get
        End Get
    End Property

    Private Sub DrawLithoTrack(ByVal objgraphics As IGraphicsObject, ByVal y As Double, ByVal Track As clsTrackItem)
        Dim Left As Double = CDbl(Track.Item("Left"))
        Dim TrackWidth As Double = CDbl(Track.Item("Width"))
        Dim Right As Double = objgraphics.Height
        objgraphics.Line(Left, y, Left, Right)
        objgraphics.Line(Left + TrackWidth, y, Left + TrackWidth, Right)

    End Sub
End Class

''' <summary>
''' Collects one curve's descriptive fields as strings and renders them as indented XML elements,
''' one for each non-blank field, in either of two element layouts.
''' </summary>
Public Class clsExportWITSMLCurveInfo
    ''' <summary>
    ''' Element names; each also serves as the collection key under which its value is stored.
    ''' </summary>
    Private Const cnstMnemonic As String = "mnemonic"
    Private Const cnstClassWITSML As String = "classWitsml"
    Private Const cnstUnit As String = "unit"
    Private Const cnstMnemAlias As String = "mnemAlias"
    Private Const cnstNullValue As String = "nullValue"
    Private Const cnstMinIndex As String = "minIndex"
    Private Const cnstUOM As String = "uom="
    Private Const cnstMaxIndex As String = "maxIndex"
    Private Const cnstColumnIndex As String = "columnIndex"
    Private Const cnstCurveDesc As String = "curveDescription"
    Private Const cnstSensorOffset As String = "sensorOffset"
    Private Const cnstTraceState As String = "traceState"
    Private Const cnstTypeLogData As String = "typeLogData"

    Public Enum CurveInfoFields
        cifMnemonic
        cifClassWITSML
        cifUnit
        cifMnemAlias
        cifNullValue
        cifMinIndex
        cifMaxIndex
        cifColumnIndex
        cifCurveDescription
        cifSensorOffset
        cifTraceState
        cifTypeLogData
    End Enum
    ''' <summary>
    ''' Maps each CurveInfoFields value to its element name; New fills indices 0 to 11, and the
    ''' thirteenth slot stays Nothing.
    ''' </summary>
    Private m_Fields() As String = New String(12) {}
    ''' <summary>
    ''' A VB Collection keyed by element name, so each key is unique and a lookup by a missing key
    ''' raises an error.
    ''' </summary>
    Private m_RecordFields As New Collection

    ''' <summary>
    ''' Removing a field that was never added raises an error that On Error Resume Next discards, so
    ''' the call does nothing.
    ''' </summary>
    Public Sub Remove(ByVal key As CurveInfoFields)
        On Error Resume Next
        m_RecordFields.Remove(m_Fields(key))
    End Sub

    ''' <summary>
    ''' Collection.Add raises an error for a key that is already present, and the error is discarded
    ''' here. A second Add for the same field therefore keeps the first value; call Remove first to
    ''' replace it.
    ''' </summary>
    Public Sub Add(ByVal key As CurveInfoFields, ByVal value As String)
        On Error Resume Next
        m_RecordFields.Add(value, m_Fields(key))
    End Sub


    ''' <summary>
    ''' Default property: obj("  ") returns the 1.3.1-layout record, with each element prefixed by
    ''' the given indent plus two spaces.
    ''' </summary>
    Default Public ReadOnly Property CurveRecord131(ByVal indent As String) As String
        Get
            Return AssembleRecord131(indent)
        End Get
    End Property

    ''' <summary>
    ''' Returns the same fields in the 1.2 layout.
    ''' </summary>
    Public ReadOnly Property CurveRecord120(ByVal indent As String) As String
        Get
            Return AssembleRecord120(indent)
        End Get

    End Property

    ''' <summary>
    ''' A VB Collection is 1-based, so removing item 1 repeatedly empties it whatever its size.
    ''' </summary>
    Private Sub ClearFields()
        While m_RecordFields.Count <> 0
            m_RecordFields.Remove(1)
        End While
    End Sub

    ''' <summary>
    ''' Fills the enum-to-name table that Add and Remove use to turn a CurveInfoFields value into a
    ''' collection key.
    ''' </summary>
    Public Sub New()
        m_Fields(CurveInfoFields.cifMnemonic) = cnstMnemonic
        m_Fields(CurveInfoFields.cifClassWITSML) = cnstClassWITSML
        m_Fields(CurveInfoFields.cifUnit) = cnstUnit
        m_Fields(CurveInfoFields.cifMnemAlias) = cnstMnemAlias
        m_Fields(CurveInfoFields.cifNullValue) = cnstNullValue
        m_Fields(CurveInfoFields.cifMinIndex) = cnstMinIndex
        m_Fields(CurveInfoFields.cifMaxIndex) = cnstMaxIndex
        m_Fields(CurveInfoFields.cifColumnIndex) = cnstColumnIndex
        m_Fields(CurveInfoFields.cifCurveDescription) = cnstCurveDesc
        m_Fields(CurveInfoFields.cifSensorOffset) = cnstSensorOffset
        m_Fields(CurveInfoFields.cifTraceState) = cnstTraceState
        m_Fields(CurveInfoFields.cifTypeLogData) = cnstTypeLogData
    End Sub

    ''' <summary>
    ''' A field that was never added yields an empty string, which MakeRecord then leaves out of the
    ''' output.
    ''' </summary>
    Private Function ReturnValueByKey(ByVal key As String) As String
        If m_RecordFields.Contains(key) = True Then
            Return CStr(m_RecordFields.Item(key))
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Opening and closing names are separate so that the opening tag can carry an attribute. For
    ''' example, opening name minIndex uom="m", closing name minIndex, value 12.5 and an indent of
    ''' two spaces give four spaces, then &lt;minIndex uom="m"&gt;12.5&lt;/minIndex&gt;, then a
    ''' CRLF.
    ''' </summary>
    Private Function MakeRecord(ByVal OpenHeader As String, ByVal CloseHeader As String, ByVal value As String, ByVal Indent As String) As String
        If value.Trim <> "" Then
            ' SecurityElement.Escape replaces &, <, >, " and ' with XML entities, so a value of
            ' a<b is written as a&lt;b; empty or whitespace-only values produce no element at all.
            Return Indent & "  <" & OpenHeader & ">" & System.Security.SecurityElement.Escape(value) & "</" & CloseHeader & ">" & vbCrLf
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Emits the twelve fields in a fixed order; minIndex, maxIndex and sensorOffset carry a
    ''' uom="m" attribute on their opening tags.
    ''' </summary>
    Private Function AssembleRecord131(ByVal Indent As String) As String
        ' THIS ROUTINE ASSUMES ONLY THE General elements are present.
        Dim Record As New System.Text.StringBuilder
        ' Under On Error Resume Next, a statement that raises an error is skipped and the
        ' remaining elements are still appended, so a failure drops only that one element.
        On Error Resume Next

        Record.Append(MakeRecord(cnstMnemonic, cnstMnemonic, ReturnValueByKey(cnstMnemonic), Indent))
        Record.Append(MakeRecord(cnstClassWITSML, cnstClassWITSML, ReturnValueByKey(cnstClassWITSML), Indent))
        Record.Append(MakeRecord(cnstUnit, cnstUnit, ReturnValueByKey(cnstUnit), Indent))
        Record.Append(MakeRecord(cnstMnemAlias, cnstMnemAlias, ReturnValueByKey(cnstMnemAlias), Indent))
        Record.Append(MakeRecord(cnstNullValue, cnstNullValue, ReturnValueByKey(cnstNullValue), Indent))
        Record.Append(MakeRecord(cnstMinIndex & " uom=" & Chr(34) & "m" & Chr(34), cnstMinIndex, ReturnValueByKey(cnstMinIndex), Indent))
        Record.Append(MakeRecord(cnstMaxIndex & " uom=" & Chr(34) & "m" & Chr(34), cnstMaxIndex, ReturnValueByKey(cnstMaxIndex), Indent))
        Record.Append(MakeRecord(cnstColumnIndex, cnstColumnIndex, ReturnValueByKey(cnstColumnIndex), Indent))
        Record.Append(MakeRecord(cnstCurveDesc, cnstCurveDesc, ReturnValueByKey(cnstCurveDesc), Indent))
        Record.Append(MakeRecord(cnstSensorOffset & " uom=" & Chr(34) & "m" & Chr(34), cnstSensorOffset, ReturnValueByKey(cnstSensorOffset), Indent))
        Record.Append(MakeRecord(cnstTraceState, cnstTraceState, ReturnValueByKey(cnstTraceState), Indent))
        Record.Append(MakeRecord(cnstTypeLogData, cnstTypeLogData, ReturnValueByKey(cnstTypeLogData), Indent))

        Return Record.ToString()

    End Function

    ''' <summary>
    ''' Keeps the same element order as the 1.3.1 layout, but writes the stored minIndex and
    ''' maxIndex values as startIndex and endIndex, and no element carries a uom attribute.
    ''' </summary>
    Private Function AssembleRecord120(ByVal Indent As String) As String
        ' THIS ROUTINE ASSUMES ONLY THE General elements are present.
        Dim Record As New System.Text.StringBuilder
        On Error Resume Next

        ' VERSION 1.2 has new Tags compared to Version 1.3.1
        Record.Append(MakeRecord(cnstMnemonic, cnstMnemonic, ReturnValueByKey(cnstMnemonic), Indent))
        Record.Append(MakeRecord(cnstClassWITSML, cnstClassWITSML, ReturnValueByKey(cnstClassWITSML), Indent))
        Record.Append(MakeRecord(cnstUnit, cnstUnit, ReturnValueByKey(cnstUnit), Indent))
        Record.Append(MakeRecord(cnstMnemAlias, cnstMnemAlias, ReturnValueByKey(cnstMnemAlias), Indent))
        Record.Append(MakeRecord(cnstNullValue, cnstNullValue, ReturnValueByKey(cnstNullValue), Indent))

        ' VERSION 1.2 Uses startIndex and endIndex instead of minIndex and maxIndex
        Record.Append(MakeRecord("startIndex", "startIndex", ReturnValueByKey(cnstMinIndex), Indent))
        Record.Append(MakeRecord("endIndex", "endIndex", ReturnValueByKey(cnstMaxIndex), Indent))

        Record.Append(MakeRecord(cnstColumnIndex, cnstColumnIndex, ReturnValueByKey(cnstColumnIndex), Indent))
        Record.Append(MakeRecord(cnstCurveDesc, cnstCurveDesc, ReturnValueByKey(cnstCurveDesc), Indent))

        ' VERSION 1.2 Uses sensorOffset without UOM
        Record.Append(MakeRecord(cnstSensorOffset, cnstSensorOffset, ReturnValueByKey(cnstSensorOffset), Indent))
        Record.Append(MakeRecord(cnstTraceState, cnstTraceState, ReturnValueByKey(cnstTraceState), Indent))
        Record.Append(MakeRecord(cnstTypeLogData, cnstTypeLogData, ReturnValueByKey(cnstTypeLogData), Indent))

        Return Record.ToString()

    End Function
End Class
