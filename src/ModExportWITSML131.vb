' Exports a well's curves and lithology as two WITSML 1.3.1 XML documents: a log file of numeric
' curve data and a mud-log file of geology intervals. CreateWITSML131 stores the tracks, header
' and curves in module fields and finds the description and lithology sources. It then builds the
' vocabulary hashtables and assembles each document in its own StringBuilder. Each document is
' written to the target prefix and to a copy prefix. The log side runs document head, curve
' definitions, then data rows. The mud-log side runs document head, then one pair of geology
' intervals per step, each holding lithology, qualifiers and shows. ClearData131 releases the
' shared fields before each Return of CreateWITSML131.
Option Strict Off
Option Explicit On 
Module ModExportWITSML131
	
	''' <summary>
	''' Log XML buffer. GetWITSMLLogHeader, CreateWITSMLNumericHeader, InitCurveInfo and
	''' ExportWITSMLCurves append to it in that order, and the last of them closes the root element.
	''' </summary>
	Private m_WITSML131File As Text.StringBuilder
	''' <summary>
	''' Mud-log XML buffer. It is created only after the log file has been written, and every
	''' mud-log routine appends to it.
	''' </summary>
	Private m_WITSML131MudFile As Text.StringBuilder
	''' <summary>
	''' Vocabulary tables are read through FromDB with uppercase source codes as keys. The
	''' Init...Codes routines fill them, and they must exist before ExportWITSMLLithology runs.
	''' </summary>
	Private m_WITSML131LookupRockType As Hashtable
	Private m_WITSML131LookupAccessories As Hashtable
	Private m_WITSML131LookupOilStain As Hashtable
	Private m_WITSML131LookupPorosity As Hashtable
	Private m_WITSML131LookupRounding As Hashtable
	Private m_WITSML131LookupSorting As Hashtable
	''' <summary>
	''' The texture table has no init routine of its own; InitWITSML131AccessoryCodes fills it.
	''' </summary>
	Private m_WITSML131LookupTexture As Hashtable
	
	Private m_WITSML131Tracks As clsTrackObject
	Private m_WITSML131Header As IControlLookUp
	''' <summary>
	''' Rows per step. It divides the step size to give the log row spacing, and ExportWITSMLCurves
	''' also integer-divides 10 by it, so it must be positive.
	''' </summary>
	Private m_WITSML131PointsPerLine As Integer
	Private m_WITSML131Curves() As clsDataCurve
	Private m_WITSML131WellUnits As String
	''' <summary>
	''' Step size read from the header. It spaces the mud-log intervals and, divided by the rows per
	''' step, the log rows.
	''' </summary>
	Private m_WITSML131StepSize As Double
	
	Private m_WITSML131Description As String = ""
	''' <summary>
	''' Set by InitTextAndLithoTracks. While it is Nothing every lithology description is blank.
	''' </summary>
	Private m_WITSML131DescriptionObject As clsTextObject
	''' <summary>
	''' Set by InitTextAndLithoTracks. While it is Nothing ExportWITSMLLithology writes no geology
	''' intervals.
	''' </summary>
	Private m_WITSML131Lithology As clsDataCurve
	
	''' <summary>
	''' Returns True when both files and both copies were written, or False after an I/O exception
	''' that is handed to ErrorEvent. File and SaveCopyTo are path prefixes that get "_log131.xml"
	''' and "_MudLog131.xml" appended.
	''' </summary>
	Public Function CreateWITSML131(ByVal Tracks As clsTrackObject, ByVal Header As IControlLookUp, ByVal Curves() As clsDataCurve, ByVal PointsPerLine As Integer, ByVal File As String, ByVal SaveCopyTo As String) As Boolean
		
		Dim myFile As String
		' The UWI is used both as uidWell and as uidWellbore of the log element.
		Dim UWI As String = Header.Item("txtUWI")
		Dim EndDepth As Double
		Dim StartDepth As Double
		
		m_WITSML131File = New Text.StringBuilder
		m_WITSML131Tracks = Tracks
		m_WITSML131Header = Header
		m_WITSML131PointsPerLine = PointsPerLine
		m_WITSML131Curves = Curves
		
		'Get WellUnits
		m_WITSML131WellUnits = Header.Item("hdrUnit")
		
		'Get Stepsize
		m_WITSML131StepSize = Header.Item("hdrWellStepSize")
		
		' This must come before any XML is built, because the lithology export and the
		' descriptions read the sources it sets.
		InitTextAndLithoTracks()
		
		' Row spacing of the log. For example, step size 1 and 2 rows per step give 0.5.
		Dim HDStep As Double = m_WITSML131StepSize / m_WITSML131PointsPerLine
		' Fills StartDepth and EndDepth through ByRef arguments.
		Tracks.FindDepthLimits(StartDepth, EndDepth)
		
		' Every lookup table is built here, before the mud log needs it.
		InitWITSML131LithoCodes()
		InitWITSML131AccessoryCodes()
		InitWITSML131OilStainCodes()
		InitWITSML131PorosityCodes()
		InitWITSML131RoundingCodes()
		InitWITSML131SortingCodes()
		
		'Write log data
		CreateWITSMLNumericHeader("   ", StartDepth + HDStep, EndDepth, HDStep, UWI, "logid1")
		' The full step size is passed here; ExportWITSMLCurves divides it by PointsPerLine again
		' to get the row spacing.
		ExportWITSMLCurves(Curves, StartDepth + HDStep, EndDepth, m_WITSML131StepSize, m_WITSML131PointsPerLine)
		
		myFile = File & "_log131.xml"
		
		' The copy is written only after the primary write succeeds. A failure on either write
		' clears state and returns before the mud log is built.
		Try
			WriteOutData(myFile, m_WITSML131File.ToString, False)
			WriteOutData(SaveCopyTo & "_log131.xml", m_WITSML131File.ToString, False)
		Catch ex As Exception
			ClearData131()
			ErrorEvent(ex)
			Return False
		End Try
		
		'Write MudLogData
		m_WITSML131MudFile = New Text.StringBuilder
		CreateMudLogDataHeader("    ", StartDepth, EndDepth)
		' The last step starts at EndDepth minus one step, so its lower half ends at EndDepth.
		' With EndDepth 110 and step 1, the last step is 109, covering 109.00 to 110.00.
		ExportWITSMLLithology("    ", StartDepth, EndDepth - m_WITSML131StepSize)
		myFile = File & "_MudLog131.xml"
		
		Try
			WriteOutData(myFile, m_WITSML131MudFile.ToString, False)
			WriteOutData(SaveCopyTo & "_MudLog131.xml", m_WITSML131MudFile.ToString, False)
		Catch ex As Exception
			ClearData131()
			ErrorEvent(ex)
			Return False
		End Try
		ClearData131()
		Return True
	End Function
	''' <summary>
	''' Creates or overwrites the file, since Append is False at every call here. It writes UTF-8
	''' text, which Encoding.UTF8 prefixes with a byte-order mark. DoEvents lets the UI handle
	''' pending messages around the blocking write.
	''' </summary>
	Private Sub WriteOutData(ByVal FileName As String, ByVal Data As String, ByVal Append As Boolean)
		
		Dim ofile As IO.StreamWriter
		
		Application.DoEvents()
		ofile = New IO.StreamWriter(FileName, Append, System.Text.Encoding.UTF8, 1000000)
		ofile.Write(Data)
		ofile.Flush()
		ofile.Close()
		Application.DoEvents()
		
	End Sub
	''' <summary>
	''' Drops all tables and buffers; the next CreateWITSML131 call rebuilds every one of them.
	''' </summary>
	Private Sub ClearData131()
		
		'Clear lookup tables
		m_WITSML131LookupRockType = Nothing
		m_WITSML131LookupAccessories = Nothing
		m_WITSML131LookupOilStain = Nothing
		m_WITSML131LookupPorosity = Nothing
		m_WITSML131LookupRounding = Nothing
		m_WITSML131LookupSorting = Nothing
		m_WITSML131LookupTexture = Nothing
		
		m_WITSML131File = Nothing
		m_WITSML131MudFile = Nothing
		
	End Sub
	Private Sub InitTextAndLithoTracks()
		
		'=======================================================
		'Service sub for CreateWITSML131
		'Attempts to find Textcurve and Lithologycurve in
		'Export tracks. Using First in list.
		'=======================================================
		
		Dim TrackList() As clsTrackItem = m_WITSML131Tracks.AllTrackItems
		Dim Curvelist() As clsDataCurve = m_WITSML131Tracks.AllDataCurves
		
		' Both fields are reset first, so objects found by an earlier export do not carry over
		' when none is found now.
		m_WITSML131DescriptionObject = Nothing
		m_WITSML131Lithology = Nothing
		
		'Look for textobject
		For Each WItem As clsTrackItem In TrackList
			If Not WItem Is Nothing Then
				' The text column is recognised by the type of its grid, and its "objText" item
				' becomes the description source.
				If TypeOf WItem.Grid Is clsDrawTextColumn Then
					m_WITSML131DescriptionObject = WItem("objText")
					Exit For
				End If
			End If
		Next
		
		'Look for Litho
		For Each Curve As clsDataCurve In Curvelist
			If Not Curve Is Nothing Then
				' The lithology curve is recognised by the type of its NullData, not by its label.
				If TypeOf Curve.NullData Is clsLithoData Then
					m_WITSML131Lithology = Curve
					Exit For
				End If
			End If
		Next
	End Sub
	''' <summary>
	''' Writes the XML declaration, opens the logs root and adds documentInfo. ExportWITSMLCurves
	''' closes the root.
	''' </summary>
	Private Sub GetWITSMLLogHeader()
		
		Dim tq As String = Chr(34)
		
		With m_WITSML131File
			.AppendLine("<?xml version=" & tq & "1.0" & tq & " encoding=" & tq & "UTF-8" & tq & " ?>")
			.AppendLine("<!--                 Example of Log Data")
			.AppendLine("-->")
			.AppendLine("<logs xmlns=" & tq & "http://www.witsml.org/schemas/131" & tq & " xmlns:xsi=" & tq & "http://www.w3.org/2001/XMLSchema-instance" & tq & " xsi:schemaLocation=" & tq & "http://www.witsml.org/schemas/131 WITSML/obj_log.xsd" & tq & " version=" & tq & "1.3.1.1" & tq & ">")
			.AppendLine("<documentInfo>")
			.AppendLine("  <DocumentName>Log</DocumentName>")
			.AppendLine("  <FileCreationInformation>")
			' Local time, written with no time-zone offset.
			.AppendLine("     <FileCreationDate>" & Format(Now, "yyyy-MM-ddTHH:mm:ss") & "</FileCreationDate>")
			.AppendLine("     <SoftwareName>GP_NET</SoftwareName>")
			.AppendLine("     <FileCreator>Anonymous</FileCreator>")
			.AppendLine("  </FileCreationInformation>")
			.AppendLine("</documentInfo>")
		End With
	End Sub
	''' <summary>
	''' Increments CurveCount through ByRef, so each call takes the next column index and uid. Depth
	''' gets lci-1 and column 1, and the curves follow as 2, 3 and so on. A new clsCurveInfo
	''' replaces the caller's object on every call.
	''' </summary>
	Private Sub InitCurveInfo(ByVal Indent As String, ByRef CurveCount As Integer, ByRef clsCurveInfo As clsExportWITSMLCurveInfo, ByVal Symbol As String, ByVal WITSMLClass As String, ByVal Unit As String, ByVal NumAlias As String, ByVal NullValue As String, ByVal StartIndex As String, ByVal EndIndex As String, ByVal Description As String, ByVal DataType As String)
		
		Dim ColumnCount As Integer
		Dim tq As String = Chr(34)
		
		'Make CFI
		clsCurveInfo = New clsExportWITSMLCurveInfo
		CurveCount = CurveCount + 1
		
		With clsCurveInfo
			.Add(clsExportWITSMLCurveInfo.CurveInfoFields.cifMnemonic, Symbol)
			.Add(clsExportWITSMLCurveInfo.CurveInfoFields.cifUnit, Unit)
			.Add(clsExportWITSMLCurveInfo.CurveInfoFields.cifMnemAlias, NumAlias)
			.Add(clsExportWITSMLCurveInfo.CurveInfoFields.cifNullValue, NullValue)
			.Add(clsExportWITSMLCurveInfo.CurveInfoFields.cifMinIndex, StartIndex)
			.Add(clsExportWITSMLCurveInfo.CurveInfoFields.cifMaxIndex, EndIndex)
			.Add(clsExportWITSMLCurveInfo.CurveInfoFields.cifColumnIndex, CurveCount.ToString.Trim)
			.Add(clsExportWITSMLCurveInfo.CurveInfoFields.cifCurveDescription, Description)
			.Add(clsExportWITSMLCurveInfo.CurveInfoFields.cifSensorOffset, "0")
			.Add(clsExportWITSMLCurveInfo.CurveInfoFields.cifTraceState, "raw")
			.Add(clsExportWITSMLCurveInfo.CurveInfoFields.cifTypeLogData, DataType)
		End With
		
		With m_WITSML131File
			.AppendLine(Indent & "<logCurveInfo uid=" & tq & "lci-" & CurveCount.ToString & tq & ">")
			' CurveRecord131 renders the collected fields as child elements; their layout lives in
			' that class.
			.Append(clsCurveInfo.CurveRecord131(Indent))
			.AppendLine(Indent & "</logCurveInfo>")
		End With
	End Sub
	''' <summary>
	''' Writes the document head, the log element's metadata and one logCurveInfo per column. It
	''' leaves log open for ExportWITSMLCurves to add logData and close it.
	''' </summary>
	Private Sub CreateWITSMLNumericHeader(ByVal Indent As String, ByVal StartIndex As Double, ByVal EndIndex As Double, ByVal Increment As Double, ByVal uidWB As String, ByVal uidLog As String)
		
		Dim UWI As String = m_WITSML131Header.Item("txtUWI")
		Dim WellName As String = System.Security.SecurityElement.Escape(m_WITSML131Header.Item("txtWellName"))
		Dim ColumnCount As Integer
		Dim clsCurveInfo As clsExportWITSMLCurveInfo = Nothing
		Dim Company As String = System.Security.SecurityElement.Escape(m_WITSML131Header.Item("txtCompany"))
		
		Dim IndentChild As String
		Dim tq As String
		Dim units As String
		Dim i As Integer = 0
		
		'Manage UWI, wellname and company
		m_WITSML131Description = "Description of well"
		
		'Re-define Increment See ExportNumerics2
		Increment = m_WITSML131Header.Item("hdrWellStepSize") / m_WITSML131PointsPerLine
		
		'get header for WITSML numeric xml file
		GetWITSMLLogHeader()
		
		' The unit text is written unchanged here, while the mud-log routines shorten "meter" to
		' "m".
		units = m_WITSML131Header.Item("hdrUnit")
		tq = Chr(34)
		IndentChild = Indent & New String(" ", 2)
		ColumnCount = 0
		
		With m_WITSML131File
			
			'Add WB
			.AppendLine(Indent & "<log uidWell=" & tq & UWI & tq & " uidWellbore=" & tq & uidWB & tq & ">")
			.AppendLine(IndentChild & "<nameWell>" & WellName & "</nameWell>")
			.AppendLine(IndentChild & "<nameWellbore>bore1</nameWellbore>")
			
			.AppendLine(IndentChild & "<name>L001</name>")
			.AppendLine(IndentChild & "<serviceCompany>" & Company & "</serviceCompany>")
			.AppendLine(IndentChild & "<creationDate>" & Format(Now, "yyyy-MM-ddTHH:mm:ss") & "</creationDate>")
			.AppendLine(IndentChild & "<description>" & m_WITSML131Description & "</description>")
			.AppendLine(IndentChild & "<indexType>measured depth</indexType>")
			
			.AppendLine(IndentChild & "<startIndex uom=" & tq & units & tq & ">" & Format(StartIndex, "####0.00") & "</startIndex>")
			
			.AppendLine(IndentChild & "<endIndex uom=" & tq & units & tq & ">" & Format(EndIndex, "####0.00") & "</endIndex>")
			
			.AppendLine(IndentChild & "<stepIncrement uom=" & tq & units & tq & ">" & Format(Increment, "###0.00") & "</stepIncrement>")
			.AppendLine(IndentChild & "<direction>increasing</direction>")
			
			' Depth is column 1, matching the first InitCurveInfo call and the first value of
			' every data row.
			.AppendLine(IndentChild & "<indexCurve columnIndex=" & tq & "1" & tq & ">Depth</indexCurve>")
			.AppendLine(IndentChild & "<nullValue>-999.25</nullValue>")
		End With
		
		InitCurveInfo(IndentChild, ColumnCount, clsCurveInfo, "Depth", "Measured depth of hole", units, "md", "-999.25", Format(StartIndex, "####0.00"), Format(EndIndex, "####0.00"), "measured depth", "double")
		InitNumericsHeader(IndentChild, ColumnCount, StartIndex, EndIndex)
		
	End Sub
	''' <summary>
	''' Declares one column per curve in array order. ExportWITSMLCurves writes values in the same
	''' order, because both read the array given to CreateWITSML131. Each curve's Label gives the
	''' mnemonic, and its uppercase form gives the alias.
	''' </summary>
	Private Sub InitNumericsHeader(ByVal Indent As String, ByRef CurveCount As Integer, ByVal StartIndex As Double, ByVal EndIndex As Double)
		
		Dim NID As String = ""
		Dim ID As String = ""
		Dim cifs As clsExportWITSMLCurveInfo = Nothing
		Dim Units As String
		Dim Curve As clsDataCurve
		
		' Without curves only the depth column is declared.
		If m_WITSML131Curves Is Nothing Then Return
		For Each Curve In m_WITSML131Curves
			
			ID = Curve.CurveAttributes.Item("Label")
			Units = Curve.CurveAttributes.Item("Unit")
			
			InitCurveInfo(Indent, CurveCount, cifs, ID, "", Units, ID.ToUpper, "-999.25", Format(StartIndex, "####0.00"), Format(EndIndex, "####0.00"), "", "double")
			
		Next
	End Sub
	''' <summary>
	''' Writes logData with one row per row step. Each row is the depth followed by one
	''' comma-separated value per curve. The routine then closes log and logs.
	''' </summary>
	Private Sub ExportWITSMLCurves(ByVal Curves() As clsDataCurve, ByVal StartDepth As Double, ByVal EndDepth As Double, ByVal Stepsize As Double, ByVal PointsPerLine As Integer)
		
		Dim Curve As clsDataCurve
		Dim CurveCount As Integer
		Dim Datapts As Integer
		Dim Depth As Double
		Dim IExp As Double
		Dim GCStart As Integer
		Dim GCEnd As Double
		Dim Delim As String
		Dim CIndex As String = "data"
		Dim ExpHold As Double
		Dim tq As String
		
		CurveCount = 0
		Datapts = 0
		
		tq = Chr(34)
		Delim = ","
		'Recalculate stepsize
		IExp = Stepsize / PointsPerLine
		
		'Correct grid coding for numbers stored at every 5%, 10%...50% mark
		GCStart = 10 \ PointsPerLine
		
		If Curves Is Nothing Then Return
		m_WITSML131File.AppendLine("      <logData>")
		' With start 100.5, spacing 0.5 and end 110, the rows are 100.50, 101.00 and so on up to
		' 110.00.
		For Depth = StartDepth To EndDepth Step IExp
			
			CurveCount = 0
			Datapts = Datapts + 1
			
			' Each curve is queried over a window ending at the row depth. With step 1 and GCStart
			' 5, row 100.50 queries from 100.10 to 100.5005. The 0.0005 puts the upper bound just
			' past the row depth.
			ExpHold = Depth - (Stepsize * (GCStart - 1)) / 10
			GCEnd = Depth + 0.0005
			
			' Invariant culture keeps a period as the decimal mark whatever the user's locale.
			m_WITSML131File.Append("       <" & CIndex & ">" & Depth.ToString("####0.00", Globalization.CultureInfo.InvariantCulture))
			For Each Curve In Curves
				'.ExportNumber returns double - due to porosity export format
				Dim ExportNumber As Double = Curve.ExportNumber(ExpHold, GCEnd)
				m_WITSML131File.Append(Delim & ExportNumber.ToString("#####0.00", Globalization.CultureInfo.InvariantCulture))
			Next Curve
			m_WITSML131File.AppendLine("</" & CIndex & ">")
			
		Next Depth
		
		m_WITSML131File.AppendLine("      </logData>")
		m_WITSML131File.AppendLine("    </log>")
		m_WITSML131File.AppendLine("</logs>")
		
	End Sub
	''' <summary>
	''' Each step with a lithology record becomes two geology intervals, then mudLog and mudLogs are
	''' closed. With step 1 at depth 100, 100.00 to 100.50 uses the upper fields and 100.50 to
	''' 101.00 the lower fields.
	''' </summary>
	Private Sub ExportWITSMLLithology(ByVal StartIndent As String, ByVal StartDepth As Double, ByVal EndDepth As Double)
		
		Dim Depth As Double
		Dim Stepsize As Double = m_WITSML131StepSize
		Dim LithID As Integer = 0
		Dim GeoID As Integer = 0
		Dim QID As Integer = 0
		Dim Record As clsLithoData
		Dim cdbLitho As clsLithoData
		Dim cdbPerPor As clsLithoData
		Dim cdbGrnSz As clsLithoData
		Dim st As Double = 0
		
		For Depth = StartDepth To EndDepth Step Stepsize
			' Without a lithology curve from InitTextAndLithoTracks no interval is written.
			If Not m_WITSML131Lithology Is Nothing AndAlso m_WITSML131Lithology.ContainsDepth(Depth) Then
				Record = m_WITSML131Lithology.Item(Depth)
				' One record feeds both halves; the last argument, 0 or 1, selects which field set
				' is used.
				GetMudLogGeologyInterval(StartIndent, LithID, GeoID, QID, Depth, Depth + 1 / 2 * Stepsize, Record, 0)
				GetMudLogGeologyInterval(StartIndent, LithID, GeoID, QID, Depth + 1 / 2 * Stepsize, Depth + Stepsize, Record, 1)
			End If
		Next Depth
		
		With m_WITSML131MudFile
			.AppendLine(StartIndent & "</mudLog>")
			.AppendLine("</mudLogs>")
		End With
		
	End Sub
	''' <summary>
	''' A geologyInterval is written with the next GeoID even when its lithology turns out blank.
	''' GeoID, LithID and QID are ByRef, so numbering runs across the whole file, for example
	''' MLGI-00001, MLGI-00002.
	''' </summary>
	Private Sub GetMudLogGeologyInterval(ByVal StartIndent As String, ByRef LithID As Integer, ByRef GeoID As Integer, ByRef QID As Integer, ByVal mdTop As Double, ByVal mdBottom As Double, ByVal Record As clsLithoData, ByVal UL As Integer)
		
		'currently uses static definitions for depth range - to be changed to
		'Use Depth ranges form lithologic column.
		
		Dim tq As String = Chr(34)
		Dim IndentChild As String = StartIndent & New String(" ", 2)
		Dim units As String = m_WITSML131WellUnits
		Dim Stepsize As Double = m_WITSML131StepSize
		
		' "meter" is shortened to "m" for the uom attribute; any other unit passes through
		' unchanged.
		If units = "meter" Then units = "m"
		
		GeoID = GeoID + 1
		
		'Write geology interval
		With m_WITSML131MudFile
			.AppendLine(StartIndent & "<geologyInterval uid=" & tq & "MLGI-" & Format(GeoID, "00000") & tq & ">")
			.AppendLine(IndentChild & "<typeLithology>cuttings</typeLithology>")
			.AppendLine(IndentChild & "<mdTop uom=" & tq & units & tq & ">" & Format(mdTop, "####0.00") & "</mdTop>")
			.AppendLine(IndentChild & "<mdBottom uom=" & tq & units & tq & ">" & Format(mdBottom, "####0.00") & "</mdBottom>")
		End With
		
		GetMudLogLithologyInterval(IndentChild, mdTop, UL, Record, LithID, QID)
		
		m_WITSML131MudFile.AppendLine(StartIndent & "</geologyInterval>")
		
	End Sub
	''' <summary>
	''' UL 0 selects the upper field set, UL 1 the lower, and any other value writes nothing. A
	''' blank lithology code also writes nothing, not even a show. Otherwise the lithology element
	''' gets its code, 100 percent, description, texture, grain size, roundness, sorting, porosity
	''' and qualifiers, and a show follows it.
	''' </summary>
	Private Sub GetMudLogLithologyInterval(ByVal StartIndent As String, ByVal mdTop As Double, ByVal UL As Integer, ByVal Record As clsLithoData, ByRef LithID As Integer, ByRef QID As Integer)
		
		Dim ac1 As String
		Dim ac2 As String
		Dim ac3 As String
		Dim Litho As String
		Dim PerPor As Byte
		Dim Grainsize As Byte
		
		' Every field is read whichever half is chosen. Roundness, sorting, porosity and oil stain
		' have one value that both halves share.
		Dim ULitho As String = Record.Item("ULitho")
		Dim LLitho As String = Record.Item("LLitho")
		Dim UPerPor As Byte = Record.Item("UPerPor")
		Dim LPerPor As Byte = Record.Item("LPerPor")
		Dim UGrnSz As Byte = Record.Item("Ugrnsz")
		Dim LGrnSz As Byte = Record.Item("Lgrnsz")
		Dim OS As String = Record.Item("OS")
		Dim POR As String = Record.Item("POR")
		Dim RND As String = Record.Item("Round")
		Dim SRT As String = Record.Item("Sort")
		Dim SNDR As String = Record.Item("Sneider")
		Dim UAC1 As String = Record.Item("Uac1")
		Dim UAC2 As String = Record.Item("Uac2")
		Dim UAC3 As String = Record.Item("Uac3")
		Dim LAC1 As String = Record.Item("Lac1")
		Dim LAC2 As String = Record.Item("Lac2")
		Dim LAC3 As String = Record.Item("Lac3")
		Dim Indent As String = StartIndent & New String(" ", 2)
		Dim tq As String = Chr(34)
		
		If UL = 0 Then
			'Add Lithology
			Litho = ULitho
			PerPor = UPerPor
			Grainsize = UGrnSz
			ac1 = UAC1
			ac2 = UAC2
			ac3 = UAC3
		ElseIf UL = 1 Then 
			Litho = LLitho
			PerPor = LPerPor
			Grainsize = LGrnSz
			ac1 = LAC1
			ac2 = LAC2
			ac3 = LAC3
		Else
			Exit Sub
		End If
		
		If Litho Is Nothing Then Exit Sub
		If Litho.Trim = "" Then Exit Sub
		' LithID advances only for lithology elements that are actually written.
		LithID = LithID + 1
		
		With m_WITSML131MudFile
			.AppendLine(StartIndent & "<lithology uid=" & tq & "Lith" & Format(LithID, "00000") & tq & ">")
		End With
		
		' An unknown code translates to "", and AddField then leaves codeLith out.
		AddField(Indent, "codeLith", FromDB(m_WITSML131LookupRockType, Litho))
		m_WITSML131MudFile.AppendLine(Indent & "<lithPc uom=" & tq & "%" & tq & ">100</lithPc>")
		' The description is looked up at the top of this half-interval.
		AddField(Indent, "description", GetMudLogLithologyDescription(mdTop))
		
		' The same three accessory codes feed both textures and qualifiers; each table ignores
		' codes it does not hold.
		AssembleTextures(Indent, ac1, ac2, ac3)
		
		AddField(Indent, "sizeGrain", GetGrainSize(Grainsize))
		AddField(Indent, "roundness", FromDB(m_WITSML131LookupRounding, RND))
		AddField(Indent, "sorting", FromDB(m_WITSML131LookupSorting, SRT))
		AddField(Indent, "porosityVisible", FromDB(m_WITSML131LookupPorosity, POR))
		
		'assemble qualifier elements
		AssembleAccessories(Indent, ac1, ac2, ac3, mdTop, QID)
		
		'Finish LithoBlock
		m_WITSML131MudFile.AppendLine(StartIndent & "</lithology>")
		
		'Add OilFluorescence
		GetMudLogGeologyShow(StartIndent, OS)
		
	End Sub
	''' <summary>
	''' Translates up to three accessory codes and removes duplicates after translation, so SDY and
	''' SDYGRNS yield one "sandy" qualifier. Each remaining term is written as a qualifier.
	''' </summary>
	Private Sub AssembleAccessories(ByVal StartIndent As String, ByVal ac1 As String, ByVal ac2 As String, ByVal ac3 As String, ByVal mdTop As Double, ByRef QID As Integer)
		
		Dim ACCTYPE As String
		Dim ACC(3) As String
		Dim i As Integer
		Dim mynull As String = ""
		
		'Assemble Accessory Lithologies without repeats
		ACC(0) = FromDB(m_WITSML131LookupAccessories, ac1)
		ACC(1) = FromDB(m_WITSML131LookupAccessories, ac2)
		ACC(2) = FromDB(m_WITSML131LookupAccessories, ac3)
		
		' Compares pairs (0,1), (0,2) and (1,2), keeping the first occurrence and blanking later
		' copies. Two blanks matching each other changes nothing.
		For i = 0 To 2 - 1
			For j As Integer = i + 1 To 2
				If ACC(i) = ACC(j) Then
					ACC(j) = mynull
				End If
			Next j
		Next i
		
		'Render remaining Lithology records
		For i = 0 To 2
			' Entries left blank by unknown codes or duplicates are skipped.
			If ACC(i).Trim <> "" Then
				GetMudLogLithologyQualifier(StartIndent, mdTop, ACC(i).Trim, QID)
			End If
		Next i
		
	End Sub
	''' <summary>
	''' Translates, removes duplicates and joins with commas. For example, CHALKY, EARTHY and chalky
	''' give "chalky,earthy".
	''' </summary>
	Private Sub AssembleTextures(ByVal StartIndent As String, ByVal ac1 As String, ByVal ac2 As String, ByVal ac3 As String)
		
		Dim ACCTYPE As String
		Dim ACC(3) As String
		Dim i As Integer
		Dim mynull As String = ""
		
		'Assemble Accessory Lithologies without repeats
		ACC(0) = FromDB(m_WITSML131LookupTexture, ac1)
		ACC(1) = FromDB(m_WITSML131LookupTexture, ac2)
		ACC(2) = FromDB(m_WITSML131LookupTexture, ac3)
		
		For i = 0 To 2 - 1
			For j As Integer = i + 1 To 2
				If ACC(i) = ACC(j) Then
					ACC(j) = mynull
				End If
			Next j
		Next i
		
		'Push records to string
		For i = 0 To 2
			If ACC(i).Trim <> "" Then
				' mynull is reused as the accumulator and is still "" when this loop starts.
				If mynull.Trim <> "" Then mynull = mynull & ","
				mynull = mynull & ACC(i).Trim
			End If
		Next i
		
		If mynull.Trim <> "" Then
			AddField(StartIndent, "texture", mynull)
		End If
		
	End Sub
	''' <summary>
	''' Maps the grain-size byte onto bands; 20, for example, gives "coarse". Both 0 and 64 to 255
	''' give " ", which AddField then drops.
	''' </summary>
	Private Function GetGrainSize(ByVal arg As Byte) As String
		Select Case arg
			'63-32 - v.coarse
			Case 32 To 63
				Return "very coarse"
				
				'31-16 - coarse
			Case 16 To 31
				Return "coarse"
				
				'15-8 - medium
			Case 8 To 15
				Return "medium"
				
				'7-4 - fine
			Case 4 To 7
				Return "fine"
				
				'3-2 - v fine
			Case 2 To 3
				Return "very fine"
				
				'1 - silty
			Case 1
				Return "silty"
				'0 - (null)
			Case Else
				Return " "
		End Select
	End Function
	''' <summary>
	''' Uses the first text item rendered within 0.25 of the top on either side. A top of 100.5
	''' searches 100.25 to 100.75.
	''' </summary>
	Private Function GetMudLogLithologyDescription(ByVal Start As Double) As String
		
		If m_WITSML131DescriptionObject Is Nothing Then Return ""
		Dim MyList() As clsTextItem
		Dim MyComment As String
		MyList = m_WITSML131DescriptionObject.RenderToLabel(Start - 0.25, Start + 0.25)
		If MyList Is Nothing Then Return ""
		MyComment = MyList(0).Item("Text")
		Return TransformText(MyComment)
	End Function
	''' <summary>
	''' Ampersands are replaced first so the ampersand in "&amp;lt;" is not escaped again. Double
	''' quotes become apostrophes. Tabs and CRLF pairs become the literal two-character sequences \t
	''' and \n, keeping the description on one line.
	''' </summary>
	Private Function TransformText(ByVal tmp As String) As String
		
		Dim myTemp As String = tmp.Clone
		myTemp = myTemp.Replace("&", "&amp;").Replace("<", "&lt;")
		myTemp = myTemp.Replace(Chr(34), "'")
		myTemp = myTemp.Replace(Chr(9), "\t")
		myTemp = myTemp.Replace(Chr(13) & Chr(10), "\n")
		
		Return myTemp
	End Function
	''' <summary>
	''' Writes a show only for a non-blank stain code. An unknown code still writes the element,
	''' with an empty showRat, because this path does not use AddField.
	''' </summary>
	Private Sub GetMudLogGeologyShow(ByVal StartIndent As String, ByVal MyShow As String)
		
		Dim ChildIndent As String = StartIndent & New String(" ", 2)
		
		If MyShow Is Nothing Then Exit Sub
		If MyShow.Trim = "" Then Exit Sub
		
		With m_WITSML131MudFile
			.AppendLine(StartIndent & "<show>")
			.AppendLine(ChildIndent & "<showRat>" & FromDB(m_WITSML131LookupOilStain, MyShow) & "</showRat>")
			.AppendLine(StartIndent & "</show>")
		End With
		
	End Sub
	''' <summary>
	''' QID is padded to three digits, as in MLQ-001; from 1000 on, Format just writes the wider
	''' number.
	''' </summary>
	Private Sub GetMudLogLithologyQualifier(ByVal StartIndent As String, ByVal mdTop As Double, ByVal ACC As String, ByRef QID As Integer)
		
		Dim tq As String = Chr(34)
		Dim IndentChild As String = StartIndent & New String(" ", 2)
		Dim units As String = m_WITSML131WellUnits
		
		If units = "meter" Then units = "m"
		
		If ACC.Trim = "" Then Exit Sub
		QID = QID + 1
		
		With m_WITSML131MudFile
			.AppendLine(StartIndent & "<qualifier uid=" & tq & "MLQ-" & Format(QID, "000") & tq & ">")
			.AppendLine(IndentChild & "<type>" & ACC.Trim & "</type>")
			.AppendLine(IndentChild & "<mdTop uom=" & tq & units & tq & ">" & Format(mdTop, "####0.00") & "</mdTop>")
			.AppendLine(StartIndent & "</qualifier>")
		End With
		
	End Sub
	''' <summary>
	''' Opens mudLog after the document head and writes the well metadata. Here uidWellbore comes
	''' from the AFE header field, while the log file uses the UWI.
	''' </summary>
	Private Sub CreateMudLogDataHeader(ByVal Indent As String, ByVal StartDepth As Double, ByVal EndDepth As Double)
		
		Dim IndentChild As String
		Dim tq As String
		Dim units As String
		Dim UWI As String
		Dim AFE As String
		Dim LIC As String
		Dim WellName As String
		Dim Increment As Double
		
		UWI = m_WITSML131Header.Item("txtUWI")
		AFE = m_WITSML131Header.Item("txtAFE")
		LIC = m_WITSML131Header.Item("txtLicense")
		WellName = System.Security.SecurityElement.Escape(m_WITSML131Header.Item("txtWellName"))
		units = m_WITSML131WellUnits
		IndentChild = Indent & New String(" ", 2)
		tq = Chr(34)
		
		If units = "meter" Then units = "m"
		
		GetWITSMLMudLogHeader()
		
		With m_WITSML131MudFile
			
			'Add WB
			.AppendLine(Indent & "<mudLog uidWell=" & tq & UWI & tq & " uidWellbore=" & tq & AFE & tq & ">")
			.AppendLine(IndentChild & "<nameWell>" & WellName & "</nameWell>")
			.AppendLine(IndentChild & "<nameWellbore>bore1</nameWellbore>")
			
			.AppendLine(IndentChild & "<name>L001</name>")
			.AppendLine(IndentChild & "<dTim>" & Format(Now, "yyyy-MM-ddTHH:mm:ss") & "</dTim>")
			.AppendLine(IndentChild & "<mudLogCompany>Anonymous</mudLogCompany>")
			.AppendLine(IndentChild & "<startMd uom=" & tq & units & tq & ">" & Format(StartDepth, "####0.00") & "</startMd>")
			.AppendLine(IndentChild & "<endMd uom=" & tq & units & tq & ">" & Format(EndDepth, "####0.00") & "</endMd>")
		End With
		
	End Sub
	''' <summary>
	''' Writes the declaration, opens the mudLogs root and adds documentInfo. Its version attribute
	''' differs from the log file's. ExportWITSMLLithology closes the root.
	''' </summary>
	Private Sub GetWITSMLMudLogHeader()
		
		Dim tq As String = Chr(34)
		
		With m_WITSML131MudFile
			.AppendLine("<?xml version=" & tq & "1.0" & tq & " encoding=" & tq & "UTF-8" & tq & " ?>")
			.AppendLine("<!--                 Example of MudLog Data")
			.AppendLine("-->")
			.AppendLine("<mudLogs xmlns=" & tq & "http://www.witsml.org/schemas/131" & tq & " xmlns:xsi=" & tq & "http://www.w3.org/2001/XMLSchema-instance" & tq & " xsi:schemaLocation=" & tq & "http://www.witsml.org/schemas/131 WITSML/obj_mudLog.xsd" & tq & " version=" & tq & "1.2.0" & tq & ">")
			.AppendLine("<documentInfo>")
			.AppendLine("  <DocumentName>MudLog</DocumentName>")
			.AppendLine("  <FileCreationInformation>")
			.AppendLine("    <FileCreationDate>" & Format(Now, "yyyy-MM-ddTHH:mm:ss") & "</FileCreationDate>")
			.AppendLine("    <SoftwareName>GP_NET</SoftwareName>")
			.AppendLine("    <FileCreator>Anonymous</FileCreator>")
			.AppendLine("  </FileCreationInformation>")
			.AppendLine("</documentInfo>")
		End With
	End Sub
	''' <summary>
	''' Upper-cases the code before lookup, so any casing matches the uppercase keys. Nothing and
	''' unknown codes both return "". The table passed in must already be built.
	''' </summary>
	Private Function FromDB(ByVal db As Hashtable, ByVal arg As String) As String
		'Returns Data from Vocabulary Hashtables.
		'Input is Cxx AccCode to be translated into WITSML Vocabulary
		
		'arg is a Hashtable Key
		If arg Is Nothing Then Return ""
		
		'Name not specified?
		If db.ContainsKey(arg.ToUpper) = True Then
			Return db.Item(arg.ToUpper)
		Else
			If arg <> "" Then
				'User Message
			End If
			Return ""
		End If
		
	End Function
	''' <summary>
	''' Blank values produce no element, so optional fields are left out rather than written empty.
	''' </summary>
	Private Sub AddField(ByVal StartIndent As String, ByVal Field As String, ByVal Value As String)
		If Value.Trim = "" Then Exit Sub
		With m_WITSML131MudFile
			.AppendLine(StartIndent & "<" & Field & ">" & Value & "</" & Field & ">")
		End With
	End Sub
	
	
	''' <summary>
	''' Keys must equal the uppercase lithology codes, including any trailing period. Several source
	''' variants collapse to one WITSML term.
	''' </summary>
	Private Sub InitWITSML131LithoCodes()
		
		'Add Lithologic columns to export - Start
		m_WITSML131LookupRockType = New Hashtable
		
		Dim db As Hashtable
		db = m_WITSML131LookupRockType
		
		'Clastic
		db("BRECCIA") = "breccia"
		db("CONGLOMERATE") = "conglomerate"
		db("SANDSTONE") = "sandstone"
		db("SILTSTONE") = "siltstone"
		
		'Shale
		db("SHALEMEDIUM") = "shale"
		db("SHALEBLACK") = "shale"
		db("SHALELIGHT") = "shale"
		db("SHALEDARK") = "shale"
		db("SHALECOLORED") = "shale"
		db("SHALEBROWN") = "shale"
		db("SHALERED") = "shale"
		
		'Claystone
		db("CLAYSTONEGREY") = "claystone"
		db("CLAYSTONECOLORED") = "claystone"
		db("CLAYSTONEBROWN") = "claystone"
		
		'Bentonite and Chert
		db("BENTONITE") = "bentonite"
		db("CHERTLIGHT") = "chert"
		db("CHERTDARK") = "chert"
		
		'Marlstone
		db("MARLSTONECALCAREOUS") = "marl"
		db("MARLSTONEDOLOMITIC") = "marl" 'Not in WITSML
		
		'Chemical
		db("LIMESTONEMUD.") = "limestone"
		db("LIMESTONEGRAIN.") = "limestone"
		db("DOLOMITEPRIMARY") = "dolomite"
		db("DOLOMITESECONDARY") = "dolomite"
		db("SIDERITE") = "siderite"
		db("ANHYDRITEPRIMARY") = "anhydrite"
		db("ANHYDRITESECONDARY") = "anhydrite"
		db("GYPSUM") = "gypsum"
		db("SALT") = "salt"
		db("SYLVITE") = "salt"
		db("CARNALLITE") = "salt"
		db("HALITE") = "salt"
		
		db("COAL") = "coal"
		db("COALIBD.") = "coal"
		
		db("IGNEOUSBASIC") = "igneous"
		db("IGNEOUSACIDIC") = "igneous"
		db("TUFF") = "tuff"
		db("WELDEDTUFF") = "tuff"
		db("METAMORPHIC") = "metamorphic"
		db("KARST") = "karst"
		'Add missing codes not in WITSML
		db("NOSAMPLE") = "no sample"
		db("NOTINTERPRETABLE") = "not interpretable"
		db("QUESTIONABLE") = "questionable"
		db("UNCONFORMITY") = "unconformity"
		
		' Only the local alias is cleared; the module field still holds the table.
		db = Nothing
	End Sub
	''' <summary>
	''' Fills two tables at once: accessory qualifiers, then textures.
	''' </summary>
	Private Sub InitWITSML131AccessoryCodes()
		
		'Qualifier Lithofacis
		m_WITSML131LookupAccessories = New Hashtable
		'Add Texture Codes not in WITSML
		m_WITSML131LookupTexture = New Hashtable
		
		Dim db As Hashtable
		db = m_WITSML131LookupAccessories
		db("ANHY") = "anhydritic"
		db("ARGILLITE") = "argillaceous"
		db("ARG") = "argillaceous"
		db("BENT") = "bentonic"
		db("CEMBITSUB") = "bituminous"
		db("BRECC") = "brecc"
		db("CALC") = "calcareous"
		db("CARB") = "carbonaceous"
		db("CHERTDK") = "chert"
		db("CHERTLT") = "chert"
		db("CHERTTP") = "chert"
		db("DOL") = "dolomitic"
		db("FELD") = "feldspar"
		db("FERRPELL") = "ferruginous"
		db("FERR") = "ferruginous"
		db("GLAU") = "glauconitic"
		db("GYPSUM") = "gypsiferous"
		db("HVYMIN") = "minerals"
		db("KAO") = "kaolinite"
		db("MINXL") = "minerals"
		db("NODULES") = "nodules"
		db("PHOS") = "phosphate"
		db("PYR") = "pyrite"
		db("SALT") = "salty"
		db("SDYGRNS") = "sandy"
		db("SDY") = "sandy"
		db("SHLLAM") = "shale"
		db("SIL") = "silty"
		db("SLTY") = "silty"
		db("TUFF") = "tuffaceous"
		db("PBLS") = "pebbly"
		db("COAL") = "coal"
		db("SID") = "siderite"
		db("MICA") = "mica"
		db("CHTTRPDK") = "chert"
		db("QTZ") = "quartz"
		db("ANHYS") = "anhydrite stringers"
		db("DOLS") = "dolomite stringers"
		db("GYPS") = "gypsum stringers"
		db("LSS") = "limestone stringers"
		db("CMRLS") = "marlstone stringers"
		db("DMRLS") = "marlstone stringers"
		db("SDYS") = "sandstone stringers"
		db("SLTS") = "siltstone stringers"
		db("SIDS") = "siderite stringers"
		
		'Fossils
		db("AMPH") = "amph"
		db("BELM") = "belemnitic"
		db("BIOCL") = "bioclastic"
		db("BRAC") = "brac"
		db("BRYOZ") = "bryozoans"
		db("CORAL") = "coral"
		db("CRIN") = "crinoids"
		db("ECHIN") = "echin"
		db("FSREM") = "fish remains"
		db("PELLETS") = "pellet"
		db("FOS") = "fossils undifferentiated"
		db("GAST") = "gast"
		db("INTCL") = "intcl"
		db("OOL") = "oolith"
		db("OOTOID") = "ootoid"
		db("OSTR") = "ostracods"
		db("PLCY") = "plcy"
		db("PEL") = "pellet"
		db("PIS") = "pisolite"
		db("PLREM") = "plant remains"
		db("SCAPH") = "scaph"
		db("SKELET") = "skelet"
		db("STROM") = "strom"
		db("CEPH") = "ceph"
		db("N.DESC") = "non descript"
		db("LAMIN") = "lamin"
		db("PLSPORES") = "plant spores"
		db = Nothing
		
		'Abused Accessory Lithology fields used for Texture
		db = m_WITSML131LookupTexture
		db("EARTHY") = "earthy"
		db("CHALKY") = "chalky"
		db("LITHOGRAPH.") = "lithographic"
		db("CRYPTO") = "cryptocrystalline"
		db = Nothing
		
	End Sub
	''' <summary>
	''' Oil-stain codes become the showRat values written by GetMudLogGeologyShow.
	''' </summary>
	Private Sub InitWITSML131OilStainCodes()
		
		m_WITSML131LookupOilStain = New Hashtable
		Dim db As Hashtable
		db = m_WITSML131LookupOilStain
		db("DEAD") = "none"
		db("QUES") = "poor"
		db("SPOT") = "fair"
		db("LIVE") = "good"
		db = Nothing
		
	End Sub
	Private Sub InitWITSML131RoundingCodes()
		
		m_WITSML131LookupRounding = New Hashtable
		Dim db As Hashtable
		db = m_WITSML131LookupRounding
		db("SUBROUNDED") = "sub rounded"
		db("ROUNDED") = "rounded"
		db("SUBANGULAR") = "sub angular"
		db("ANGULAR") = "angular"
		db = Nothing
		
	End Sub
	Private Sub InitWITSML131SortingCodes()
		
		'Sorting
		m_WITSML131LookupSorting = New Hashtable
		Dim db As Hashtable
		db = m_WITSML131LookupSorting
		db("WELL") = "well"
		db("MODERATE") = "moderate"
		db("POOR") = "poor"
		db = Nothing
		
	End Sub
	''' <summary>
	''' Keys are the short porosity codes found in the record's POR field.
	''' </summary>
	Private Sub InitWITSML131PorosityCodes()
		
		'Porosity
		m_WITSML131LookupPorosity = New Hashtable
		Dim db As Hashtable
		db = m_WITSML131LookupPorosity
		db("X") = "int(x)(g)(f)"
		db("IO") = "interoolitic"
		db("V") = "vuggy"
		db("P") = "pinpoint"
		db("M") = "moldic"
		db("O") = "organic"
		db("F") = "fracture"
		db("E") = "earthy"
		db("FN") = "fenestral"
		db = Nothing
		
	End Sub
End Module
