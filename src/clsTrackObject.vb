' Keeps a keyed table of track items and draws all the tracks side by side on a screen picture
' box, a printed page or a bitmap. The same table also holds the shared render settings, such as
' scale, translation, depth range, unit height and the resume Y. Each of the three Paint overloads
' sets up a graphics wrapper and then calls Render. Render copies the shared settings into every
' track, clips drawing to that track's column, and records the deepest Y and depth reached.
' Printing spans several pages: it stores where to resume in the "Hrd_LastY" and "Rndr_startdepth"
' entries and sets HasMorePages. The class also passes step size and depth changes to every track,
' lays the tracks out left to right, and exports track data plus a litho depth table as XML.
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.ComponentModel

<Serializable()> _
Public Class clsTrackObject
    Implements IAggregates, IGUIEvents

    ''' <summary>
    ''' Prefix for generated track keys; NewTrackKey appends a number from 0 to 100 to it.
    ''' </summary>
    Private Const TRACKKEY As String = "TrackKey"
    ''' <summary>
    ''' One table holds both the clsTrackItem tracks and plain setting values such as "Rndr_Scale"
    ''' or "Hrd_LastY". That is why every loop over it filters with TypeOf, and why Count includes
    ''' the setting entries. Hashtable enumeration order is not insertion order, so tracks are
    ''' visited in no fixed sequence.
    ''' </summary>
    Private m_TrackItems As Hashtable
    ''' <summary>
    ''' Greatest Y and greatest depth reached by any track in the last Render call. Both start at
    ''' -99999 there, so they keep that value if no track was drawn.
    ''' </summary>
    Private m_LastYRendered As Double
    Private m_LastDepthRendered As Double
    ''' <summary>
    ''' True for printer and bitmap output and false for the screen. Render runs the text and image
    ''' passes for tracks only when it is set.
    ''' </summary>
    Private m_TextToPrinter As Boolean
    Private m_StepSize As Double

    Public Sub New()
        m_TrackItems = New Hashtable(20)
    End Sub
    ''' <summary>
    ''' A stored step of 0 is read as 1 and written back, so callers that divide by the step never
    ''' get 0. Negative values are returned unchanged.
    ''' </summary>
    Public Property StepSize() As Double
        Get
            If m_StepSize = 0 Then
                m_StepSize = 1
            End If
            Return m_StepSize
        End Get
        Set(ByVal Value As Double)
            m_StepSize = Value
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
    ''' Hashtable.Add throws on a key that is already present, whereas the Item setters overwrite
    ''' it.
    ''' </summary>
    Public Sub Add(ByVal key As String, ByVal value As Object) Implements PelleDex.IAggregates.Add
        m_TrackItems.Add(key, value)
    End Sub
    Public Sub Clear() Implements PelleDex.IAggregates.Clear
        m_TrackItems.Clear()
    End Sub
    Public ReadOnly Property Count() As Integer Implements PelleDex.IAggregates.Count
        Get
            Return m_TrackItems.Count
        End Get
    End Property
    ''' <summary>
    ''' Integer and string keys are separate entries: a boxed 5 does not match the key "5". A
    ''' missing key returns Nothing instead of throwing, and the settings reads rely on this because
    ''' CDbl(Nothing) gives 0.
    ''' </summary>
    Public Property Item(ByVal key As Integer) As Object Implements PelleDex.IAggregates.Item
        Get
            If m_TrackItems.ContainsKey(key) Then
                Return m_TrackItems(key)
            Else
                Return Nothing
            End If

        End Get
        Set(ByVal Value As Object)
            m_TrackItems(key) = Value
        End Set
    End Property
    Public Property Item(ByVal key As String) As Object Implements PelleDex.IAggregates.Item
        Get
            If m_TrackItems.ContainsKey(key) Then
                Return m_TrackItems(key)
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As Object)
            m_TrackItems(key) = Value
        End Set
    End Property
    ''' <summary>
    ''' Removing a key that is not present is silently ignored.
    ''' </summary>
    Public Sub Remove(ByVal key As Integer) Implements PelleDex.IAggregates.Remove
        If m_TrackItems.ContainsKey(key) Then
            m_TrackItems.Remove(key)
        End If

    End Sub
    Public Sub Remove(ByVal key As String) Implements PelleDex.IAggregates.Remove
        If m_TrackItems.ContainsKey(key) Then
            m_TrackItems.Remove(key)
        End If

    End Sub

    ''' <summary>
    ''' Draws every track from starting position y, one column at a time. The depth range, scale,
    ''' horizontal translation and unit height are first copied from this object's table into each
    ''' track, so all tracks share one depth window. A unit height of 0.005 or less leaves each
    ''' track's own UnitHeight untouched, and an absent setting counts as 0.
    ''' </summary>
    Public Sub Render(ByVal objgraphics As IGraphicsObject, ByVal y As Double)

        Dim PrevY As Double
        Dim PrevD As Double
        Dim TheTrack As clsTrackItem
        Dim TheItem As DictionaryEntry
        Dim TrackLeft As Double
        Dim TrackWidth As Double
        Dim TheH As Double = objgraphics.Height
        Dim RenderStartY As Double
        Dim SavedUnitHeight As Double

        RenderStartY = y

        ' Reset here so that the comparisons after each track keep the maximum over all tracks.
        m_LastYRendered = -99999
        m_LastDepthRendered = -99999
        If m_StepSize = 0 Then
            m_StepSize = 1
        End If

        For Each TheItem In m_TrackItems

            If (TypeOf (TheItem.Value) Is clsTrackItem) Then
                TheTrack = DirectCast(TheItem.Value, clsTrackItem)
                TheTrack.Item("Rndr_startdepth") = Item("Rndr_startdepth")
                TheTrack.Item("Rndr_stopdepth") = Item("Rndr_stopdepth")
                TheTrack.Item("Rndr_Scale") = Item("Rndr_Scale")
                TheTrack.Item("Rndr_Trans_X") = Item("Rndr_Trans_X")
                TheTrack.StepSize = m_StepSize
                SavedUnitHeight = CDbl(Item("Rndr_UnitHeight"))
                If SavedUnitHeight > 0.005 Then
                    TheTrack.Item("UnitHeight") = SavedUnitHeight
                End If

                ' The clip box is widened so that edge lines are kept. For Left 1.0 and Width 2.0
                ' it starts at x 0.98 with width 2.03, ending at 3.01, and runs from the start Y
                ' to the bottom of the canvas.
                TrackWidth = CDbl(TheTrack.Item("Width")) + 0.01
                TrackLeft = CDbl(TheTrack.Item("Left"))

                objgraphics.SetClippingRegion(TrackLeft - 0.02, RenderStartY, TrackWidth + 0.02, TheH - RenderStartY)

                objgraphics.StartY(RenderStartY)
                TheTrack.Render(objgraphics, y)
                ' Resets the clip before the next track sets its own.
                objgraphics.ClearRegion()

                PrevY = TheTrack.LastYRendered
                PrevD = TheTrack.LastDepthRendered

                If PrevY > m_LastYRendered Then m_LastYRendered = PrevY
                If PrevD > m_LastDepthRendered Then m_LastDepthRendered = PrevD

                ' Text and images are drawn in separate passes after the track body, and only for
                ' printer and bitmap output.
                If m_TextToPrinter Then
                    UpdateTextToPrinter(objgraphics, TheTrack, SavedUnitHeight, y)
                    UpdateImagesToPrinter(objgraphics, TheTrack, SavedUnitHeight, y)
                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' The three overloads route to screen painting, page printing and bitmap output respectively.
    ''' </summary>
    Public Sub Paint(ByVal sender As System.Windows.Forms.PictureBox, ByVal e As System.Windows.Forms.PaintEventArgs) Implements PelleDex.IGUIEvents.Paint
        TrackPaint(sender, e)
    End Sub
    Public Sub Paint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal Canvas As PelleDex.IGraphicsObject)
        TrackPrint(sender, e, Canvas)
    End Sub
    Public Sub Paint(ByRef Out As System.Drawing.Bitmap)
        TrackWeb(Out)
    End Sub

    ''' <summary>
    ''' Draws all tracks into a bitmap supplied by the caller. Horizontal translation is forced to
    ''' 0, so the output starts at the left edge whatever the screen pan. The vertical start comes
    ''' from "Hrd_LastY", which is reset to 0 after drawing. Nothing is drawn when the table is
    ''' empty or the scale is below 10; the Finally block still disposes the Graphics.
    ''' </summary>
    Private Sub TrackWeb(ByRef Out As System.Drawing.Bitmap)
        Dim g As clsGraphicOutput
        Dim SavedTransX As Double = CDbl(Item("Rndr_Trans_X"))
        Dim SavedTransY As Double = CDbl(Item("Rndr_Trans_Y"))
        Dim LogW As Double = LogWidth() + 0.5
        Dim LogH As Double = Out.Height / 96
        Dim LastY As Double = CDbl(Item("Hrd_LastY"))
        Dim EndY As Double
        Dim SavedScale As Double
        Dim OriginalUnitHeight As Double
        Dim OutGraphics As Graphics = Graphics.FromImage(Out)
        g = New PelleDex.clsGraphicOutput(OutGraphics)
        Try
        SavedScale = CDbl(Item("Rndr_Scale"))
        OriginalUnitHeight = CDbl(Item("Rndr_UnitHeight"))
        m_TextToPrinter = True
        g.RenderInColor = True

        If Count = 0 Then Exit Sub
        If SavedScale < 10 Then Exit Sub

        g.Scale = SavedScale
        g.ClearRegion()
        g.DrawingUnits = GraphicsUnit.Inch
        SavedTransX = 0.0
        g.Translate(SavedTransX, SavedTransY)

        Render(g, LastY)

        g.StartY(0.0)
        Item("Hrd_LastY") = 0.0
        EndY = LastDepthRendered
        LastY = LastYRendered
        Finally
            OutGraphics.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Renders the Track to a printer via a System.Drawing.print object
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <param name="Canvas"></param>
    ''' <remarks></remarks>
    Private Sub TrackPrint(ByVal Sender As Object, ByRef e As System.Drawing.Printing.PrintPageEventArgs, ByVal Canvas As IGraphicsObject)
        ' Prints one page per call and relies on the PrintPage loop calling again while
        ' HasMorePages is True. Between pages the resume point is kept in the table: "Hrd_LastY"
        ' holds the Y to start at and "Rndr_startdepth" holds the depth. Changing either during a
        ' print job changes where the next page begins.
        Dim FitToWidth As String
        Dim TrackWidth As Double
        Dim LogW As Double
        Dim rsngRightSpacing As Double = 0.5
        Dim rsngEndDepth As Double
        Dim rsngStartY As Double
        Dim ScaleThis As Double
        Dim SavedTransX As Double = CDbl(Item("Rndr_Trans_X"))
        Dim SavedTransY As Double = CDbl(Item("Rndr_Trans_Y"))
        Dim LogH As Double
        Dim ExtraHeight As Double
        Dim LastY As Double
        Dim BottomOfPrinted As Double
        Dim SavedScale As Double
        Dim OriginalUnitHeight As Double
        FitToWidth = CStr(Item("hdrFitToWidth"))
        TrackWidth = CDbl(Item("hdrWidth"))

        LogW = LogWidth() + rsngRightSpacing
        LogH = e.Graphics.VisibleClipBounds.Height / 100.0

        LastY = CDbl(Item("Hrd_LastY"))

        SavedScale = CDbl(Item("Rndr_Scale"))
        If m_StepSize = 0 Then
            m_StepSize = 1
        End If
        OriginalUnitHeight = CDbl(Item("Rndr_UnitHeight"))
        m_TextToPrinter = True
        Canvas.RenderInColor = True

        If Count = 0 Then Exit Sub
        If SavedScale < 10 Then Exit Sub

        Canvas.Scale = SavedScale
        Canvas.ClearRegion()
        Canvas.DrawingUnits = GraphicsUnit.Inch
        SavedTransX = 0.0
        Canvas.Translate(SavedTransX, SavedTransY)
        'FIT THE GRAPHICS TO THE WIDTH OF THE PRINTSPACE
        If LogW > Canvas.Width And FitToWidth = "Fit" Then
            ScaleThis = (Canvas.Width / LogW) * 100
            Canvas.Stretch(ScaleThis, 100)
        End If

        ' Legends go above the tracks and reserve 1.5 inches. If the legend block fits, the module
        ' flag is cleared so later pages skip it. Otherwise the overflow is saved as the next
        ' start Y and another page is requested with the flag still set, so the legends are drawn
        ' again there. For example, LastY 9 on a 10 inch canvas stores 10.5 - 1.5 - 10 = -1.
        If ModRenderLegends.m_Drawlegend Then
            RenderAllLegends(Canvas, Me, LastY)
            LastY += 1.5
            If LastY <= Canvas.Height Then
                ModRenderLegends.m_Drawlegend = False
            Else
                Item("Hrd_LastY") = LastY - 1.5 - Canvas.Height
                Item("Rndr_Trans_Y") = 0.0
                e.HasMorePages = True
                Canvas = Nothing
                Exit Sub
            End If
        End If

        Render(Canvas, LastY)

        Canvas.StartY(0.0)
        Item("Hrd_LastY") = 0.0
        rsngEndDepth = LastDepthRendered
        BottomOfPrinted = LastYRendered

        ' More data remains below this page. The next page starts 11 steps above the last depth
        ' drawn, so rows overlap across the break: an end depth of 120 with step 0.5 gives a start
        ' depth of 114.5. The start Y moves up by the page height plus 11 unit heights to match.
        If rsngEndDepth < CDbl(Item("Rndr_stopdepth")) Then
            rsngStartY = BottomOfPrinted - Canvas.Height - 11 * OriginalUnitHeight
            Item("Hrd_LastY") = rsngStartY
            Item("Rndr_Trans_Y") = 0.0
            Item("Rndr_startdepth") = rsngEndDepth - 11 * m_StepSize
            e.HasMorePages = True
        Else
            ExtraHeight = (rsngEndDepth - CDbl(Item("Rndr_stopdepth"))) * OriginalUnitHeight / StepSize
            e.HasMorePages = False
            Canvas.PenColor = Color.White
            Canvas.BrushColor = Color.White
            Canvas.Rectangle(0.0, BottomOfPrinted - ExtraHeight + 0.01, Canvas.Width + 20, Canvas.Height + 0.01, True)
        End If

        Canvas = Nothing

    End Sub

#Region " Paint Picture box "
    ''' <summary>
    ''' Holds the last rendered screen image for reuse. The three doubles below record the pan X,
    ''' the start depth and the pan Y that it was drawn with.
    ''' </summary>
    Private m_FastCache As System.Drawing.Bitmap

    Private m_lastX As Double
    Private m_lastY As Double
    Private m_LastTopTransform As Double
    ''' <summary>
    ''' Renders the tracks into an off-screen bitmap and then copies that bitmap to the picture box.
    ''' Scales below 10 draw nothing.
    ''' </summary>
    Private Sub TrackPaint(ByVal sender As System.Windows.Forms.PictureBox, ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim Img As System.Drawing.Bitmap
        Dim g As clsGraphicOutput
        Dim ln_scale As Integer
        Dim StartDepth As Double = CDbl(Item("Rndr_startdepth"))
        Dim SavedScale As Double = CDbl(Item("Rndr_Scale"))
        If SavedScale < 10 Then Exit Sub
        ' For scales under 100 the bitmap is enlarged, so the image can be drawn at scale 100 and
        ' then shrunk on screen. Scale 50 gives a factor of 2, while scale 200 gives 0.5, which is
        ' clamped to 1.
        Dim CheckScale As Double = 100 / SavedScale
        Dim SavedTransX As Double
        Dim SavedTransY As Double

        If CheckScale < 1 Then CheckScale = 1
        Img = New Drawing.Bitmap(CInt(sender.Width * CheckScale), CInt(sender.Height * CheckScale))
        Dim ImgGraphics As Graphics = Graphics.FromImage(Img)
        g = New clsGraphicOutput(ImgGraphics)
        Try
        g.RenderInColor = True
        ' A "Rndr_Fast" value below 7 selects the draw-at-100-then-shrink path; a value above 15
        ' allows the cache to be reused.
        ln_scale = CInt(Item("Rndr_Fast"))
        SavedTransX = CDbl(Item("Rndr_Trans_X"))
        SavedTransY = CDbl(Item("Rndr_Trans_Y"))

        If Me.Count = 0 Then Exit Sub

        If ln_scale < 7 Then
            g.Scale = 100
        Else
            g.Scale = SavedScale
        End If

        m_TextToPrinter = False
        g.Clear()
        g.DrawingUnits = GraphicsUnit.Inch
        g.Translate(SavedTransX, SavedTransY)

        If Not m_FastCache Is Nothing Then
            ' The cache is reused only when the bitmap size matches and pan X, pan Y and start
            ' depth have each moved by less than 0.05, so scrolling or zooming forces a fresh
            ' render.
            If m_FastCache.Width = Img.Width And m_FastCache.Height = Img.Height And Math.Abs(m_lastX - SavedTransX) < 0.05 And Math.Abs(m_LastTopTransform - SavedTransY) < 0.05 And Math.Abs(m_lastY - StartDepth) < 0.05 And ln_scale > 15 Then
                e.Graphics.CompositingQuality = Drawing2D.CompositingQuality.HighSpeed
                e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.None
                e.Graphics.DrawImageUnscaled(m_FastCache, 0, 0)
                Exit Sub
            End If
        End If

        ' Screen renders always start at y = -2.75 rather than at "Hrd_LastY".
        Render(g, -2.75)

        e.Graphics.Clear(Color.White)
        e.Graphics.CompositingQuality = Drawing2D.CompositingQuality.HighSpeed
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.None
        If ln_scale < 7 Then
            ' Shrinks the scale-100 image back to the requested scale: at 50, the doubled bitmap
            ' maps back to the picture box size.
            e.Graphics.ScaleTransform(SavedScale / 100, SavedScale / 100)
        End If

        e.Graphics.DrawImageUnscaled(Img, 0, 0)
        ' Records the settings this image matches, for the cache check on the next paint.
        m_lastX = SavedTransX
        m_LastTopTransform = SavedTransY
        m_lastY = StartDepth
        ' The old cache is disposed before it is replaced so that its bitmap memory is released.
        If Not m_FastCache Is Nothing Then m_FastCache.Dispose()
        ' Keeps a copy as the cache because Img is disposed in the Finally below.
        m_FastCache = CType(Img.Clone, Bitmap)

        g = Nothing
        Finally
            ImgGraphics.Dispose()
            Img.Dispose()
        End Try
    End Sub

#End Region

    Public ReadOnly Property AllTrackItems() As clsTrackItem()
        Get
            Return AllTracks()

        End Get
    End Property

    ''' <summary>
    ''' The array has one slot per table entry, settings included. Tracks are packed from index 0
    ''' with Nothing after them, so callers stop at the first Nothing. An empty table gives an empty
    ''' array.
    ''' </summary>
    Private Function AllTracks() As clsTrackItem()
        Dim i As Integer
        Dim TheItem As DictionaryEntry
        Dim TheBlocks(m_TrackItems.Count - 1) As clsTrackItem

        i = 0
        For Each TheItem In Me.m_TrackItems
            If TypeOf (TheItem.Value) Is clsTrackItem Then
                TheBlocks(i) = DirectCast(TheItem.Value, clsTrackItem)
                i += 1
            End If
        Next
        Return TheBlocks

    End Function
    Public ReadOnly Property GetNewTrackKey() As String
        Get
            Return NewTrackKey()
        End Get
    End Property
    ''' <summary>
    ''' Returns the first unused key from TrackKey0 to TrackKey100, or an empty string when all 101
    ''' keys are taken.
    ''' </summary>
    Private Function NewTrackKey() As String
        Dim i As Integer

        For i = 0 To 100
            If Item(TRACKKEY & i.ToString.Trim) Is Nothing Then
                Return TRACKKEY & i.ToString.Trim
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' When tracks overlap, the result is whichever track matches first in Hashtable order, and
    ''' that order is not fixed.
    ''' </summary>
    Public Function GetTrackByX(ByVal x As Double) As clsTrackItem
        Dim TheItem As DictionaryEntry
        Dim TheTrack As clsTrackItem
        For Each TheItem In Me.m_TrackItems
            If TypeOf (TheItem.Value) Is clsTrackItem Then
                TheTrack = DirectCast(TheItem.Value, clsTrackItem)
                If TheTrack.IsInTrack(x) Then
                    Return TheTrack
                End If
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Sorts using a new clsTrackItem as the comparer, then lays the tracks side by side starting
    ''' at 0.25 inch: widths 2 and 1.5 give lefts of 0.25 and 2.25. The loop stops at the first
    ''' Nothing slot.
    ''' </summary>
    Public Sub ReSortTracks()
        'this will sort tracks
        Dim i As Integer
        Dim TheTracks() As clsTrackItem = AllTrackItems
        Dim LeftX As Double = 0.25

        Array.Sort(TheTracks, New clsTrackItem)
        i = 0
        While i < TheTracks.Length AndAlso Not TheTracks(i) Is Nothing
            TheTracks(i).Item("Left") = LeftX
            LeftX += CDbl(TheTracks(i).Item("Width"))
            i += 1
        End While
    End Sub

    Public Sub MouseDblClick(ByVal sender As System.Windows.Forms.PictureBox, ByVal e As System.EventArgs) Implements PelleDex.IGUIEvents.MouseDblClick
    End Sub
    Public Sub MouseUp(ByVal sender As System.Windows.Forms.PictureBox, ByVal e As System.Windows.Forms.MouseEventArgs) Implements IGUIEvents.MouseUp

    End Sub
    Public Sub MouseDown(ByVal x As Double, ByVal y As Double, ByVal SelectedItems As clsAllSelectedItems) Implements PelleDex.IGUIEvents.MouseDown
    End Sub
    ''' <summary>
    ''' Finds the minimum and maximum depths for a given track grid.  Will exclude non essential defaults for objects.
    ''' </summary>
    ''' <param name="MinDepth">Returns mimumum depth of all objects</param>
    ''' <param name="MaxDepth">Returns maximum depth of all objects</param>
    ''' <remarks></remarks>
    Public Sub FindDepthLimits(ByRef MinDepth As Double, ByRef MaxDepth As Double)
        ' Starts from 99999 and -99999 so that values from any track replace them. With no tracks,
        ' MinDepth comes back as 99999 and MaxDepth as -99999, which makes the litho export loop
        ' run zero times.
        Dim TheItem As DictionaryEntry
        Dim MaxD As Double
        Dim MinD As Double
        Dim d1, d2 As Double


        MaxD = -99999
        MinD = 99999

        For Each TheItem In Me.m_TrackItems
            If TypeOf (TheItem.Value) Is clsTrackItem Then
                DirectCast(TheItem.Value, clsTrackItem).FindDepthLimits(d1, d2)
                If d1 > MaxD Then MaxD = d1
                If d2 < MinD Then MinD = d2
            End If
        Next
        MaxDepth = MaxD
        MinDepth = MinD
    End Sub

    Public Sub MouseMove(ByVal x As Double, ByVal y As Double, ByVal SelectedItems As clsAllSelectedItems) Implements PelleDex.IGUIEvents.MouseMove

    End Sub

    ''' <summary>
    ''' This method and the two below first push this object's step size into each track so the
    ''' track works with the same step. That step is never 0, because the getter turns 0 into 1.
    ''' </summary>
    Public Sub MakeMyStartDepth(ByVal NewDepth As Double)
        Dim TheItem As DictionaryEntry

        For Each TheItem In m_TrackItems
            If TypeOf (TheItem.Value) Is clsTrackItem Then
                DirectCast(TheItem.Value, clsTrackItem).StepSize = Me.StepSize
                DirectCast(TheItem.Value, clsTrackItem).MakeMyStartDepth(NewDepth)
            End If
        Next
    End Sub

    Public Sub MakeMyEndDepth(ByVal NewEndDepth As Double)
        Dim TheItem As DictionaryEntry

        For Each TheItem In m_TrackItems
            If TypeOf (TheItem.Value) Is clsTrackItem Then
                DirectCast(TheItem.Value, clsTrackItem).StepSize = Me.StepSize
                DirectCast(TheItem.Value, clsTrackItem).MakeMyEndDepth(NewEndDepth)
            End If
        Next
    End Sub

    Public Sub InitTemplate(ByVal StartDepth As Double, ByVal EndDepth As Double)
        Dim TheItem As DictionaryEntry

        For Each TheItem In m_TrackItems
            If TypeOf (TheItem.Value) Is clsTrackItem Then
                DirectCast(TheItem.Value, clsTrackItem).StepSize = Me.StepSize
                DirectCast(TheItem.Value, clsTrackItem).InitTemplate(StartDepth, EndDepth)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Gathers every track's curves into one array. The result starts with 51 slots and grows when
    ''' full: at i = 50 it becomes 101 slots, so it ends with Nothing padding after the last curve.
    ''' Each track's curve array must contain a Nothing after its last curve, because the inner loop
    ''' reads until it finds one.
    ''' </summary>
    Public Function AllDataCurves() As clsDataCurve()

        Dim i As Integer
        Dim AllCurves() As clsDataCurve
        Dim NewI As Integer
        Dim AllTracks() As clsTrackItem = AllTrackItems
        Dim TrackIndex As Integer = 0
        Dim ReturnValue(50) As clsDataCurve

        i = 0
        NewI = 0
        While TrackIndex < AllTracks.Length AndAlso Not AllTracks(TrackIndex) Is Nothing

            AllCurves = AllTracks(TrackIndex).GetAllDataCurves
            NewI = 0
            While Not AllCurves(NewI) Is Nothing
                If i >= ReturnValue.GetUpperBound(0) Then ReDim Preserve ReturnValue(2 * i)
                ReturnValue(i) = AllCurves(NewI)
                i += 1
                NewI += 1
            End While
            TrackIndex += 1
        End While

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Total width of all tracks; a track with no "Width" entry adds 0. TrackWeb and TrackPrint
    ''' each add 0.5 inch to this value.
    ''' </summary>
    Public Function LogWidth() As Double
        Dim theitem As DictionaryEntry
        Dim Width As Double
        For Each TheItem In m_TrackItems
            If TypeOf (theitem.Value) Is clsTrackItem Then
                Width += CDbl(DirectCast(theitem.Value, clsTrackItem).Item("Width"))
            End If
        Next

        Return Width
    End Function
    ''' <summary>
    ''' Tracks whose grid is clsDrawLitho are not exported themselves; their curves feed the litho
    ''' table instead, and if several exist the last one enumerated wins. The litho table is
    ''' appended even when there is no such track, and then it holds depth-only records.
    ''' </summary>
    Public Function ExportXMLData(ByVal Indent As String) As String
        Dim PLitho() As clsDataCurve = Nothing
        Dim Ltho() As clsDataCurve = Nothing
        Dim XMLOutput As New System.Text.StringBuilder
        Dim TrackItems() As clsTrackItem = AllTrackItems
        Dim TheTrack As clsTrackItem
        For Each TheTrack In TrackItems
            If Not TheTrack Is Nothing Then
                If TypeOf (TheTrack.Grid) Is clsDrawLitho Then
                    Ltho = TheTrack.GetAllDataCurves
                Else
                    XMLOutput.Append(TheTrack.ExportXMLData(Indent))
                End If

            End If
        Next

        XMLOutput.AppendLine(ExportXMLLitho(Indent, PLitho, Ltho))
        ExportXMLData = XMLOutput.ToString
    End Function
    ''' <summary>
    ''' Uses the first curve whose NullData is clsLithoData and writes one record per step across
    ''' the depth limits. From 100 to 101 with step 0.5 this gives records at 100, 100.5 and 101.
    ''' </summary>
    Private Function ExportXMLLitho(ByVal Indent As String, ByVal Plitho() As clsDataCurve, ByVal Litho() As clsDataCurve) As String
        Dim TheCurve As clsDataCurve
        Dim Depth As Double
        Dim DepthIncrement As Double
        Dim TheLitho As clsDataCurve 'gives an index To look for in the curves in our loop...
        Dim LithoRecord As clsLithoData
        Dim StartDepth As Double
        Dim StopDepth As Double
        TheLitho = Nothing
        DepthIncrement = StepSize
        Dim OutPut As New System.Text.StringBuilder
        LithoRecord = Nothing
        If Not Litho Is Nothing Then
            For Each TheCurve In Litho
                If Not TheCurve Is Nothing Then
                    If TypeOf (TheCurve.NullData) Is clsLithoData Then
                        TheLitho = TheCurve
                        Exit For
                    End If
                End If
            Next
        End If
        FindDepthLimits(StartDepth, StopDepth)
        OutPut.AppendLine(Indent & "<LITHOTABLE>")
        For Depth = StartDepth To StopDepth Step DepthIncrement
            If Not TheLitho Is Nothing Then
                LithoRecord = DirectCast(TheLitho.Item(Depth), clsLithoData)
            Else
                LithoRecord = Nothing
            End If


            OutPut.Append(AssembleLithoRecord(Indent & vbTab, Depth, LithoRecord))
        Next


        OutPut.AppendLine(Indent & "</LITHOTABLE>")
        Return OutPut.ToString
    End Function
    ''' <summary>
    ''' Depth is formatted with two decimals, so 1234.5 becomes 1234.50. The field elements appear
    ''' only when a litho record exists for that depth.
    ''' </summary>
    Private Function AssembleLithoRecord(ByVal Indent As String, ByVal Depth As Double, ByVal LithoRecord As clsLithoData) As String
        Dim Record As String = ""

        Record = Indent & "<LITHORECORD>" & vbCrLf
        Record &= Indent & vbTab & "<DEPTH>" & Format(Depth, "#####0.00") & "</DEPTH>" & vbCrLf
        If Not LithoRecord Is Nothing Then
            Record &= Indent & vbTab & AssembleField("Lac1", LithoRecord.Item("Lac1"))
            Record &= Indent & vbTab & AssembleField("Lac2", LithoRecord.Item("Lac2"))
            Record &= Indent & vbTab & AssembleField("Lac3", LithoRecord.Item("Lac3"))
            Record &= Indent & vbTab & AssembleField("Uac1", LithoRecord.Item("Uac1"))
            Record &= Indent & vbTab & AssembleField("Uac2", LithoRecord.Item("Uac2"))
            Record &= Indent & vbTab & AssembleField("Uac3", LithoRecord.Item("Uac3"))
            Record &= Indent & vbTab & AssembleField("Lgrnsz", LithoRecord.Item("Lgrnsz"))
            Record &= Indent & vbTab & AssembleField("Ugrnsz", LithoRecord.Item("Ugrnsz"))
            Record &= Indent & vbTab & AssembleField("LLitho", LithoRecord.Item("LLitho"))
            Record &= Indent & vbTab & AssembleField("ULitho", LithoRecord.Item("ULitho"))
            Record &= Indent & vbTab & AssembleField("LPerPor", LithoRecord.Item("LPerPor"))
            Record &= Indent & vbTab & AssembleField("UPerPor", LithoRecord.Item("UPerPor"))
            Record &= Indent & vbTab & AssembleField("OS", LithoRecord.Item("OS"))
            Record &= Indent & vbTab & AssembleField("POR", LithoRecord.Item("POR"))
            Record &= Indent & vbTab & AssembleField("Round", LithoRecord.Item("Round"))
            Record &= Indent & vbTab & AssembleField("Sneider", LithoRecord.Item("Sneider"))
            Record &= Indent & vbTab & AssembleField("Sort", LithoRecord.Item("Sort"))
        End If
        Record &= Indent & "</LITHORECORD>" & vbCrLf
        Return Record
    End Function
    ''' <summary>
    ''' SecurityElement.Escape turns &lt;, &gt;, &amp;, " and ' into XML entities so that field
    ''' values cannot break the markup.
    ''' </summary>
    Private Function AssembleField(ByVal Field As String, ByVal Value As String) As String
        Return "<" & Field & ">" & System.Security.SecurityElement.Escape(Value) & "</" & Field & ">" & vbCrLf
    End Function

End Class
