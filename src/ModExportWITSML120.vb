' Builds two WITSML 1.2.0 XML documents in memory from a plotted well and writes each one to a
' main path and to a copy path. The first is a numeric log of curve values sampled on a fine depth
' grid. The second is a mud log of lithology intervals. CreateWITSML120 drives the whole export:
' it stores the tracks, header, curves and step settings in module fields, finds the text and
' lithology sources, and fills the code lookup tables. It then fills m_WITSML120File and later
' m_WITSML120MudFile through header, body and closing routines that all append to those shared
' builders, so their call order decides the XML nesting. The lookup tables must exist before any
' mud log routine runs, because FromDB reads them directly; ClearData120 drops the tables and
' builders after success or failure.
Imports System.Text

Module ModExportWITSML120
    ''' <summary>
    ''' Written as is into the description element of the log header.
    ''' </summary>
    Private m_WITSML120Description As String = ""
    ''' <summary>
    ''' Builder for the numeric log document. The XML declaration, header, curve info, data rows and
    ''' closing tags are appended to it in that order, and it is released once the log files are
    ''' saved.
    ''' </summary>
    Private m_WITSML120File As StringBuilder
    ''' <summary>
    ''' Builder for the mud log document. It is created only after both log files have been written.
    ''' </summary>
    Private m_WITSML120MudFile As StringBuilder
    ''' <summary>
    ''' Lookup tables from stored codes to output words. Every key is uppercase and FromDB
    ''' uppercases its argument, so a stored code matches whatever its case.
    ''' </summary>
    Private m_WITSML120LookupRockType As Hashtable
    Private m_WITSML120LookupAccessories As Hashtable
    Private m_WITSML120LookupOilStain As Hashtable
    Private m_WITSML120LookupPorosity As Hashtable
    Private m_WITSML120LookupRounding As Hashtable
    Private m_WITSML120LookupSorting As Hashtable
    Private m_WITSML120LookupTexture As Hashtable
    Private m_WITSML120LookupFossil As Hashtable
    ''' <summary>
    ''' Supplies the track items, the data curves and the depth limits of the export.
    ''' </summary>
    Private m_WITSML120Tracks As clsTrackObject
    ''' <summary>
    ''' Header fields are read from it by key name, such as "txtUWI" and "hdrWellStepSize".
    ''' </summary>
    Private m_WITSML120Header As IControlLookUp
    ''' <summary>
    ''' Number of data rows per well step. The well step is divided by it to get the fine row
    ''' spacing: a step of 1.0 with 2 points per line gives rows every 0.5.
    ''' </summary>
    Private m_WITSML120PointsPerLine As Integer
    Private m_WITSML120Curves() As clsDataCurve
    Private m_WITSML120WellUnits As String
    ''' <summary>
    ''' Full well step taken from "hdrWellStepSize". The mud log advances by this full step, while
    ''' the numeric log advances by this step divided by the points per line.
    ''' </summary>
    Private m_WITSML120StepSize As Double
    ''' <summary>
    ''' Text object of the first text column found. When it is Nothing, every lithology description
    ''' comes out empty and is omitted.
    ''' </summary>
    Private m_WITSML120DescriptionObject As clsTextObject
    ''' <summary>
    ''' First curve whose NullData is a clsLithoData. When it is Nothing, the mud log gets its
    ''' header and closing tags but no geology intervals.
    ''' </summary>
    Private m_WITSML120Lithology As clsDataCurve

    ''' <summary>
    ''' Returns True once all four files are written. Returns False after passing a write exception
    ''' to ErrorEvent. The log is built and saved (main path, then copy) before the mud log is
    ''' started, so a failure in the mud log stage leaves the two log files already on disk.
    ''' </summary>
    Public Function CreateWITSML120(ByVal Tracks As clsTrackObject, ByVal Header As IControlLookUp, ByVal Curves() As clsDataCurve, ByVal PointsPerLine As Integer, ByVal File As String, ByVal SaveCopyTo As String) As Boolean
        Dim FileName As String
        Dim uidWB As String
        Dim StartDepth As Double
        Dim EndDepth As Double
        Dim StepSize As Double

        uidWB = Header.Item("txtUWI") 'in this version, uidWellbore = uidWell
        m_WITSML120File = New StringBuilder
        m_WITSML120Tracks = Tracks
        m_WITSML120Header = Header
        m_WITSML120PointsPerLine = PointsPerLine
        m_WITSML120Curves = Curves
        m_WITSML120WellUnits = Header.Item("hdrUnit")
        m_WITSML120StepSize = CType(Header.Item("hdrWellStepSize"), Double)
        InitTextAndLithoTracks()
        ' Fine row spacing: a well step of 1.0 with 4 points per line gives 0.25.
        StepSize = m_WITSML120StepSize / m_WITSML120PointsPerLine
        ' FindDepthLimits fills StartDepth and EndDepth by reference; both stay at zero if it sets
        ' nothing.
        Tracks.FindDepthLimits(StartDepth, EndDepth)
        ' The texture and fossil tables are created inside InitWITSML120AccessoryCodes, so they
        ' need no call of their own.
        InitWITSML120LithoCodes()
        InitWITSML120AccessoryCodes()
        InitWITSML120OilStainCodes()
        InitWITSML120PorosityCodes()
        InitWITSML120RoundingCodes()
        InitWITSML120SortingCodes()
        ' The log begins one fine step past StartDepth. Limits of 100 to 200 with a 0.5 fine step
        ' give startIndex 100.50 and data rows at 100.5, 101.0, and so on up to 200.0.
        CreateWITSMLNumericHeader("   ", StartDepth + StepSize, EndDepth, StepSize, uidWB, "logid1")
        ' Receives the full well step and the point count, and derives the same fine step itself.
        ExportWITSMLCurves(Curves, StartDepth + StepSize, EndDepth, m_WITSML120StepSize, m_WITSML120PointsPerLine)
        'create witsml log-file
        FileName = File & "_log120.xml"
        Try
            WriteOutData(FileName, m_WITSML120File.ToString, False)
            'copy to save dir
            WriteOutData(SaveCopyTo & "_log120.xml", m_WITSML120File.ToString, False)
        Catch ex As Exception
            ' Tables and builders are cleared before the error is reported, so the next export
            ' starts from fresh state.
            ClearData120()
            ErrorEvent(ex)
            'the only error that can occur is during file save. If you don't write there, error is thrown
            CreateWITSML120 = False
            Exit Function
        End Try
        'create witsml mudlog-file
        m_WITSML120File = Nothing
        m_WITSML120MudFile = New StringBuilder
        ' The mud log header reports the full StartDepth to EndDepth range. The lithology loop
        ' stops one well step short so that the bottom of its last interval lands on EndDepth:
        ' with EndDepth 200 and a step of 1, the last depth is 199 and its lower half runs from
        ' 199.50 to 200.00.
        CreateMudLogDataHeader("    ", StartDepth, EndDepth)
        ExportWITSMLLithology("    ", StartDepth, EndDepth - m_WITSML120StepSize)
        FileName = File & "_MudLog120.xml"
        Try
            WriteOutData(FileName, m_WITSML120MudFile.ToString, False)
            'copy to save dir
            WriteOutData(SaveCopyTo & "_MudLog120.xml", m_WITSML120MudFile.ToString, False)
        Catch ex As Exception
            ClearData120()
            ErrorEvent(ex)
            'the only error that can occur is during file save. If you don't write there, error is thrown
            CreateWITSML120 = False
            Exit Function
        End Try
        'clean up code
        ClearData120()
        Return True
    End Function
    ''' <summary>
    ''' Writes Data to FileName as UTF-8, replacing any existing file because both callers pass
    ''' Append as False. The DoEvents calls before and after let the Windows Forms message loop run
    ''' around a large write. Exceptions, for example from a missing folder, reach the Try blocks in
    ''' CreateWITSML120.
    ''' </summary>
    Private Sub WriteOutData(ByVal FileName As String, ByVal Data As String, ByVal Append As Boolean)
        Dim SW As System.IO.StreamWriter

        System.Windows.Forms.Application.DoEvents()
        SW = New System.IO.StreamWriter(FileName, Append, System.Text.Encoding.UTF8, 1000000) 'create streamwriter with large buffer (1000000)
        SW.Write(Data)
        SW.Flush()
        SW.Close()
        System.Windows.Forms.Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Resets both source fields first, so a text object or lithology curve from an earlier export
    ''' is never reused. Each loop stops at its first match, so later text columns and lithology
    ''' curves are ignored.
    ''' </summary>
    Private Sub InitTextAndLithoTracks()
        Dim AllTrackItems() As clsTrackItem
        Dim AllCurves() As clsDataCurve
        Dim TrackItem As clsTrackItem
        Dim Curve As clsDataCurve

        AllTrackItems = m_WITSML120Tracks.AllTrackItems
        AllCurves = m_WITSML120Tracks.AllDataCurves
        m_WITSML120DescriptionObject = Nothing
        m_WITSML120Lithology = Nothing
        'find first trackitem with text objects
        For Each TrackItem In AllTrackItems
            ' A text column is recognized only by the type of its Grid; Nothing entries in the
            ' array are skipped.
            If Not TrackItem Is Nothing AndAlso TypeOf TrackItem.Grid Is clsDrawTextColumn Then
                m_WITSML120DescriptionObject = CType(TrackItem.Item("objText"), clsTextObject)
                Exit For
            End If
        Next TrackItem
        'find any lithodata object
        For Each Curve In AllCurves
            ' A lithology curve is recognized by the type of its NullData, not by its label.
            If Not Curve Is Nothing AndAlso TypeOf Curve.NullData Is clsLithoData Then
                m_WITSML120Lithology = Curve
                Exit For
            End If
        Next Curve
    End Sub
    ''' <summary>
    ''' Releases every lookup table and both builders. Any later FromDB call depends on the
    ''' InitWITSML120 routines having run again first.
    ''' </summary>
    Private Sub ClearData120()
        m_WITSML120LookupRockType = Nothing
        m_WITSML120LookupAccessories = Nothing
        m_WITSML120LookupOilStain = Nothing
        m_WITSML120LookupPorosity = Nothing
        m_WITSML120LookupRounding = Nothing
        m_WITSML120LookupSorting = Nothing
        m_WITSML120LookupTexture = Nothing
        m_WITSML120LookupFossil = Nothing
        m_WITSML120File = Nothing
        m_WITSML120MudFile = Nothing
    End Sub
    ''' <summary>
    ''' Maps rock type codes to WITSML lithology words, and several variants collapse to one word
    ''' (the seven SHALE keys all give "shale"). A key must equal the uppercased stored code
    ''' exactly, trailing period included, as in "LIMESTONEMUD.". A code missing here yields an
    ''' empty codeLith, which AddField leaves out.
    ''' </summary>
    Private Sub InitWITSML120LithoCodes()
        m_WITSML120LookupRockType = New Hashtable
        With m_WITSML120LookupRockType
            .Item("BRECCIA") = "breccia"
            .Item("CONGLOMERATE") = "conglomerate"
            .Item("SANDSTONE") = "sandstone"
            .Item("SILTSTONE") = "siltstone"
            .Item("SHALEMEDIUM") = "shale"
            .Item("SHALEBLACK") = "shale"
            .Item("SHALELIGHT") = "shale"
            .Item("SHALEDARK") = "shale"
            .Item("SHALECOLORED") = "shale"
            .Item("SHALEBROWN") = "shale"
            .Item("SHALERED") = "shale"
            .Item("CLAYSTONEGREY") = "claystone"
            .Item("CLAYSTONECOLORED") = "claystone"
            .Item("CLAYSTONEBROWN") = "claystone"
            .Item("BENTONITE") = "bentonite"
            .Item("CHERTLIGHT") = "chert"
            .Item("CHERTDARK") = "chert"
            .Item("MARLSTONECALCAREOUS") = "marl"
            .Item("MARLSTONEDOLOMITIC") = "marl"
            .Item("LIMESTONEMUD.") = "limestone"
            .Item("LIMESTONEGRAIN.") = "limestone"
            .Item("DOLOMITEPRIMARY") = "dolomite"
            .Item("DOLOMITESECONDARY") = "dolomite"
            .Item("SIDERITE") = "siderite"
            .Item("ANHYDRITEPRIMARY") = "anhydrite"
            .Item("ANHYDRITESECONDARY") = "anhydrite"
            .Item("GYPSUM") = "gypsum"
            .Item("SALT") = "salt"
            .Item("SYLVITE") = "salt"
            .Item("CARNALLITE") = "salt"
            .Item("HALITE") = "salt"
            .Item("COAL") = "coal"
            .Item("COALIBD.") = "coal"
            .Item("IGNEOUSBASIC") = "igneous"
            .Item("IGNEOUSACIDIC") = "igneous"
            .Item("TUFF") = "tuff"
            .Item("WELDEDTUFF") = "tuff"
            .Item("METAMORPHIC") = "metamorphic"
            .Item("KARST") = "karst"
            .Item("NOSAMPLE") = "no sample"
            .Item("NOTINTERPRETABLE") = "not interpretable"
            .Item("QUESTIONABLE") = "questionable"
            .Item("UNCONFORMITY") = "unconformity"

        End With
    End Sub
    ''' <summary>
    ''' Fills three tables at once. The same three accessory slots of a record are later looked up
    ''' in all three: once for accessories, once for texture and once for fossils. A code found in
    ''' none of the tables adds nothing to the output.
    ''' </summary>
    Private Sub InitWITSML120AccessoryCodes()
        m_WITSML120LookupAccessories = New Hashtable
        m_WITSML120LookupTexture = New Hashtable
        m_WITSML120LookupFossil = New Hashtable
        With m_WITSML120LookupAccessories
            .Item("ANHY") = "anhydritic"
            .Item("ARGILLITE") = "argillaceous"
            .Item("ARG") = "argillaceous"
            .Item("BENT") = "bentonic"
            .Item("CEMBITSUB") = "bituminous"
            .Item("BRECC") = "brecc"
            .Item("CALC") = "calcareous"
            .Item("CARB") = "carbonaceous"
            .Item("CHERTDK") = "chert"
            .Item("CHERTLT") = "chert"
            .Item("CHERTTP") = "chert"
            .Item("DOL") = "dolomitic"
            .Item("FELD") = "feldspar"
            .Item("FERRPELL") = "ferruginous"
            .Item("FERR") = "ferruginous"
            .Item("GLAU") = "glauconitic"
            .Item("GYPSUM") = "gypsiferous"
            .Item("HVYMIN") = "minerals"
            .Item("KAO") = "kaolinite"
            .Item("MINXL") = "minerals"
            .Item("NODULES") = "nodules"
            .Item("PHOS") = "phosphate"
            .Item("PYR") = "pyrite"
            .Item("SALT") = "salty"
            .Item("SDYGRNS") = "sandy"
            .Item("SDY") = "sandy"
            .Item("SHLLAM") = "shale"
            .Item("SIL") = "silty"
            .Item("SLTY") = "silty"
            .Item("TUFF") = "tuffaceous"
            .Item("PBLS") = "pebbly"
            .Item("COAL") = "coal"
            .Item("SID") = "siderite"
            .Item("MICA") = "mica"
            .Item("CHTTRPDK") = "chert"
            .Item("QTZ") = "quartz"
            .Item("ANHYS") = "anhydrite stringers"
            .Item("DOLS") = "dolomite stringers"
            .Item("GYPS") = "gypsum stringers"
            .Item("LSS") = "limestone stringers"
            .Item("CMRLS") = "marlstone stringers"
            .Item("DMRLS") = "marlstone stringers"
            .Item("SDYS") = "sandstone stringers"
            .Item("SLTS") = "siltstone stringers"
            .Item("SIDS") = "siderite stringers"
        End With
        With m_WITSML120LookupTexture
            .Item("EARTHY") = "earthy"
            .Item("CHALKY") = "chalky"
            .Item("LITHOGRAPH.") = "lithographic"
            .Item("CRYPTO") = "cryptocrystalline"
        End With
        With m_WITSML120LookupFossil
            .Item("AMPH") = "amph"
            .Item("BELM") = "belemnitic"
            .Item("BIOCL") = "bioclastic"
            .Item("BRAC") = "brac"
            .Item("BRYOZ") = "bryozoans"
            .Item("CORAL") = "coral"
            .Item("CRIN") = "crinoids"
            .Item("ECHIN") = "echin"
            .Item("FSREM") = "fish remains"
            .Item("PELLETS") = "pellet"
            .Item("FOS") = "fossils undifferentiated"
            .Item("GAST") = "gast"
            .Item("INTCL") = "intcl"
            .Item("OOL") = "oolith"
            .Item("OOTOID") = "ootoid"
            .Item("OSTR") = "ostracods"
            .Item("PLCY") = "plcy"
            .Item("PEL") = "pellet"
            .Item("PIS") = "pisolite"
            .Item("PLREM") = "plant remains"
            .Item("SCAPH") = "scaph"
            .Item("SKELET") = "skelet"
            .Item("STROM") = "strom"
            .Item("CEPH") = "ceph"
            .Item("N.DESC") = "non descript"
            .Item("LAMIN") = "lamin"
            .Item("PLSPORES") = "plant spores"
        End With

    End Sub
    ''' <summary>
    ''' Maps show codes to showRat values for GetMudLogGeologyShow. A code that is not listed still
    ''' produces a show element, but its showRat is empty.
    ''' </summary>
    Private Sub InitWITSML120OilStainCodes()
        m_WITSML120LookupOilStain = New Hashtable
        With m_WITSML120LookupOilStain
            .Item("DEAD") = "None"
            .Item("QUES") = "Poor"
            .Item("SPOT") = "Fair"
            .Item("LIVE") = "Good"
        End With

    End Sub
    ''' <summary>
    ''' Maps rounding codes to roundness text. Both halves of a record share the one Round field, so
    ''' both get the same roundness.
    ''' </summary>
    Private Sub InitWITSML120RoundingCodes()
        m_WITSML120LookupRounding = New Hashtable
        With m_WITSML120LookupRounding
            .Item("SUBROUNDED") = "sub rounded"
            .Item("ROUNDED") = "rounded"
            .Item("SUBANGULAR") = "sub angular"
            .Item("ANGULAR") = "angular"
        End With
    End Sub
    ''' <summary>
    ''' Maps sorting codes to sorting text; like rounding, the value is shared by both halves of a
    ''' record.
    ''' </summary>
    Private Sub InitWITSML120SortingCodes()
        m_WITSML120LookupSorting = New Hashtable
        With m_WITSML120LookupSorting
            .Item("WELL") = "well"
            .Item("MODERATE") = "moderate"
            .Item("POOR") = "poor"
        End With
    End Sub
    ''' <summary>
    ''' Maps visual porosity letter codes to porosityVis text. The single POR field of a record is
    ''' used for both halves.
    ''' </summary>
    Private Sub InitWITSML120PorosityCodes()
        m_WITSML120LookupPorosity = New Hashtable
        With m_WITSML120LookupPorosity
            .Item("X") = "int(x)(g)(f)"
            .Item("IO") = "interoolitic"
            .Item("V") = "vuggy"
            .Item("P") = "pinpoint"
            .Item("M") = "moldic"
            .Item("O") = "organic"
            .Item("F") = "fracture"
            .Item("E") = "earthy"
            .Item("FN") = "fenestral"
        End With
    End Sub
    ''' <summary>
    ''' Prepares description text for XML element content. Tab characters and CR LF pairs become the
    ''' two-character sequences "\t" and "\n", while a lone CR or LF is left unchanged. For example,
    ''' "A &amp; B&lt;C" followed by CR LF becomes "A &amp;amp; B&amp;lt;C\n".
    ''' </summary>
    Private Function TransformText(ByVal tmp As String) As String
        'returns a formatstring for openspirit
        Dim tmpResult As String

        tmpResult = CStr(tmp.Clone)
        ' The ampersand must be replaced first; otherwise the "&lt;" inserted next would become
        ' "&amp;lt;".
        tmpResult = tmpResult.Replace("&", "&amp;").Replace("<", "&lt;")
        ' Double quotes become apostrophes rather than an entity.
        tmpResult = tmpResult.Replace(Chr(34), "'")
        tmpResult = tmpResult.Replace(Chr(9), "\t")
        tmpResult = tmpResult.Replace(Chr(13) & Chr(10), "\n")
        Return tmpResult
    End Function
    ''' <summary>
    ''' Maps a porosity class byte to percentage text by range: 10 gives "24", 3 gives "12", and
    ''' both 0 and anything above 31 give "0".
    ''' </summary>
    Private Function GetPercentPorosity(ByVal arg As Byte) As String
        Select Case arg
            Case 16 To 31
                Return ">24"
            Case 8 To 15
                Return "24"
            Case 4 To 7
                Return "18"
            Case 2 To 3
                Return "12"
            Case 1
                Return "6"
            Case Else
                Return "0"
        End Select
    End Function
    ''' <summary>
    ''' Maps a grain size byte to text by range: 5 gives "fine" and 40 gives "very coarse". A value
    ''' of 0, or 64 and above, gives a single space; AddField trims this to empty, so no sizeGrain
    ''' element is written.
    ''' </summary>
    Private Function GetGrainSize(ByVal arg As Byte) As String
        Select Case arg
            Case 32 To 63
                Return "very coarse"
            Case 16 To 31
                Return "coarse"
            Case 8 To 15
                Return "medium"
            Case 4 To 7
                Return "fine"
            Case 2 To 3
                Return "very fine"
            Case 1
                Return "silty"
            Case Else
                Return " "
        End Select
    End Function
    ''' <summary>
    ''' Writes the XML declaration and the logs root through GetWITSMLLogHeader, then opens log and
    ''' logHeader. It then writes logCurveInfo for depth as column 1 and for each curve from column
    ''' 2 onward, and closes logHeader. The log and logs elements stay open for ExportWITSMLCurves
    ''' to close.
    ''' </summary>
    Private Sub CreateWITSMLNumericHeader(ByVal Indent As String, ByVal StartIndex As Double, ByVal EndIndex As Double, ByVal Increment As Double, ByVal uidWB As String, ByVal uidLog As String)
        'StartIndex is the Depth of the first Line to be displayed, EndIndex is the Last One (Not the firstnext)
        'see API Standard RP86 (and the latest Release of the WITSML-directory by POSC) for details
        'there might be differences in Curve-Naming depending on Well-Coordinate Systems
        Dim Company As String
        Dim WellName As String
        Dim CurveCount As Integer
        Dim clsCurveInfo As clsExportWITSMLCurveInfo
        Dim QuoteSign As String
        Dim extraIndent As String
        Dim uidWell As String

        uidWell = m_WITSML120Header.Item("txtUWI")
        ' SecurityElement.Escape replaces the XML special characters in these free-text names
        ' before they go into element content.
        WellName = System.Security.SecurityElement.Escape(m_WITSML120Header.Item("txtWellName"))
        Company = System.Security.SecurityElement.Escape(m_WITSML120Header.Item("txtCompany"))
        QuoteSign = Chr(34)
        'Create logHeader
        extraIndent = Indent & "  "
        CurveCount = 0
        clsCurveInfo = Nothing
        ' The Increment argument is overwritten here with hdrWellStepSize divided by the points
        ' per line, so 1.0 over 4 gives stepIncrement 0.25 whatever the caller passed.
        Increment = CType(m_WITSML120Header.Item("hdrWellStepSize"), Double) / m_WITSML120PointsPerLine
        GetWITSMLLogHeader()
        With m_WITSML120File
            .AppendLine(Indent & "<log uidWell=" & QuoteSign & uidWell & QuoteSign & " uidWellbore=" & QuoteSign & uidWB & QuoteSign & " uidLog=" & QuoteSign & uidLog & QuoteSign & ">")
            .AppendLine(extraIndent & "<nameWell>" & WellName & "</nameWell>")
            .AppendLine(extraIndent & "<nameWellbore>bore1</nameWellbore>")
            .AppendLine(extraIndent & "<nameLog>L001</nameLog>")
            .AppendLine(extraIndent & "  <logHeader>")
            .AppendLine(extraIndent & "     <serviceCompany>" & Company & "</serviceCompany>")
            .AppendLine(extraIndent & "     <runNumber />")
            .AppendLine(extraIndent & "     <creationDate>" & Format(Now, "yyyy-MM-ddTHH:mm:ss") & "</creationDate>")
            .AppendLine(extraIndent & "     <description>" & m_WITSML120Description & "</description>")
            .AppendLine(extraIndent & "     <indexType>Depth</indexType>")
            .AppendLine(extraIndent & "     <startIndex>" & Format(StartIndex, "####0.00") & "</startIndex>")
            .AppendLine(extraIndent & "     <endIndex>" & Format(EndIndex, "####0.00") & "</endIndex>")
            .AppendLine(extraIndent & "     <direction>Increasing</direction>")
            .AppendLine(extraIndent & "     <indexCurve>Depth</indexCurve>")
            .AppendLine(extraIndent & "     <stepIncrement>" & Format(Increment, "###0.00") & "</stepIncrement>")
            .AppendLine(extraIndent & "     <indexUnits>" & m_WITSML120WellUnits & "</indexUnits>")
        End With
        'Initiate the depth-curve separately
        InitCurveInfo(extraIndent & "      ", CurveCount, clsCurveInfo, "Depth", "Measured depth of hole", m_WITSML120WellUnits, "md", "-999.25", Format(StartIndex, "####0.00"), Format(EndIndex, "####0.00"), "measured depth", "Double")
        'Initiate all numeric fields
        InitNumericsHeader(extraIndent & "      ", CurveCount, StartIndex, EndIndex)
        ' Closes logHeader only after every logCurveInfo has been appended, since the curve
        ' entries must sit inside it.
        m_WITSML120File.AppendLine(extraIndent & "  </logHeader>")
    End Sub
    ''' <summary>
    ''' Emits one logCurveInfo per non-Nothing curve, in array order, continuing CurveCount from the
    ''' depth entry. ExportWITSMLCurves writes the values of each row in the same array order.
    ''' </summary>
    Private Sub InitNumericsHeader(ByVal Indent As String, ByRef CurveCount As Integer, ByVal StartIndex As Double, ByVal EndIndex As Double)
        Dim clsCurveInfo As clsExportWITSMLCurveInfo
        Dim Curve As clsDataCurve
        Dim CurveLabel As String = ""
        Dim Unit As String = ""

        clsCurveInfo = Nothing
        ' With no curve array, only the depth column is described.
        If m_WITSML120Curves Is Nothing Then Exit Sub 'No Curves all or no Items assigned

        For Each Curve In m_WITSML120Curves
            If Not Curve Is Nothing Then
                With Curve.CurveAttributes
                    CurveLabel = CStr(.Item("Label"))
                    Unit = CStr(.Item("Unit"))
                End With
                ' The label serves both as mnemonic and, uppercased, as alias: "Gas" gives
                ' mnemonic Gas and alias GAS. The description is left empty.
                InitCurveInfo(Indent, CurveCount, clsCurveInfo, CurveLabel, "", Unit, CurveLabel.ToUpper, "-999.25", Format(StartIndex, "####0.00"), Format(EndIndex, "####0.00"), "", "Double")
            End If
        Next Curve
    End Sub
    ''' <summary>
    ''' Raises the shared CurveCount by reference and uses the new value as the column index, so the
    ''' first call (depth) gets 1 and the next gets 2. The caller's clsCurveInfo is replaced with a
    ''' fresh record on every call, so no field values carry over. Sensor offset "0" and trace state
    ''' "Raw" are the same for every curve.
    ''' </summary>
    Private Sub InitCurveInfo(ByVal Indent As String, ByRef CurveCount As Integer, ByRef clsCurveInfo As clsExportWITSMLCurveInfo, ByVal Symbol As String, ByVal WITSMLClass As String, ByVal Unit As String, ByVal NumAlias As String, ByVal NullValue As String, ByVal StartIndex As String, ByVal EndIndex As String, ByVal Description As String, ByVal DataType As String)
        Dim QuoteSign As String

        QuoteSign = Chr(34)
        'Initiate a new Recor and fill it
        clsCurveInfo = New clsExportWITSMLCurveInfo
        CurveCount += 1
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
            .Add(clsExportWITSMLCurveInfo.CurveInfoFields.cifTraceState, "Raw")
            .Add(clsExportWITSMLCurveInfo.CurveInfoFields.cifTypeLogData, DataType)
        End With
        ' The text from CurveRecord120 is placed between the opening and closing logCurveInfo tags
        ' written here.
        With m_WITSML120File
            .AppendLine(Indent & "<logCurveInfo>")
            .Append(clsCurveInfo.CurveRecord120(Indent))
            .AppendLine(Indent & "</logCurveInfo>")
        End With
    End Sub
    ''' <summary>
    ''' Appends the XML declaration, a comment and the opening logs root with the 1.2.0 namespace
    ''' and the obj_log schema location. It must precede the log element, and ExportWITSMLCurves
    ''' closes the root.
    ''' </summary>
    Private Sub GetWITSMLLogHeader()
        Dim QuoteSign As String

        QuoteSign = Chr(34)
        'Write a common xml-header for each witsml-file:
        With m_WITSML120File
            .AppendLine("<?xml version=" & QuoteSign & "1.0" & QuoteSign & " encoding=" & QuoteSign & "UTF-8" & QuoteSign & " ?>")
            .AppendLine("<!--                 Example of Log Data")
            .AppendLine("-->")
            .AppendLine("<logs xmlns=" & QuoteSign & "http://www.witsml.org/schemas/120" & QuoteSign & " xmlns:xsi=" & QuoteSign & "http://www.w3.org/2001/XMLSchema-instance" & QuoteSign & " xsi:schemaLocation=" & QuoteSign & "http://www.witsml.org/schemas/120 WITSML/obj_log.xsd" & QuoteSign & " version=" & QuoteSign & "1.2.0" & QuoteSign & ">")
        End With
    End Sub
    ''' <summary>
    ''' Writes one data element per fine step. Each holds a running row number from 1 as its index,
    ''' then the depth, then one value per curve, all comma separated. The numbers use the invariant
    ''' culture, so the decimal separator is a period. Each value comes from Curve.ExportNumber over
    ''' a window that ends just after the row depth.
    ''' </summary>
    Private Sub ExportWITSMLCurves(ByVal Curves() As clsDataCurve, ByVal StartDepth As Double, ByVal EndDepth As Double, ByVal Stepsize As Double, ByVal PointsPerLine As Integer)
        Dim Curve As clsDataCurve
        Dim Comma As String = ","
        Dim newYLow, newYHigh As Double
        Dim Value As Double
        Dim QuoteSign As String = Chr(34)
        Dim CurveCount As Integer = 0
        Dim LineCount As Integer = 0
        Dim newStepsize As Double
        Dim SmallStepCount As Integer
        Dim Index As Double
        Dim LogDataTag As String = "data"

        ' Same fine step as in CreateWITSML120: a full step of 1.0 with 2 points per line gives
        ' 0.5.
        newStepsize = Stepsize / PointsPerLine
        ' Integer division sets the window depth used below: with 2 points per line this gives 5,
        ' and with 1 it gives 10.
        SmallStepCount = 10 \ PointsPerLine
        If Curves Is Nothing Then Exit Sub

        m_WITSML120File.AppendLine("      <logData>")
        ' Both bounds are inclusive. 100.5 to 200 in steps of 0.5 gives 200 rows, provided Double
        ' accumulation of the step does not push the last index past 200.
        For Index = StartDepth To EndDepth Step newStepsize
            CurveCount = 0
            LineCount += 1
            ' The window reaches Stepsize times (SmallStepCount - 1) / 10 above the row. With a
            ' step of 1.0 and 2 points per line, the row at 101.0 reads 100.6 to 101.0005. With 1
            ' point per line, the window is 0.9 deep.
            newYLow = Index - Stepsize * (SmallStepCount - 1) / 10
            ' The 0.0005 margin keeps a sample lying at Index inside the upper bound despite
            ' rounding in the accumulated Double index.
            newYHigh = Index + 0.0005
            'Create a new line of data:
            m_WITSML120File.Append("       <" & LogDataTag & " index=" & QuoteSign & LineCount.ToString.Trim & QuoteSign & ">" & Index.ToString("####0.00", Globalization.CultureInfo.InvariantCulture))
            For Each Curve In Curves
                Value = Curve.ExportNumber(newYLow, newYHigh)
                ' Each value is written with two decimals; the value from ExportNumber is not
                ' checked here.
                m_WITSML120File.Append(Comma & Value.ToString("#####0.00", Globalization.CultureInfo.InvariantCulture))
            Next Curve
            m_WITSML120File.AppendLine("</" & LogDataTag & ">")
        Next Index
        'Close bracket
        m_WITSML120File.AppendLine("      </logData>")
        ' Closes the log and logs elements that were opened by the header routines, so this must
        ' run after CreateWITSMLNumericHeader.
        m_WITSML120File.AppendLine("    </log>")
        m_WITSML120File.AppendLine("</logs>")
    End Sub
    ''' <summary>
    ''' Walks the lithology curve one full well step at a time. Each depth holding a record gets two
    ''' geologyInterval elements, one per half. The lithology and qualifier counters are passed by
    ''' reference through every call, so IDs run on across the whole file. At the end it closes the
    ''' mudLog and mudLogs elements opened by CreateMudLogDataHeader.
    ''' </summary>
    Private Sub ExportWITSMLLithology(ByVal StartIndent As String, ByVal StartDepth As Double, ByVal EndDepth As Double)
        Dim LithoIDCount As Integer = 0
        Dim YCoordinate As Double
        Dim QualifierCount As Integer = 0
        Dim LithoRecord As clsLithoData
        Dim Stepsize As Double

        ' The halves split the full well step: with a step of 1 at depth 150, they cover 150.00 to
        ' 150.50 (upper) and 150.50 to 151.00 (lower).
        Stepsize = m_WITSML120StepSize
        'iterate thru all lithologies for specific depth
        For YCoordinate = StartDepth To EndDepth Step Stepsize
            ' Depths without a lithology record, or tracks without a lithology curve, produce no
            ' interval at all.
            If Not m_WITSML120Lithology Is Nothing AndAlso m_WITSML120Lithology.ContainsDepth(YCoordinate) Then
                'there is data-> do action
                'get the lithoData object
                LithoRecord = DirectCast(m_WITSML120Lithology.Item(YCoordinate), clsLithoData)
                'upper half
                GetMudLogGeologyInterval(StartIndent, LithoIDCount, QualifierCount, YCoordinate, YCoordinate + 0.5 * (Stepsize), LithoRecord, 0)
                'lower half
                GetMudLogGeologyInterval(StartIndent, LithoIDCount, QualifierCount, YCoordinate + 0.5 * (Stepsize), YCoordinate + Stepsize, LithoRecord, 1)
            End If
        Next YCoordinate
        'finish xml
        With m_WITSML120MudFile
            ' Written even when no interval was found, so the document is always closed.
            .AppendLine(StartIndent & "</mudLog>")
            .AppendLine("</mudLogs>")
        End With
    End Sub
    ''' <summary>
    ''' Writes a show block holding showRat for the oil stain code. It writes nothing when the code
    ''' is Nothing or blank.
    ''' </summary>
    Private Sub GetMudLogGeologyShow(ByVal StartIndent As String, ByVal MyShow As String)
        Dim extraIndent As String

        extraIndent = StartIndent & "  "
        If MyShow Is Nothing Then Exit Sub
        If MyShow.Trim = "" Then Exit Sub
        With m_WITSML120MudFile
            .AppendLine(StartIndent & "<show>")
            ' This goes straight to the builder rather than through AddField, so an unmapped code
            ' still yields an empty showRat element.
            .AppendLine(extraIndent & "<showRat>" & FromDB(m_WITSML120LookupOilStain, MyShow) & "</showRat>")
            .AppendLine(StartIndent & "</show>")
        End With
    End Sub
    ''' <summary>
    ''' Writes one qualifier element. A blank ACC is skipped before QID is raised, so the uids stay
    ''' sequential: QID 6 becomes "MLQ-007".
    ''' </summary>
    Private Sub GetMudLogLithologyQualifier(ByVal StartIndent As String, ByVal mdTop As Double, ByVal ACC As String, ByRef QID As Integer)
        Dim QuoteSign As String
        Dim extraIndent As String
        Dim depthUnit As String

        QuoteSign = Chr(34)
        extraIndent = StartIndent & "  "
        depthUnit = CStr(m_WITSML120WellUnits)
        If ACC.Trim = "" Then Exit Sub
        QID += 1
        With m_WITSML120MudFile
            .AppendLine(StartIndent & "<qualifier uid=" & QuoteSign & "MLQ-" & Format(QID, "000") & QuoteSign & ">")
            .AppendLine(extraIndent & "<type>" & FromDB(m_WITSML120LookupAccessories, ACC) & "</type>")
            .AppendLine(extraIndent & "<mdTop uom=" & QuoteSign & depthUnit & QuoteSign & ">" & Format(mdTop, "####0.00") & "</mdTop>")
            .AppendLine(StartIndent & "</qualifier>")
        End With
    End Sub

    ''' <summary>
    ''' Returns the escaped text of the first item that the description object renders within 0.25
    ''' of Start, or "" when there is no description track or nothing renders. The window is fixed
    ''' at 0.25 depth units, so the upper half (Start = Y) and the lower half (Start = Y + step/2)
    ''' can read different texts: with a step of 1 at 150, these are 149.75 to 150.25 and 150.25 to
    ''' 150.75.
    ''' </summary>
    Private Function GetMudLogLithologyDescription(ByVal Start As Double) As String
        Dim tmpTextItems() As clsTextItem
        Dim tmpResult As String
        If m_WITSML120DescriptionObject Is Nothing Then Return ""
        tmpTextItems = m_WITSML120DescriptionObject.RenderToLabel(Start - 0.25, Start + 0.25)
        If tmpTextItems Is Nothing Then Return ""
        ' Any further rendered items are ignored.
        tmpResult = CStr(tmpTextItems(0).Item("Text"))
        Return TransformText(tmpResult)
    End Function
    ''' <summary>
    ''' Writes one lithology element for the upper half (UL 0) or the lower half (UL 1) of a record.
    ''' UL selects that half's lithology code, grain size and three accessory codes. Oil show,
    ''' visual porosity, rounding and sorting come from single fields shared by both halves. It
    ''' writes nothing for any other UL value or for a blank lithology code; the caller still writes
    ''' the surrounding geologyInterval.
    ''' </summary>
    Private Sub GetMudLogLithologyInterval(ByVal StartIndent As String, ByVal mdTop As Double, ByVal UL As Integer, ByVal Record As clsLithoData, ByRef LithID As Integer, ByRef QID As Integer)
        'translate poro, grain, roundness, sorting, texture, accessories to subsequent fields
        Dim ULITH As String
        Dim LLITH As String
        Dim UPERPOR As Byte
        Dim LPERPOR As Byte
        Dim UGRNSZ As Byte
        Dim LGRNSZ As Byte
        Dim ACC1 As String
        Dim PORO As String
        Dim ROUND As String
        Dim SORT As String
        Dim SNEIDER As String
        Dim Uac1 As String
        Dim Uac2 As String
        Dim Uac3 As String
        Dim Lac1 As String
        Dim Lac2 As String
        Dim Lac3 As String

        'convert back to raw data
        ULITH = CStr(Record.Item("ULitho"))
        LLITH = CStr(Record.Item("LLitho"))
        UPERPOR = CByte(Record.Item("UPerPor"))
        LPERPOR = CByte(Record.Item("LPerPor"))
        UGRNSZ = CByte(Record.Item("Ugrnsz"))
        LGRNSZ = CByte(Record.Item("Lgrnsz"))
        ACC1 = CStr(Record.Item("OS"))
        PORO = CStr(Record.Item("POR"))
        ROUND = CStr(Record.Item("Round"))
        SORT = CStr(Record.Item("Sort"))
        SNEIDER = CStr(Record.Item("Sneider"))
        Uac1 = CStr(Record.Item("Uac1"))
        Uac2 = CStr(Record.Item("Uac2"))
        Uac3 = CStr(Record.Item("Uac3"))
        Lac1 = CStr(Record.Item("Lac1"))
        Lac2 = CStr(Record.Item("Lac2"))
        Lac3 = CStr(Record.Item("Lac3"))
        Dim extraIndent As String
        Dim quoteSign As String
        Dim Lith As String
        Dim porevalue As Byte
        Dim GRNsz As Byte
        Dim Ac1, Ac2, Ac3 As String

        extraIndent = StartIndent & "  "
        quoteSign = Chr(34)

        ' The half is chosen before any XML is written, so an unknown UL leaves no partial
        ' lithology element.
        If UL = 0 Then
            'upper half
            Lith = ULITH
            porevalue = UPERPOR
            GRNsz = UGRNSZ
            Ac1 = Uac1
            Ac2 = Uac2
            Ac3 = Uac3
        ElseIf UL = 1 Then
            Lith = LLITH
            porevalue = LPERPOR
            GRNsz = LGRNSZ
            Ac1 = Lac1
            Ac2 = Lac2
            Ac3 = Lac3
        Else
            Exit Sub
        End If
        ' A blank code causes an exit before LithID is raised, so lithology uids have no gaps.
        If Lith Is Nothing Then Exit Sub
        If Lith.Trim = "" Then Exit Sub
        ' 12 becomes "Lith00012".
        LithID += 1
        With m_WITSML120MudFile
            .AppendLine(StartIndent & "<lithology uidLithName=" & quoteSign & "Lith" & Format(LithID, "00000") & quoteSign & ">")
            AddField(extraIndent, "codeLith", FromDB(m_WITSML120LookupRockType, Lith))
            ' Fixed at 100 because each half carries exactly one lithology code.
            .AppendLine(extraIndent & "<lithPc>100</lithPc>")
            AddField(extraIndent, "description", GetMudLogLithologyDescription(mdTop))
            'texture: combine ac1, ac2 and 3 if defined)
            AssembleTextures(extraIndent, Ac1, Ac2, Ac3)
            'grain size
            AddField(extraIndent, "sizeGrain", GetGrainSize(GRNsz))
            'roundness
            AddField(extraIndent, "roundness", FromDB(m_WITSML120LookupRounding, ROUND))
            'sorting
            AddField(extraIndent, "sorting", FromDB(m_WITSML120LookupSorting, SORT))
            'porosity
            AddField(extraIndent, "porosityVis", FromDB(m_WITSML120LookupPorosity, PORO))
            'accessories and fossils
            AssembleAccessories(extraIndent, Ac1, Ac2, Ac3)
            AssembleFossils(extraIndent, Ac1, Ac2, Ac3)
            .AppendLine(StartIndent & "</lithology>")

            'set oilstain unless an empty display is generated
            GetMudLogGeologyShow(StartIndent, ACC1)
        End With
    End Sub
    ''' <summary>
    ''' Writes a geologyInterval with top, bottom and length in the well units, then the lithology
    ''' of the chosen half. GeoID is handed on as the qualifier counter.
    ''' </summary>
    Private Sub GetMudLogGeologyInterval(ByVal StartIndent As String, ByRef LithID As Integer, ByRef GeoID As Integer, ByVal mdTop As Double, ByVal mdBottom As Double, ByVal Record As clsLithoData, ByVal UL As Integer)
        Dim QuoteSign As String
        Dim extraIndent As String
        Dim LithInterval As Double
        Dim depthUnit As String

        QuoteSign = Chr(34)
        extraIndent = StartIndent & "  "
        depthUnit = CStr(m_WITSML120WellUnits)
        LithInterval = CType(m_WITSML120StepSize, Double)
        With m_WITSML120MudFile
            .AppendLine(StartIndent & "<geologyInterval>")
            .AppendLine(extraIndent & "<mdTop uom=" & QuoteSign & depthUnit & QuoteSign & ">" & Format(mdTop, "####0.00") & "</mdTop>")
            .AppendLine(extraIndent & "<mdBottom uom=" & QuoteSign & depthUnit & QuoteSign & ">" & Format(mdBottom, "####0.00") & "</mdBottom>")
            ' The length is the half step: with a step of 1 it is 0.50.
            .AppendLine(extraIndent & "<lenInterval uom=" & QuoteSign & depthUnit & QuoteSign & ">" & Format(mdBottom - mdTop, "####0.00") & "</lenInterval>")
            'lithology
            GetMudLogLithologyInterval(extraIndent, mdTop, UL, Record, LithID, GeoID)
            ' Closed whether or not a lithology was written inside.
            .AppendLine(StartIndent & "</geologyInterval>")
        End With
    End Sub
    ''' <summary>
    ''' Looks up each of the three codes in the texture table and blanks later duplicates. It joins
    ''' the remaining names with commas and writes a texture element only if something is left. For
    ''' example, CHALKY, chalky and X give chalky, chalky and "", which reduce to "chalky".
    ''' </summary>
    Private Sub AssembleTextures(ByVal StartIndent As String, ByVal ac1 As String, ByVal ac2 As String, ByVal ac3 As String)
        Dim MyList(3) As String
        Dim result As String
        Dim MyCounter As Integer

        MyList(0) = FromDB(m_WITSML120LookupTexture, ac1)
        MyList(1) = FromDB(m_WITSML120LookupTexture, ac2)
        MyList(2) = FromDB(m_WITSML120LookupTexture, ac3)
        result = ""
        'make all double items to ""
        For MyCounter = 0 To 1
            ' Compares the pairs (0,1), (0,2) and (1,2) and clears the later copy, so the names
            ' keep the order in which they first appear.
            For i As Integer = MyCounter + 1 To 2
                If MyList(MyCounter) = MyList(i) Then MyList(i) = ""
            Next
        Next
        'logic to obtain "" from empty items
        For MyCounter = 0 To 2
            If MyList(MyCounter).Trim <> "" Then 'remove empty entries
                If result.Trim <> "" Then result &= ","
                result &= MyList(MyCounter).Trim
            End If
        Next
        If result.Trim <> "" Then
            'one or more items are given
            AddField(StartIndent, "texture", result)
        End If
    End Sub

    ''' <summary>
    ''' Same steps as AssembleTextures, using the fossil table. Because PEL and PELLETS both map to
    ''' "pellet", slots holding PEL and PELLETS yield "pellet" once.
    ''' </summary>
    Private Sub AssembleFossils(ByVal StartIndent As String, ByVal ac1 As String, ByVal ac2 As String, ByVal ac3 As String)
        Dim MyList(3) As String
        Dim result As String
        Dim MyCounter As Integer

        MyList(0) = FromDB(m_WITSML120LookupFossil, ac1)
        MyList(1) = FromDB(m_WITSML120LookupFossil, ac2)
        MyList(2) = FromDB(m_WITSML120LookupFossil, ac3)
        result = ""
        'make all double items to ""
        For MyCounter = 0 To 1
            For i As Integer = MyCounter + 1 To 2
                If MyList(MyCounter) = MyList(i) Then MyList(i) = ""
            Next
        Next
        'logic to obtain "" from empty items
        For MyCounter = 0 To 2
            If MyList(MyCounter).Trim <> "" Then 'remove empty entries
                If result.Trim <> "" Then result &= ","
                result &= MyList(MyCounter).Trim
            End If
        Next
        If result.Trim <> "" Then
            'one or more items are given
            AddField(StartIndent, "fossil", result)
        End If
    End Sub
    ''' <summary>
    ''' Same steps as AssembleTextures, using the accessory table: CHERTDK, CHERTLT and PYR give
    ''' "chert", "chert" and "pyrite", written as "chert,pyrite".
    ''' </summary>
    Private Sub AssembleAccessories(ByVal StartIndent As String, ByVal ac1 As String, ByVal ac2 As String, ByVal ac3 As String)
        Dim MyList(3) As String
        Dim result As String
        Dim MyCounter As Integer

        MyList(0) = FromDB(m_WITSML120LookupAccessories, ac1)
        MyList(1) = FromDB(m_WITSML120LookupAccessories, ac2)
        MyList(2) = FromDB(m_WITSML120LookupAccessories, ac3)
        result = ""
        'make all double items to ""
        For MyCounter = 0 To 1
            For i As Integer = MyCounter + 1 To 2
                If MyList(MyCounter) = MyList(i) Then MyList(i) = ""
            Next
        Next
        'logic to obtain "" from empty items
        For MyCounter = 0 To 2
            If MyList(MyCounter).Trim <> "" Then 'remove empty entries
                If result.Trim <> "" Then result &= ","
                result &= MyList(MyCounter).Trim
            End If
        Next
        If result.Trim <> "" Then
            'one or more items are given
            AddField(StartIndent, "accessories", result)
        End If
    End Sub

    ''' <summary>
    ''' Appends a simple element with the value as given. Callers rely on it to drop unmapped
    ''' lookups and the single-space grain size.
    ''' </summary>
    Private Sub AddField(ByVal StartIndent As String, ByVal Field As String, ByVal Value As String)
        ' A value that is empty or only whitespace writes no element at all.
        If Value.Trim = "" Then Return
        With m_WITSML120MudFile
            .AppendLine(StartIndent & "<" & Field & ">" & Value & "</" & Field & ">")
        End With
    End Sub
    ''' <summary>
    ''' Writes the declaration and the mudLogs root through GetWITSMLMudLogHeader, then opens mudLog
    ''' with its identity and depth range. mudLog stays open for ExportWITSMLLithology to fill and
    ''' close.
    ''' </summary>
    Private Sub CreateMudLogDataHeader(ByVal Indent As String, ByVal StartDepth As Double, ByVal EndDepth As Double)
        Dim uidWell As String
        Dim uidWB As String
        Dim uidLog As String
        Dim WellName As String
        Dim extraIndent As String
        Dim uom As String
        Dim quoteSign As String

        ' The three uids come from different header fields: the well from txtUWI, the wellbore
        ' from txtAFE and the mud log from txtLicense.
        uidWell = m_WITSML120Header.Item("txtUWI")
        uidWB = m_WITSML120Header.Item("txtAFE")
        uidLog = m_WITSML120Header.Item("txtLicense")
        WellName = System.Security.SecurityElement.Escape(m_WITSML120Header.Item("txtWellName"))
        uom = m_WITSML120WellUnits
        extraIndent = Indent & "  "
        quoteSign = Chr(34)
        'Create mudLogHeader
        GetWITSMLMudLogHeader()
        With m_WITSML120MudFile
            .AppendLine(Indent & "<mudLog uidWell=" & quoteSign & uidWell & quoteSign & " uidWellbore=" & quoteSign & uidWB & quoteSign & " uidMudLog=" & quoteSign & uidLog & quoteSign & ">")
            .AppendLine(extraIndent & "<nameWell>" & WellName & "</nameWell>")
            .AppendLine(extraIndent & "<nameWellbore>bore1</nameWellbore>")
            .AppendLine(extraIndent & "<nameMudLog>L001</nameMudLog>")
            .AppendLine(extraIndent & "<dTim>" & Format(Now, "yyyy-MM-ddTHH:mm:ss") & "</dTim>")
            ' The company name is a fixed value, not read from the header.
            .AppendLine(extraIndent & "<mudLogCompany>Anonymous</mudLogCompany>")
            .AppendLine(extraIndent & "<startMd uom=" & quoteSign & uom & quoteSign & ">" & Format(StartDepth, "####0.00") & "</startMd>")
            .AppendLine(extraIndent & "<endMd uom=" & quoteSign & uom & quoteSign & ">" & Format(EndDepth, "####0.00") & "</endMd>")
        End With
    End Sub
    ''' <summary>
    ''' Appends the XML declaration, a comment and the opening mudLogs root with the 1.2.0 namespace
    ''' and the obj_mudLog schema location. ExportWITSMLLithology closes this root.
    ''' </summary>
    Private Sub GetWITSMLMudLogHeader()
        Dim QuoteSign As String

        QuoteSign = Chr(34)
        'Write a common xml-header for each witsml-file:
        With m_WITSML120MudFile
            .AppendLine("<?xml version=" & QuoteSign & "1.0" & QuoteSign & " encoding=" & QuoteSign & "UTF-8" & QuoteSign & " ?>")
            .AppendLine("<!--                 Example of MudLog Data")
            .AppendLine("-->")
            .AppendLine("<mudLogs xmlns=" & QuoteSign & "http://www.witsml.org/schemas/120" & QuoteSign & " xmlns:xsi=" & QuoteSign & "http://www.w3.org/2001/XMLSchema-instance" & QuoteSign & " xsi:schemaLocation=" & QuoteSign & "http://www.witsml.org/schemas/120 WITSML/obj_mudLog.xsd" & QuoteSign & " version=" & QuoteSign & "1.2.0" & QuoteSign & ">")
        End With
    End Sub
    ''' <summary>
    ''' Returns the mapped text for arg, or "" when arg is Nothing or is not a key: "sdy" gives
    ''' "sandy" and "XYZ" gives "". Every caller treats "" as meaning that the element should be
    ''' left out.
    ''' </summary>
    Private Function FromDB(ByVal db As Hashtable, ByVal arg As String) As String
        Dim key As Object
        If arg Is Nothing Then Return ""
        ' Uppercasing here matches the uppercase keys stored in every lookup table.
        key = arg.ToUpper
        If db.ContainsKey(key) Then
            Return CStr(db.Item(key))
        Else
            Return ""
        End If
    End Function
End Module
