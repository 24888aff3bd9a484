''' <summary>
''' A drawing surface in inches: the screen, a printed page or a bitmap. clsGraphicOutput implements it.
''' </summary>
Public Interface IGraphicsObject
    Property BrushColor() As System.Drawing.Color
    Property DrawingUnits() As System.Drawing.GraphicsUnit
    Property LineStyle() As System.Drawing.Drawing2D.DashStyle
    Property LineWidth() As Double
    Property PenColor() As System.Drawing.Color
    Property Scale() As Double
    Property Rotate() As Integer
    Property HatchStyle() As System.Drawing.Drawing2D.HatchStyle
    Property RenderInColor() As Boolean
    Property IsPreview() As Boolean
    ''' <summary>
    ''' Height and Width are read-only, so callers cannot set the size of the surface through this
    ''' interface.
    ''' </summary>
    ReadOnly Property Height() As Double
    ReadOnly Property Width() As Double
    ReadOnly Property DPIx() As Double
    ReadOnly Property DPIy() As Double
    Sub Clear()
    Sub Clear(ByVal ClearColor As System.Drawing.Color)
    ''' <summary>
    ''' The ellipse is given by the corners (x1, y1) and (x2, y2) of its bounding box, not by a
    ''' centre and radius.
    ''' </summary>
    Sub Circle(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal Angle1 As Double, ByVal Angle2 As Double, ByVal Fill As Boolean)
    Sub Line(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double)
    Sub PSet(ByVal x1 As Double, ByVal y1 As Double)
    ''' <summary>
    ''' Rectangle, Line and Circle take two corners, while SetClippingRegion and DrawImage take a
    ''' top-left point with a width and a height.
    ''' </summary>
    Sub Rectangle(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal Fill As Boolean)
    Sub Stretch(ByVal sx As Double, ByVal sy As Double)
    ''' <summary>
    ''' This overload takes a box by two corners and a font size as a number; the next takes a Font,
    ''' a box by corner and size, and a horizontal alignment.
    ''' </summary>
    Sub DrawString(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal txt As String, ByVal FontSize As Double)
    Sub DrawString(ByVal MyFont As System.Drawing.Font, ByVal txt As String, ByVal x As Double, ByVal y As Double, ByVal Width As Double, ByVal Height As Double, ByVal just As System.Windows.Forms.HorizontalAlignment)
    Sub Translate(ByVal dx As Double, ByVal dy As Double)
    Sub StartY(ByVal y As Double)
    Sub ResetTransform()
    Sub DrawImage(ByVal BaseImage As System.Drawing.Bitmap, ByVal x As Double, ByVal y As Double, ByVal Width As Double, ByVal Height As Double)
    ''' <summary>
    ''' One overload fills with a colour and a transparency amount, the other with a texture brush.
    ''' </summary>
    Sub FillRegion(ByVal rgn As System.Drawing.Region, ByVal FillColor As System.Drawing.Color, ByVal Transparancy As Double)
    Sub FillRegion(ByVal rgn As System.Drawing.Region, ByVal brush As System.Drawing.TextureBrush)
    Sub DrawArrow(ByVal arg As clsArrowItem, ByVal StartDepth As Double, ByVal LeftMargin As Double, ByVal TrackWidth As Double, ByVal StepSize As Double, ByVal Inc As Double, ByVal StartY As Double)
    ''' <summary>
    ''' One overload fills with the given colour; the other takes a Boolean that decides whether the
    ''' polygon is filled.
    ''' </summary>
    Sub Polygon(ByVal ptsarray() As System.Drawing.PointF, ByVal FillColor As System.Drawing.Color)
    Sub Polygon(ByVal ptsArray() As System.Drawing.PointF, ByVal Fill As Boolean)
    Sub Curve(ByVal ptsarray() As System.Drawing.PointF)
    Sub SetClippingRegion(ByVal x1 As Double, ByVal y1 As Double, ByVal Width As Double, ByVal Height As Double)
    Sub ClearRegion()
End Interface
