' Describes one arrow between two depths and two horizontal edge fractions, with its color, head
' size, fill and thickness. DrawArrow maps the arrow into drawing units, draws the shaft and a
' triangular head, and then rebuilds Rgn from a thin rectangle along the shaft. RotateRectangle
' and RotatePoint turn shapes built along the x axis to the arrow's angle. StartPoint, EndPoint,
' Rect and Rgn reflect a drawing only after DrawArrow has run.
Option Strict On


<Serializable()> _
Public Class clsArrowItem

    Private m_ArrowColor As Color = Color.Black
    Private m_ArrowWidth As Double = 2.5
    Private m_ArrowHeight As Double = 3.28
    Private m_ArrowFill As Boolean = True
    Private m_ArrowThick As Double = 2
    Private m_EndDepth As Double
    Private m_StartDepth As Double
    Private m_EdgeStart As Double
    Private m_EdgeEnd As Double
    Private m_Rect(3) As PointF
    ''' <summary>
    ''' Not serialized, so after deserialization Rgn is Nothing until the arrow is drawn again;
    ''' clsArrowObject also clears it for arrows outside the drawn range.
    ''' </summary>
    <NonSerialized()> Private m_Region As Region
    Private m_StartPoint As PointF
    Private m_EndPoint As PointF


    Sub New()

    End Sub

    Public Property Rgn() As Region
        Get
            Return Me.m_Region
        End Get
        Set(ByVal Value As Region)
            m_Region = Value
        End Set
    End Property
    Public Property ArrowColor() As Color
        Get
            Return m_ArrowColor
        End Get
        Set(ByVal Value As Color)
            m_ArrowColor = Value
        End Set
    End Property
    Public Property ArrowWidth() As Double
        Get
            Return m_ArrowWidth
        End Get
        Set(ByVal Value As Double)
            m_ArrowWidth = Value
        End Set
    End Property
    Public Property ArrowHeight() As Double
        Get
            Return m_ArrowHeight
        End Get
        Set(ByVal Value As Double)
            m_ArrowHeight = Value
        End Set
    End Property
    Public Property ArrowFill() As Boolean
        Get
            Return m_ArrowFill
        End Get
        Set(ByVal Value As Boolean)
            m_ArrowFill = Value
        End Set
    End Property
    Public Property ArrowThickness() As Double
        Get
            Return m_ArrowThick
        End Get
        Set(ByVal Value As Double)
            m_ArrowThick = Value
        End Set
    End Property
    Public Property EndEdge() As Double
        Get
            Return m_EdgeEnd
        End Get
        Set(ByVal Value As Double)
            m_EdgeEnd = Value
        End Set
    End Property
    Public Property StartEdge() As Double
        Get
            Return m_EdgeStart
        End Get
        Set(ByVal Value As Double)
            m_EdgeStart = Value
        End Set
    End Property
    Public Property EndDepth() As Double
        Get
            Return m_EndDepth
        End Get
        Set(ByVal Value As Double)
            m_EndDepth = Value
        End Set
    End Property
    Public Property StartDepth() As Double
        Get
            Return m_StartDepth
        End Get
        Set(ByVal Value As Double)
            m_StartDepth = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns the array itself, so later draws change what a caller already holds.
    ''' </summary>
    Public ReadOnly Property Rect() As PointF()
        Get
            Return m_Rect
        End Get
    End Property
    Public ReadOnly Property StartPoint() As PointF
        Get
            Return m_StartPoint
        End Get
    End Property
    Public ReadOnly Property EndPoint() As PointF
        Get
            Return m_EndPoint
        End Get
    End Property

    Private Sub RotateRectangle(ByVal TrackWidth As Double, ByVal StepSize As Double, ByVal Inc As Double)
        Const Width As Double = 0.1
        Dim cornerx As Double
        Dim cornery As Double
        Dim CornerAngle As Double
        Dim Theta As Double
        Dim i As Integer

        ' cornerx and cornery are the arrow's run and rise in drawing units. They equal EndPoint
        ' minus StartPoint in DrawArrow because LeftMargin and StartY cancel. Example: edges 0 to
        ' 1, TrackWidth 2, depths 100 to 110, StepSize 10 and Inc 1 give (2, 1), an angle of about
        ' 0.464 rad, and a length of about 2.236 held in Theta.
        cornerx = (m_EdgeEnd - m_EdgeStart) * TrackWidth
        cornery = (m_EndDepth - m_StartDepth) / StepSize * Inc

        CornerAngle = Math.Atan2(cornery, cornerx)
        Theta = Math.Sqrt(cornerx * cornerx + cornery * cornery)

        ' The rectangle lies on the x axis from 0 to the arrow's length, with a half-width of 0.1
        ' times ArrowWidth (0.25 with the default 2.5), and is then rotated about the origin.
        m_Rect(0).X = 0
        m_Rect(0).Y = CSng(Width * m_ArrowWidth)
        m_Rect(1).X = 0
        m_Rect(1).Y = CSng(-Width * ArrowWidth)
        m_Rect(2).X = CSng(Theta)
        m_Rect(2).Y = CSng(-Width * ArrowWidth)
        m_Rect(3).X = CSng(Theta)
        m_Rect(3).Y = CSng(Width * ArrowWidth)
        For i = 0 To 3
            RotatePoint(m_Rect(i).X, m_Rect(i).Y, CornerAngle)
        Next

    End Sub
    Private Sub RotatePoint(ByRef x As Single, ByRef y As Single, ByVal Theta As Double)
        Dim PointAngle As Double
        Dim Radius As Double

        ' Converts to polar form, adds Theta to the angle and converts back, rotating the point
        ' about the origin; (1, 0) with Theta = pi/2 becomes about (0, 1).
        PointAngle = Math.Atan2(CDbl(y), CDbl(x))
        Radius = Math.Sqrt(CDbl(x * x + y * y))
        x = CSng(Radius * Math.Cos(PointAngle + Theta))
        y = CSng(Radius * Math.Sin(PointAngle + Theta))
    End Sub

    ''' <summary>
    ''' Draws the arrow from its start to its end with its head at the end, the head being
    ''' ArrowHeight pen widths long and ArrowWidth pen widths wide as in the frmArrowProperties
    ''' preview. The track is drawn from StartDepth at StartY, Inc high per StepSize of depth, and
    ''' an edge of 0 is the track's left margin, 1 its right. The shaft rectangle becomes Rgn, the
    ''' region ModArrowEntry picks arrows by.
    ''' </summary>
    Public Sub DrawArrow(ByVal gr As System.Drawing.Graphics, ByVal StartDepth As Double, ByVal LeftMargin As Double, ByVal TrackWidth As Double, ByVal StepSize As Double, ByVal Inc As Double, ByVal StartY As Double)
        Dim i As Integer
        ' Thickness is in hundredths, so the default 2 gives a pen 0.02 units wide.
        Dim PenWidth As Double = m_ArrowThick / 100
        Dim ArrowPen As New Pen(m_ArrowColor, CSng(PenWidth))
        Dim Shaft As New Drawing2D.GraphicsPath
        Dim Head(2) As PointF
        Dim Angle As Double

        m_StartPoint = New PointF(CSng(LeftMargin + m_EdgeStart * TrackWidth), CSng(StartY + (m_StartDepth - StartDepth) / StepSize * Inc))
        m_EndPoint = New PointF(CSng(LeftMargin + m_EdgeEnd * TrackWidth), CSng(StartY + (m_EndDepth - StartDepth) / StepSize * Inc))
        gr.DrawLine(ArrowPen, m_StartPoint, m_EndPoint)

        ' The head is drawn as a triangle rather than a pen cap, because libgdiplus (Mono) draws
        ' custom caps without the page unit.
        Angle = Math.Atan2(m_EndPoint.Y - m_StartPoint.Y, m_EndPoint.X - m_StartPoint.X)
        Head(0) = m_EndPoint
        ' With the default sizes and a pen of 0.02, the two base corners sit 0.0656 behind the tip
        ' and 0.025 to each side before they are rotated to the shaft angle and moved to EndPoint.
        Head(1) = New PointF(0, CSng(m_ArrowWidth * PenWidth / 2))
        Head(2) = New PointF(0, CSng(-m_ArrowWidth * PenWidth / 2))
        For i = 1 To 2
            Head(i).X -= CSng(m_ArrowHeight * PenWidth)
            RotatePoint(Head(i).X, Head(i).Y, Angle)
            Head(i).X += m_EndPoint.X
            Head(i).Y += m_EndPoint.Y
        Next
        If m_ArrowFill Then
            Dim HeadBrush As New SolidBrush(m_ArrowColor)
            gr.FillPolygon(HeadBrush, Head)
            HeadBrush.Dispose()
        Else
            gr.DrawPolygon(ArrowPen, Head)
        End If
        ArrowPen.Dispose()

        ' The rectangle is built around the origin, so it is moved to the start point.
        RotateRectangle(TrackWidth, StepSize, Inc)
        For i = 0 To 3
            m_Rect(i).X += m_StartPoint.X
            m_Rect(i).Y += m_StartPoint.Y
        Next
        Shaft.AddPolygon(m_Rect)
        m_Region = New Region(Shaft)
    End Sub

End Class
