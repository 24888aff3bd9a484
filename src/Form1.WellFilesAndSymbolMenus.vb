Imports System.Data.SqlClient
Imports System.Math
Imports System.IO
Imports System.IO.Compression
Imports System.Security.Cryptography
Imports System.Runtime.Serialization.Formatters.Binary

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Picks a context menu from the horizontal position x within the clicked lithology track.
    ''' GridColumn(1) to GridColumn(9) are treated as ascending column edges. Select Case takes the
    ''' first range that matches, so an x exactly on a shared edge goes to the left-hand column. For
    ''' example, x equal to GridColumn(2) opens the oil-stain menu rather than the porosity menu.
    ''' Nothing is shown when no track has been clicked, or when the track's grid is not a
    ''' clsDrawLitho.
    ''' </summary>
    Private Sub DisplayLithoMenus(ByVal x As Double, ByVal MenuX As Integer, ByVal MenuY As Integer)
        If ClickedTrackToEdit Is Nothing Then Exit Sub
        If TypeOf ClickedTrackToEdit.Grid Is clsDrawLitho = False Then Exit Sub

        Select Case x
            Case ClickedTrackToEdit.GridColumn(1) To ClickedTrackToEdit.GridColumn(2)
                OilStainContextMenu.Show(MenuX, MenuY)
            Case ClickedTrackToEdit.GridColumn(2) To ClickedTrackToEdit.GridColumn(3)
                PorosityContextMenu.Show(MenuX, MenuY)
            ' An x inside this range, or exactly on GridColumn(4), stops here and shows no menu.
            ' Because matching is first-range-wins, such a point never reaches the lithology range
            ' below.
            Case ClickedTrackToEdit.GridColumn(3) To ClickedTrackToEdit.GridColumn(4)
            Case ClickedTrackToEdit.GridColumn(4) To ClickedTrackToEdit.GridColumn(5)
                ' The symbol family set by the last menu choice decides which symbol menu opens in
                ' this column. LithoMenuHandler stores "Lithology" under this key, and any value
                ' not listed here falls back to the lithology menu.
                Dim Type As String = SelectedSymbols.Item("LithologyType")
                Select Case Type
                    Case "Lithology"  'test litho type
                        LithologyContextMenu.Show(MenuX, MenuY)
                    Case "Accessory"
                        AccessoryContextMenu.Show(MenuX, MenuY)
                    Case "Stringer"
                        StringerContextMenu.Show(MenuX, MenuY)
                    Case "Fossil"
                        FossilContextMenu.Show(MenuX, MenuY)
                    Case Else
                        LithologyContextMenu.Show(MenuX, MenuY)
                End Select
            ' As with the column 3 to 4 range, an x in this range matches here and opens no menu.
            Case ClickedTrackToEdit.GridColumn(5) To ClickedTrackToEdit.GridColumn(6)
            Case ClickedTrackToEdit.GridColumn(6) To ClickedTrackToEdit.GridColumn(7)
                RoundingContextMenu.Show(MenuX, MenuY)
            Case ClickedTrackToEdit.GridColumn(7) To ClickedTrackToEdit.GridColumn(8)
                SortingContextMenu.Show(MenuX, MenuY)
            Case ClickedTrackToEdit.GridColumn(8) To ClickedTrackToEdit.GridColumn(9)
                SneiderContextMenu.Show(MenuX, MenuY)
        End Select

    End Sub
    ''' <summary>
    ''' Turns a vertical mouse offset ey into a depth for the clicked track. ey is scaled by 100
    ''' over the zoom value from txtZoom, then divided by DPIy times the track's UnitHeight, which
    ''' gives a number of steps. That is added to the scroll position and multiplied by StepSize.
    ''' Example: ScrollBarValue 10, ey 48, zoom 100, DPIy 96, UnitHeight 0.5 and StepSize 0.5 give
    ''' (10 + 48 / 48) * 0.5 = 5.5.
    ''' </summary>
    Private Function GetDepthFromScreen(ByVal ScrollBarValue As Integer, ByVal ey As Integer) As Double
        Dim DeltaY As Double = 0
        Dim StepSize As Double
        ' -9999 is what callers receive when no track has been clicked, because the calculation
        ' below is then skipped.
        Dim CurrentDepth As Double = -9999

        StepSize = AllTracks.StepSize
        If ClickedTrackToEdit IsNot Nothing Then
            DeltaY = ClickedTrackToEdit.Item("UnitHeight")
            CurrentDepth = (ScrollBarValue + (ey * 100.0 / GetZoom(txtZoom.Text)) / (DPIy * DeltaY)) * StepSize
        End If
        Return CurrentDepth
    End Function

    ''' <summary>
    ''' Gives a 1-based row number under the mouse, measured from the top of the visible area with
    ''' the same scaling as GetDepthFromScreen. Unlike that method, it uses the hovered track,
    ''' MouseOverTrack, and does not check it for Nothing. Fix drops the fraction before 1 is added.
    ''' Example: ey 45, zoom 100, DPIy 96, UnitHeight 0.25 give 45 / 24 = 1.875, so the result is 1
    ''' + 1 = 2.
    ''' </summary>
    Private Function GetLineIndex(ByVal ey As Integer) As Integer
        Dim DeltaY As Double

        DeltaY = MouseOverTrack.Item("UnitHeight")
        GetLineIndex = Fix((ey * 100.0 / GetZoom(txtZoom.Text)) / (DPIy * DeltaY)) + 1
    End Function

    ''' <summary>
    ''' Records the track under x as the edit target. DisplayLithoMenus, GetDepthFromScreen and
    ''' TrackMouseDown all read ClickedTrackToEdit, so this must run before them for the click to
    ''' land on the right track.
    ''' </summary>
    Private Sub SelectTrackToEdit(ByVal x As Double)
        ClickedTrackToEdit = AllTracks.GetTrackByX(x)
    End Sub

    ''' <summary>
    ''' Keeps the hover target apart from the clicked one. GetLineIndex reads MouseOverTrack, so
    ''' moving the mouse does not change which track is being edited.
    ''' </summary>
    Private Sub MouseMovesOverTrack(ByVal x As Double)
        MouseOverTrack = AllTracks.GetTrackByX(x)
    End Sub

    ''' <summary>
    ''' Forwards a click to the selected track together with the current symbol choices. Any
    ''' exception from the track goes to ErrorEvent instead of leaving the mouse handler.
    ''' </summary>
    Private Sub TrackMouseDown(ByVal x As Double, ByVal y As Double)
        If Not (ClickedTrackToEdit Is Nothing) Then
            Try
                ClickedTrackToEdit.MouseDown(x, y, SelectedSymbols)
            Catch ex As Exception
                ErrorEvent(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Writes the project as an uncompressed binary-serialized clsWellProject. LoadData reads this
    ''' format back, and SaveAsZip and SaveAsEncrypted build the same container.
    ''' </summary>
    Private Sub SaveData(ByVal DestinationFile As String)
        Dim formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Dim ToSave As clsWellProject
        Dim FileStr As New FileStream(DestinationFile, FileMode.Create, IO.FileAccess.Write, FileShare.None, 100000)

        ' The keys "objHeader" and "objTrack" must match the keys that every loader reads back.
        ' Renaming one here would make files unreadable by LoadData, LoadFromZip and
        ' LoadFromEncrypted.
        ToSave = New clsWellProject
        ToSave.Add("objHeader", Header)
        ToSave.Add("objTrack", AllTracks)

        formatter.Serialize(FileStr, ToSave)
        FileStr.Close()
    End Sub

    ''' <summary>
    ''' Saves the project through a chain of streams: serializer to memory, then gzip, then the
    ''' supplied encryptor, then the file. LoadFromEncrypted reverses this chain, so it needs a
    ''' decryptor that matches CryptoTransform.
    ''' </summary>
    Private Sub SaveAsEncrypted(ByVal DestinationFile As String, ByVal CryptoTransform As System.Security.Cryptography.ICryptoTransform)
        Dim FileStream As New FileStream(DestinationFile, FileMode.Create, FileAccess.Write, FileShare.None, 100000)
        Dim CryptStream As New CryptoStream(FileStream, CryptoTransform, CryptoStreamMode.Write)
        Dim ZipStream As New GZipStream(CryptStream, CompressionMode.Compress)
        Dim Formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Dim ToSave As clsWellProject
        Dim BlockSize As Integer
        Dim Buffer() As Byte
        Dim bytesRead As Integer
        Dim MemStream As New MemoryStream

        BlockSize = 4096
        ReDim Buffer(BlockSize)

        ToSave = New clsWellProject
        ToSave.Add("objHeader", Header)
        ToSave.Add("objTrack", AllTracks)
        ' The whole project is serialized into memory first, then copied in blocks into the
        ' compressor. Only the gzip stream ever writes into the crypto layer.
        Formatter.Serialize(MemStream, ToSave)
        MemStream.Position = 0

        Do
            bytesRead = MemStream.Read(Buffer, 0, BlockSize)
            If bytesRead = 0 Then
                Exit Do
            End If
            ZipStream.Write(Buffer, 0, bytesRead)
        Loop
        MemStream.Close()
        ' Close order matters. Closing the gzip stream first flushes its compressed tail into the
        ' crypto stream, and closing that stream then writes the final cipher block to the file.
        ' Closing in any other order would leave the file truncated.
        ZipStream.Close()
        CryptStream.Close()
        FileStream.Close()
    End Sub

    ''' <summary>
    ''' Same container and block copy as SaveAsEncrypted, but with gzip only and no encryption.
    ''' LoadFromZip reads this format.
    ''' </summary>
    Private Sub SaveAsZip(ByVal DestinationFile As String)
        Dim FileStream As New FileStream(DestinationFile, FileMode.Create, FileAccess.Write, FileShare.None, 100000)
        ' The gzip stream is created with leaveOpen set to True, so closing it does not close the
        ' file. That is why FileStream is closed on its own afterwards.
        Dim ZipStream As New GZipStream(FileStream, CompressionMode.Compress, True)
        Dim Formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Dim ToSave As clsWellProject
        Dim BlockSize As Integer
        Dim Buffer() As Byte
        Dim bytesRead As Integer
        Dim MemStream As New MemoryStream

        BlockSize = 4096
        ReDim Buffer(BlockSize)

        ToSave = New clsWellProject
        ToSave.Add("objHeader", Header)
        ToSave.Add("objTrack", AllTracks)
        Formatter.Serialize(MemStream, ToSave)
        MemStream.Position = 0

        Do
            bytesRead = MemStream.Read(Buffer, 0, BlockSize)
            If bytesRead = 0 Then
                Exit Do
            End If
            ZipStream.Write(Buffer, 0, bytesRead)
        Loop
        MemStream.Close()
        ' The gzip stream must be closed before the file so that its final compressed block and
        ' trailer reach the disk.
        ZipStream.Close()
        FileStream.Close()
    End Sub

    ''' <summary>
    ''' Loads a file written by SaveAsEncrypted. The data is decrypted and decompressed fully into
    ''' memory, deserialized into a clsWellProject, and then the tracks and header are swapped in
    ''' and the log view is rebuilt. A failure in either stage shows a message, reports through
    ''' ErrorEvent and returns without rebuilding the view.
    ''' </summary>
    Private Sub LoadFromEncrypted(ByVal SourceFile As String, ByVal CryptoTransform As System.Security.Cryptography.ICryptoTransform)
        Dim FileStream As New FileStream(SourceFile, FileMode.Open, FileAccess.Read)
        Dim CryptStream As New CryptoStream(FileStream, CryptoTransform, CryptoStreamMode.Read)
        Dim ZipStream As New GZipStream(CryptStream, CompressionMode.Decompress)
        Dim ms As New MemoryStream
        Dim Formatter As Runtime.Serialization.IFormatter = New Runtime.Serialization.Formatters.Binary.BinaryFormatter

        Dim Loaded As clsWellProject
        Dim BlockSize As Integer
        Dim Buffer() As Byte
        Dim bytesRead As Integer

        BlockSize = 4096
        ReDim Buffer(BlockSize)
        Try
            ' Reading the gzip stream pulls data through the crypto stream. A wrong key or a
            ' damaged file therefore shows up in this loop and is handled by the first Catch.
            Do
                bytesRead = ZipStream.Read(Buffer, 0, BlockSize)
                If bytesRead = 0 Then
                    Exit Do
                End If
                ms.Write(Buffer, 0, bytesRead)
            Loop
        Catch Ex As Exception
            FileStream.Close()
            MsgBox(Ex.Message)
            ErrorEvent(Ex)
            Exit Sub
        End Try

        Try
            ms.Position = 0
            ' The flag is set before deserializing and reset to False in the Catch, so it stays
            ' True only when the content was accepted.
            m_SaveLastFileName = True
            ' A clsGPFileChecker binder is attached before Deserialize, so it takes part in
            ' resolving every type read from the stream.
            Formatter.Binder = New clsGPFileChecker()
            Loaded = Formatter.Deserialize(ms)

            AllTracks = Loaded.Item("objTrack")
            Header = Loaded.Item("objHeader")

            Dim da As Double
            Dim db As Double
            ' FindDepthLimits fills db and da. If da is less than db, the file is treated as blank
            ' and the GUI is not rebuilt, but AllTracks and Header have already been replaced at
            ' this point.
            AllTracks.FindDepthLimits(db, da)
            If da < db Then
                MsgBox("Blank File, no data")
                Exit Sub
            End If
            ' SetUnitRatio reads Header, so it has to run after Header has been assigned above and
            ' before the log side is rebuilt.
            SetUnitRatio()
            InitLogSideGui(AllTracks)
            PictureBox1.Invalidate()
        Catch ex As Exception
            FileStream.Close()
            CryptStream.Close()
            ZipStream.Close()
            ms.Close()
            m_SaveLastFileName = False
            MsgBox(ex.Message)
            ErrorEvent(ex)
            Exit Sub
        End Try

        FileStream.Close()
        CryptStream.Close()
        ZipStream.Close()
        ms.Close()
    End Sub
    ''' <summary>
    ''' Gzip-only counterpart of LoadFromEncrypted, reading files written by SaveAsZip. The steps
    ''' and error handling are the same except that there is no crypto layer.
    ''' </summary>
    Private Sub LoadFromZip(ByVal SourceFile As String)
        Dim FileStream As New FileStream(SourceFile, FileMode.Open, FileAccess.Read)
        ' leaveOpen is True here as well, so FileStream is closed explicitly in every exit path
        ' shown.
        Dim ZipStream As New GZipStream(FileStream, CompressionMode.Decompress, True)
        Dim ms As New MemoryStream
        Dim Formatter As Runtime.Serialization.IFormatter = New Runtime.Serialization.Formatters.Binary.BinaryFormatter

        Dim Loaded As clsWellProject
        Dim BlockSize As Integer
        Dim Buffer() As Byte
        Dim bytesRead As Integer

        BlockSize = 4096
        ReDim Buffer(BlockSize)
        Try
            Do
                bytesRead = ZipStream.Read(Buffer, 0, BlockSize)
                If bytesRead = 0 Then
                    Exit Do
                End If
                ms.Write(Buffer, 0, bytesRead)
            Loop
        Catch Ex As Exception
            FileStream.Close()
            ' Unlike the encrypted loader, this one also clears m_SaveLastFileName when reading
            ' the compressed data fails.
            m_SaveLastFileName = False
            MsgBox(Ex.Message)
            ErrorEvent(Ex)
            Exit Sub
        End Try

        Try
            ms.Position = 0
            m_SaveLastFileName = True
            Formatter.Binder = New clsGPFileChecker()
            Loaded = Formatter.Deserialize(ms)

            AllTracks = Loaded.Item("objTrack")
            Header = Loaded.Item("objHeader")

            Dim da As Double
            Dim db As Double
            AllTracks.FindDepthLimits(db, da)
            If da < db Then
                MsgBox("Blank File, no data")
                Exit Sub
            End If
            SetUnitRatio()
            InitLogSideGui(AllTracks)
            PictureBox1.Invalidate()
        Catch ex As Exception
            FileStream.Close()
            ZipStream.Close()
            ms.Close()
            m_SaveLastFileName = False
            MsgBox(ex.Message)
            ErrorEvent(ex)
            Exit Sub
        End Try

        FileStream.Close()
        ZipStream.Close()
        ms.Close()
    End Sub

    ''' <summary>
    ''' Loads the plain binary format written by SaveData. A file ending in .TGP, checked without
    ''' regard to case, is handled as a template: its saved header is replaced by a fresh
    ''' clsGPXHeader, well globals are reset, and the tracks go through InitTemplate. The blank-data
    ''' check, unit ratio and GUI rebuild then run for both kinds of file.
    ''' </summary>
    Private Sub LoadData(ByVal SourceFile As String)
        Dim formatter As Runtime.Serialization.IFormatter = New Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Dim Loaded As clsWellProject
        Dim FileStr As New FileStream(SourceFile, FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)


        Try
            m_SaveLastFileName = True
            formatter.Binder = New clsGPFileChecker()
            Loaded = formatter.Deserialize(FileStr)
            ' The stream is closed right after deserializing, before the header and tracks are
            ' picked out of the container.
            FileStr.Close()

            AllTracks = Loaded.Item("objTrack")
            Header = Loaded.Item("objHeader")

        Catch Ex As Exception
            FileStr.Close()
            m_SaveLastFileName = False
            MsgBox(Ex.Message)
            ErrorEvent(Ex)
            Exit Sub
        End Try

        FileStr.Close()
        If UCase(SourceFile).EndsWith(".TGP") Then
            Header = New clsGPXHeader
            InitWellGlobals()
            ' The template is given an explicit range only when m_TemplateStart is at least 0 and
            ' m_TemplateEnd is above 0. Otherwise the single-argument InitTemplate overload is
            ' used.
            If m_TemplateStart >= 0 And m_TemplateEnd > 0 Then
                InitTemplate(AllTracks, m_TemplateStart, m_TemplateEnd)
            Else
                InitTemplate(AllTracks)
            End If
        End If

        Dim da As Double
        Dim db As Double
        AllTracks.FindDepthLimits(db, da)
        If da < db Then
            MsgBox("Blank File, no data")
            Exit Sub
        End If

        SetUnitRatio()


        InitLogSideGui(AllTracks)

        ' This loader calls UpdateScreen, whereas the gzip and encrypted loaders only invalidate
        ' PictureBox1.
        UpdateScreen()
    End Sub

    ''' <summary>
    ''' Sets the text size factor from the loaded well's depth unit.
    ''' </summary>
    Private Sub SetUnitRatio()
        Dim Units As String
        'depth units
        Units = Header.Item("hdrUnit")
        ' The unit is compared in lower case, so "Meter" and "FEET" also match. Any other unit
        ' falls back to the same ratio as meters.
        If Units.ToLower = "meter" Then
            m_UnitRatio = 1.0
        ElseIf Units.ToLower = "feet" Then
            m_UnitRatio = 1.64
        Else
            m_UnitRatio = 1.0
        End If
    End Sub

    ''' <summary>
    ''' Runs for MnuFirstLitho through Handles, and for every other lithology item that
    ''' CreateLithoMenus wires up through UpdateMenu. It stores the family "Lithology" and the
    ''' item's Tag code. DisplayLithoMenus later reads the family to choose which menu to open.
    ''' </summary>
    Private Sub LithoMenuHandler(ByVal sender As System.Object, _
                       ByVal e As System.EventArgs) _
                       Handles MnuFirstLitho.Click

        Dim mi As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim lithology As String
        Dim lithologyType As String

        lithologyType = "Lithology"
        ' Tag holds the raw code, not the display text. The two differ after InitToolStripMenuItem
        ' has mapped a short code to a readable label.
        lithology = mi.Tag.ToString

        AddSelectedSymbol("LithologyType", lithologyType)
        AddSelectedSymbol("Lithology", lithology)
    End Sub
    ''' <summary>
    ''' Sets up a compact menu item showing bmp, with no image scaling, zero padding and margins,
    ''' and a height of 10. A known short code in txt is shown as its long name, while Tag keeps the
    ''' short code. Example: txt "v" is at index 4 in ButtonText, so the label becomes "Vuggy" and
    ''' Tag stays "v". An unknown txt is shown unchanged, and an empty txt matches index 0, giving
    ''' an empty label.
    ''' </summary>
    Private Sub InitToolStripMenuItem(ByVal Menu As ToolStripMenuItem, ByVal bmp As Bitmap, ByVal txt As String)
        Dim ButtonText() As String
        Dim ButtonTxt() As String
        Dim Label As String = ""

        ButtonText = New String() {"", "ig", "x", "io", "v", "p", "m", "o", "f", "e", "fn"}
        ButtonTxt = New String() {"", "InterGran", "InterXln", "InterOol", "Vuggy", "Pinpoint", "Moldic", "Organic", "Fracture", "Earthy", "Fenestral"}

        If Array.IndexOf(ButtonText, txt) >= 0 Then
            Label = ButtonTxt(Array.IndexOf(ButtonText, txt))
        Else
            Label = txt
        End If

        With Menu
            .ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
            .Image = bmp
            .Height = 10
            .Text = Label
            .Tag = txt         'diff drawing label, clicking label
            .Padding = New Padding(0, 0, 0, 0)
            .Margin = New Padding(0, 0, 0, 0)
        End With
    End Sub
    ''' <summary>
    ''' Builds depth symbol entries numbered from 1 for the main menu item and the right-side
    ''' context menu. Each pass draws symbol s into a 25 by 15 bitmap through DefRSNet, which
    ''' returns that symbol's label. The loop stops after the first pass whose label is blank. That
    ''' final pass is still handed to UpdateMenu, with "" passed as UpdateMenu's third argument.
    ''' </summary>
    Private Sub CreateRightDepth()
        Dim M_Children1 As ToolStripMenuItem
        Dim Labels As String
        Dim ButtonText As String
        Dim bmp As Bitmap

        Dim m As clsGraphicOutput

        M_Children1 = New ToolStripMenuItem

        Dim s As Integer = 1

        Do
            ButtonText = s.ToString.Trim
            bmp = New Bitmap(25, 15)
            m = New clsGraphicOutput(Graphics.FromImage(bmp))
            m.Clear()
            Labels = DefRSNet(m, 0.1, 0.12, 0.1, 0.1, 0, ButtonText)
            UpdateMenu(s, 1, "", RightDepthMenuItem, mnuRightDepthMenuItem, bmp, Labels, AddressOf RightDepthHandler)
            ' Each symbol is added twice. The first call adds it under the menu bar item, and the
            ' second collects it in M_Children1, which InitContextMenu later moves into the
            ' context menu.
            UpdateMenu(s, 0, "", Nothing, M_Children1, bmp, Labels, AddressOf RightDepthHandler)
            s = s + 1
            m = Nothing
        Loop While Labels.Trim <> ""
        InitContextMenu(M_Children1, RightSideDepthContextMenu)
    End Sub


    ''' <summary>
    ''' Works like CreateRightDepth but draws with DefLSNet. After the numbered symbols it adds a
    ''' "Formation Top" entry without a bitmap, at the index that follows the last drawn one.
    ''' </summary>
    Private Sub CreateLeftDepth()
        Dim M_Children1 As ToolStripMenuItem
        Dim Labels As String
        Dim ButtonText As String
        Dim bmp As Bitmap

        Dim m As clsGraphicOutput
        M_Children1 = New ToolStripMenuItem

        Dim s As Integer = 1
        Do
            ButtonText = s.ToString.Trim
            bmp = New Bitmap(25, 15)
            m = New clsGraphicOutput(Graphics.FromImage(bmp))
            m.Clear()
            Labels = DefLSNet(m, 0.01, 0.12, 0.1, 0.1, 0, ButtonText, "")
            UpdateMenu(s, 1, "", LeftDepthMenuItem, mnuLeftDepthMenuItem, bmp, Labels, AddressOf LeftDepthHandler)
            UpdateMenu(s, 0, "", Nothing, M_Children1, bmp, Labels, AddressOf LeftDepthHandler)
            s = s + 1
            m = Nothing
        Loop While Labels.Trim <> ""

        UpdateMenu(s, 1, "", LeftDepthMenuItem, mnuLeftDepthMenuItem _
                   , Nothing, "Formation Top", AddressOf LeftDepthHandler)
        UpdateMenu(s, 0, "", Nothing, M_Children1 _
                   , Nothing, "Formation Top", AddressOf LeftDepthHandler)

        InitContextMenu(M_Children1, LeftSideDepthContextMenu)
    End Sub
    ''' <summary>
    ''' Builds the numbered symbols from DefSNDRNet, stopping at the first blank label. The menu bar
    ''' entries receive bmp, which is Nothing, so only the context menu copies show the 15 by 15
    ''' symbol drawing.
    ''' </summary>
    Private Sub CreateSneiderIndex()
        Dim L As clsGraphicOutput
        Dim bmp As Bitmap = Nothing
        Dim SymbolBmp As Bitmap
        Dim Labels As String
        Dim M_Children1 As ToolStripMenuItem
        Dim s As Integer


        M_Children1 = New ToolStripMenuItem
        s = 1
        Do

            Labels = s.ToString.Trim
            SymbolBmp = New Bitmap(15, 15)
            L = New clsGraphicOutput(Graphics.FromImage(SymbolBmp))
            L.Clear()
            Labels = DefSNDRNet(L, 0.2, 0.01, 0.01, 0.15, Labels)

            UpdateMenu(s, 1, "", SneiderToolStripMenuItem, mnuSneiderRockIndexToolStripMenuItem, bmp, Labels, AddressOf SneiderMenuHandler)
            UpdateMenu(s, 0, "", Nothing, M_Children1, SymbolBmp, Labels, AddressOf SneiderMenuHandler)
            s = s + 1
            L = Nothing
        Loop While Labels.Trim <> ""
        InitContextMenu(M_Children1, SneiderContextMenu)
    End Sub
    ''' <summary>
    ''' Porosity symbols are drawn by DefPORNet into 30 by 15 bitmaps, numbered from 1 until a blank
    ''' label comes back. The same bitmap is used for both the menu bar item and the context menu
    ''' item.
    ''' </summary>
    Private Sub CreatePorosity()
        Dim M_Children1 As ToolStripMenuItem
        Dim L As clsGraphicOutput
        Dim bmp As Bitmap

        M_Children1 = New ToolStripMenuItem
        Dim Labels As String
        Dim s As Integer

        s = 1
        Do
            Labels = s.ToString.Trim
            bmp = New Bitmap(30, 15)
            L = New clsGraphicOutput(Graphics.FromImage(bmp))
            L.Clear()
            Labels = DefPORNet(L, 0.2, 0.01, 0.0, 0.15, Labels)
            UpdateMenu(s, 1, "", PorosityMenuToolStripMenuItem, mnuPorosityToolStripMenuItem, bmp, Labels, AddressOf PorosityMenuHandler)
            UpdateMenu(s, 0, "", Nothing, M_Children1, bmp, Labels, AddressOf PorosityMenuHandler)
            s = s + 1
            L = Nothing
        Loop While Labels.Trim <> ""
        InitContextMenu(M_Children1, PorosityContextMenu)
    End Sub
    ''' <summary>
    ''' Sorting symbols from DefSRTNet are built with the same blank-label loop, into 15 by 15
    ''' bitmaps. They feed both the sorting menu item and the context menu opened by
    ''' DisplayLithoMenus.
    ''' </summary>
    Private Sub CreateSorting()
        Dim M_Children1 As ToolStripMenuItem
        Dim Labels As String
        Dim bmp As Bitmap
        Dim L As clsGraphicOutput
        M_Children1 = New ToolStripMenuItem

        Dim ButtonText As String
        Dim s As Integer

        s = 1
        Do

            ButtonText = s.ToString.Trim

            bmp = New Bitmap(15, 15)
            L = New clsGraphicOutput(Graphics.FromImage(bmp))
            L.Clear()
            Labels = DefSRTNet(L, 0.15, 0.01, 0.01, 0.15, ButtonText)
            UpdateMenu(s, 1, "", SortingMenuToolStripMenuItem, mnuSortingToolStripMenuItem, bmp, Labels, AddressOf SortingMenuHandler)
            UpdateMenu(s, 0, "", Nothing, M_Children1, bmp, Labels, AddressOf SortingMenuHandler)

            s = s + 1
            L = Nothing
        Loop While Labels.Trim <> ""
        InitContextMenu(M_Children1, SortingContextMenu)
    End Sub
    ''' <summary>
    ''' Rounding symbols from DefRNDNet are built with the same blank-label loop and 15 by 15
    ''' bitmaps, for the menu item and the rounding context menu.
    ''' </summary>
    Private Sub CreateRounding()
        Dim M_Children1 As ToolStripMenuItem
        Dim L As clsGraphicOutput
        Dim bmp As Bitmap

        M_Children1 = New ToolStripMenuItem
        Dim Labels As String
        Dim s As Integer
        s = 1
        Do

            Labels = s.ToString.Trim

            bmp = New Bitmap(15, 15)
            L = New clsGraphicOutput(Graphics.FromImage(bmp))
            L.Clear()

            Labels = DefRNDNet(L, 0.15, 0.01, 0.01, 0.15, Labels)
            UpdateMenu(s, 1, "", RoundingToolStripMenuItem, mnuRoundingToolStripMenuItem, bmp, Labels, AddressOf RoundingMenuHandler)
            UpdateMenu(s, 0, "", Nothing, M_Children1, bmp, Labels, AddressOf RoundingMenuHandler)
            s = s + 1
            L = Nothing
        Loop While Labels.Trim <> ""
        InitContextMenu(M_Children1, RoundingContextMenu)
    End Sub
    ''' <summary>
    ''' Oil-stain symbols are drawn by DefOSNet into 15 by 15 bitmaps until a blank label comes
    ''' back. DisplayLithoMenus opens the resulting context menu for the first grid column.
    ''' </summary>
    Private Sub CreateOilStains()
        Dim ButtonText As String
        Dim M_Children1 As ToolStripMenuItem
        Dim L As clsGraphicOutput
        Dim bmp As Bitmap

        M_Children1 = New ToolStripMenuItem
        Dim Labels As String
        Dim s As Integer
        s = 1
        Do

            ButtonText = s.ToString.Trim

            bmp = New Bitmap(15, 15)
            L = New clsGraphicOutput(Graphics.FromImage(bmp))
            L.Clear()

            Labels = DefOSNet(L, 0.1, 0.07, 0.07, 0.1, ButtonText)
            UpdateMenu(s, 1, "", OilStainToolStripMenuItem, mnuOilstainToolStripMenuItem, bmp, Labels, AddressOf OilStainMenuHandler)
            UpdateMenu(s, 0, "", Nothing, M_Children1, bmp, Labels, AddressOf OilStainMenuHandler)
            s = s + 1
            L = Nothing
        Loop While Labels.Trim <> ""
        InitContextMenu(M_Children1, OilStainContextMenu)
    End Sub
    ''' <summary>
    ''' Fossil codes start at 101 and go up until DefAccsNET returns exactly "end". Unlike the
    ''' accessory and stringer loops, this label is not trimmed before the comparison. The "end"
    ''' entry is still passed to UpdateMenu, with "end" as its third argument, and context items are
    ''' checkable.
    ''' </summary>
    Private Sub CreateFossils()
        Dim M_Children1 As ToolStripMenuItem
        Dim L As clsGraphicOutput
        Dim bmp As Bitmap
        Dim ButtonStr As String

        M_Children1 = New ToolStripMenuItem

        Dim Labels As String
        Dim s As Integer

        s = 101
        Do
            ButtonStr = s.ToString.Trim

            bmp = New Bitmap(10, 10)
            L = New clsGraphicOutput(Graphics.FromImage(bmp))
            L.Clear()

            ' The same code string is passed in six argument positions, so DefAccsNET draws and
            ' labels symbol s in 10 by 10 pixels.
            Labels = DefAccsNET(L, ButtonStr, ButtonStr, ButtonStr, ButtonStr, ButtonStr, ButtonStr, -0.08, 0.18, 0.17, True)
            UpdateMenu(s, 101, "end", mnuFossilMenuToolStripMenuItem, FossilsToolStripMenuItem, bmp, Labels, AddressOf FossilMenuHandler)
            UpdateMenu(s, 0, "end", Nothing, M_Children1, bmp, Labels, AddressOf FossilMenuHandler)
            s = s + 1
            L = Nothing
        Loop Until Labels = "end"
        InitContextMenu(M_Children1, FossilContextMenu, True)
    End Sub

    ''' <summary>
    ''' Stringer codes start at 51 and use DefAccsNET like fossils and accessories. The fourth
    ''' argument is empty here, and the bitmaps are 16 by 16. Unlike fossils and accessories, the
    ''' stringer context items are not set to check on click.
    ''' </summary>
    Private Sub CreateStringersTextures()
        Dim ButtonStr As String
        Dim L As clsGraphicOutput
        Dim bmp As Bitmap
        Dim Labels As String
        Dim s As Integer
        Dim M_Children1 As ToolStripMenuItem

        M_Children1 = New ToolStripMenuItem

        s = 51          'stringer menu index 51
        Do
            ButtonStr = s.ToString.Trim
            bmp = New Bitmap(16, 16)
            L = New clsGraphicOutput(Graphics.FromImage(bmp))
            L.Clear()
            Labels = DefAccsNET(L, ButtonStr, ButtonStr, ButtonStr, "", ButtonStr, ButtonStr, -0.08, 0.23, 0.21, True)
            UpdateMenu(s, 51, "end", MnuStringerMenuToolStripMenuItem, StringerTextureToolStripMenuItem2, bmp, Labels, AddressOf StringerMenuHandler)
            UpdateMenu(s, 0, "end", Nothing, M_Children1, bmp, Labels, AddressOf StringerMenuHandler)
            s = s + 1
            L = Nothing
        Loop Until Labels.Trim = "end"
        InitContextMenu(M_Children1, StringerContextMenu)
    End Sub
    ''' <summary>
    ''' Accessory codes start at 1 and go up until the trimmed label is "end". They use the same
    ''' DefAccsNET call and 10 by 10 bitmaps as fossils, and their context items check on click.
    ''' </summary>
    Private Sub CreateAccessories()
        Dim M_Children1 As ToolStripMenuItem
        Dim ButtonStr As String
        Dim L As clsGraphicOutput
        Dim bmp As Bitmap
        Dim Labels As String
        Dim s As Integer

        M_Children1 = New ToolStripMenuItem

        s = 1
        Do
            ButtonStr = s.ToString.Trim

            bmp = New Bitmap(10, 10)
            L = New clsGraphicOutput(Graphics.FromImage(bmp))
            L.Clear()

            Labels = DefAccsNET(L, ButtonStr, ButtonStr, ButtonStr, ButtonStr, ButtonStr, ButtonStr, -0.08, 0.18, 0.17, True)
            UpdateMenu(s, 1, "end", MnuAccessoryMenuItem, AccessoryToolStripMenuItem, bmp, Labels, AddressOf AccessoryMenuHandler)
            UpdateMenu(s, 0, "end", Nothing, M_Children1, bmp, Labels, AddressOf AccessoryMenuHandler)
            s = s + 1

            L = Nothing
        Loop Until Labels.Trim = "end"
        InitContextMenu(M_Children1, AccessoryContextMenu, True)
    End Sub
    ''' <summary>
    ''' Lithology codes start at 1 and are drawn as 75 by 11 swatches until DefLithoNET returns
    ''' "Delete". The "Delete" entry is built before the test, so it is the last item in both the
    ''' menu bar list and the checkable context menu.
    ''' </summary>
    Private Sub CreateLithoMenus()

        Dim bmp As Bitmap
        Dim L As clsGraphicOutput
        Dim M_Children1 As ToolStripMenuItem
        Dim Labels As String
        Dim start As Integer

        start = 1
        M_Children1 = New ToolStripMenuItem

        Do

            bmp = New Bitmap(75, 11)
            L = New clsGraphicOutput(Graphics.FromImage(bmp))
            L.Clear()

            Labels = DefLithoNET(L, start.ToString, start.ToString, 0.0, 0.2, 0.0, True)
            UpdateMenu(start, 1, "", MnuFirstLitho, LithologyToolStripMenuItem, bmp, Labels, AddressOf LithoMenuHandler)
            UpdateMenu(start, 0, "", Nothing, M_Children1, bmp, Labels, AddressOf LithoMenuHandler)

            L = Nothing


            start = start + 1
        Loop Until Labels.Trim = "Delete"
        InitContextMenu(M_Children1, LithologyContextMenu, True)
    End Sub
    ''' <summary>
    ''' Moves every item collected in Menus into MyContextMenu, replacing what the context menu held
    ''' before, and sets CheckOnClick on each one. Every drop-down item must be a ToolStripMenuItem
    ''' for the cast to work. An empty Menus gives a zero-length array, leaving the context menu
    ''' empty.
    ''' </summary>
    Private Sub InitContextMenu(ByVal Menus As ToolStripMenuItem, ByVal MyContextMenu As ContextMenuStrip, Optional ByVal CheckOnClick As Boolean = False)
        Dim ar(0 To Menus.DropDownItems.Count - 1) As ToolStripItem
        Dim i As Integer

        MyContextMenu.Items.Clear()

        ' The items are copied into an array first because adding a ToolStripItem to another strip
        ' removes it from its old owner. Moving them straight out of DropDownItems while looping
        ' over it would skip entries, and Menus ends up empty afterwards.
        For i = 0 To Menus.DropDownItems.Count - 1
            ar(i) = Menus.DropDownItems(i)
            CType(ar(i), ToolStripMenuItem).CheckOnClick = CheckOnClick
        Next
        MyContextMenu.Items.AddRange(ar)

    End Sub
End Class
