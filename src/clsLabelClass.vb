''' <summary>
''' Lets the user drag a Label that shows a track's text item and, on release, writes the label's
''' place, size and depth back into that item. MouseDown records the grab point, the label's top and
''' whether the press fell in the right-edge resize zone. MouseMove reads that state to move or
''' widen the label, and MouseUp converts the pixel result into track units and clears the resize
''' flag. TrackItem, DPIx, Zoom, HScrollValue and PixelsPerMeter must be set before the mouse is
''' used, and Setlabel must be set before Font. A double-click is passed on to the LabelToText
''' delegate.
''' </summary>
Public Class clsLabelClass
    Implements ICleanUp
    Private WithEvents m_TextLabel As Label
    Private m_labelX As Integer
    Private m_labelY As Integer
    Private m_Font As System.Drawing.Font
    Private m_Depth As Double
    Private m_Deleg As ModDelegates.LabelToText

    Private m_Graphics As Graphics
    Private m_TextItem As clsTextItem

    Private m_PixelsPerMeter, m_Top As Double
    Private m_Zoom As Double
    Private m_HscrollValue As Integer
    Private m_TrackItem As clsTrackItem

    Private m_DPIx, m_DPIy As Double
    Private m_Resize As Boolean = False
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
    Public Property TrackItem() As clsTrackItem
        Get
            Return m_TrackItem
        End Get
        Set(ByVal Value As clsTrackItem)
            m_TrackItem = Value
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

    Public Property Zoom() As Double
        Get
            Return m_Zoom
        End Get
        Set(ByVal Value As Double)
            m_Zoom = Value
        End Set
    End Property
    Public Property HScrollValue() As Integer
        Get
            Return m_HscrollValue
        End Get
        Set(ByVal Value As Integer)
            m_HscrollValue = Value
        End Set
    End Property

    Public Property TextItem() As clsTextItem
        Get
            Return m_TextItem
        End Get
        Set(ByVal Value As clsTextItem)
            m_TextItem = Value
        End Set
    End Property
    Public Property LabelToText() As System.Delegate
        Get
            Return m_Deleg
        End Get
        Set(ByVal Value As System.Delegate)
            m_Deleg = Value
        End Set
    End Property
    ''' <summary>
    ''' Replacing the label disposes the Graphics made for the old one and creates one from the new
    ''' label, which MouseMove needs to measure text while resizing; Nothing leaves no Graphics and,
    ''' since the field is WithEvents, no handlers attached.
    ''' </summary>
    Public Property Setlabel() As Label
        Get
            Return m_TextLabel
        End Get
        Set(ByVal Value As Label)
            If Not m_Graphics Is Nothing Then m_Graphics.Dispose()
            m_Graphics = Nothing
            m_TextLabel = Value
            If Value Is Nothing Then Exit Property

            m_Graphics = m_TextLabel.CreateGraphics()
        End Set
    End Property

    Public Property Font() As System.Drawing.Font
        Get
            Return m_Font
        End Get
        Set(ByVal Value As System.Drawing.Font)
            m_Font = Value
            m_TextLabel.Font = m_Font
        End Set
    End Property

    Private Sub m_TextLabel_MouseDoubleClick(ByVal sender As Object, _
    ByVal e As MouseEventArgs) Handles m_TextLabel.MouseDoubleClick
        ' The delegate is called late-bound with the label and the mouse arguments, so it must
        ' take exactly these two parameters.
        m_Deleg.DynamicInvoke(sender, e)
    End Sub
    Private Sub m_TextLabel_MouseDown(ByVal sender As Object, _
ByVal e As System.Windows.Forms.MouseEventArgs) Handles m_TextLabel.MouseDown
        Dim Lbl As Label
        Lbl = CType(sender, Label)
        If e.Button <> MouseButtons.Left Then Exit Sub
        m_labelX = e.X
        m_labelY = e.Y
        m_Top = Lbl.Top
        ' A left press within 30 pixels of the right edge starts a resize unless the track fixes
        ' text-box width; for a 200-pixel label that is any X above 170.
        If e.X > Lbl.Width - 30 And m_TrackItem.FixedTextBoxWidth = False Then
            m_Resize = True
        Else
            m_Resize = False
        End If
    End Sub
    Private Sub m_TextLabel_MouseMove(ByVal sender As Object, _
ByVal e As System.Windows.Forms.MouseEventArgs) Handles m_TextLabel.MouseMove
        Dim Lbl As Label
        Dim TrStart, TrEnd As Double

        Dim sizf As SizeF
        Lbl = CType(sender, Label)
        TrStart = m_TrackItem.Item("Left")
        TrEnd = TrStart + m_TrackItem.Item("Width")
        If m_Resize Or (e.X > Lbl.Width - 10 And m_TrackItem.FixedTextBoxWidth = False) Then
            Lbl.Cursor = Cursors.SizeWE
        Else
            Lbl.Cursor = Cursors.SizeAll
        End If

        If e.Button = MouseButtons.Left Then
            If Not m_Resize Then
                ' A horizontal move is kept only if both new edges stay 3 pixels inside the track
                ' bounds, which are shifted by 0.1 unit per scroll step and scaled by DPIx and
                ' Zoom; vertical moves are not limited.
                If m_TrackItem.FixedTextBoxWidth = False And (Lbl.Left + e.X - m_labelX > (TrStart - m_HscrollValue * 0.1) * m_DPIx * m_Zoom + 3 _
                    And Lbl.Left + e.X - m_labelX + Lbl.Width < (TrEnd - m_HscrollValue * 0.1) * m_DPIx * m_Zoom - 3) Then
                    Lbl.Left += e.X - m_labelX
                End If
                Lbl.Top += e.Y - m_labelY
            ElseIf m_TrackItem.FixedTextBoxWidth = False Then
                ' While resizing, the width becomes the pointer's X and the height is remeasured
                ' for the wrapped text plus 15 pixels.
                Lbl.Width += e.X - Lbl.Width
                sizf = m_Graphics.MeasureString(Lbl.Text, Lbl.Font, Lbl.Width)
                Lbl.Height = sizf.Height + 15
            End If
            Lbl.Parent.Refresh()
        End If
    End Sub
    Private Sub Label1_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles m_TextLabel.DoubleClick

    End Sub
    Private Sub m_TextLabel_MouseUp(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs) Handles m_TextLabel.MouseUp
        Dim Lbl As Label
        Dim Depth, StepSize As Double

        Lbl = CType(sender, Label)

        StepSize = m_TrackItem.StepSize
        If StepSize = 0 Then StepSize = 1
        If e.Button <> MouseButtons.Left Then Exit Sub
        m_Resize = False
        If Not m_TextItem Is Nothing Then
            ' This is the inverse of the MouseMove bound: with DPIx 96, Zoom 1 and HScrollValue
            ' 10, a label at pixel 192 lies at 2 + 1 = 3 units, less the track's left.
            m_TextItem.Item("Left") = Lbl.Left / (m_DPIx * m_Zoom) + m_HscrollValue * 0.1 - m_TrackItem.Item("Left")
            m_TextItem.Item("Width") = Lbl.Width
            m_TextItem.Item("Height") = Lbl.Height
            Depth = m_TextItem.Item("Depth")
            ' Depth moves by the vertical pixel travel since MouseDown over PixelsPerMeter and is
            ' then truncated to a StepSize multiple: with step 0.5, a depth of 10.7 gives
            ' Fix(21.401) × 0.5 = 10.5, and the 0.001 keeps a value like 20.9999 from dropping a
            ' step.
            Depth += (Lbl.Top - m_Top) / m_PixelsPerMeter
            m_TextItem.Item("Depth") = Fix(Depth / StepSize + 1.0E-03) * StepSize

        End If
    End Sub
    Public Sub CleanUp() Implements ICleanUp.CleanUp
        Setlabel = Nothing
        TextItem = Nothing
        LabelToText = Nothing
        TrackItem = Nothing
    End Sub
End Class
