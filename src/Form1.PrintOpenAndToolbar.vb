Imports System.Drawing.Printing
Partial Public Class Form1
	Inherits System.Windows.Forms.Form

#Region "Printing"
	''' <summary>
	''' Prepares a print job. It fills in missing scale and unit defaults in Header, makes sure
	''' printer settings exist and shows frmPrintOptions. It then builds PrintTracks and PrintHeader
	''' as copies of the live log, carrying the render keys the page handler reads. It returns False
	''' when Print was not pressed, when no printer settings are available or when no track object
	''' was produced, and both PrintPreview and PrintDocument stop on False.
	''' </summary>
	Private Function PrintingSetupOK() As Boolean
		Dim PagePrintScale As Double


		' Val gives 0 for an empty or non-numeric entry, and the default scale then replaces it
		' below.
		Dim WellScale As Double = Val(Header.Item("hdrWellScale"))
		Dim WellUnit As String = Header.Item("hdrUnit")
		Dim HeaderType As clsTypePrintedHeader
		Dim LogType As Integer

		Dim StepSize As Double

		Dim ClientLogo As String
		Dim ContractorLogo As String
		Dim FitToWidth As Boolean
		Dim StepFromObject As Double

		StepFromObject = AllTracks.StepSize

		If WellScale = 0 Then WellScale = 240 : Header.Add("hdrWellScale", "240")
		If WellUnit = "" Then WellUnit = "meter" : Header.Add("hdrUnit", "meter")
		' With no settings yet, the printer setup runs first, and its result is kept in
		' MyPrinterSettings for later jobs.
		If Not (MyPrinterSettings IsNot Nothing) Then PrinterSetup(True) : MyPrinterSettings = GPPrinterSettings.PrinterSettings
		' Mono's print dialog and preview leave a status-dialog controller on the document: a preview
		' through it prints for real, a print through the preview's prints nothing.
		GPPrintDocument.PrintController = New StandardPrintController
		' The dialog opens on the well's scale and the whole track object. After it closes, its
		' properties hold the user's choices, which are read below.
		frmPrintOptions.PrintScale = WellScale
		frmPrintOptions.TrackToPrint = AllTracks
		frmPrintOptions.ShowDialog()


		'If print was not pressed then exit
		If frmPrintOptions.PressedPrint = False Then Return False

		PagePrintScale = frmPrintOptions.PrintScale
		ClientLogo = frmPrintOptions.ClientLogo
		ContractorLogo = frmPrintOptions.ContractorLogo
		FitToWidth = frmPrintOptions.FitToPageWidth
		' These fields outlive this call, because the page handler and PrintCore read them while
		' pages are produced.
		PrintAllCores = frmPrintOptions.AppendAllCores
		HeaderType = frmPrintOptions.HeaderType
		CreateTIFFBitmap = frmPrintOptions.CreateTIFF
		CorePrintedHeaderType = HeaderType
		CorePrintToFitPage = FitToWidth
		LogType = frmPrintOptions.LogType


		' StepSize is the height of one depth row on paper in inches: the step is converted to
		' inches and divided by the print scale. A 0.5 meter step at scale 240 gives 39.37 * 0.5 /
		' 240, about 0.082 inches, and a 1 foot step at scale 240 gives 12 / 240 = 0.05. Any unit
		' other than "meter", compared in lower case, takes the 12 per unit branch.
		If WellUnit.ToLower = "meter" Then
			StepSize = 39.37007874015748 * StepFromObject / PagePrintScale
		Else
			StepSize = 12 * StepFromObject / PagePrintScale
		End If

		m_PrintHeader = frmPrintOptions.PrintHeader
		m_PrintLog = frmPrintOptions.PrintLog
		If Not (MyPrinterSettings Is Nothing) Then
			MyPrinterSettings.Copies = frmPrintOptions.Copies
			MyPrinterSettings.Collate = True

			' LogType 1 prints a copy of the log with a legend, and 2 prints a ratio plot built
			' from it without one. Any other value leaves PrintTracks and PrintHeader as an
			' earlier job left them.
			Select Case LogType
				Case 1
					m_Drawlegend = True
					PrintTracks = CopyTrackObject(AllTracks)
					PrintHeader = CopyHeaderObject(Header)
				Case 2
					m_Drawlegend = False
					PrintTracks = InitRatioPlot(AllTracks, "")
					PrintHeader = CopyHeaderObject(Header)

			End Select
			' A ratio plot that could not be built ends setup here, so nothing is printed.
			If PrintTracks Is Nothing Then Return False
			PrintHeader.PrintHeader = HeaderType
			' The Rndr_ keys give the renderer the row height, the start offsets and the depth
			' range chosen in the dialog.
			PrintTracks.Item("Rndr_UnitHeight") = StepSize
			PrintTracks.Item("Rndr_Trans_X") = 0.25
			PrintTracks.Item("Rndr_Trans_Y") = 0.0
			PrintTracks.Item("Rndr_Fast") = 20
			PrintTracks.Item("Rndr_startdepth") = frmPrintOptions.StartDepth
			PrintTracks.Item("Rndr_stopdepth") = frmPrintOptions.EndDepth

			PrintHeader.Add("Rndr_Trans_X", "0.25")
			PrintHeader.Add("Rndr_Trans_Y", "0.0")
			PrintHeader.Add("Rndr_Scale", "100.0")
			PrintHeader.Add("hdrClientname", ClientLogo)
			PrintHeader.Add("hdrContractor", ContractorLogo)
			' The page width in hdrWidth follows the header type: 10.4 for the wide header and
			' 7.95 for any other. PrintCore sets the same pair of widths for core pages.
			If TypeOf (HeaderType) Is clsPrintWideHeader Then
				PrintTracks.Add("hdrWidth", "10.4")
			Else
				PrintTracks.Add("hdrWidth", "7.95")
			End If
			If FitToWidth Then
				PrintTracks.Add("hdrFitToWidth", "Fit")
			Else
				PrintTracks.Add("hdrFitToWidth", "NoFit")
			End If

			Return True
		Else
			Return False
		End If

	End Function
	'-Render each page for a preview
	Private Sub PrintPreview()
		' Printing needs a saved well, because core files and TIFF page names are both found from
		' m_LastSavedFileName.
		If m_LastSavedFileName.Trim = "" Then Exit Sub
		If Not PrintingSetupOK() Then Exit Sub
		If Not frmPrintOptions.PressedPrint Then Exit Sub

		If MyPrinterSettings Is Nothing Then
			Exit Sub
		End If

		'- 8-Apr-11 /play setting reducing 1-line difference = stops black edge to page.
		Dim pageHeight As Single = MyPrinterSettings.DefaultPageSettings.PrintableArea.Height
		Dim pageWidth As Single = MyPrinterSettings.DefaultPageSettings.PrintableArea.Width
		' Mono gives no printable area; the paper size is kept then.
		If pageWidth > 0 Then MyPrinterSettings.DefaultPageSettings.PaperSize = New PaperSize("Custom", CInt(pageWidth), CInt(pageHeight))

		lblStatus.Text = "Printing"
		GPPrintDocument.PrinterSettings = MyPrinterSettings
		' The preview dialog drives GPPrintDocument, so each previewed page runs
		' GPPrintDocument_PrintPage below.
		GPPrintPreviewDialog.Document = GPPrintDocument
		GPPrintPreviewDialog.ShowDialog()

	End Sub

	'- Does the actual rendering
	Private Sub GPPrintDocument_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles GPPrintDocument.PrintPage
		' Runs once per page. Each page is drawn into an off-screen bitmap. Header pages come
		' first, then log pages, then, when all cores are appended, the logs of the core files.
		' e.HasMorePages, set by the renderers and PrintCore, decides whether another call
		' follows.
		Dim newg As IGraphicsObject
		Dim newbmp As Bitmap = Nothing

		' Static locals keep their values between pages and between print jobs: the header or log
		' phase, the next core number to look for, the TIFF page counter and the bitmap of the
		' last printed page.
		Static WorkingOnHeader As Boolean = True
		Static PrintingCore As Integer = 1
		Static imageCount As Integer = 0
		Static PagePrinted As Bitmap = Nothing
		Dim HeaderLastY As Double
		Dim HeaderTransY As Double

		'-draw the page
		newg = New clsGraphicOutput(e.Graphics)
		CType(newg, clsGraphicOutput).PageBounds = e.PageBounds
		newg.IsPreview = GPPrintDocument.PrintController.IsPreview
		'If using tiff then initalise the bitmap
		newbmp = GetBitmap(newg)

		' Drawing goes to the bitmap's Graphics and not to the printer's; the finished bitmap is
		' later copied onto the page or saved.
		Dim PageGraphics As Graphics = Graphics.FromImage(newbmp)
		newg = New clsGraphicOutput(PageGraphics)
		newg.IsPreview = False
		'-just set all background to white
		CType(newg, clsGraphicOutput).Clear(Color.White)

		' Header pages print while Hdr_Done is anything but "0" and header printing is on. When
		' Render leaves a numeric Hrd_LastY, that height and the header's Y offset are kept for
		' placing the log.
		If PrintHeader.Item("Hdr_Done") <> "0" And m_PrintHeader Then
			WorkingOnHeader = True
			PrintHeader.Render(sender, e, newg)
			If IsNumeric(PrintHeader.Item("Hrd_LastY")) Then
				HeaderLastY = PrintHeader.Item("Hrd_LastY")
				HeaderTransY = PrintHeader.Item("Rndr_Trans_Y")
				newg.ResetTransform()
			End If
		End If
		' extra testing to see if header has been done
		If PrintHeader.Item("Hdr_Done") = "0" And m_PrintLog Or Not m_PrintHeader And m_PrintLog Then
			If WorkingOnHeader Then
				WorkingOnHeader = False
				' On the first log page the log starts 0.25 below the end of the header:
				' HeaderLastY 6.5 with offset 0 gives Hrd_LastY 6.75. With no header drawn in this
				' call, both locals are still 0 and the log starts at the top.
				If HeaderLastY + HeaderTransY > 0 Then
					PrintTracks.Item("Hrd_LastY") = HeaderLastY + HeaderTransY + 0.25
					PrintTracks.Item("Rndr_Trans_Y") = 0.0
				Else
					PrintTracks.Item("Hrd_LastY") = 0.0
					PrintTracks.Item("Rndr_Trans_Y") = 0.0
				End If
			End If
			Try
				newg.ResetTransform()
				PrintTracks.Paint(sender, e, newg)
				' Once the main log has no more pages, PrintCore may load the next core file into
				' PrintTracks and ask for another page. When no core is left, the counter restarts
				' at 1 for the next job.
				If e.HasMorePages = False And PrintAllCores Then
					PrintCore(PrintTracks, PrintingCore, e)
					If e.HasMorePages = False Then
						PrintingCore = 1
					End If
				End If
			Catch ex As Exception
				' A failing page is reported through ErrorEvent, and the handler still runs on so
				' that the page graphics are released.
				ErrorEvent(ex)
			End Try

		End If
		'if not doing tiff then draw the ready made bitmap (newbmp) to the screen
		If Not CreateTIFFBitmap Then
			' At its size in inches: libgdiplus draws an image given only a point in inch units far too big.
			e.Graphics.DrawImage(newbmp, 0, 0, newbmp.Width / newbmp.HorizontalResolution, newbmp.Height / newbmp.VerticalResolution)
		End If

		'if doing tiff then save the bitmap to disk
		If CreateTIFFBitmap And Not newg.IsPreview Then
			If m_LastSavedFileName <> "" Then
				'use the last filename to base the tiff name for the image
				imageCount += 1
				' Page files are named after the well file: "C:\Wells\A1.bin" gives
				' "C:\Wells\A1.bin_image1.tif", then _image2 and so on.
				SaveBitmapAsTIFF(newbmp, m_LastSavedFileName.Trim + "_image" + imageCount.ToString.Trim + ".tif")
			End If
			'Check if the page has more pages, if not then set the save to nothing... see savebitmap
			If e.HasMorePages = False Then
				' After the last page, SaveBitmapAsTIFF is called once more with Nothing and the
				' last page's name, and the counter is reset for the next job.
				SaveBitmapAsTIFF(Nothing, m_LastSavedFileName.Trim + "_image" + imageCount.ToString.Trim + ".tif")
				imageCount = 0
				'prevent the print dialog filename box from appearing again
				e.Cancel = True
			End If
		End If

		' libgdiplus reads a printed image only when the page ends, after this Sub, and crashes when
		' the image's Graphics outlives the image: the Graphics goes now, the bitmap on the next page.
		PageGraphics.Dispose()
		If PagePrinted IsNot Nothing Then PagePrinted.Dispose()
		PagePrinted = Nothing
		' Only a bitmap that was drawn onto the page is kept, and it is disposed on the next page.
		' In TIFF mode PagePrinted stays Nothing.
		If newbmp IsNot Nothing And Not CreateTIFFBitmap Then
			PagePrinted = newbmp
		End If
	End Sub
	'-Quickest to print from scratch/ use Tracks
	'-5 sec vs 30 for rendering a bitmap
	'Printing from tracks has a bug, a strange black rectangle should exit it though /play
	'with very long logs
	Private Sub PrintCore(ByRef CoreTracksToPrint As clsTrackObject, ByRef CoreNo As Integer, ByRef e As System.Drawing.Printing.PrintPageEventArgs)
		' Searches for CORE<n>.bin in the well file's folder, from CoreNo up to 20. It loads the
		' first file that exists into CoreTracksToPrint, sets up a core header and sets
		' e.HasMorePages so the page handler prints that core next. CoreNo is left one past the
		' file used, so the next call continues the search: CoreNo 1 with only CORE3.bin present
		' loads CORE3 and leaves 4. When no file is found, CoreNo ends at 21 and HasMorePages is
		' not touched.
		Dim CorePath As String = My.Computer.FileSystem.GetParentPath(m_LastSavedFileName)
		Dim corestring As String
		corestring = ""
		While CoreNo <= 20
			If My.Computer.FileSystem.FileExists(CorePath & "\CORE" & CoreNo.ToString.Trim & ".bin") Then
				corestring = CorePath & "\CORE" & CoreNo.ToString.Trim & ".bin"
				' LoadCore replaces the object through ByRef, so the caller's PrintTracks becomes
				' the core's tracks.
				LoadCore(corestring, CoreTracksToPrint)
				PrintHeader.Add("CoreNumber", CoreNo.ToString)
				' Hdr_Done "1" makes the next page start with the core header before the core's
				' log.
				PrintHeader.Add("Hdr_Done", "1")
				'resetting these variables
				PrintHeader.Add("Rndr_Trans_X", "0.25")
				PrintHeader.Add("Rndr_Trans_Y", "0.0")

				'-Print Header
				'-shrink it
				CoreTracksToPrint.Item("Rndr_UnitHeight") = 0.164042
				CoreTracksToPrint.Item("Rndr_Trans_X") = 0
				CoreTracksToPrint.Item("Rndr_Trans_Y") = 0
				CoreTracksToPrint.Item("Rndr_Fast") = 20
				'-/play testing print all the cores on one page.

				If TypeOf (CorePrintedHeaderType) Is clsPrintNarrowHeader Then
					PrintHeader.PrintHeader = New clsPrintNarrowCoreHeader
					CoreTracksToPrint.Add("hdrWidth", "7.95")
				Else
					PrintHeader.PrintHeader = New clsPrintWideCoreHeader
					CoreTracksToPrint.Add("hdrWidth", "10.4")
				End If

				If CorePrintToFitPage Then
					CoreTracksToPrint.Add("hdrFitToWidth", "Fit")
				Else
					CoreTracksToPrint.Add("hdrFitToWidth", "NoFit")
				End If
				CoreNo += 1
				'draw legend
				m_Drawlegend = True
				e.HasMorePages = True
				Exit While
			Else
				CoreNo += 1
			End If
		End While

	End Sub
#End Region

	''' <summary>
	''' Deserializes a clsWellProject from FileName with BinaryFormatter, using clsGPFileChecker as
	''' the binder that resolves types. CoreTracksToPrint is replaced with the project's "objTrack"
	''' entry, and its render range is set to that file's own depth limits. On any failure inside
	''' the Try, the message is shown and logged and CoreTracksToPrint keeps its earlier value.
	''' </summary>
	Private Sub LoadCore(ByVal FileName As String, ByRef CoreTracksToPrint As clsTrackObject)
		Dim formatter As System.Runtime.Serialization.IFormatter
		formatter = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
		Dim theFileStream As New System.IO.FileStream(FileName, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)
		Dim GPTempfile As clsWellProject
		Dim depth1 As Double = 0
		Dim depth2 As Double = 0
		Try
			formatter.Binder = New clsGPFileChecker
			GPTempfile = CType(formatter.Deserialize(theFileStream), clsWellProject)
			theFileStream.Close()

			CoreTracksToPrint = CType(GPTempfile.Item("objTrack"), clsTrackObject)
			' The first argument receives the upper depth and the second the lower depth, so
			' printing starts at the upper one.
			CoreTracksToPrint.FindDepthLimits(depth2, depth1)
			CoreTracksToPrint.Item("Rndr_startdepth") = depth2
			CoreTracksToPrint.Item("Rndr_stopdepth") = depth1

		Catch e As Exception
			theFileStream.Close()
			MsgBox(e.Message)
			ErrorEvent(e)
			Exit Sub
		End Try
		theFileStream.Close()

	End Sub

	Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
		MultiSelect = False
		SetDeleteMode()
	End Sub
	Private Sub SetDeleteMode()
		' Toggles delete mode and keeps three things in step: the menu check, the Menu_Delete
		' entry in SelectedSymbols that is passed to the tracks' mouse handling, and toolbar
		' button 7. Both the menu item and the toolbar call this.
		DeleteToolStripMenuItem.Checked = Not DeleteToolStripMenuItem.Checked
		SelectedSymbols.Item("Menu_Delete") = DeleteToolStripMenuItem.Checked
		GPToolBar.Buttons(7).Pushed = DeleteToolStripMenuItem.Checked
	End Sub
	Private Sub EditHeader()
		' The header editor is modeless and edits the live Header. It is owned so that
		' RemoveOwnedWindows can close it.
		frmWellHeader.Show()
		frmWellHeader.EditHeaderClass = Header
		AddOwnedWindow(frmWellHeader)
	End Sub

	Private Sub EditLayout()
		' Other editors are closed before the modal layout editor works on AllTracks, and the
		' screen is redrawn once the editor closes.
		RemoveOwnedWindows()
		frmTreeView.AllTrackData = AllTracks
		frmTreeView.Updater = Updater
		AddOwnedWindow(frmTreeView)
		frmTreeView.ShowDialog()
		UpdateScreen()
	End Sub

	Private Sub HeaderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HeaderToolStripMenuItem.Click
		MultiSelect = False
		EditHeader()
	End Sub

	Private Sub LayoutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LayoutToolStripMenuItem.Click
		' The snapshot is taken before the editor opens, so the whole layout edit can be undone.
		AddToUndo(AllTracks)
		EditLayout()
	End Sub

	Private Sub InitGuiSymbols()
		CreateLithoMenus()
		CreateAccessories()
		CreateStringersTextures()
		CreateFossils()
		CreateOilStains()
		CreateRounding()
		CreateSorting()
		CreatePorosity()
		CreateSneiderIndex()
		CreateLeftDepth()
		CreateRightDepth()
	End Sub

#Region "File Handling"
	Private Sub SaveAs()
		Dim strFilename As String = ""
		Dim myreponse As DialogResult
		' Cancel leaves the well unsaved, and save errors go to ErrorEvent rather than to the
		' caller.
		myreponse = SaveFileDialog1.ShowDialog
		If myreponse = Windows.Forms.DialogResult.Cancel Then
			Exit Sub
		End If

		strFilename = SaveFileDialog1.FileName
		Try
			SaveWell(strFilename)

		Catch e As Exception
			ErrorEvent(e)
		End Try
	End Sub

	Private Sub SaveWell(ByVal Filename As String)
		Me.Text = Filename
		' The extension, compared in upper case, picks the format: .zip, .bin or .tgp,
		' password-encrypted .enc, or a .bk backup of a chosen folder. m_LastSavedFileName changes
		' only after a .zip, .bin, .tgp or .enc save, so a .bk backup never becomes the current
		' file.
		If UCase(Filename).EndsWith(".ZIP") Then
			SaveAsZip(Filename)
			m_LastSavedFileName = Filename
		ElseIf UCase(Filename).EndsWith(".BIN") Then
			SaveData(Filename)
			m_LastSavedFileName = Filename
		ElseIf UCase(Filename).EndsWith(".TGP") Then
			SaveData(Filename)
			m_LastSavedFileName = Filename
		ElseIf UCase(Filename).EndsWith(".ENC") Then


			' The password box is cleared before it is shown so an earlier entry is not reused. An
			' empty password saves nothing.
			frmPassword.ClearPassword()
			frmPassword.ShowDialog()
			If frmPassword.PressedOK Then
				Dim enterpassword As String
				enterpassword = frmPassword.Password
				If enterpassword <> "" Then
					SaveAsEncrypted(Filename, GetEncryptTransform(enterpassword))
					m_LastSavedFileName = Filename
				Else
					lblStatus.Text = "No password supplied"
					Exit Sub
				End If
			End If
		ElseIf UCase(Filename).EndsWith(".BK") Then

			DirectoryBrowser.Description = "Please select the source directory for making your backup."
			' The folder to back up defaults to the current well's folder, unless the current file
			' is itself a backup.
			If m_LastSavedFileName <> "" Then
				If Not m_LastSavedFileName.ToUpper.EndsWith(".BK") Then
					DirectoryBrowser.SelectedPath = My.Computer.FileSystem.GetParentPath(m_LastSavedFileName)
				End If
			End If
			Dim myreponse As DialogResult
			myreponse = DirectoryBrowser.ShowDialog
			If myreponse = Windows.Forms.DialogResult.Cancel Then
				Exit Sub
			End If
			Dim destDir As String = DirectoryBrowser.SelectedPath
			CreateBackup(Filename, destDir)
		End If

		lblStatus.Text = "File saved: " & Filename
	End Sub

	Private Sub OpenFile()
		Dim strFilename As String = ""
		Dim dir As String = ""
		'-Read the current folder from Env.
		OpenFileDialog1.InitialDirectory = My.Application.Info.DirectoryPath
		Dim myresponse As DialogResult
		myresponse = OpenFileDialog1.ShowDialog
		If myresponse = Windows.Forms.DialogResult.Cancel Then
			Exit Sub
		End If
		'-get filename user has selected
		strFilename = OpenFileDialog1.FileName
		' .tgp templates are not loaded here, and the user is pointed to File New instead.
		If strFilename.ToLower.EndsWith(".tgp") Then
			MsgBox("please use file 'new'")
			Exit Sub
		Else
			' Template start and end are reset to -9999 before another well is loaded.
			m_TemplateEnd = -9999
			m_TemplateStart = -9999
			Me.Text = strFilename
			' The name is set before loading. If m_SaveLastFileName is False afterwards, as the
			' encrypted branch leaves it when no file is read, the name is cleared again and no
			' "Loaded" status is shown.
			m_LastSavedFileName = strFilename
			OpenFile(strFilename)
			If Not m_SaveLastFileName Then
				m_LastSavedFileName = ""
			End If
		End If
		If m_SaveLastFileName Then lblStatus.Text = "Loaded " & strFilename
		Redraw = 0
	End Sub
	Private Sub OpenFile(ByVal Filename As String)
		' The same extension dispatch as SaveWell, on the load side, with the current file name
		' taken after each successful loader call.
		If UCase(Filename).EndsWith(".ZIP") Then
			LoadFromZip(Filename)
			m_LastSavedFileName = Filename
		ElseIf UCase(Filename).EndsWith(".BIN") Then
			LoadData(Filename)
			m_LastSavedFileName = Filename
		ElseIf UCase(Filename).EndsWith(".TGP") Then
			LoadData(Filename)
			m_LastSavedFileName = Filename
		ElseIf UCase(Filename).EndsWith(".ENC") Then
			' Stays False unless the file is read, so a cancelled or refused password leaves the name untaken.
			m_SaveLastFileName = False
			frmPassword.ClearPassword()
			frmPassword.ShowDialog()
			If frmPassword.PressedOK Then
				Dim enterpassword As String
				enterpassword = frmPassword.Password
				If enterpassword <> "" Then
					LoadFromEncrypted(Filename, GetDecryptTransform(enterpassword))
					m_LastSavedFileName = Filename
				Else
					lblStatus.Text = "No password supplied"
					Exit Sub
				End If
			End If
		ElseIf UCase(Filename).EndsWith(".BK") Then

			' A .bk restore unpacks the backup into a chosen folder and lets the user pick a file
			' from it. This method then calls itself on that file, so the file's own extension
			' picks the loader.
			Dim destDir As String
			DirectoryBrowser.Description = "Please select the destination folder where you want the backed up files to go."
			Dim myreponse As DialogResult
			myreponse = DirectoryBrowser.ShowDialog
			If myreponse = Windows.Forms.DialogResult.Cancel Then
				Exit Sub
			End If
			destDir = DirectoryBrowser.SelectedPath
			RetrieveBackup(Filename, destDir)
			Filename = SelectFileToOpen(destDir)
			OpenFile(Filename)
		End If
		If m_SaveLastFileName Then lblStatus.Text = "Loaded " & Filename
	End Sub
#End Region

#Region "ToolBar"
	Private Sub GPToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles GPToolBar.ButtonClick
		ProcessToolBar(sender, e)
	End Sub

	Private Sub ToggleLithoSelect()
		' Buttons 14 to 17 act as one group: all of them are released here, and the caller then
		' pushes the chosen one.
		GPToolBar.Buttons(14).Pushed = False
		GPToolBar.Buttons(15).Pushed = False
		GPToolBar.Buttons(16).Pushed = False
		GPToolBar.Buttons(17).Pushed = False

	End Sub
	Private Sub ProcessToolBar(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs)
		Dim index As Integer
		' Commands go by button position, so inserting or reordering toolbar buttons shifts every
		' case below. Positions without a case do nothing.
		index = GPToolBar.Buttons.IndexOf(e.Button)
		Select Case index
			Case 0 'New
				' New and Open first save the current well and then clear its name.
				SaveLast()
				m_LastSavedFileName = ""
				FileNew()
			Case 1 'Open
				SaveLast()
				m_LastSavedFileName = ""
				OpenFile()
			Case 2 'Save
				SaveLast()
			Case 3
				PrintPreview()
			Case 4
				PrintDocument()
			Case 7
				SetDeleteMode()
			Case 8
				UndoMenu()

			Case 9
				SetBoldFont()
			Case 10
				SetItalicFont()
			Case 11
				SetUnderLineFont()
			Case 12 'left
				txtDescription.TextAlign = HorizontalAlignment.Left
			Case 13
				txtDescription.TextAlign = HorizontalAlignment.Right
			Case 14
				ToggleLithoSelect()
				GPToolBar.Buttons(14).Pushed = True
				AddSelectedSymbol("LithologyType", "Lithology")
			Case 15
				ToggleLithoSelect()
				GPToolBar.Buttons(15).Pushed = True
				AddSelectedSymbol("LithologyType", "Accessory")
			Case 16
				ToggleLithoSelect()
				GPToolBar.Buttons(16).Pushed = True
				AddSelectedSymbol("LithologyType", "Fossil")
			Case 17
				ToggleLithoSelect()
				GPToolBar.Buttons(17).Pushed = True
				AddSelectedSymbol("LithologyType", "Stringer")
			Case 18
				EditArrow()

		End Select
	End Sub

	Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
		MultiSelect = False
		' Editor windows are closed before printing starts.
		RemoveOwnedWindows()
		PrintDocument()
	End Sub
	Private Sub PrintDocument()

		' The same checks as PrintPreview run first, and the print is then started through the
		' BackgroundPrinting worker.
		If m_LastSavedFileName.Trim = "" Then Exit Sub
		If Not PrintingSetupOK() Then Exit Sub
		If Not frmPrintOptions.PressedPrint Then Exit Sub

		If Not (MyPrinterSettings Is Nothing) Then
			GPPrintDocument.PrinterSettings = MyPrinterSettings
			lblStatus.Text = "Printing"
			BackgroundPrinting.RunWorkerAsync()
		Else
			MsgBox("Setup printer first")
			Exit Sub
		End If

	End Sub
#End Region

#Region "Mouse Handling"


	Public Sub InitLogSideGui(ByVal MyTracks As clsTrackObject)
		Dim depth1 As Double
		Dim depth2 As Double
		Dim step1 As Double = MyTracks.StepSize
		' The vertical scroll bar counts depth rows: depths 1000 to 1500 with step 0.5 give
		' Minimum 2000, Maximum 3000 and Value 2000. The small addition nudges each quotient
		' before its conversion to Integer. A log whose lower limit is not below its upper leaves
		' the scroll bar unchanged.
		MyTracks.FindDepthLimits(depth1, depth2)

		If depth2 > depth1 Then
			VScrollBar1.Minimum = depth1 / step1 + 0.0001
			VScrollBar1.Maximum = depth2 / step1 + 0.0001
			VScrollBar1.Value = depth1 / step1 + 0.0001
		End If
	End Sub
	Private Sub PictureBox1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
		Dim depth As Double
		Dim status As String
		Dim width As Double
		Dim x1 As Double
		depth = 0
		If e.Y < 0 Or e.Y > PictureBox1.Height Then
			Exit Sub
		End If
		If e.X < 0 Or e.X > PictureBox1.Width Then
			Exit Sub
		End If
		' x1 is the pointer's horizontal position in the log: the scroll offset (value × 0.1) plus
		' the pixel position corrected for zoom and divided by DPIx. For example, X 192 at zoom
		' 100 with DPIx 96 gives 2, and a scroll value of 10 adds 1.0, for 3.0.
		width = HScrollBar1.Value * 0.1
		x1 = (e.X * 100 / GetZoom(txtZoom.Text)) / DPIx
		x1 = width + x1
		'-find the depth from the mouse
		depth = GetDepthFromScreen(VScrollBar1.Value, e.Y)

		MouseMovesOverTrack(x1)
		If MouseOverTrack IsNot Nothing Then
			status = MouseOverTrack.GetStatus(x1, SelectedSymbols)
			' A negative line index means the pointer is over no text row, and then only the track
			' status is shown.
			If GetLineIndex(e.Y) >= 0 Then

				status = status & MouseOverTrack.Item(GetLineIndex(e.Y))
			End If
			lblTrackStatus.Text = status
		End If


		'Cursor shows whether the text box width of the track is fixed
		If ImageMode AndAlso MouseOverTrack IsNot Nothing Then
			If MouseOverTrack.FixedTextBoxWidth Then
				Cursor = GetValidCursor()
			Else
				Cursor = GetInvalidCursor()
			End If
		End If

		' Only a left-button drag over a clicked track edits anything. Arrow mode moves the arrow,
		' and otherwise the track gets the position and depth and is redrawn at once.
		If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
		If ClickedTrackToEdit Is Nothing Then Exit Sub
		If DrawArrow Then
			ArrowMouseMove(Me, ClickedTrackToEdit, e.X, e.Y)
		Else
			TrackMouseMove(x1, depth)
			' Dragging
			FastScrollTimer = 0
			PictureBox1.Refresh()

		End If


	End Sub

	Private Sub TrackMouseMove(ByVal x As Double, ByVal y As Double)

		If Not (ClickedTrackToEdit Is Nothing) Then
			' Exceptions from the track are reported and swallowed, so one bad edit does not break
			' later mouse events.
			Try
				ClickedTrackToEdit.MouseMove(x, y, SelectedSymbols)
			Catch ex As Exception
				ErrorEvent(ex)
			End Try
		End If
	End Sub
#End Region

	Private Sub InsertDepthAtTopToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertDepthAtTopToolStripMenuItem.Click
		' After the undo snapshot the depth range changes, so the scroll bar limits are rebuilt
		' from the new range.
		AddToUndo(AllTracks)
		NewStartDepth(AllTracks)
		InitLogSideGui(AllTracks)
	End Sub

	Private Sub ExtendDepthToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExtendDepthToolStripMenuItem.Click
		AddToUndo(AllTracks)
		NewEndDepth(AllTracks)
		InitLogSideGui(AllTracks)
	End Sub

	Private Sub MoveCurveUpDownToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveCurveUpDownToolStripMenuItem.Click
		AddToUndo(AllTracks)
		' The editor is modeless and returns the edited tracks through Updater, whose Update event
		' makes them the form's AllTracks.
		frmMoveData.EditTracks = AllTracks
		frmMoveData.Updater = Updater
		frmMoveData.Show()
		AddOwnedWindow(frmMoveData)
	End Sub

	Private Sub DeleteRangeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteRangeToolStripMenuItem.Click
		AddToUndo(AllTracks)
		frmDeleteRange.EditTracks = AllTracks
		frmDeleteRange.Updater = Updater
		frmDeleteRange.Show()
		AddOwnedWindow(frmDeleteRange)

	End Sub
	Private Sub InitWord(ByVal WellFile As Object)
		Dim objDocument As Word.Document
		Dim objWord As New Word.Application
		' When Dir finds no match, the user is told about the missing file and nothing is opened.
		If Dir(WellFile.ToString) = "" Then
			MsgBox(WellFile.ToString & " Not found")
			Exit Sub
		End If
		objDocument = objWord.Documents.Open(WellFile)
		' The document opens at 100 percent zoom, and only then is Word made visible.
		objDocument.ActiveWindow.View.Zoom.Percentage = 100
		objWord.Visible = True
	End Sub

End Class
