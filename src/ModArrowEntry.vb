' Lets the user draw a new arrow on a numeric track, or drag either end of an existing one, with a
' red rubber-band line. ArrowMouseDown grabs the nearer end of the arrow under the cursor or
' starts a new arrow. ArrowMouseMove redraws the band. ArrowMouseUp turns the release point into a
' depth and a track-width fraction. The handlers share the module fields, so one drag needs them
' in down, move, up order.
Option Strict On

Imports System.Math

Module ModArrowEntry
    'allow rubber band sketching 
    Private FixStart As Boolean = False
    ''' <summary>
    ''' True while a left drag reshapes an arrow taken from the track, so mouse up neither creates
    ''' nor adds an arrow.
    ''' </summary>
    Private EditExistingArrow As Boolean = False
    ''' <summary>
    ''' Screen points of the band; when FixStart is True the start stays anchored and the end
    ''' follows the cursor, otherwise the reverse.
    ''' </summary>
    Private RubberStart As New Point
    Private RubberEnd As New Point
    ''' <summary>
    ''' RubberMode is on only from a left press until mouse up; StartRubberDraw says a reversible
    ''' line is on screen and must be redrawn to erase it.
    ''' </summary>
    Private RubberMode As Boolean = False
    Private StartRubberDraw As Boolean = False

    'stores current arrow
    Private CurrentArrow As clsArrowItem

    ''' <summary>
    ''' Pending arrow ends: depths in track units, and edges as fractions of track width, 0 at its
    ''' left side and 1 at its right.
    ''' </summary>
    Private ArrowStartDepth As Double
    Private ArrowEndDepth As Double
    Private ArrowStart As Double
    Private ArrowEnd As Double

    'figures out which end of the arrow is closest to the mouse cursor
    Private Function IsStartingPoint(ByVal Arrow As clsArrowItem, ByVal x As Double, ByVal y As Double) As Boolean
        'for starting point
        Dim X1 As Double = Arrow.StartPoint.X
        Dim Y1 As Double = Arrow.StartPoint.Y

        'for ending point
        Dim X2 As Double = Arrow.EndPoint.X
        Dim y2 As Double = Arrow.EndPoint.Y

        'power of 2 will suffice
        Dim Radix1 As Double = Math.Pow(((X1 - x)), 2) + Math.Pow(((Y1 - y)), 2)
        Dim Radix2 As Double = Math.Pow(((X2 - x)), 2) + Math.Pow(((y2 - y)), 2)

        If Radix1 < Radix2 Then
            Return True
        Else
            Return False
        End If
    End Function

    'draws the rubber band quester
    Public Sub ArrowMouseMove(ByVal frm As Form1, ByVal Track As clsTrackItem, ByVal x As Integer, ByVal y As Integer)
        If Track.IsNumeric = False Then Exit Sub

        If RubberMode = True Then
            If StartRubberDraw = True Then

                ' Reversible lines invert pixels, so drawing the old line again erases it; the
                ' first move after a press skips this.
                ControlPaint.DrawReversibleLine(RubberStart, RubberEnd, Color.Red)
            End If
            StartRubberDraw = True
            If FixStart = True Then
                RubberEnd = frm.PictureBox1.PointToScreen(New Point(x, y))
            Else
                RubberStart = frm.PictureBox1.PointToScreen(New Point(x, y))
            End If
            ControlPaint.DrawReversibleLine(RubberStart, RubberEnd, Color.Red)
        End If
    End Sub

    'sets to arrow depth and scale based on where the user released the mouse
    Public Sub ArrowMouseUp(ByVal frm As Form1, ByVal Track As clsTrackItem, ByVal x As Integer, ByVal y As Integer, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim Scale As Double = CDbl(Track.Item("Rndr_Scale")) / 100
        Dim TrackWidth As Double = CDbl(Track.Item("Width")) '* Scale
        Dim TrackLeft As Double = CDbl(Track.Item("Left")) '* Scale
        Dim OffSet As Double = CDbl(Track.Item("Rndr_Trans_X"))
        ' Each depth step spans 0.25 of the inch units from pixels / (DPI × scale).
        Dim Step_Y As Double = CSng(0.25)
        Using g As Graphics = frm.CreateGraphics
        Dim DepthOffSet As Double = frm.VScrollBar1.Value * Track.StepSize
        Dim StepSize As Double = Track.StepSize

        If Track.IsNumeric = False Then Exit Sub

        RubberMode = False
        If StartRubberDraw = True Then
            ControlPaint.DrawReversibleLine(RubberStart, RubberEnd, Color.Red)
            StartRubberDraw = False

            If FixStart = True Then
                ' With y 96, DpiY 96, Rndr_Scale 100 and StepSize 0.5: 96/96 = 1 inch, 1/0.25 = 4
                ' steps, 4 × 0.5 = 2, plus DepthOffSet.
                ArrowEndDepth = ((y / (g.DpiY * Scale)) / Step_Y * StepSize) + DepthOffSet
                ' The edge is x in inches, less the track's left side and the horizontal
                ' translation, divided by the track width.
                ArrowEnd = ((x / (g.DpiX * Scale)) - TrackLeft - OffSet) / TrackWidth
            Else
                ArrowStartDepth = ((y / (g.DpiY * Scale)) / Step_Y * StepSize) + DepthOffSet
                ArrowStart = ((x / (g.DpiX * Scale)) - OffSet - TrackLeft) / TrackWidth
            End If

            If EditExistingArrow = False Then CurrentArrow = New clsArrowItem

            'prevent arrow from being off the active part of the track
            If ArrowEnd < 0 Then ArrowEnd = 0.05
            ' Values outside 0 to 1 are set to 0.05 or 0.95, not to the edge itself.
            If ArrowEnd > 1 Then ArrowEnd = 0.95
            If ArrowStart < 0 Then ArrowStart = 0.05
            If ArrowStart > 1 Then ArrowStart = 0.95

            ' A drag that is too short leaves the arrow unchanged, and nothing is added to the
            ' track.
            If IsMinimumLength(ArrowStart * TrackWidth, ArrowStartDepth * Step_Y, ArrowEnd * TrackWidth, ArrowEndDepth * Step_Y) = False Then Exit Sub

            ' Both ends are written, so the end that was not dragged keeps the value loaded on
            ' mouse down.
            CurrentArrow.StartDepth = ArrowStartDepth
            CurrentArrow.StartEdge = ArrowStart
            CurrentArrow.EndDepth = ArrowEndDepth
            CurrentArrow.EndEdge = ArrowEnd
            If EditExistingArrow = False Then
                Track.AddObject(CurrentArrow)
            End If
        End If
        End Using
    End Sub

    ''' <summary>
    ''' Compares the squared distance with 0.07, so no square root is taken.
    ''' </summary>
    Private Function IsMinimumLength(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Boolean
        'power of 2 will suffice
        If Math.Pow(((x1 - x2)), 2) + Math.Pow(((y1 - y2)), 2) > 0.07 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' True only when an arrow lies under the cursor and the left button was used.
    ''' </summary>
    Public Function DidILeftClickAnArrow(ByVal frm As Form1, ByVal Track As clsTrackItem, ByVal x As Integer, ByVal y As Integer, ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean
        Using g As Graphics = frm.CreateGraphics
        Dim Scale As Double = CDbl(Track.Item("Rndr_Scale")) / 100
        Dim OffSet As Double = CDbl(Track.Item("Rndr_Trans_X"))
        g.PageUnit = GraphicsUnit.Inch

        If Track.IsNumeric = False Then Return False

        If Track.ArrowAtMouse(g, (x / (g.DpiX * Scale)) - OffSet, y / (g.DpiY * Scale)) Is Nothing = False And e.Button = Windows.Forms.MouseButtons.Left Then
            Return True
        Else
            Return False
        End If
        End Using
    End Function

    'sets to arrow depth and scale based on where the user clicked mouse down
    Public Sub ArrowMouseDown(ByVal frm As Form1, ByVal Track As clsTrackItem, ByVal x As Integer, ByVal y As Integer, ByVal e As System.Windows.Forms.MouseEventArgs)
        Using g As Graphics = frm.CreateGraphics
        Dim Scale As Double = CDbl(Track.Item("Rndr_Scale")) / 100
        Dim TrackWidth As Double = CDbl(Track.Item("Width")) '* Scale
        Dim TrackLeft As Double = CDbl(Track.Item("Left")) '* Scale
        Dim OffSet As Double = CDbl(Track.Item("Rndr_Trans_X"))
        Dim Step_Y As Double = CSng(0.25)
        Dim DepthOffSet As Double = frm.VScrollBar1.Value * Track.StepSize
        Dim StepSize As Double = Track.StepSize
        g.PageUnit = GraphicsUnit.Inch

        If Track.IsNumeric = False Then Exit Sub
        EditExistingArrow = False
        If Track.ArrowAtMouse(g, (x / (g.DpiX * Scale)) - OffSet, y / (g.DpiY * Scale)) Is Nothing = False Then

            CurrentArrow = Track.ArrowAtMouse(g, (x / (g.DpiX * Scale)) - OffSet, y / (g.DpiY * Scale))


            ' Right click edits or deletes the arrow through a dialog and starts no drag, so the
            ' next mouse up does nothing.
            If e.Button = Windows.Forms.MouseButtons.Right Then
                frmArrowProperties.ArrowProperties = CurrentArrow

                frmArrowProperties.ShowDialog()

                If frmArrowProperties.PressedOK Then
                    CurrentArrow = frmArrowProperties.ArrowProperties
                End If
                If frmArrowProperties.PressedDelete Then
                    Track.DeleteObject(CurrentArrow)
                End If

                frm.UpdateCurvesOnly()
            ElseIf e.Button = Windows.Forms.MouseButtons.Left Then
                EditExistingArrow = True
                ' The end nearer the cursor is the one that gets dragged. The other end's depth
                ' and edge are kept, and its screen point anchors the band.
                If IsStartingPoint(CurrentArrow, (x / (g.DpiX * Scale)) - OffSet, y / (g.DpiY * Scale)) = True Then
                    'for existing arrow to change the end of the arrow
                    FixStart = False
                    ArrowEndDepth = CurrentArrow.EndDepth
                    ArrowEnd = CurrentArrow.EndEdge

                    'points to the the other end of the arrow for the rubber band quester
                    RubberEnd = frm.PictureBox1.PointToScreen(New Point((CInt((CurrentArrow.EndPoint.X + OffSet) * g.DpiX * Scale)), CInt(CurrentArrow.EndPoint.Y * g.DpiY * Scale)))
                    RubberMode = True
                    StartRubberDraw = False
                Else
                    'for existing arrow to change the start of the arrow
                    FixStart = True
                    ArrowStartDepth = CurrentArrow.StartDepth
                    ArrowStart = CurrentArrow.StartEdge

                    'points to the the other end of the arrow for the rubber band quester
                    RubberStart = frm.PictureBox1.PointToScreen(New Point((CInt((CurrentArrow.StartPoint.X + OffSet) * g.DpiX * Scale)), CInt(CurrentArrow.StartPoint.Y * g.DpiY * Scale)))
                    RubberMode = True
                    StartRubberDraw = False
                End If

            End If

            frm.Refresh()
        Else
            'for new arrow
            If e.Button = Windows.Forms.MouseButtons.Left Then
                ArrowStartDepth = ((y / (g.DpiY * Scale)) / Step_Y * StepSize) + DepthOffSet
                ArrowStart = ((x / (g.DpiX * Scale)) - OffSet - TrackLeft) / TrackWidth
                FixStart = True
                RubberStart = frm.PictureBox1.PointToScreen(New Point(e.X, e.Y))
                RubberMode = True
                StartRubberDraw = False
            End If
        End If
        End Using
    End Sub
End Module
