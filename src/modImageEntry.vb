Option Strict On
Option Explicit On
Imports System.IO

Module ModImageEntry
    Public ScrnDPIy As Double
    Public ScrnDPIx As Double
    ''' <summary>
    ''' A routine to clear all images from the on-screen PictureBox object (pict).
    ''' They still exist in the clsTrackItem objects, but nothing appears on screen.
    ''' No recent calls
    ''' </summary>
    ''' <param name="pict">The PictureBox object.</param>
    Public Sub ClearImagesFromScreen(ByVal pict As PictureBox)
        Dim ctl As Control, Loop2 As Boolean
        Loop2 = False
        ' Removing controls inside the For Each changes the collection being walked, so one pass
        ' can miss some; passes repeat until one removes nothing.
        Do Until Loop2
            Loop2 = True
            For Each ctl In pict.Controls
                If TypeOf ctl Is PictureBox Then
                    ' Every child PictureBox must carry an ICleanUp in Tag, as UpdateScreen sets;
                    ' otherwise this line throws.
                    CType(ctl.Tag, ICleanUp).CleanUp()
                    ctl.ContextMenuStrip = Nothing
                    ctl.Tag = Nothing
                    ctl.Parent = Nothing
                    ctl.Visible = False
                    pict.Controls.Remove(ctl)
                    Loop2 = False
                End If
            Next ctl
        Loop
    End Sub
    ''' <summary>
    ''' UpdateScreen - A routine that updates all of the images appearing in the on-screen PictureBox (pict).
    ''' It fetches the relevant images from data objects, and adds them as needed to pict.
    ''' Images are fetched if the track location (based on scrollValue and canvas dpi) intersects with the screen.
    ''' </summary>
    ''' <param name="Canvas">The graphics object.</param>
    ''' <param name="pict">The screen PictureBox.</param>
    ''' <param name="VscrollValue">The vertical scroll-bar value.</param>
    ''' <param name="HscrollValue">The horizontal scroll-bar value.</param>
    ''' <param name="Track">The clsTrackItem object that might need to show images on screen.</param>
    ''' <param name="Zoom">The zoom percent value.</param>
    Public Sub UpdateScreen(ByVal Canvas As IGraphicsObject, ByVal pict As PictureBox, ByVal VscrollValue As Integer, ByVal HscrollValue As Integer _
    , ByVal Track As clsTrackItem, ByVal Zoom As Double, ByVal Menu As ContextMenuStrip)
        Dim obj As PictureBox, objPictClass As clsPictureClass
        Dim PixelsPerMeter As Double, StepSize As Double
        Dim AllBitmapItems As clsBitmapItem()
        Dim AllBitmaps As clsBitmapObject, BitmapItem As clsBitmapItem
        ' Each step cell is a quarter inch at 100% zoom, so 96 DPI gives 24 pixels per cell. This
        ' value is per cell; dividing by StepSize gives pixels per depth unit, as stored in
        ' objPictClass.
        PixelsPerMeter = 0.25 * Canvas.DPIy * Zoom / 100
        ' Cells visible in pict at the zoom plus one: a 480-pixel box at 96 DPI holds 20 cells at
        ' 100%, so this gives 21.
        Dim NumIntervals As Double = pict.Height / Canvas.DPIy / 0.25 * 100 / Zoom + 1
        If Track Is Nothing Then Exit Sub
        If Track.FixedTextBoxWidth = False Then Exit Sub
        AllBitmaps = CType(Track("objImage"), clsBitmapObject)
        If AllBitmaps Is Nothing Then Exit Sub
        StepSize = Track.StepSize
        If StepSize = 0 Then StepSize = 1
        ' The window starts 11 cells above the top so that images anchored above the view but
        ' reaching into it are still fetched; the 240-pixel height cap equals 10 cells at 24
        ' pixels each.
        AllBitmapItems = AllBitmaps.ImageItems(VscrollValue * StepSize - 11 * StepSize, _
                            VscrollValue * StepSize + NumIntervals * StepSize)
        If AllBitmapItems Is Nothing Then Exit Sub
        Dim TrackLeft, TrackWidth As Double
        TrackLeft = CDbl(Track("Left"))
        TrackWidth = CDbl(Track("Width"))
        For Each BitmapItem In AllBitmapItems
            obj = New PictureBox
            obj.BackColor = Color.Black
            obj.SizeMode = PictureBoxSizeMode.StretchImage
            ' Depth 2.3, scroll 20, step 0.1 and 24 pixels per cell give (2.3 - 2.0) * 24 / 0.1 =
            ' 72.
            obj.Top = CInt(((BitmapItem.Depth - VscrollValue * StepSize) * PixelsPerMeter) / StepSize)
            ' Track Left and Width are in inches and each scroll step is 0.1 inch; the +1 here and
            ' the -1 on the width keep the picture inside the track borders. Left 2, scroll 5, 96
            ' DPI and 100% zoom give 145.
            obj.Left = CInt((TrackLeft - HscrollValue * 0.1) * Canvas.DPIx * Zoom / 100 + 1) 'Horizonal screen value is a minimum of 0.1 = 1 pixel
            obj.Width = CInt(TrackWidth * Canvas.DPIx * Zoom / 100 - 1)
            ' The cap is written back into the stored item, so it also holds for printing.
            If BitmapItem.Height > 240 Then BitmapItem.Height = 240 'Makes sure that a user doesn't import a ridiculously-sized image.
            ' Height is in pixels at 96 DPI, rescaled to the canvas DPI and zoom.
            obj.Height = CInt(BitmapItem.Height * Canvas.DPIy / 96 * Zoom / 100)
            obj.Parent = pict
            obj.ContextMenuStrip = Menu
            objPictClass = New clsPictureClass
            objPictClass.DPIx = Canvas.DPIx
            objPictClass.DPIy = Canvas.DPIy
            objPictClass.BitmapData = BitmapItem
            objPictClass.Display = obj
            objPictClass.PixelsPerMeter = 0.25 * Canvas.DPIy * Zoom / 100 / StepSize
            objPictClass.TrackItem = Track
            ' ClearImagesFromScreen casts this Tag to ICleanUp, and DeleteImage reads it back as
            ' clsPictureClass.
            obj.Tag = objPictClass
            obj.Visible = True
        Next BitmapItem
    End Sub

    ''' <summary>
    ''' StoreImage - This routine stores an image in the clsTrackItem object.
    ''' </summary>
    ''' <param name="pict">The PictureBox object to add the image to.</param>
    ''' <param name="BaseImage">The intact image obtained from the file.</param>
    ''' <param name="VscrollValue">The verticl scroll value.</param>
    ''' <param name="Y_pixels">mouse y coordinate where the image will be anchored (the top left corner)</param>
    ''' <param name="HScrollValue">The horizontal scroll value.</param>
    ''' <param name="Track">The clsTrackItem in which to store the image.</param>
    ''' <param name="Zoom">The zoom percent value.</param>
    Public Sub StoreImage(ByVal pict As PictureBox, ByVal BaseImage As Bitmap, ByVal VscrollValue As Integer, ByVal Y_pixels As Integer _
        , ByVal HScrollValue As Integer, ByVal Track As clsTrackItem, ByVal Zoom As Double _
            , ByVal DPIx As Double, ByVal DPIy As Double)
        Dim BitmapItem As clsBitmapItem
        Dim AllBitmaps As clsBitmapObject
        Dim Depth As Double
        Dim StepSize As Double
        If Track Is Nothing Then Exit Sub
        StepSize = Track.StepSize
        If StepSize = 0 Then StepSize = 1
        ' Mouse y in cells, times step, plus the scrolled depth: y 72 at 96 DPI, 100% zoom, step
        ' 0.1 and scroll 20 gives 2.31. The 0.01 keeps a click on a cell edge from falling into
        ' the cell above.
        Depth = Y_pixels / (0.25 * DPIy * (Zoom / 100)) * StepSize + VscrollValue * StepSize + 0.01
        If Track.FixedTextBoxWidth = False Then Exit Sub
        If BaseImage Is Nothing Then Exit Sub
        AllBitmaps = CType(Track("objImage"), clsBitmapObject)
        ' The image container is created when the first image is stored.
        If AllBitmaps Is Nothing Then AllBitmaps = New clsBitmapObject : Track("objImage") = AllBitmaps
        BitmapItem = New clsBitmapItem
        With BitmapItem
            .Image = BaseImage
            ' Snapped with the same formula as grain-size cells, so 2.31 becomes 2.3.
            .Depth = Fix(Depth / StepSize + 0.001) * StepSize 'Start of the 10cm cell
            AllBitmaps.AddImage(BitmapItem)
        End With
    End Sub
    ''' <summary>
    ''' Deletes an image on screen.  It is deleted from its object container in the clsTrackItem objects.
    ''' </summary>
    ''' <param name="Menu">A ContextMenuStrip object.</param>
    Public Sub DeleteImage(ByVal Menu As ContextMenuStrip)
        Dim PictureBox As PictureBox, PictClass As clsPictureClass, objImage As clsBitmapItem
        Dim Track As clsTrackItem, AllBitmaps As clsBitmapObject
        ' SourceControl must be a PictureBox made by UpdateScreen, with a clsPictureClass Tag.
        ' Only the stored item is removed; the PictureBox is left in place.
        PictureBox = CType(Menu.SourceControl, PictureBox)
        PictClass = CType(PictureBox.Tag, clsPictureClass)
        objImage = PictClass.BitmapData
        Track = PictClass.TrackItem
        AllBitmaps = CType(Track("objImage"), clsBitmapObject)
        AllBitmaps.RemoveImage(objImage)
    End Sub

    ''' <summary>
    ''' Updates all tracks (where appropriate) in the drawing canvas, as based on the current scroll positions.
    ''' </summary>
    ''' <param name="Canvas">The graphics object.</param>
    ''' <param name="pict">The screen PictureBox.</param>
    ''' <param name="AllTracks">The clsTrackObject which contains all of the track information.</param>
    ''' <param name="VscrollValue">The vertical scroll-bar value.</param>
    ''' <param name="HScrollValue">The horizontal scroll-bar value.</param>
    ''' <param name="Zoom">The screen-zoom percent value.</param>
    Public Sub UpdateImagesInAllTracks(ByVal Canvas As IGraphicsObject, ByVal pict As PictureBox, _
        ByVal AllTracks As clsTrackObject, ByVal VscrollValue As Integer, ByVal HScrollValue As Integer, _
        ByVal zoom As Double, ByVal Menu As ContextMenuStrip)
        Dim Track As clsTrackItem
        ' All tracks add their pictures to the same pict; tracks that fail UpdateScreen's checks
        ' are skipped.
        For Each Track In AllTracks.AllTrackItems
            UpdateScreen(Canvas, pict, VscrollValue, HScrollValue, Track, zoom, Menu)
        Next Track
    End Sub
    ''' <summary>
    ''' UpdateImagesToPrinter - a routine that redraws a track in stripped-down format
    ''' </summary>
    ''' <param name="objgraphics">The graphics object</param>
    ''' <param name="Track">The clsTrackItem that needs to have its images updated.</param>
    ''' <param name="inc">The number of screen-pixels that correspond to the screen-resolution interval
    '''  (ie. Track.TrackStepSize)</param>
    ''' <param name="StartY">The top y screen-coordinate of the drawing area for the track.</param>
    ''' <remarks>Not finished.  No recent calls.</remarks>
    Public Sub UpdateImagesToPrinter(ByVal objgraphics As IGraphicsObject, ByVal Track As clsTrackItem, _
        ByVal inc As Double, ByVal StartY As Double)
        Dim Item As clsBitmapItem, AllItems() As clsBitmapItem, AllBitmaps As clsBitmapObject
        Dim Ydep As Double, EndY As Double = objgraphics.Height
        If Track Is Nothing Then Exit Sub
        If Track.FixedTextBoxWidth = False Then Exit Sub
        AllBitmaps = CType(Track("objImage"), clsBitmapObject)
        If AllBitmaps Is Nothing Then Exit Sub
        Dim StepSize As Double = Track.StepSize
        If StepSize = 0 Then StepSize = 1
        Dim Rndr_startdepth = CDbl(Track("Rndr_startdepth"))
        ' The image sits 0.01 in from each track edge, hence 0.02 off the width.
        Dim TrackLeft As Double = CDbl(Track("Left")) + 0.01
        Dim TrackWidth As Double = CDbl(Track("Width")) - 0.02
        ' EndY / inc is the number of cells on the page; the window adds 11 cells above, as on
        ' screen, and 12 below. EndY 1000, inc 20 and step 0.1 span 5.0 depth units plus the
        ' margins.
        AllItems = AllBitmaps.ImageItems(Rndr_startdepth - (11 * StepSize), Rndr_startdepth + (EndY / inc * StepSize) + (12 * StepSize))
        If AllItems Is Nothing Then Exit Sub
        For Each Item In AllItems
            With Item
                Ydep = (.Depth - Rndr_startdepth) * inc / StepSize + StartY + 0.002
                ' Height is in 96-DPI pixels at 24 per cell, so a height of 240 draws as 10 * inc.
                objgraphics.DrawImage(.Image, TrackLeft, Ydep, TrackWidth, .Height / 24 * inc)
            End With
        Next Item
    End Sub

End Module
