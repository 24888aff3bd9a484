''' <summary>
''' Lets the user drag a PictureBox showing a bitmap item. Pulling near the bottom edge changes its
''' height, pulling elsewhere moves it vertically, and release turns the vertical move into a new
''' depth snapped to the track's step. MouseDown stores the grab point and top that MouseMove and
''' MouseUp measure against. TrackItem, DPIy and PixelsPerMeter must be set before use.
''' </summary>
Public Class clsPictureClass
    Implements ICleanUp
    Private WithEvents m_Display As PictureBox
    Private m_BitmapData As clsBitmapItem
    Private m_Pict_Y As Integer
    Private m_Track As clsTrackItem
    Private m_Top As Double
    Private m_PixelsPerMeter As Double
    Private m_DPIx, m_DPIy As Double
    Public Property DPIy() As Double
        Get
            Return m_DPIy
        End Get
        Set(ByVal Value As Double)
            m_DPIy = Value
        End Set
    End Property

    Public Property DPIx() As Double
        Get
            Return m_DPIx
        End Get
        Set(ByVal Value As Double)
            m_DPIx = Value
        End Set
    End Property
    Public Property PixelsPerMeter() As Double
        Get
            Return m_PixelsPerMeter
        End Get
        Set(ByVal Value As Double)
            m_PixelsPerMeter = Value
        End Set
    End Property
    Public Property TrackItem() As clsTrackItem
        Get
            Return m_Track
        End Get
        Set(ByVal Value As clsTrackItem)
            m_Track = Value
        End Set
    End Property
    Public Property Display() As PictureBox
        Get
            Return m_Display
        End Get
        Set(ByVal Value As PictureBox)
            m_Display = Value
            If Not m_BitmapData Is Nothing Then
                m_Display.Image = m_BitmapData.Image
            End If
        End Set
    End Property
    ''' <summary>
    ''' Whichever of Display and BitmapData is set second copies the bitmap's image into the box, so
    ''' either order works.
    ''' </summary>
    Public Property BitmapData() As clsBitmapItem
        Get
            Return m_BitmapData
        End Get
        Set(ByVal Value As clsBitmapItem)
            m_BitmapData = Value
            If Not m_Display Is Nothing Then
                m_Display.Image = m_BitmapData.Image
            End If
        End Set
    End Property
    'This routine tracks the <y>-coordinate when moving the mouse after a
    'MouseDown event. The "relative" distance the PictureBox is moved
    'is made by changing the <top> property.
    Private Sub m_Display_MouseDown(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs) Handles m_Display.MouseDown
        m_Pict_Y = e.Y
        m_Top = m_Display.Top
    End Sub
    ''' <summary>
    ''' Hovering shows the resize cursor within the bottom 40 pixels; while dragging, the band also
    ''' reaches 40 pixels below the edge, so an overshooting pull keeps resizing.
    ''' </summary>
    Private Sub m_Display_MouseMove(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs) Handles m_Display.MouseMove
        Dim YOffset As Integer
        YOffset = m_Display.Height - e.Y
        If YOffset >= 0 And YOffset <= 40 Then
            m_Display.Cursor = Cursors.SizeNS
        Else
            m_Display.Cursor = Cursors.Arrow
        End If
        If e.Button = MouseButtons.Left Then
            Dim YOffset1 As Integer
            YOffset1 = m_Display.Height - e.Y
            If YOffset1 >= -40 And YOffset1 <= 40 Then
                ' Resizing leaves the box in place, so the grab point is reset to keep each step
                ' incremental; the bitmap height is stored at 96 DPI, so 200 pixels at DPIy 192
                ' gives 100.
                m_Display.Height += e.Y - m_Pict_Y
                m_BitmapData.Height = m_Display.Height * 96 / m_DPIy
                m_Pict_Y = e.Y
            ElseIf YOffset1 >= 40 And YOffset1 <= (m_Display.Height) Then
                ' Moving the box carries it under the pointer, so e.Y stays relative to the grab
                ' point and needs no reset.
                m_Display.Top += e.Y - m_Pict_Y
            End If
        End If
    End Sub
    Private Sub m_Display_MouseUp(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs) Handles m_Display.MouseUp
        Dim Depth, StepSize As Double
        StepSize = m_Track.StepSize
        If StepSize = 0 Then StepSize = 1
        If Not m_BitmapData Is Nothing Then
            Depth = m_BitmapData.Depth
            ' Only a change of Top alters depth: 30 pixels down at 20 pixels per meter adds 1.5,
            ' and the result is then truncated to a StepSize multiple.
            Depth += (m_Display.Top - m_Top) / m_PixelsPerMeter
            m_BitmapData.Depth = Fix(Depth / StepSize + 1.0E-03) * StepSize
        End If
    End Sub

    Public Sub CleanUp() Implements ICleanUp.CleanUp
        m_Display = Nothing
        m_BitmapData = Nothing
        m_Track = Nothing
    End Sub
End Class
