' Holds one annotation interval: a start and end depth, a low and high value, a fill color, a type
' number and a rectangle x1..y2 in drawing units. Key is the formatted start depth that
' clsAnnotationObject sorts and deduplicates items by. Intersects is the overlap test it uses to
' reject new items. RectRegion turns the rectangle into a Region that clsBlock.PlotAnnotations
' combines and fills.
Option Strict On

<Serializable()> _
Public Class clsAnnotationItem

    Private m_StartDepth As Double
    Private m_EndDepth As Double
    Private m_Value1 As Double 'Left Value
    Private m_Value2 As Double 'Right value
    Private m_Color As Color
    Private m_AnnotationType As Integer
    ''' <summary>
    ''' Corners of the fill rectangle in drawing units; they are independent of the depths and may
    ''' be set in either order.
    ''' </summary>
    Private m_y1 As Double
    Private m_y2 As Double
    Private m_x1 As Double
    Private m_x2 As Double


    Public Property StartDepth() As Double
        Get
            Return m_StartDepth
        End Get
        Set(ByVal Value As Double)
            m_StartDepth = Value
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
    Public Property ValueLow() As Double
        Get
            Return m_Value1
        End Get
        Set(ByVal Value As Double)
            m_Value1 = Value
        End Set
    End Property
    Public Property ValueHigh() As Double
        Get
            Return m_Value2
        End Get
        Set(ByVal Value As Double)
            m_Value2 = Value
        End Set
    End Property
    Public Property AnnotationType() As Integer
        Get
            Return m_AnnotationType
        End Get
        Set(ByVal Value As Integer)
            m_AnnotationType = Value
        End Set
    End Property
    Public Property FillColor() As Color
        Get
            Return m_Color
        End Get
        Set(ByVal Value As Color)
            m_Color = Value
        End Set
    End Property

    Public Property x1() As Double
        Get
            Return m_x1
        End Get
        Set(ByVal Value As Double)
            m_x1 = Value
        End Set
    End Property
    Public Property x2() As Double
        Get
            Return m_x2
        End Get
        Set(ByVal Value As Double)
            m_x2 = Value
        End Set
    End Property

    Public Property y1() As Double
        Get
            Return m_y1
        End Get
        Set(ByVal Value As Double)
            m_y1 = Value
        End Set
    End Property


    Public Property y2() As Double
        Get
            Return m_y2
        End Get
        Set(ByVal Value As Double)
            m_y2 = Value
        End Set
    End Property

    Private ReadOnly Property Rect() As RectangleF
        Get
            Dim retval As RectangleF
            Dim tmp As Double

            ' Reading the rectangle swaps the stored corners so that x1 <= x2 and y1 <= y2
            ' afterwards, which keeps width and height non-negative; x1 = 5, x2 = 2 becomes x1 =
            ' 2, x2 = 5 and a width of 3.
            If m_x2 < m_x1 Then
                tmp = m_x2
                m_x2 = m_x1
                m_x1 = tmp
            End If
            If m_y2 < m_y1 Then
                tmp = m_y2
                m_y2 = m_y1
                m_y1 = tmp
            End If

            retval = New RectangleF(CSng(m_x1), CSng(m_y1), CSng(m_x2 - m_x1), CSng(m_y2 - m_y1))
            Return retval

        End Get
    End Property

    Public ReadOnly Property RectRegion() As Region
        Get
            Dim r As Region
            ' A new Region is built on each call, so the caller owns it and may alter it.
            r = New Region(Me.Rect)
            Return r
        End Get
    End Property


    Public Sub SetEqualTo(ByVal Arg As clsAnnotationItem)
        ' Copies depths, values, color and type, but not the x1..y2 rectangle.
        m_StartDepth = Arg.StartDepth
        m_EndDepth = Arg.EndDepth
        m_Value1 = Arg.ValueLow
        m_Value2 = Arg.ValueHigh
        m_Color = Arg.FillColor
        m_AnnotationType = Arg.AnnotationType
    End Sub
    ReadOnly Property Key() As String
        Get
            ' Padding to five integer digits and two decimals makes string order match numeric
            ' order for depths from 0 to 99999.99: 99 gives "00099.00", which sorts before 150.5
            ' as "00150.50". Depths that are equal to two decimals give equal keys.
            Return Format(m_StartDepth, "00000.00")
        End Get
    End Property
    ReadOnly Property ToString() As String
        Get
            Dim retval As String
            retval = Format(m_StartDepth, "####0.0") & "-"
            ' The type is shown one-based: 1234.56 to 1250 with type 0 gives "1234.6-1250.0
            ' Type:1".
            retval &= Format(m_EndDepth, "####0.0") & " Type:" & (m_AnnotationType + 1).ToString
            Return retval
        End Get
    End Property
    Public Function Intersects(ByVal arg As clsAnnotationItem) As Boolean
        ' returns true if arg intersects this annotationitem
        Dim DepthValue As Double

        DepthValue = arg.StartDepth
        ' The 0.01 margins stop ranges that only touch from counting. For this item at 100-200 and
        ' arg at 200-300, 200 <= 199.99 fails and 300 <= 200 fails, so the result is False. Only
        ' arg's two ends are tested, so an arg that encloses this range is not caught by this call
        ' alone.
        If DepthValue >= m_StartDepth AndAlso DepthValue <= m_EndDepth - 0.01 Then Return True

        DepthValue = arg.EndDepth
        If DepthValue >= m_StartDepth + 0.01 AndAlso DepthValue <= m_EndDepth Then Return True

        Return False
    End Function

End Class
