''' <summary>
''' Keeps track text annotations in step between screen labels, an editing TextBox and the printer.
''' UpdateScreen turns each text item into a Label over the PictureBox, mapping depth and
''' track-relative inches to pixels through DPI, zoom and scroll. It only adds labels, so old ones
''' remain until ClearLabelsFromScreen removes them. LabelDoubleClick or PositionEditor opens the
''' editor, with Editor.Tag holding the edited label's clsLabelClass, or Nothing for a new item.
''' StoreTextBox then writes the editor back by the inverse mapping.
''' </summary>
Module ModTextEntry
    ''' <summary>
    ''' Set by LabelDoubleClick to the track whose text is being edited.
    ''' </summary>
    Public EditTextInCurrentTrack As clsTrackItem

    ''' <summary>
    ''' Repeats full passes over the picture's children until one pass finds no Label, so a label
    ''' skipped after a removal shifts the collection is caught on a later pass. Each Label is
    ''' assumed to carry a Tag implementing ICleanUp, as the cast requires.
    ''' </summary>
    Public Sub ClearLabelsFromScreen(ByVal pict As PictureBox)
        Dim C As Control
        Dim Done As Boolean = False
        While Not Done
            Done = True
            For Each C In pict.Controls

                If TypeOf C Is Label Then
                    CType(C.Tag, ICleanUp).CleanUp()
                    C.ContextMenuStrip = Nothing
                    C.Tag = Nothing
                    C.Parent = Nothing
                    C.Visible = False
                    pict.Controls.Remove(C)
                    Done = False
                End If
            Next
        End While
    End Sub

    Public Sub UpdateScreen(ByVal Canvas As IGraphicsObject, ByVal pict As PictureBox, _
    ByVal Deleg As System.Delegate, ByVal VscrollValue As Integer, ByVal HScrollValue As Integer, _
    ByVal Zoom As Double, ByVal Track As clsTrackItem, ByRef menu As ContextMenuStrip)
        Dim h As Double
        Dim w As Double
        Dim ar As Double
        Dim labl As clsLabelClass
        Dim trackLft As Double
        Dim A As clsTextObject
        Dim C() As clsTextItem
        Dim txt As clsTextItem
        Dim TrackID As String
        Dim item As Label
        Dim ln As Double
        Dim nPage As Double
        Dim area As Double
        Dim trackWidth As Double
        Dim txtF As Font


#If TextBoxPositionPixelsBased = 1 Then
        ' This is the number of 0.25-inch rows that fit in the picture height, plus one for a
        ' partly visible last row.
        nPage = pict.Height / Canvas.DPIy / 0.25 + 1
#End If


        ' Ratio of screen DPI to 96, used to turn the stored 96-per-inch text sizes into pixels.
        ln = Canvas.DPIy / 96

        If Track Is Nothing Then Return
        If Track.CanAcceptText = False Then Return

        'Get increment applicable to data being passed in
        'Chk to see if 0, if so, make it 1.

        Dim Inc As Double = Track.StepSize
        If Inc = 0 Then Inc = 1

        'Get track width for text depth
        trackWidth = Track.Item("Width") * Canvas.DPIx * Zoom

        'Get text object from track

        A = Track.Item("objText")
        If A Is Nothing Then Return

#If TextBoxPositionPixelsBased = 1 Then
        ' Rendering starts 11 steps above the first visible row, so items placed just above the
        ' view still get a label.
        C = A.RenderToLabel(VscrollValue * Inc - 11 * Inc, _
            VscrollValue * Inc + nPage * Inc)
#Else
        C = A.RenderToLabel(0, 100000000)
#End If

        'Get track offset
        trackLft = Track.Item("Left")
        TrackID = Track.Item("TrackID")

        If C Is Nothing Then Return
        For Each txt In C

            ' The label stays hidden until its position and size are set at the end of the loop.
            ' DeleteTextbox later reads the label back from the context menu's SourceControl.
            item = New Label
            item.Visible = False
            item.Parent = pict
            item.BackColor = Color.Transparent
            item.ContextMenuStrip = menu
            labl = New clsLabelClass
            labl.DPIx = Canvas.DPIx
            labl.DPIy = Canvas.DPIy
            labl.Setlabel = item
            labl.LabelToText = Deleg
            labl.TextItem = txt
            ' Pixels per depth unit: one step of Inc spans 0.25 inch at zoom 1. For example DPIy
            ' 96, Zoom 2, Inc 0.5 gives 96 * 0.25 * 2 / 0.5 = 96.
            labl.PixelsPerMeter = Canvas.DPIy * 0.25 * Zoom / Inc
            labl.Zoom = Zoom
            labl.TrackItem = Track
            labl.HScrollValue = HScrollValue
            item.Tag = labl
            ' With an empty interval the trailing space is trimmed away, so only the text shows;
            ' otherwise the label reads like "[10.0-12.0] note".
            item.Text = LTrim(txt.Item("Interval") & " ") & txt.Item("Text")
            item.TextAlign = cnvTextAlign(txt.Item("Justify"))
            item.ForeColor = txt.Item("Color")
            txtF = txt.Item("Font")

            item.BorderStyle = BorderStyle.FixedSingle

            item.Font = New Font(txtF.Name, CSng(txtF.SizeInPoints * Zoom), txtF.Style)


            ' Item Left is inches from the track's left edge, and each horizontal scroll unit is
            ' 0.1 inch. For example item 0.5, track 2.0, scroll 10, DPIx 96, Zoom 1 gives (0.5 +
            ' 2.0 - 1.0) * 96 = 144 px.
            ar = (txt.Item("Left") + trackLft - HScrollValue * 0.1) * _
                Canvas.DPIx * Zoom
            item.Left = ar

#If TextBoxPositionPixelsBased = 1 Then
            ' The number of steps below the top visible row, times 0.25 inch. For example Depth
            ' 20, scroll 10, Inc 1, DPIy 96, Zoom 1 gives 10 * 0.25 * 96 = 240 px.
            item.Top = (txt.Item("Depth") - VscrollValue * Inc) * 0.25 * _
            Canvas.DPIy / Inc * Zoom
#Else
            item.Top = (txt.Item("Depth") - VscrollValue * Inc) * 0.25 * _
            Canvas.DPIy / Inc * Zoom
#End If

            'Text height and width in pixel

            w = CInt(txt.Item("Width") * Zoom)
            ' Stored sizes are 96-per-inch units at zoom 1, and area is kept so a resized box
            ' keeps the same text room.
            h = CInt(txt.Item("Height") * Zoom)
            area = w * h

            If Track.FixedTextBoxWidth Then

                ' Fixed-width tracks take the track width and derive the height from the area. For
                ' example 100 x 20 at 96 DPI in a 144 px track gives 2000 / 144, about 13.9 px.
                item.Width = CInt(trackWidth)
                item.Height = area * Canvas.DPIy / 96 / trackWidth * Canvas.DPIy / 96

            ElseIf item.Left + w * ln > ((trackLft - HScrollValue * 0.1) * Canvas.DPIx * Zoom) + trackWidth Then

                ' A box that would pass the track's right edge is cut to end 10 px short of it, at
                ' least half an inch wide, and its height grows to keep the area. For example 200
                ' x 20 with 120 px left gives width 110 and height 4000 / 110, about 36 px, at 96
                ' DPI.
                item.Width = _
                    (trackLft - HScrollValue * 0.1) * Canvas.DPIx * Zoom + trackWidth - item.Left - 10
                If item.Width <= 0.5 * Canvas.DPIx Then
                    item.Width = 0.5 * Canvas.DPIx
                End If

                item.Height = area * ln * ln / item.Width
            Else

                item.Width = w * Canvas.DPIx / 96
                item.Height = h * Canvas.DPIy / 96
            End If

            item.Visible = True
        Next



    End Sub


    ''' <summary>
    ''' Writes the editor back into the track's text object. A Tag set by LabelDoubleClick means an
    ''' existing item is updated or, if the text is blank, deleted. A Tag of Nothing makes a new
    ''' item.
    ''' </summary>
    Public Sub StoreTextBox(ByVal pict As PictureBox, ByVal txtFont As Font, _
    ByVal VscrollValue As Integer, ByVal HscrollValue As Integer, _
    ByVal Editor As TextBox, ByVal Track As clsTrackItem, _
    ByVal Zoom As Double, ByVal DPIx As Double, ByVal DPIy As Double)

        Dim C As clsTextItem = Nothing
        Dim A As clsTextObject
        Dim outstring As String
        Dim ul As clsLabelClass
        Dim Inc As Double
        Dim StartDepth As Double
        Dim EndDepth As Double
        Dim trackLft As Double
        Dim newDepth As Double

        If Track Is Nothing Then Return
        If Track.CanAcceptText = False Then Return

        'Get applicable increment
        Inc = Track.StepSize
        If Inc = 0 Then Inc = 1

        'Get text object
        A = Track.Item("objText")

        'Get track left position
        trackLft = Track.Item("Left")


        If A Is Nothing Then Return

        'Retrieve current location of text box being edited
        If Not Editor.Tag Is Nothing Then
            'Locate existing item
            ul = Editor.Tag
            C = ul.TextItem
            If Editor.Text.Trim = "" Then
                'delete item
                A.Remove(CLng(C.Item("Key")).ToString)
                C = Nothing
                Editor.Visible = False
                Return
            End If
        End If

        outstring = ""

        'Get new item if not previously defined
        If Track.FixedTextBoxWidth Then


            If Not C Is Nothing Then outstring = C.Item("Interval")
            Console.WriteLine("range=" & outstring)

            frmEnterDepthRange.DepthInterval = outstring
            frmEnterDepthRange.DepthItemToEdit = "Lithology Interval"
            frmEnterDepthRange.ShowDialog()

            ' If the dialog is cancelled the interval stays as it was. A start or end at or below
            ' zero abandons the save and leaves the editor open. For example 12.5 and 20 give
            ' "[12.5-20.0]".
            If frmEnterDepthRange.PressedOK Then
                StartDepth = frmEnterDepthRange.StartDepth
                EndDepth = frmEnterDepthRange.StopDepth
                If StartDepth <= 0 Then Return
                If EndDepth <= 0 Then Return
                outstring = "[" & Format(StartDepth, "####0.0") & "-" & _
                        Format(EndDepth, "####0.0") & "]"
            End If
        End If

        If C Is Nothing Then
            C = New clsTextItem
            A.Add(C)
        End If


        C.Item("Interval") = outstring

        C.Item("Text") = Editor.Text
        C.Item("Font") = txtFont
        ' This reverses the screen mapping from pixels to track-relative inches. For example 144
        ' px at 96 DPI, scroll 10, track 2.0 gives 1.5 + 1.0 - 2.0 = 0.5.
        C.Item("Left") = Editor.Left / (DPIx * Zoom) + HscrollValue * 0.1 - trackLft
        C.Item("Top") = Editor.Top - pict.Top
        C.Item("Width") = CInt(Editor.Width * (96 / DPIx) / Zoom)
        C.Item("Height") = CInt(Editor.Height * (96 / DPIy) / Zoom)
        C.Item("Justify") = Editor.TextAlign
        C.Item("Color") = Editor.ForeColor


        ' Converts the top pixel to 0.25-inch rows, adds the scroll and snaps down to a whole
        ' step. The 0.01 terms stop a value a hair below a step from losing one. For example Top
        ' 250, DPIy 96, Zoom 1, Inc 1, scroll 10 gives 250 / 24 + 10 = 20.42, stored as depth 20.
        newDepth = Fix((CInt(C.Item("Top")) / (0.25 * DPIy * Zoom) * Inc + VscrollValue * Inc + 0.01) / Inc + 0.01) * Inc
        C.Item("Depth") = Fix((newDepth / Inc) + 0.01) * Inc

        'Hide text editor box
        C = Nothing
        Editor.Visible = False

    End Sub

    ''' <summary>
    ''' The mouse position is relative to the picture, so pict.Top is added to reach the parent's
    ''' coordinates. The cleared Tag tells StoreTextBox to create a new item.
    ''' </summary>
    Public Sub PositionEditor(ByVal Editor As TextBox, _
    ByVal pict As PictureBox, ByVal e As MouseEventArgs)

        Editor.Left = e.X
        Editor.Top = e.Y + pict.Top
        Editor.Tag = Nothing

        Editor.Visible = True

    End Sub

    ''' <summary>
    ''' The menu's SourceControl is the label it opened on, and that label's Tag leads to the item
    ''' and its track. Only the data is removed here; the label stays until it is cleared.
    ''' </summary>
    Public Sub DeleteTextbox(ByVal Menu As ContextMenuStrip)

        Dim item As Label
        Dim ul As clsLabelClass
        Dim itmTrk As clsTrackItem
        Dim A As clsTextObject
        Dim C As clsTextItem


        item = Menu.SourceControl
        ul = item.Tag
        C = ul.TextItem
        itmTrk = ul.TrackItem
        A = itmTrk.Item("objText")

        A.Remove(CLng(C.Item("Key")).ToString)


    End Sub

    ''' <summary>
    ''' Copies the item's text, font, colour and alignment into the editor and puts the
    ''' clsLabelClass in Editor.Tag so StoreTextBox updates this item. It then removes the label
    ''' while the item stays stored.
    ''' </summary>
    Public Sub LabelDoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs, _
    ByRef Editor As TextBox, ByVal pict As PictureBox, ByVal VscrollValue As Integer, _
    ByVal HscrollValue As Integer, ByVal Zoom As Double)


        Dim L As New Label
        Dim item As Label
        Dim ul As clsLabelClass
        Dim F As Font
        Dim itmTxt As clsTextItem
        Dim Inc As Double

        item = sender
        ul = item.Tag
        itmTxt = ul.TextItem
        EditTextInCurrentTrack = ul.TrackItem

        'Get increment applicable to data being passed in
        'Chk to see if 0, if so, make it 1
        Inc = ul.TrackItem.StepSize
        If Inc = 0 Then Inc = 1

        F = itmTxt.Item("Font")
        L.AutoSize = True
        L.Text = itmTxt.Item("Text")
        L.Font = New Font(F.Name, CSng(F.SizeInPoints * Zoom), F.Style)

        Editor.Text = itmTxt.Item("Text")
        Editor.Font = L.Font
        Editor.ForeColor = itmTxt.Item("Color")
        ' This is the same depth mapping as UpdateScreen, plus pict.Top for the parent's
        ' coordinates.
        Editor.Top = (itmTxt.Item("Depth") - VscrollValue * Inc) * ul.DPIy * _
            0.25 / Inc * Zoom + pict.Top

        If ul.TrackItem.FixedTextBoxWidth Then
            Editor.Left = (ul.TrackItem.Item("Left") - HscrollValue * 0.1) * ul.DPIx * Zoom
            Editor.Width = ul.TrackItem.Item("Width") * ul.DPIx * Zoom
            Editor.Height = itmTxt.Item("Height") * ul.DPIy / 96 * Zoom
        Else
            Editor.Left = (itmTxt.Item("Left") + ul.TrackItem.Item("Left") - HscrollValue * 0.1) * ul.DPIx * Zoom
            Editor.Width = itmTxt.Item("Width") * ul.DPIx / 96 * Zoom
            Editor.Height = itmTxt.Item("Height") * ul.DPIy / 96 * Zoom
        End If
        Editor.TextAlign = itmTxt.Item("Justify")

        Editor.Visible = True
        Editor.Tag = ul
        Editor.SelectionStart = 0
        Editor.SelectionLength = 0
        Editor.Focus()
        L.Refresh()

        pict.Controls.Remove(item)
        item = Nothing
        itmTxt = Nothing
    End Sub


    Public Sub UpdateTextInAllTracks(ByVal Canvas As IGraphicsObject, ByVal pict As PictureBox, _
    ByVal Deleg As System.Delegate, ByVal VscrollValue As Integer, ByVal HScrollValue As Integer, _
    ByVal Zoom As Double, ByVal Tracks() As clsTrackItem, ByRef menu As ContextMenuStrip)

        Dim C As clsTrackItem

        For Each C In Tracks

            UpdateScreen(Canvas, pict, Deleg, VscrollValue, HScrollValue, Zoom, C, menu)

        Next

    End Sub

    Public Sub UpdateTextToPrinter(ByVal objGraphics As IGraphicsObject, ByVal Track As clsTrackItem, _
        ByVal inc As Double, ByVal StartY As Double)
        'inc = Increment in pgVAlue between each Pixel (pg val=1.0 @ 4" spacing)
        'startY = start printer value in inches

        Dim w As Double
        Dim H As Double
        Dim ar As Double
        Dim objtxt As clsTextObject
        Dim Location As String
        Dim C() As clsTextItem
        Dim txt As clsTextItem
        Dim tim As Double
        Dim tmp As Object
        Dim justify As HorizontalAlignment
        Dim ws As Double
        Dim trackLfT As Double
        Dim Font As Drawing.Font
        Dim StartDepth As Double

        Dim pghigh As Double
        Dim area As Double
        Dim trackWidth As Double

        pghigh = objGraphics.Height

        If Track Is Nothing Then Return
        If Track.CanAcceptText = False Then Return

        'Extract text object from track
        objtxt = Track.Item("objText")
        If objtxt Is Nothing Then Return

        'non-0 increment? if not, assume 1.0

        Dim StepInc As Double = Track.StepSize
        If StepInc = 0 Then StepInc = 1

        'Calculate start depth for text
        '--Start depth is 11 values (1st text label) above the actual starting
        '--point to allow for first label to be plotted before it actually enters
        '--the 1st print window.


        'Find text offset
        StartDepth = Track.Item("Rndr_startdepth")
        trackLfT = Track.Item("Left")
        trackWidth = Track.Item("Width") * 96

        'Print all text into window to limit time
        C = objtxt.RenderToLabel(StartDepth - 11 * StepInc, StartDepth + _
            pghigh / inc * StepInc + 11 * StepInc)
        If C Is Nothing Then Return

        ws = inc / 0.25


        For Each txt In C
            If Not txt Is Nothing Then

                'Draw text
                ar = txt.Item("Left")
                ' The vertical position is the number of steps below the start depth, times inc,
                ' plus StartY. For example depth 25, start 20, StepInc 1, inc 0.25, StartY 1 gives
                ' 1.25 + 1 + 0.002 = 2.252.
                tim = (txt.Item("Depth") - StartDepth) * inc / StepInc + StartY + 0.002

                w = txt.Item("Width")
                H = txt.Item("Height")

                Font = txt.Item("Font")
                Location = LTrim(txt.Item("Interval") & " ") & txt.Item("Text")
                justify = txt.Item("Justify")

                area = w * H
                tmp = txt.Item("Color")
                If tmp Is Nothing Then
                    objGraphics.PenColor = Color.Black
                Else
                    objGraphics.PenColor = tmp
                End If

                ' These are the screen width rules in 96-per-inch units. Fixed-width tracks take
                ' the track width. Overlong boxes end 10 units before the edge and are at least
                ' half an inch wide. In both cases the height keeps the area.
                If Track.FixedTextBoxWidth Then

                    w = trackWidth  'Print-width

                    H = area / w

                ElseIf (ar + trackLfT) * 96 + w > (trackLfT * 96) + trackWidth Then

                    'Adjust width if textbox is too wide
                    w = trackLfT * 96 + trackWidth - (ar + trackLfT) * 96 - 10
                    If w <= .5 * 96 Then w = 0.5 * 96
                    H = area / w

                End If


#If TextBoxPositionPixelsBased = 1 Then
                objGraphics.Stretch(100, ws * 100)
                objGraphics.DrawString(Font, Location, ar + trackLfT, tim / ws, w, H, justify)
                objGraphics.Stretch(100, 100 / ws)
#Else
                objGraphics.DrawString(Font, Location, ar + trackLfT, tim, w, H, justify)

#End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Center maps to TopCenter; any other value falls to TopLeft.
    ''' </summary>
    Private Function cnvTextAlign(ByVal arg As HorizontalAlignment) As ContentAlignment

        ' Right maps to TopRight and Left to TopLeft. Every result is a top-row alignment, so
        ' label text begins at the top edge where the depth is placed.
        Select Case arg
            Case HorizontalAlignment.Left
                Return ContentAlignment.TopLeft
            Case HorizontalAlignment.Right
                Return ContentAlignment.TopRight
            Case HorizontalAlignment.Center
                Return ContentAlignment.TopCenter
            Case Else
                Return ContentAlignment.TopLeft
        End Select

    End Function

End Module
