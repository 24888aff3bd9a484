''' <summary>
''' Implements the IGraphicsObject drawing calls on a System.Drawing Graphics handed in at
''' construction: lines, arcs, rectangles, polygons, curves, text, images and region fills. Each
''' call builds and disposes its own pen or brush from the stored pen color, brush color, line
''' width, line style and hatch style. Scale, Stretch, Translate and DrawingUnits change the
''' Graphics' transform and page unit directly, so every later call draws in the resulting
''' coordinates until ResetTransform. When the page unit is inches, text, texture-brush fills and
''' the visible-area size are worked out in device pixels through InchesToPixels, inside a saved and
''' restored Graphics state. Width and Height report that visible area, divided by 100 in preview
''' mode, and Height also adds the StartY offset.
''' </summary>
Public Class clsGraphicOutput
    Implements IGraphicsObject

    ''' <summary>
    ''' The target of every drawing call; this class never disposes it, so the caller keeps
    ''' ownership.
    ''' </summary>
    Private m_OutputTo As System.Drawing.Graphics
    Private m_BrushColor As System.Drawing.Color
    Private m_PenColor As System.Drawing.Color
    Private m_Units As System.Drawing.GraphicsUnit
    Private m_LineStyle As System.Drawing.Drawing2D.DashStyle
    ''' <summary>
    ''' Kept between 1 and 10 by the LineWidth setter; it feeds pen widths, the cubic dash factor in
    ''' Line and the MyFactor lookup in Curve.
    ''' </summary>
    Private m_LineWidth As Double
    Private m_HatchStyle As System.Drawing.Drawing2D.HatchStyle
    ''' <summary>
    ''' A percentage, where 100 means 1:1, and it also scales the dash patterns in Line and Polygon.
    ''' </summary>
    Private m_Scale As Double
    Private m_DPIx As Single
    Private m_DPIy As Single
    Private m_RotateDegrees As Integer
    Private m_Factor As Double
    Private m_dx As Double
    Private m_dy As Double
    Private m_IsColor As Boolean
    ''' <summary>
    ''' Set by StartY and added to Height outside preview; ResetTransform puts it back to 0.
    ''' </summary>
    Private m_YOffset As Double
    Private m_IsPreview As Boolean
    ''' <summary>
    ''' Read by VisibleSize only when the device reports an empty page in pixels.
    ''' </summary>
    Private m_PageBounds As System.Drawing.RectangleF
    ''' <summary>
    ''' High-speed compositing and smoothing turn off anti-aliasing for everything this instance
    ''' draws.
    ''' </summary>
    Public Sub New(ByRef objGraphics As System.Drawing.Graphics)
        Me.m_OutputTo = objGraphics
        Me.m_DPIx = Me.m_OutputTo.DpiX
        Me.m_DPIy = Me.m_OutputTo.DpiY
        Me.m_OutputTo.CompositingQuality = Drawing2D.CompositingQuality.HighSpeed
        Me.m_OutputTo.SmoothingMode = Drawing2D.SmoothingMode.HighSpeed

    End Sub


    Property BrushColor() As System.Drawing.Color Implements IGraphicsObject.BrushColor
        Get
            Return m_BrushColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            ' For a Color structure, Nothing is the default (empty) color, so an unset color is
            ' stored as black; PenColor does the same.
            Select Case Value
                Case Is = Nothing
                    Value = System.Drawing.Color.Black
            End Select
            m_BrushColor = Value
        End Set
    End Property


    Public Sub Clear() Implements IGraphicsObject.Clear
        m_OutputTo.Clear(System.Drawing.Color.White)
    End Sub


    Public Sub Clear(ByVal ClearColor As System.Drawing.Color) Implements IGraphicsObject.Clear
        Me.m_OutputTo.Clear(ClearColor)
    End Sub


    ''' <summary>
    ''' The four coordinates are the bounding box. Angle1 is the start angle and Angle2 the sweep,
    ''' in degrees. A filled pie is painted first and the outline arc is always drawn over it.
    ''' </summary>
    Public Sub Circle(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal Angle1 As Double, ByVal Angle2 As Double, ByVal Fill As Boolean) Implements IGraphicsObject.Circle
        Dim PenCircle As System.Drawing.Pen
        If Fill Then
            Dim MyFillCircle As New System.Drawing.SolidBrush(Me.m_BrushColor)
            Me.m_OutputTo.FillPie(MyFillCircle, CSng(x1), CSng(y1), CSng(x2 - x1), CSng(y2 - y1), CSng(Angle1), CSng(Angle2))
            MyFillCircle.Dispose()
        End If
        ' The pen width is divided by the DPI here, unlike the /100 in the other shapes: width 2
        ' at 96 dpi gives about 0.0208 units, about two pixels when the page unit is inches.
        PenCircle = New System.Drawing.Pen(Me.m_PenColor, Me.m_LineWidth / Me.m_DPIx)
        Me.m_OutputTo.DrawArc(PenCircle, CSng(x1), CSng(y1), CSng(x2 - x1), CSng(y2 - y1), CSng(Angle1), CSng(Angle2))
        PenCircle.Dispose()
    End Sub


    Property DrawingUnits() As System.Drawing.GraphicsUnit Implements IGraphicsObject.DrawingUnits
        Get
            Return Me.m_Units
        End Get
        Set(ByVal Value As System.Drawing.GraphicsUnit)
            Me.m_Units = Value
            ' Sets the unit for all later coordinates; DrawStringInPixels, VisibleSize and the
            ' texture FillRegion branch on whether this is Inch.
            Me.m_OutputTo.PageUnit = Value

        End Set
    End Property


    Public Sub Line(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) Implements IGraphicsObject.Line
        Dim factor As Single = CSng(Me.m_Scale) / 100
        ' Width 1 becomes a 0.01-unit pen, a hundredth of an inch when the page unit is inches.
        Dim myPen As New Pen(Me.m_PenColor, Me.m_LineWidth / 100)
        myPen.DashStyle = Drawing2D.DashStyle.Custom
        ' Dash lengths grow with the cube of the width: Scale 100 and width 2 give 1 * 8 = 8, so a
        ' Dash style becomes {0.16, 0.16}, which GDI+ treats as multiples of the pen width.
        Dim LineFactor As Double = factor * CSng(Math.Pow(Me.m_LineWidth, 3))
        myPen.DashPattern = Me.MyDashPatern(Me.m_LineStyle, LineFactor)
        Me.m_OutputTo.DrawLine(myPen, CSng(x1), CSng(y1), CSng(x2), CSng(y2))
        myPen.Dispose()
    End Sub


    ''' <summary>
    ''' The stored style picks a pattern in MyDashPatern; Solid and any style without its own case
    ''' get the near-continuous default pattern.
    ''' </summary>
    Property LineStyle() As System.Drawing.Drawing2D.DashStyle Implements IGraphicsObject.LineStyle
        Get
            Return Me.m_LineStyle
        End Get
        Set(ByVal Value As System.Drawing.Drawing2D.DashStyle)
            If Value = Drawing2D.DashStyle.Solid Then Value = Drawing2D.DashStyle.Solid
            Me.m_LineStyle = Value
        End Set
    End Property


    Property LineWidth() As Double Implements IGraphicsObject.LineWidth
        Get
            Return Me.m_LineWidth
        End Get
        Set(ByVal Value As Double)
            ' Nothing for a Double is 0, so 0 becomes 1. Values outside 1 to 10 also become 1, for
            ' example 12 or 0.5, while 2.5 is kept.
            If Value = Nothing Then Value = 1
            Select Case Value
                Case 1 To 10
                Case Else
                    Value = 1
            End Select
            Me.m_LineWidth = Value
        End Set
    End Property


    Property PenColor() As System.Drawing.Color Implements IGraphicsObject.PenColor
        Get
            Return Me.m_PenColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            Select Case Value
                Case Is = Nothing
                    Value = System.Drawing.Color.Black
            End Select

            Me.m_PenColor = Value
        End Set
    End Property


    Public Sub PSet(ByVal x1 As Double, ByVal y1 As Double) Implements IGraphicsObject.PSet
        Dim FillDot As New System.Drawing.SolidBrush(Me.m_PenColor)
        ' The dot is 0.02 units across with its top-left corner, not its centre, at (x1, y1).
        Me.m_OutputTo.FillEllipse(FillDot, CSng(x1), CSng(y1), 0.02F, 0.02F)
        FillDot.Dispose()
    End Sub


    Public Sub Rectangle(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal Fill As Boolean) Implements IGraphicsObject.Rectangle
        ' Unlike Circle, this draws the fill or the outline, never both.
        If Fill Then
            Dim FillRect As New System.Drawing.SolidBrush(Me.m_BrushColor)
            Me.m_OutputTo.FillRectangle(FillRect, CSng(x1), CSng(y1), CSng(x2 - x1), CSng(y2 - y1))
            FillRect.Dispose()
        Else
            Dim PenRect As New System.Drawing.Pen(Me.m_PenColor, Me.m_LineWidth / 100)
            Me.m_OutputTo.DrawRectangle(PenRect, CSng(x1), CSng(y1), CSng(x2 - x1), CSng(y2 - y1))
            PenRect.Dispose()
        End If
    End Sub


    Public Sub Stretch(ByVal sx As Double, ByVal sy As Double) Implements IGraphicsObject.Stretch
        ' Prepend makes the stretch act on coordinates before the existing transform; 50 halves
        ' and 200 doubles along that axis.
        Me.m_OutputTo.ScaleTransform(sx / 100, sy / 100, System.Drawing.Drawing2D.MatrixOrder.Prepend)
    End Sub


    Public Property Scale() As Double Implements IGraphicsObject.Scale
        Get
            Return Me.m_Scale
        End Get
        Set(ByVal Value As Double)
            Me.m_Scale = Value
            ' ScaleTransform multiplies onto the current transform, so setting 200 twice gives a
            ' 4x scale while m_Scale holds only the last value, 200.
            Me.m_OutputTo.ScaleTransform(Value / 100, Value / 100)
        End Set
    End Property


    Public Property Rotate() As Integer Implements IGraphicsObject.Rotate
        Get
            Return Me.m_RotateDegrees
        End Get
        Set(ByVal Value As Integer)
            ' VB Mod keeps the sign: 450 is stored as 90 and -90 stays -90.
            Me.m_RotateDegrees = Value Mod 360
        End Set
    End Property


    Public Property HatchStyle() As System.Drawing.Drawing2D.HatchStyle Implements IGraphicsObject.HatchStyle
        Get
            Return Me.m_HatchStyle
        End Get
        Set(ByVal Value As System.Drawing.Drawing2D.HatchStyle)
            ' A Horizontal request is stored as Cross, so hatch fills in Polygon never use
            ' horizontal-only lines.
            If Value = Drawing2D.HatchStyle.Horizontal Then Value = Drawing2D.HatchStyle.Cross
            Me.m_HatchStyle = Value
        End Set
    End Property


    Public Sub DrawString(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal txt As String, ByVal FontSize As Double) Implements IGraphicsObject.DrawString
        ' The area runs from corner (x1, y1) to corner (x2, y2). A Font built from a number is
        ' sized in points, so FontSize is a point size.
        Dim MyPrintArea As New System.Drawing.RectangleF(x1, y1, x2 - x1, y2 - y1)
        Dim MyFont As System.Drawing.Font = Nothing
        Dim PrintBrush As New System.Drawing.SolidBrush(Me.m_PenColor)
        MyFont = New System.Drawing.Font("times new roman", FontSize)
        ' A Nothing format gives the default string layout; the pixel route corrects placement
        ' when the page unit is inches.
        Me.DrawStringInPixels(txt, MyFont, PrintBrush, MyPrintArea, Nothing)
        MyFont.Dispose()
        PrintBrush.Dispose()
    End Sub


    Public Sub Polygon(ByVal ptsArray() As System.Drawing.PointF, ByVal Fill As Boolean) Implements IGraphicsObject.Polygon
        Dim LineFactor As Single = CSng(Me.m_Scale) / 100
        ' The hatch background has alpha 0, so a filled polygon paints only the hatch lines in the
        ' pen color and leaves what lies beneath visible.
        Dim myBrush As New System.Drawing.Drawing2D.HatchBrush(Me.m_HatchStyle, Me.m_PenColor, System.Drawing.Color.FromArgb(0, 255, 255, 255))
        Dim myPen As New System.Drawing.Pen(Me.m_PenColor, Me.m_LineWidth / 100)
        myPen.DashStyle = Drawing2D.DashStyle.Custom
        ' Unlike Line, the dash factor here is only Scale/100, with no width term.
        Dim DashFactor As Single = LineFactor
        myPen.DashPattern = Me.MyDashPatern(Me.m_LineStyle, DashFactor)
        If Fill Then
            Me.m_OutputTo.FillPolygon(myBrush, ptsArray)
        Else
            Me.m_OutputTo.DrawPolygon(myPen, ptsArray)
        End If
        myPen.Dispose()
        myBrush.Dispose()
    End Sub

    Public Sub Curve(ByVal ptsarray() As System.Drawing.PointF) Implements IGraphicsObject.Curve
        Dim LineFactor As Single = CSng(Me.m_Scale) / 100
        ' The pen is one width step wider than the stored width: width 2 gives 0.03.
        Dim myPen As New Pen(Me.m_PenColor, (Me.m_LineWidth + 1) / 100)
        myPen.DashStyle = Drawing2D.DashStyle.Custom
        ' MyFactor takes an Integer, so a fractional width is rounded first: 2.5 rounds to even,
        ' giving 2.
        Dim DashFactor As Double = Me.MyFactor(Me.m_LineWidth)
        myPen.DashPattern = Me.MyDashPatern(Me.m_LineStyle, DashFactor)
        ' Tension 0 draws straight segments between the points.
        Me.m_OutputTo.DrawCurve(myPen, ptsarray, 0)
        myPen.Dispose()
    End Sub


    Public Sub Translate(ByVal dx As Double, ByVal dy As Double) Implements IGraphicsObject.Translate
        Me.m_dx = dx
        Me.m_dy = dy
        ' TranslateTransform adds to the current transform, so offsets accumulate, while m_dx and
        ' m_dy keep only the latest pair.
        Me.m_OutputTo.TranslateTransform(Me.m_dx, Me.m_dy)
    End Sub


    Public ReadOnly Property Height() As Double Implements IGraphicsObject.Height
        Get
            ' In preview, a visible height of 1100 becomes 11. Outside preview, a height of 10
            ' with a StartY offset of 0.5 returns 10.501 after the 0.001 is added.
            Dim dblHeight As Double = Me.VisibleSize.Height
            If Me.m_IsPreview Then
                dblHeight = dblHeight / 100
            End If
            ' not sure why, but this turned out to be necessary.
            If Me.m_YOffset > 0 And Not Me.m_IsPreview Then
                dblHeight += Me.m_YOffset
            End If
            dblHeight = dblHeight + 0.001
            Return dblHeight
        End Get
    End Property


    ''' <summary>
    ''' Returns on/off length pairs scaled by MultFactor. Dash and Dot share {0.02, 0.02}. DashDot
    ''' is 0.04 on, 0.03 off, 0.01 on, 0.03 off, and DashDotDot adds one more dot and gap.
    ''' MultFactor 8 turns DashDot into {0.32, 0.24, 0.08, 0.24}.
    ''' </summary>
    Private Function MyDashPatern(ByVal LineStyle As System.Drawing.Drawing2D.DashStyle, ByVal MultFactor As Double) As Single()
        Select Case LineStyle
            Case Is = Drawing2D.DashStyle.Dash
                Dim DashPatern(1) As Single
                DashPatern(0) = 0.02 * MultFactor
                DashPatern(1) = 0.02 * MultFactor
                Return DashPatern
            Case Is = Drawing2D.DashStyle.DashDot
                Dim DashPatern(3) As Single
                DashPatern(0) = 0.04 * MultFactor
                DashPatern(1) = 0.03 * MultFactor
                DashPatern(2) = 0.01 * MultFactor
                DashPatern(3) = 0.03 * MultFactor
                Return DashPatern
            Case Is = Drawing2D.DashStyle.DashDotDot
                Dim DashPatern(5) As Single
                DashPatern(0) = 0.04 * MultFactor
                DashPatern(1) = 0.03 * MultFactor
                DashPatern(2) = 0.01 * MultFactor
                DashPatern(3) = 0.03 * MultFactor
                DashPatern(4) = 0.01 * MultFactor
                DashPatern(5) = 0.03 * MultFactor
                Return DashPatern
            Case Is = Drawing2D.DashStyle.Dot
                Dim DashPatern(1) As Single
                DashPatern(0) = 0.02 * MultFactor
                DashPatern(1) = 0.02 * MultFactor
                Return DashPatern
            Case Else
                ' Solid and other styles get a full-length dash with a tiny gap, so the line looks
                ' continuous under a Custom dash style.
                Dim arr(1) As Single
                arr(0) = 1
                arr(1) = 0.0001
                Return arr
        End Select
    End Function


    Private Function MyFactor(ByVal LineWidth As Integer) As Double
        ' After clamping, widths 1 to 10 read entries 1 to 10: width 1 gives 8, width 2 gives 48,
        ' widths 3 to 9 give 64 and width 10 gives 16.
        Dim MyArray() As Double = {2, 8, 48, 64, 64, 64, 64, 64, 64, 64, 16}
        If LineWidth < 1 Then LineWidth = 1
        If LineWidth > 10 Then LineWidth = 10
        Return MyArray(LineWidth)
    End Function


    Public Sub SetClippingRegion(ByVal x1 As Double, ByVal y1 As Double, ByVal Width As Double, ByVal Height As Double) Implements IGraphicsObject.SetClippingRegion
        ' The rectangle is read in world coordinates under the transform in force at this call,
        ' and it replaces any earlier clip; ClearRegion goes back to an unlimited clip.
        Dim Cliper As New RectangleF(x1, y1, Width, Height)

        Dim MyRegion As New Region(Cliper)
        Me.m_OutputTo.Clip = MyRegion
    End Sub

    Public Sub ClearRegion() Implements IGraphicsObject.ClearRegion
        Me.m_OutputTo.ResetClip()
    End Sub

    Property RenderInColor() As Boolean Implements IGraphicsObject.RenderInColor
        Get
            Return Me.m_IsColor
        End Get
        Set(ByVal Value As Boolean)
            Me.m_IsColor = Value
        End Set
    End Property

    Public Sub DrawString(ByVal MyFont As System.Drawing.Font, ByVal txt As String, ByVal x As Double, ByVal y As Double, ByVal Width As Double, ByVal Height As Double, ByVal just As System.Windows.Forms.HorizontalAlignment) Implements IGraphicsObject.DrawString
        ' Only Width and Height are divided by 96, so size arrives in 96-dpi pixels while position
        ' is already in page units: Width 192 becomes 2.
        Dim MyPrintArea As New System.Drawing.RectangleF(x, y, Width / 96, Height / 96)
        Dim PrintBrush As New System.Drawing.SolidBrush(Me.m_PenColor)
        Dim MyStringFormat As New System.Drawing.StringFormat
        MyStringFormat.Alignment = Me.cnvStringAlignment(just)
        MyStringFormat.LineAlignment = System.Drawing.StringAlignment.Near
        ' Text that does not fit the area is cut at a word boundary; the caller's font is used as
        ' given and is not disposed here.
        MyStringFormat.Trimming = System.Drawing.StringTrimming.Word
        Me.DrawStringInPixels(txt, MyFont, PrintBrush, MyPrintArea, MyStringFormat)
        PrintBrush.Dispose()
        MyStringFormat.Dispose()
    End Sub
    ''' <summary>
    ''' libgdiplus (Mono) puts text drawn in inch page units at the pixel position of the inch
    ''' values, so such text is drawn in device pixels at the place and size the inches give. The
    ''' font is sized in pixels too: libgdiplus sizes a point font at 96 dpi on any device.
    ''' </summary>
    Private Sub DrawStringInPixels(ByVal txt As String, ByVal MyFont As System.Drawing.Font, ByVal PrintBrush As System.Drawing.Brush, ByVal Area As System.Drawing.RectangleF, ByVal Format As System.Drawing.StringFormat)
        If Me.m_OutputTo.PageUnit <> GraphicsUnit.Inch Then
            Me.m_OutputTo.DrawString(txt, MyFont, PrintBrush, Area, Format)
            Return
        End If
        ' The corners are top-left, bottom-right, and a point one world unit below top-left. After
        ' transformation, the vertical gap between the first and third points is the device pixels
        ' per inch, including any scale.
        Dim Corners() As System.Drawing.PointF = {Area.Location, New System.Drawing.PointF(Area.Right, Area.Bottom), New System.Drawing.PointF(Area.Left, Area.Top + 1)}
        Me.InchesToPixels.TransformPoints(Corners)
        ' The state is saved before the transform and page unit are switched to pixels, so Restore
        ' returns both; otherwise every later call would draw in pixels.
        Dim State As System.Drawing.Drawing2D.GraphicsState = Me.m_OutputTo.Save
        Me.m_OutputTo.ResetTransform()
        Me.m_OutputTo.PageUnit = GraphicsUnit.Pixel
        ' Points divided by 72 give inches, and multiplying by pixels per inch gives pixels: 12 pt
        ' at 300 dpi with no scale gives 12 * 300 / 72 = 50 px.
        Using PixelFont As New System.Drawing.Font(MyFont.FontFamily, MyFont.SizeInPoints * (Corners(2).Y - Corners(0).Y) / 72, MyFont.Style, GraphicsUnit.Pixel)
            Me.m_OutputTo.DrawString(txt, PixelFont, PrintBrush, New System.Drawing.RectangleF(Corners(0).X, Corners(0).Y, Corners(1).X - Corners(0).X, Corners(1).Y - Corners(0).Y), Format)
        End Using
        Me.m_OutputTo.Restore(State)
    End Sub

    ''' <summary>
    ''' The world transform followed by inch page units, from world inches to device pixels.
    ''' </summary>
    Private Function InchesToPixels() As System.Drawing.Drawing2D.Matrix
        ' Graphics.Transform hands back a separate Matrix, so scaling it leaves the Graphics
        ' unchanged. Append puts the DPI and PageScale step after the world transform: at 300 dpi
        ' and PageScale 1, one world inch maps to 300 px.
        InchesToPixels = Me.m_OutputTo.Transform
        InchesToPixels.Scale(Me.m_OutputTo.DpiX * Me.m_OutputTo.PageScale, Me.m_OutputTo.DpiY * Me.m_OutputTo.PageScale, Drawing2D.MatrixOrder.Append)
    End Function

    Private Function cnvStringAlignment(ByVal txtAlign As System.Windows.Forms.HorizontalAlignment) As System.Drawing.StringAlignment
        Select Case txtAlign
            Case Is = Windows.Forms.HorizontalAlignment.Left
                Return System.Drawing.StringAlignment.Near
            Case Is = System.Windows.Forms.HorizontalAlignment.Right
                Return System.Drawing.StringAlignment.Far
            Case Is = System.Windows.Forms.HorizontalAlignment.Center
                Return System.Drawing.StringAlignment.Center
            Case Else
                Return System.Drawing.StringAlignment.Near
        End Select
    End Function


    Public Sub StartY(ByVal y As Double) Implements IGraphicsObject.StartY
        ' The offset is only stored; Height reads it.
        Me.m_YOffset = y
    End Sub


    Public Sub ResetTransform() Implements IGraphicsObject.ResetTransform
        Me.m_OutputTo.ResetTransform()
        ' Clearing the offset here means Height drops the StartY addition after a reset.
        Me.m_YOffset = 0
    End Sub




    Public Sub DrawImage(ByVal BaseImage As System.Drawing.Bitmap, ByVal x As Double, ByVal y As Double, ByVal Width As Double, ByVal Height As Double) Implements IGraphicsObject.DrawImage
        ' The bitmap is stretched to Width by Height in the current page units.
        Me.m_OutputTo.DrawImage(BaseImage, CSng(x), CSng(y), CSng(Width), CSng(Height))
    End Sub
    Public Sub FillRegion(ByVal rgn As System.Drawing.Region, ByVal FillColor As System.Drawing.Color, ByVal Transparancy As Double) Implements IGraphicsObject.FillRegion
        ' Transparancy is a percentage turned into alpha and clamped to 5%–100%. At 50, the alpha
        ' is 127.5, which rounds to even, 128. At 0, it is 0.05 * 255, which gives 13. The source
        ' color's own alpha is ignored.
        Dim Alpha As Double = Transparancy / 100
        If Alpha < 0.05 Then Alpha = 0.05
        If Alpha > 1 Then Alpha = 1
        Dim MyNewColor As System.Drawing.Color
        MyNewColor = System.Drawing.Color.FromArgb(Alpha * 255, FillColor.R, FillColor.G, FillColor.B)
        Dim MyBrush As New System.Drawing.SolidBrush(MyNewColor)
        Me.m_OutputTo.FillRegion(MyBrush, rgn)
        MyBrush.Dispose()
    End Sub
    ''' <summary>
    ''' Chooses which branch Width, Height and VisibleSize take.
    ''' </summary>
    Public Property IsPreview() As Boolean Implements IGraphicsObject.IsPreview
        Get
            Return Me.m_IsPreview
        End Get
        Set(ByVal Value As Boolean)
            Me.m_IsPreview = Value
        End Set
    End Property


    ''' <summary>
    ''' The page in 1/100 inch, for a printer Graphics with no visible area of its own: libgdiplus
    ''' (Mono) gives its PostScript printer page no bounds.
    ''' </summary>
    Public WriteOnly Property PageBounds() As System.Drawing.RectangleF
        Set(ByVal Value As System.Drawing.RectangleF)
            Me.m_PageBounds = Value
        End Set
    End Property

    ''' <summary>
    ''' VisibleClipBounds' size in the page unit, as Windows gives it: the clip within the page, in
    ''' world units. libgdiplus (Mono) leaves out the page unit (the page comes in pixels), so in
    ''' inch units the page is read in pixels and turned into world inches here.
    ''' </summary>
    Private Function VisibleSize() As System.Drawing.SizeF
        ' Outside inch units, or in preview, the Graphics' own VisibleClipBounds size is used as
        ' is.
        If Me.m_IsPreview Or Me.m_OutputTo.PageUnit <> GraphicsUnit.Inch Then Return Me.m_OutputTo.VisibleClipBounds.Size
        ' The clip is read under the current transform before the reset, so it is in world units
        ' for the intersection below.
        Dim Clip As System.Drawing.RectangleF = Me.m_OutputTo.ClipBounds
        Dim State As System.Drawing.Drawing2D.GraphicsState = Me.m_OutputTo.Save
        Me.m_OutputTo.ResetTransform()
        Me.m_OutputTo.ResetClip()
        Me.m_OutputTo.PageUnit = GraphicsUnit.Pixel
        ' With transform and clip cleared and the unit set to pixels, this gives the whole page in
        ' device pixels.
        Dim Pixels As System.Drawing.RectangleF = Me.m_OutputTo.VisibleClipBounds
        Me.m_OutputTo.Restore(State)
        ' Depends on PageBounds having been set: 850 by 1100 hundredths of an inch at 300 dpi with
        ' PageScale 1 gives 2550 by 3300 px, and an unset PageBounds gives a zero size.
        If Pixels.IsEmpty Then Pixels.Size = New System.Drawing.SizeF(Me.m_PageBounds.Width * Me.m_OutputTo.DpiX * Me.m_OutputTo.PageScale / 100, Me.m_PageBounds.Height * Me.m_OutputTo.DpiY * Me.m_OutputTo.PageScale / 100)
        Dim Page() As System.Drawing.PointF = {New System.Drawing.PointF(0, 0), New System.Drawing.PointF(Pixels.Width, Pixels.Height)}
        Dim ToWorld As System.Drawing.Drawing2D.Matrix = Me.InchesToPixels
        ' The inverted matrix takes the page corners from pixels back to world inches, and the
        ' intersection keeps only the clipped part.
        ToWorld.Invert()
        ToWorld.TransformPoints(Page)
        Dim Visible As System.Drawing.RectangleF = System.Drawing.RectangleF.FromLTRB(Page(0).X, Page(0).Y, Page(1).X, Page(1).Y)
        Visible.Intersect(Clip)
        Return Visible.Size
    End Function

    Public ReadOnly Property Width() As Double Implements IGraphicsObject.Width
        Get
            ' Same as Height, without the StartY offset or the 0.001 addition.
            Dim myWidth As Double = Me.VisibleSize.Width
            If Me.m_IsPreview Then
                myWidth = myWidth / 100
            End If
            Return myWidth
        End Get
    End Property


    Public ReadOnly Property DPIx() As Double Implements IGraphicsObject.DPIx
        Get
            ' Read live from the Graphics rather than from the values cached in the constructor.
            Return Me.m_OutputTo.DpiX
        End Get
    End Property


    Public ReadOnly Property DPIy() As Double Implements IGraphicsObject.DPIy
        Get
            Return Me.m_OutputTo.DpiY
        End Get
    End Property


    Public Sub DrawArrow(ByVal arg As clsArrowItem, ByVal StartDepth As Double, ByVal LeftMargin As Double, ByVal TrackWidth As Double, ByVal StepSize As Double, ByVal Inc As Double, ByVal StartY As Double) Implements IGraphicsObject.DrawArrow
        ' Only the raw Graphics is passed, so the arrow is drawn without this class's pen, brush
        ' or line settings.
        arg.DrawArrow(Me.m_OutputTo, StartDepth, LeftMargin, TrackWidth, StepSize, Inc, StartY)
    End Sub
    ''' <summary>
    ''' libgdiplus (Mono) applies a texture brush's transform in device pixels, not page units, so
    ''' in inch page units the region and the brush are taken to device pixels and filled there.
    ''' </summary>
    Public Sub FillRegion(ByVal rgn As System.Drawing.Region, ByVal brush As System.Drawing.TextureBrush) Implements IGraphicsObject.FillRegion
        ' Outside inch units, the region is filled directly under the current transform.
        If Me.m_OutputTo.PageUnit <> GraphicsUnit.Inch Then
            Me.m_OutputTo.FillRegion(brush, rgn)
            Return
        End If
        Dim ToPixels As System.Drawing.Drawing2D.Matrix = Me.InchesToPixels
        ' The caller's region and brush are transformed in place, so after an inch-unit call both
        ' are left in device-pixel coordinates.
        rgn.Transform(ToPixels)
        brush.MultiplyTransform(ToPixels, Drawing2D.MatrixOrder.Append)
        ' Saving first lets Restore return the transform and inch page unit after the pixel fill.
        Dim State As System.Drawing.Drawing2D.GraphicsState = Me.m_OutputTo.Save
        Me.m_OutputTo.ResetTransform()
        Me.m_OutputTo.PageUnit = GraphicsUnit.Pixel
        Me.m_OutputTo.FillRegion(brush, rgn)
        Me.m_OutputTo.Restore(State)
    End Sub

    ''' <summary>
    ''' Fills with a solid color and draws no outline, ignoring the stored hatch, pen and line
    ''' settings.
    ''' </summary>
    Public Sub Polygon1(ByVal ptsarray() As System.Drawing.PointF, ByVal FillColor As System.Drawing.Color) Implements IGraphicsObject.Polygon
        Dim myBrush As New System.Drawing.SolidBrush(FillColor)
        Me.m_OutputTo.FillPolygon(myBrush, ptsarray)
        myBrush.Dispose()
    End Sub


End Class
