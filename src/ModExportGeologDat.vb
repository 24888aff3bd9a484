' Turns a litho database, numeric curves, track text labels and well header fields into one
' fixed-column DAT text file, written to two folders. ExportGeologDAT drives everything: it reads
' the depth limits into module fields, fills the lookup tables, starts one StringBuilder per
' output section with its track definition line, then calls the Create routines that append datum
' lines; SaveAll then writes the sections and ReleaseResources discards them. The Append routines
' for rock type, grain size and percent porosity keep Static run state across calls, which
' restarts when a call arrives at m_StartDepth. InitDATCodes must run before any code lookup, and
' the builders must exist before any Append call.
Imports System.Text
Imports System.IO

Module ModExportGeologDAT
    ''' <summary>
    ''' Depth limits of the current export, filled by ExportGeologDAT. Every depth loop runs between
    ''' them, and the run-tracking Append routines restart when they see m_StartDepth again.
    ''' </summary>
    Dim m_StartDepth As Double
    Dim m_EndDepth As Double
    Dim m_Units As String
    Dim m_textCounter As Integer

    ''' <summary>
    ''' Name-to-code tables that InitDATCodes rebuilds at each export and that are read only through
    ''' FromDB. The constructor argument is an initial capacity, not a limit. Keys are compared
    ''' case-sensitively, so a stored name must match its entry exactly, trailing period included.
    ''' </summary>
    Private ReadOnly m_LookupRockType As New Hashtable(200)
    Private ReadOnly m_LookupAccessory As New Hashtable(200)
    Private ReadOnly m_LookupOS As New Hashtable(10)
    Private ReadOnly m_LookupRND As New Hashtable(10)
    Private ReadOnly m_LookupPOR As New Hashtable(10)
    Private ReadOnly m_LookupSRT As New Hashtable(10)

    ''' <summary>
    ''' One builder per output section. ExportGeologDAT creates each one with its track definition
    ''' line, and the Create and Append routines add datum lines in whatever order they run. SaveAll
    ''' writes the builders in its own fixed order, so the file layout does not follow the order of
    ''' the Create calls.
    ''' </summary>
    Private m_DATHeader As StringBuilder
    Private m_DATNumber As StringBuilder
    Private m_DATEng As StringBuilder
    Private m_DATDepthColumn As StringBuilder
    Private m_DATSideWallCore As StringBuilder
    Private m_DATPorosity As StringBuilder
    Private m_DATPerCntPor As StringBuilder
    Private m_DATLitho As StringBuilder
    Private m_DATFossil As StringBuilder
    Private m_DATMineral As StringBuilder
    Private m_DATStringer As StringBuilder
    Private m_DATTextures As StringBuilder
    Private m_DATGrainsize As StringBuilder
    Private m_DATRounding As StringBuilder
    Private m_DATOilStain As StringBuilder
    Private m_DATLithoText As StringBuilder
    Private m_DATSorting As StringBuilder
 
 
    Private Const m_MyHeader = "HEADER_DATUM       TEXT   "
    Private Const m_MyDepthUnit = "DEPTH_UNIT   "
    Private Const m_MyDepthRange = "DEPTH_RANGE   "
    Private Const m_MyDepthScale = "DEPTH_SCALE   "
    Private Const m_MyNull = "NULL_NUMBER   -999.25"
    Private Const m_MySource = "SOURCE          GP_NET"
    Private Const m_MyCurve = "CURVE_TRACK   "
    Private Const m_MyCurveScale = "CURVE_SCALE   "
    Private Const m_MyCurveData = "CURVE_DATUM   "
    Private Const m_MyText = "TEXT_TRACK   "
    Private Const m_MyTextData = "TEXT_DATUM   "
    Private Const m_MyChoice = "CHOICE_TRACK   "
    Private Const m_MyChoiceData = "CHOICE_DATUM   "


    ''' <summary>
    ''' Track identifiers with trailing padding. Each number appears both in a section's TRACK line
    ''' and in every DATUM line of that section, which ties a datum to its track.
    ''' </summary>
    Private Const m_MyEngID = "4404   "
    Private Const m_MyDepthColID = "4428   "
    Private Const m_MySideWallID = "4429   "
    Private Const m_MyPorTypeID = "4406   "
    Private Const m_MyPorPerCntID = "4407   "
    Private Const m_MyLithoID = "4408   "
    Private Const m_MyFossilID = "4410   "
    Private Const m_MyMineralID = "4411   "
    Private Const m_MyStringerID = "4412   "
    Private Const m_MyTextureID = "4413   "
    Private Const m_MyGrainSizeID = "4414   "
    Private Const m_MyRoundingID = "4416   "
    Private Const m_MyOilStainID = "4417   "
    Private Const m_MyLithoTextID = "4418   "
    Private Const m_MySortingID = "4415   "

    ''' <summary>
    ''' Track header texts: a label, DEPTH or RANGE, and for choice tracks a pair of numbers
    ''' followed by code=name entries. The track lines written in ExportGeologDAT carry these same
    ''' texts. In the datum lines built below, RANGE tracks get a start and an end depth, while
    ''' DEPTH tracks get a single depth.
    ''' </summary>
    Private Const m_MyEngHdr As String = "Eng.  Data    DEPTH"
    Private Const m_MyDpthColHdr As String = "Intervals  RANGE  1   3   2800=NONE   2801=CORE  2802=DST"
    Private Const m_MyEventHdr As String = "Events  DEPTH  1   2    3000=RFT   3001=SIDEWALL"
    Private Const m_MyPorTypeHdr As String = "Porosity Type  DEPTH 1   9   1000=EARTHY  1001=FENEST  1002=FRACTURE  1003=INTER  1004=MOLDIC  1005=ORGANIC  1006=PINPOINT  1007=VUGGY   1008=OOL"
    Private Const m_MyPorPerCntHdr As String = "Porosity RANGE 1   9   24=24%   21=21%   18=18%   15=15%   12=12%   9=9%   6=6%   3=3%   0=0%"
    Private Const m_MyLithoHdr As String = "Lithology RANGE 1   24  1200=ANHY   1201=BENT   1202=BREC   1203=CHT   1204=CLYST   1205=COAL   1206=CONGL  1207=DOL   1208=GYP   1209=IGNE   1210=LMST   1211=META   1212=MRLST   1213=SALT   1214=SHALE   1215=SHCOL   1216=SHGY   1217=SLTST   1218=SS   1219=TILL   1220=BLANK   1221=SID   1222=TUFF   1223=KARST"
    Private Const m_MyFossilHdr As String = "Fossil    DEPTH 1   28 1400=ALGEA   1401=AMPH   1402=BELM   1403=BIOCLST   1404=BRACH   1405=BRYOZOA   1406=CEPHAL   1407=CORAL   1408=CRIN   1409=ECHIN   1410=FISH   1411=FORAM   1412=FOSSIL  1413=GASTRO   1414=OOLITE   1415=OSTRA   1416=PELEC   1417=PELLET   1418=PISOLITE   1419=PLANT   1420=STROM   1421=INTRA   1422=OOT   1423=SCAPH   1424=SKEL   1425=NONDESC   1426=LAM   1427=PLSP"
    Private Const m_MyMineralHdr As String = "Mineral  DEPTH  1   35  1600=ANHY   1601=ARGGRN   1602=ARG   1603=BENT   1604=BIT   1605=BRECFRAC  1606=CALC   1607=CARB  1608=CHTDK   1609=CHTLT   1610=DOL   1611=FELDSPAR   1612=FERRPEL   1613=FERR   1614=GLAU   1615=GYP   1616=HVYMIN   1617=KAOL   1618=MARL   1619=MINXL   1620=NODULE   1621=PHOS   1622=PYR   1623=SALT   1624=SANDY   1625=SILT   1626=SIL   1627=SULPHUR    1628=TUFF   1629=LAMSH   1630=PEBB   1631=COAL   1632=SID   1633=MICA   1634=QUARTZ"
    Private Const m_MyStringerHdr As String = "Stringer   DEPTH  1    11   1800=ANHY   1801=ARG   1802=BENT   1803=COAL   1804=DOL   1805=GYP   1806=LS   1807=MRST   1808=SLTSTRG   1809=SSSTRG   1810=SIDSTRG"
    Private Const m_MyTextureHdr As String = "Texture   DEPTH  1    11   2000=ROUNDST   2001=CHALKY   2002=CRYXLN   2003=EARTHY   2004=FINEXLN   2005=GRAINST   2006=LITHOGR   2007=MICROXLN   2008=MUDST   2009=PACKST   2010=WACKST"
    Private Const m_MyGrnSzHdr As String = "GrainSize  RANGE  1   5   1=1mm   2=1/2mm   4=1/4mm   8=1/8mm   16=1/16mm"
    Private Const m_MyRoundingHdr As String = "Rounding   DEPTH  1   4   2600=ROUNDED   2601=SUBRND   2602=SUBANG   2603=ANGULAR"
    Private Const m_MyOilStHdr As String = "Oil Shows   DEPTH  1   4  2200=EVEN   2201=SPOTTED   2202=QUES   2203=DEAD"
    Private Const m_MyLithoTxtHdr As String = "Geol.  Descrs.     DEPTH"
    Private Const m_MySortingHdr As String = "Sorting DEPTH   1   3   2400=WELL   2401=MODERATE   2402=POOR"
    ''' <summary>
    ''' Three-space separator placed between the fields of a line.
    ''' </summary>
    Private Const m_Spacing = "   "

    ''' <summary>
    ''' Right-aligns a depth with two decimals in a 10-character field: it prefixes 14 spaces and
    ''' keeps only the last 10 characters. For 1234.5 the formatted text is "1234.50" (7
    ''' characters), so the result is three spaces then "1234.50". A formatted value longer than 10
    ''' characters loses its leftmost characters.
    ''' </summary>
    Private Function FormatDepth(ByVal arg As Double) As String
        Dim ret As String
        ret = Space(14) & Format(arg, "####0.00")
        ret = ret.Substring(ret.Length - 10, 10)
        Return ret
    End Function
    ''' <summary>
    ''' Uses the same padding scheme as FormatDepth with a 14-character field, for curve values. The
    ''' null value -999.25 becomes seven spaces then "-999.25".
    ''' </summary>
    Private Function FormatNumber(ByVal arg As Double) As String
        Dim ret As String
        ret = Space(14) & Format(arg, "####0.00")
        ret = ret.Substring(ret.Length - 14, 14)
        Return ret

    End Function

    ''' <summary>
    ''' Fills every section from its inputs and writes the file. FindDepthLimits is handed both
    ''' module depth fields, end first and start second, and those fields then bound every later
    ''' loop. LithoData is used here before any Nothing check, so it must be set. RootDir and
    ''' SaveCopyTo are joined directly to "Well.dat", so each must already end with a path
    ''' separator.
    ''' </summary>
    Public Sub ExportGeologDAT(ByVal RootDir As String, ByVal SaveCopyTo As String, ByVal Header As IControlLookUp, ByVal LithoData As clsDataCurve, ByVal CurvesToExport() As clsDataCurve, ByVal Tracks() As clsTrackItem, ByVal StepSize As Double, ByVal PointsPerLine As Integer)
 

        '' Define the depth range based on the litho database
        LithoData.FindDepthLimits(m_EndDepth, m_StartDepth)
        ' Every line of the file begins with a depth field. The header and track definition lines
        ' all carry the top of the range in it.
        Dim StartDepth As String = FormatDepth(m_StartDepth)
        Dim EndDepth As String = FormatDepth(m_EndDepth)
        '' Initialize the lookup codes for the DAT section.
        InitDATCodes()

        '' Create header data that comes directly from the header.
        m_DATHeader = New StringBuilder
        ' Header values are appended exactly as Header.Item and WellLocation return them, without
        ' padding, after a fixed-width label.
        m_DATHeader.AppendLine(StartDepth & "   SOURCE GP.NET")
        m_DATHeader.AppendLine(StartDepth & "   HEADER_DATUM       TEXT   Well name           " & Header.Item("txtWellName"))
        m_DATHeader.AppendLine(StartDepth & "   HEADER_DATUM       TEXT   Location            " & WellLocation(Header))
        m_DATHeader.AppendLine(StartDepth & "   HEADER_DATUM       TEXT   Licence Number      " & Header.Item("txtLicense"))
        m_DATHeader.AppendLine(StartDepth & "   HEADER_DATUM       TEXT   Spud Date           " & Header.Item("dtpSpudDate1") & " " & Header.Item("dtpSpudTime1"))
        m_DATHeader.AppendLine(StartDepth & "   HEADER_DATUM       TEXT   Drilling Completed  " & Header.Item("dtpTDDate1") & " " & Header.Item("dtpTDTime1"))
        m_DATHeader.AppendLine(StartDepth & "   HEADER_DATUM       TEXT   Surface Coordinates " & Header.Item("txtWC1") & " " & Header.Item("txtWC2"))
        m_DATHeader.AppendLine(StartDepth & "   HEADER_DATUM       TEXT   Ground Elevation    " & Header.Item("txtGL"))
        m_DATHeader.AppendLine(StartDepth & "   HEADER_DATUM       TEXT   K.B. Elevation      " & Header.Item("txtKB"))
        m_DATHeader.AppendLine(StartDepth & "   HEADER_DATUM       TEXT   Total Depth         " & Header.Item("txtTDMD1"))
        m_DATHeader.AppendLine(StartDepth & "   DEPTH_UNIT    M                 ")

        ' The range line is the only header line that carries both ends, start then end, each in
        ' the 10-character depth field.
        m_DATHeader.AppendLine(StartDepth & "   DEPTH_RANGE   " & StartDepth & "  " & EndDepth)

        m_DATHeader.AppendLine(StartDepth & "   DEPTH_SCALE    240")
        m_DATHeader.AppendLine(StartDepth & "   NULL_NUMBER   -999.25")

        ''Create the remaining parts of the dat file based on the text
        ''items in the other tracks.
        m_DATNumber = New StringBuilder
        ' Each section opens with one definition line: TEXT_TRACK for free-text labels or
        ' CHOICE_TRACK for coded values. The track number follows, then the header text listing
        ' the codes its datum lines may use.
        m_DATEng = New StringBuilder
        m_DATEng.AppendLine(StartDepth & "   TEXT_TRACK   4404   Eng.  Data    DEPTH")
        m_DATDepthColumn = New StringBuilder
        m_DATDepthColumn.AppendLine(StartDepth & "   CHOICE_TRACK   4428   Intervals  RANGE  1   3   2800=NONE   2801=CORE  2802=DST")
        m_DATSideWallCore = New StringBuilder
        m_DATSideWallCore.AppendLine(StartDepth & "   CHOICE_TRACK   4429   Events  DEPTH  1   2    3000=RFT   3001=SIDEWALL")
        m_DATPorosity = New StringBuilder
        m_DATPorosity.AppendLine(StartDepth & "   CHOICE_TRACK   4406   Porosity Type  DEPTH 1   9   1000=EARTHY  1001=FENEST  1002=FRACTURE  1003=INTER  1004=MOLDIC  1005=ORGANIC  1006=PINPOINT  1007=VUGGY   1008=OOL")
        m_DATPerCntPor = New StringBuilder
        m_DATPerCntPor.AppendLine(StartDepth & "   CHOICE_TRACK   4407   Porosity RANGE 1   9   24=24%   21=21%   18=18%   15=15%   12=12%   9=9%   6=6%   3=3%   0=0%")
        m_DATLitho = New StringBuilder
        m_DATLitho.AppendLine(StartDepth & "   CHOICE_TRACK   4408   Lithology RANGE 1   24  1200=ANHY   1201=BENT   1202=BREC   1203=CHT   1204=CLYST   1205=COAL   1206=CONGL  1207=DOL   1208=GYP   1209=IGNE   1210=LMST   1211=META   1212=MRLST   1213=SALT   1214=SHALE   1215=SHCOL   1216=SHGY   1217=SLTST   1218=SS   1219=TILL   1220=BLANK   1221=SID   1222=TUFF   1223=KARST")
        m_DATFossil = New StringBuilder
        m_DATFossil.AppendLine(StartDepth & "   CHOICE_TRACK   4410   Fossil    DEPTH 1   28 1400=ALGEA   1401=AMPH   1402=BELM   1403=BIOCLST   1404=BRACH   1405=BRYOZOA   1406=CEPHAL   1407=CORAL   1408=CRIN   1409=ECHIN   1410=FISH   1411=FORAM   1412=FOSSIL  1413=GASTRO   1414=OOLITE   1415=OSTRA   1416=PELEC   1417=PELLET   1418=PISOLITE   1419=PLANT   1420=STROM   1421=INTRA   1422=OOT   1423=SCAPH   1424=SKEL   1425=NONDESC   1426=LAM   1427=PLSP")
        m_DATMineral = New StringBuilder
        m_DATMineral.AppendLine(StartDepth & "   CHOICE_TRACK   4411   Mineral  DEPTH  1   35  1600=ANHY   1601=ARGGRN   1602=ARG   1603=BENT   1604=BIT   1605=BRECFRAC  1606=CALC   1607=CARB  1608=CHTDK   1609=CHTLT   1610=DOL   1611=FELDSPAR   1612=FERRPEL   1613=FERR   1614=GLAU   1615=GYP   1616=HVYMIN   1617=KAOL   1618=MARL   1619=MINXL   1620=NODULE   1621=PHOS   1622=PYR   1623=SALT   1624=SANDY   1625=SILT   1626=SIL   1627=SULPHUR    1628=TUFF   1629=LAMSH   1630=PEBB   1631=COAL   1632=SID   1633=MICA   1634=QUARTZ")
        m_DATStringer = New StringBuilder
        m_DATStringer.AppendLine(StartDepth & "   CHOICE_TRACK   4412   Stringer   DEPTH  1    11   1800=ANHY   1801=ARG   1802=BENT   1803=COAL   1804=DOL   1805=GYP   1806=LS   1807=MRST   1808=SLTSTRG   1809=SSSTRG   1810=SIDSTRG")
        m_DATTextures = New StringBuilder
        m_DATTextures.AppendLine(StartDepth & "   CHOICE_TRACK   4413   Texture   DEPTH  1    11   2000=ROUNDST   2001=CHALKY   2002=CRYXLN   2003=EARTHY   2004=FINEXLN   2005=GRAINST   2006=LITHOGR   2007=MICROXLN   2008=MUDST   2009=PACKST   2010=WACKST")
        m_DATGrainsize = New StringBuilder
        m_DATGrainsize.AppendLine(StartDepth & "   CHOICE_TRACK   4414   GrainSize  RANGE  1   5   1=1mm   2=1/2mm   4=1/4mm   8=1/8mm   16=1/16mm")
        m_DATRounding = New StringBuilder
        m_DATRounding.AppendLine(StartDepth & "   CHOICE_TRACK   4416   Rounding   DEPTH  1   4   2600=ROUNDED   2601=SUBRND   2602=SUBANG   2603=ANGULAR")
        m_DATSorting = New StringBuilder
        m_DATSorting.AppendLine(StartDepth & "   CHOICE_TRACK   4415   Sorting DEPTH   1   3   2400=WELL   2401=MODERATE   2402=POOR")
        m_DATOilStain = New StringBuilder
        m_DATOilStain.AppendLine(StartDepth & "   CHOICE_TRACK   4417   Oil Shows   DEPTH  1   4  2200=EVEN   2201=SPOTTED   2202=QUES   2203=DEAD")
        m_DATLithoText = New StringBuilder
        m_DATLithoText.AppendLine(StartDepth & "   TEXT_TRACK   4418   Geol.  Descrs.     DEPTH")
  
        ' The order of these calls only sets the order of lines inside each builder. The accessory
        ' and lithology passes read m_StartDepth, m_EndDepth and the lookup tables, so they must
        ' follow InitDATCodes and the depth-limit call above.
        CreateAccessorySection(LithoData, StepSize)
        CreateLithologySection(LithoData, StepSize)
        ''Insert the numerical data into the database
        CreateNumericalDataBase(CurvesToExport, StepSize, PointsPerLine)
        CreateAllText(Tracks)
        ''CreateSideWallCores Tops, Bottoms
        CreateSideWallCores(Header)
        '' Create the Core, DST sections
        CreateCORE_DST_Intervals(Header)

        ' Each SaveAll writes the header without append, which replaces any existing file, then
        ' appends every section, so both locations receive the same content.
        SaveAll(RootDir & "Well.dat")
        SaveAll(SaveCopyTo & "Well.dat")

        ' After this the builders are Nothing, so no Create or Append routine may run until the
        ' next ExportGeologDAT call creates them again.
        ReleaseResources()

    End Sub
    ''' <summary>
    ''' Writes one sidewall-core event for each header slot txtSideWallCoreDepth0 to
    ''' txtSideWallCoreDepth60 that holds a numeric depth above zero. Missing, non-numeric and
    ''' non-positive entries are skipped. A value of "1234.5" yields "   1234.50   CHOICE_DATUM
    ''' 4429      1234.50   3001", where 3001 is the SIDEWALL entry of that track's header.
    ''' </summary>
    Private Sub CreateSideWallCores(ByVal Header As IControlLookUp)
        '' Get the sidewall core marks from the header and add them to 
        '' the geolog dat section.
        Dim Depth As Double
        ' The upper bound is inclusive, so 61 slots are read.
        For Index As Integer = 0 To 60
            '' Check to see if there is a marker in the header.
            If Header.Item("txtSideWallCoreDepth" & Index.ToString.Trim()) IsNot Nothing Then
                Dim Line As String

                '' If necessary convert the text to a number.
                Dim ScratchText As String = Header.Item("txtSideWallCoreDepth" & Index.ToString.Trim())
                ' IsNumeric guards CDbl, which throws on text it cannot convert. A numeric value
                ' of zero or below is still dropped by the test that follows.
                If IsNumeric(ScratchText) = True Then
                    Depth = CDbl(ScratchText)
                    If Depth > 0 Then
                        Line = (FormatDepth(Depth) & m_Spacing)
                        Line = Line & "CHOICE_DATUM   4429   " & FormatDepth(Depth) & "   3001"
                        m_DATSideWallCore.AppendLine(Line)
                    End If
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Writes one interval line per qualifying core slot and DST slot, 0 to 20 inclusive for each,
    ''' into the Intervals section. Each line carries the top twice, first as the line's leading
    ''' depth, then the bottom, then 2801 for a core or 2802 for a DST. All cores are written before
    ''' any DST, whatever their depths.
    ''' </summary>
    Private Sub CreateCORE_DST_Intervals(ByVal header As IControlLookUp)
        Dim Top As Double
        Dim Bottom As Double

        ''First do the cores.
        For Index As Integer = 0 To 20
            If header.Item("txtCoreFrom" & Index.ToString.Trim()) IsNot Nothing Then
                Dim StartText As String = header.Item("txtCoreFrom" & Index.ToString.Trim())
                Dim StopText As String = header.Item("txtCoreTo" & Index.ToString.Trim())
                ' A slot is written only when both From and To are numeric. Slots 0 to 20 are
                ' read, and a From of 0 or less is skipped.
                If IsNumeric(StartText) = True And IsNumeric(StopText) = True Then
                    Top = CDbl(StartText)
                    Bottom = CDbl(StopText)
                    If Top <= 0 Then
                        Continue For
                    End If
                    ' For example, From 1200 and To 1218 give a line whose fields after the
                    ' keyword and track number are 1200.00, 1218.00 and 2801.
                    m_DATDepthColumn.AppendLine(FormatDepth(Top) & "   CHOICE_DATUM   4428      " & FormatDepth(Top) & m_Spacing & FormatDepth(Bottom) & "   2801")
                End If
            End If
        Next
        ''Now do the DSTs
        For Index As Integer = 0 To 20
            ' DSTs follow the same rules as the cores above: both ends numeric, top above zero,
            ' slots 0 to 20.
            If header.Item("txtDSTFrom" & Index.ToString.Trim()) IsNot Nothing Then
                Dim StartText As String = header.Item("txtDSTFrom" & Index.ToString.Trim())
                Dim StopText As String = header.Item("txtDSTTo" & Index.ToString.Trim())
                If IsNumeric(StartText) = True And IsNumeric(StopText) = True Then
                    Top = CDbl(StartText)
                    Bottom = CDbl(StopText)
                    If Top <= 0 Then
                        Continue For
                    End If
                    m_DATDepthColumn.AppendLine(FormatDepth(Top) & "   CHOICE_DATUM   4428      " & FormatDepth(Top) & m_Spacing & FormatDepth(Bottom) & "   2802")
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Sends each track that accepts text to CreateTextFromTrack. The loop stops at the first
    ''' Nothing entry rather than at the array bound, so Tracks must hold a Nothing after its last
    ''' real track, and tracks after such a gap are never visited.
    ''' </summary>
    Private Sub CreateAllText(ByVal Tracks() As clsTrackItem)
        
        Dim TrackIndex As Integer = 0

        m_textCounter = 0
        While Tracks(TrackIndex) IsNot Nothing
            DoEvents()
            If Tracks(TrackIndex).CanAcceptText() = True Then
                CreateTextFromTrack(Tracks(TrackIndex))
            End If
            TrackIndex += 1
        End While
    End Sub
    ''' <summary>
    ''' Turns the labels of one track into text datum lines. A track with a fixed text box width
    ''' goes to the descriptions section (4418), placed at the top of the label's Interval if it has
    ''' one, otherwise at its Depth. Other tracks go to the engineering section (4404), and only
    ''' labels with a numeric Depth above zero are written there. Each text is wrapped in
    ''' apostrophes and flattened to one line by CreateOneLine.
    ''' </summary>
    Private Sub CreateTextFromTrack(ByVal Track As clsTrackItem)

        Dim TextObject As clsTextObject = Track.Item("objText")
        If TextObject Is Nothing Then Return
        Dim Labels() As clsTextItem = TextObject.RenderToLabel(0, 99999)
        Dim i As Integer = 0
        Dim Ranges() As String
        Dim StartAt As Double
        Dim TextDepth As String
        Dim RangeText As String
        ' Interval text is split on any of '[', ']' and '-' with empty pieces dropped. So
        ' "[1200.5-1210]" gives "1200.5" and "1210", and only the first piece, the top, is used.
        Dim Separator As String = "[]-"
        '' if labels are in a fixed text column
        '' put them at the top.
        Dim IsFixed As Boolean = Track.FixedTextBoxWidth
        Dim ApStroph As String = "'"

        If TextObject Is Nothing Then Return
        If Labels Is Nothing Then Return

        For i = 0 To UBound(Labels)
            Dim text As String = ApStroph & CStr(Labels(i).Item("Text")) & ApStroph
            RangeText = CStr(Labels(i).Item("Interval"))
            TextDepth = CStr(Labels(i).Item("Depth"))
            ' A Depth that is not numeric becomes -1, which fails the later greater-than-zero
            ' tests. Such a label is written only when its track is fixed-width and the label has
            ' an Interval.
            If IsNumeric(TextDepth) = True Then
                StartAt = CDbl(TextDepth)
            Else
                StartAt = -1D
            End If
            If IsFixed = True Then
                If RangeText <> "" Then
                    Ranges = RangeText.Split(Separator.ToCharArray, StringSplitOptions.RemoveEmptyEntries)
                    m_DATLithoText.AppendLine(FormatDepth(CDbl(Ranges(0))) & "   TEXT_DATUM   4418   " & FormatDepth(CDbl(Ranges(0))) & m_Spacing & CreateOneLine(text))
                ElseIf StartAt > 0D Then
                    m_DATLithoText.AppendLine(FormatDepth(StartAt) & "   TEXT_DATUM   4418   " & FormatDepth(StartAt) & m_Spacing & CreateOneLine(text))
                End If
            Else
                If StartAt > 0D Then
                    m_DATEng.AppendLine(FormatDepth(StartAt) & "   TEXT_DATUM   4404   " & FormatDepth(StartAt) & m_Spacing & CreateOneLine(text))
                End If
            End If
        Next
    End Sub
    Private Function CreateOneLine(ByVal arg As String) As String
        ' CR LF pairs and lone CR or LF become a literal \n, which keeps a note on one DAT line.
        Dim ret As String = arg.Replace(vbCrLf, "\n")
        ' The order matters: replacing lone CR and LF first would turn each CR LF pair into two \n
        ' markers.
        ret = ret.Replace(vbCr, "\n").Replace(vbLf, "\n")
        Return ret
    End Function
    ''' <summary>
    ''' Walks the litho database in steps of StepSize from m_StartDepth to m_EndDepth. Each record's
    ''' six accessory names go through the accessory lookup to ParseAccessories, which files each
    ''' recognised code under fossil, mineral, stringer or texture. A Nothing database leaves those
    ''' sections holding only their track lines.
    ''' </summary>
    Private Sub CreateAccessorySection(ByVal Database As clsDataCurve, ByVal StepSize As Double)
        'Create the accessory section of the top of the geolog dat file.
        'accessories are of the form:
        '.1400                    0
        '.1400                    0
        'below that are the Mineral and Fossil, texture, stringer ID's and Accesory descriptions
        Dim Depth As Double
        Dim Record As clsLithoData
        Dim Offset As Double
        If Database Is Nothing Then
            Exit Sub
        End If
        With Database
            Dim StartHere As Double = m_StartDepth

            Dim EndHere As Double = m_EndDepth

            Dim StepBy As Double = StepSize

            For Depth = StartHere To EndHere Step StepBy
                DoEvents()
                Record = CType(.Item(Depth), clsLithoData)
                ' Appending a space before Trim turns a missing value into an empty string, since
                ' VB concatenation treats Nothing as empty. An empty or unknown name then maps to
                ' "", and ParseAccessories writes nothing for it.
                ParseAccessories(GetAccessoryCode((Record.Item("Uac1") & " ").Trim()), Depth)
                ParseAccessories(GetAccessoryCode((Record.Item("Uac2") & " ").Trim()), Depth)
                ParseAccessories(GetAccessoryCode((Record.Item("Uac3") & " ").Trim()), Depth)

                ' Lower accessories sit half a step below the record depth. With Depth 1000 and
                ' StepSize 1, the upper ones are written at 1000 and the lower ones at 1000.5,
                ' matching the two halves used by the lithology pass.
                Offset = Depth + (0.5 * StepSize)

                ParseAccessories(GetAccessoryCode((Record.Item("Lac1") & " ").Trim()), Offset)
                ParseAccessories(GetAccessoryCode((Record.Item("Lac2") & " ").Trim()), Offset)
                ParseAccessories(GetAccessoryCode((Record.Item("Lac3") & " ").Trim()), Offset)

            Next
        End With
    End Sub
    ''' <summary>
    ''' Writes the curves one after another, each as a CURVE_TRACK line followed by one CURVE_DATUM
    ''' line per sub-step, with a CURVE_SCALE line wherever a scale begins. All lines of one curve
    ''' therefore stay together before the next curve starts. The curve's index supplies the last
    ''' two digits of its track number.
    ''' </summary>
    Private Sub CreateNumericalDataBase(ByVal Curves() As clsDataCurve, ByVal StepSize As Double, ByVal PointsPerLine As Integer)

        Dim Index As Integer = 0
        Dim CurveLabel As String
        Dim Scale As clsScaleItem
        Dim Scalebar As clsScaleObject
        Dim CurveUnit As String
        Dim IdenifierCode As String
        '' The logic here is to find the top and then from the top average the
        '' data until the bottom is found and then average that value
        Dim AverageStepSize As Double       '' depth increment for average purposes
        Dim HalfStep As Double              '' Top and bottom of average are +- half step

        '' There seems to be a rule going around that a depth can be repeated
        '' but do not try and speed up the process by putting say 6 depth lines
        '' and six curves repeated under each depth.  It does not work the dat
        '' will be rejected.
        '' Known as the one foot rule...

        AverageStepSize = StepSize / PointsPerLine
        ' Worked example with StepSize 1 and PointsPerLine 4: AverageStepSize is 0.25, so each
        ' curve gets four datum lines per step. HalfStep is 2.5, which sets the averaging window
        ' below.
        HalfStep = 10 / PointsPerLine

        '' Next dimension the output strings.
        Dim DepthOutput As String

        Dim StrStartDepth As String = FormatDepth(m_StartDepth)
        Dim Spc As String = m_Spacing

        ' With no curve array the numeric section stays empty.
        If Curves Is Nothing Then Return

        '' Do each curve
        For Index = 0 To UBound(Curves)

            DoEvents()
            CurveLabel = CStr(Curves(Index).CurveAttributes.Item("Label")).ToUpper.Trim
            CurveUnit = CStr(Curves(Index).CurveAttributes.Item("Unit")).ToUpper.Trim
            ' Index 0 gives "00", so track 440100, and index 7 gives 440107. Format only pads, so
            ' an index of 100 or more yields three digits.
            IdenifierCode = FormatCurve(Index)
            Scalebar = Curves(Index).Scales()

            'Set up the header For a new curve.
            m_DATNumber.Append(StrStartDepth & Spc & "CURVE_TRACK   4401" & IdenifierCode & Spc)
            ' The track line ends with the sub-step in "##0.00" form, which is 0.25 in the example
            ' above.
            m_DATNumber.Append(CurveLabel & Spc & CurveUnit & Spc & Format(AverageStepSize, "##0.00") & vbCrLf)
            '' Do each depth section
            For Depth As Double = m_StartDepth To m_EndDepth Step AverageStepSize
                Dim Value As Double
                ' The window passed to ExportNumber runs from Depth − (StepSize × (HalfStep − 1))
                ' / 10 to Depth + 0.0005. With the example values that is Depth − 0.15 to Depth +
                ' 0.0005, so 1000.10 to 1000.2505 for Depth 1000.25.
                Dim fromTop As Double = Depth - ((StepSize * (HalfStep - 1)) / 10)
                Dim fromBottom As Double = Depth + 0.0005

                Value = Curves(Index).ExportNumber(fromTop, fromBottom)
                Scale = Scalebar.ScaleAtDepth(Depth)
                DepthOutput = FormatDepth(Depth)

                ' A scale line comes just before the datum line of the same depth, and only where
                ' IsScaleFromDepth reports that the scale begins there. Its leading field is the
                ' start depth, with Depth following the track number.
                If Scale IsNot Nothing Then
                    If Scale.IsScaleFromDepth(Depth) = True Then
                        m_DATNumber.Append(StrStartDepth & Spc & "CURVE_SCALE   4401" & IdenifierCode & Spc)
                        m_DATNumber.Append(DepthOutput & Spc & FormatScales(Scale) & vbCrLf)
                    End If
                End If
                ' Datum line: depth, keyword, track number, depth again, then the value
                ' right-aligned in 14 characters by FormatNumber.
                m_DATNumber.Append(DepthOutput & Spc & "CURVE_DATUM   4401" & IdenifierCode & Spc)
                m_DATNumber.Append(DepthOutput & Spc & FormatNumber(Value) & vbCrLf)
            Next
        Next
    End Sub
    ''' <summary>
    ''' Joins the low and high ends with a space, each in its default ToString form, so no fixed
    ''' width applies here.
    ''' </summary>
    Private Function FormatScales(ByVal arg As clsScaleItem) As String
        Dim ret As String
        ret = arg.ScaleLow().ToString() & " " & arg.ScaleHigh.ToString()
        Return ret
    End Function
    ''' <summary>
    ''' Zero-padded, two-digit index text used as the curve's track suffix.
    ''' </summary>
    Private Function FormatCurve(ByVal arg As Integer) As String
        Return Format(arg, "00")
    End Function
    ''' <summary>
    ''' For each step from m_StartDepth to m_EndDepth, hands the record at that depth to WriteDBLine
    ''' with the interval Depth to Depth + StepSize. The first step lands exactly on m_StartDepth,
    ''' which makes the run-tracking Append routines start a fresh run for this export. A Nothing
    ''' database writes no lithology lines.
    ''' </summary>
    Private Sub CreateLithologySection(ByVal Database As clsDataCurve, ByVal StepSize As Double)
        ''Create the acutal list of lithologies
        Dim Depth As Double
        Dim Record As clsLithoData
        If Database Is Nothing Then Return


        With Database

            Dim StartHere As Double = m_StartDepth

            Dim EndHere As Double = m_EndDepth

            Dim StepBy As Double = StepSize


            For Depth = StartHere To EndHere Step StepBy
                DoEvents()
                Record = CType(.Item(Depth), clsLithoData)
                WriteDBLine(Record, Depth, (Depth + StepSize), StepSize)

            Next

        End With
    End Sub
    ''' <summary>
    ''' Reads one litho record and writes two readings, an upper half and a lower half. Rock type,
    ''' grain size and percent porosity differ between the halves. Rounding, sorting, oil stain and
    ''' porosity type come once per record and are written at both half starts, for example at 1000
    ''' and 1000.5 for StepSize 1.
    ''' </summary>
    Private Sub WriteDBLine(ByVal Record As clsLithoData, ByVal StartDepth As Double, ByVal EndDepth As Double, ByVal StepSize As Double)

        Dim GrnszUpper As Byte
        Dim GrnszLower As Byte
        Dim LithoUpper As String
        Dim LithoLower As String
        Dim UppPerPor As Byte
        Dim LowPerPor As Byte
        Dim POR As String
        Dim Round As String
        Dim OS As String
        Dim SRT As String

        '' All the variables needed are based in this record.

        LithoUpper = CStr(Record.Item("ULitho"))
        LithoLower = CStr(Record.Item("LLitho"))
        ' CByte rounds a fractional value to a whole number and throws OverflowException outside 0
        ' to 255, so these fields must hold values in that range.
        UppPerPor = CByte(Record.Item("UPerPor"))
        LowPerPor = CByte(Record.Item("LPerPor"))
        GrnszUpper = CByte(Record.Item("Ugrnsz"))
        GrnszLower = CByte(Record.Item("Lgrnsz"))
        OS = CStr(Record.Item("OS"))
        POR = CStr(Record.Item("POR"))
        Round = CStr(Record.Item("Round"))
        SRT = CStr(Record.Item("Sort"))


        ''Here we are passing in codes from the accessories so
        ''first change everything from accessory to codes.
        '' The Upper depth reading is from StartDepth to StartDepth + 1/2 StepSize
        AppendSingleLine(StartDepth, StartDepth + 0.5 * StepSize, LithoUpper, Round, SRT, OS, UppPerPor, POR, GrnszUpper)
        ''The lower depth reading is from StartDepth + 1/2 StepSize to EndDepth,
        ''with the lower rock value, grain size and percent porosity.
        AppendSingleLine(StartDepth + 0.5 * StepSize, EndDepth, LithoLower, Round, SRT, OS, LowPerPor, POR, GrnszLower)

    End Sub
    ''' <summary>
    ''' Converts each raw value to its code and sends it to its section, all at the half's start
    ''' depth. Rock type, grain size and percent porosity feed run-tracking routines that write only
    ''' when a code changes. Rounding, sorting, oil stain and porosity type are written as
    ''' single-depth lines whenever their code is not blank. An unknown name comes back from its
    ''' lookup as a lone space and counts as blank, except for rock type, where it becomes 1220.
    ''' </summary>
    Private Sub AppendSingleLine(ByVal StartDepth As Double, ByVal EndDepth As Double, ByVal RockType As String, ByVal RND As String, ByVal SRT As String, ByVal OS As String, ByVal PPor As Byte, ByVal Por As String, ByVal GrnSz As Byte)
        AppendRockType(GetLithoCode(RockType), StartDepth)
        AppendGrainsize(GetGrainsizeCode(GrnSz), StartDepth)
        AppendRounding(GetRNDCode(RND), StartDepth)
        AppendSorting(GetSRTCode(SRT), StartDepth)
        AppendOilStain(GetOSCode(OS), StartDepth)
        AppendPercentPorosity(GetPercentPorosityCode(PPor), StartDepth)
        AppendPorosity(GetPORCode(Por), StartDepth)
    End Sub
    Private Sub AppendPercentPorosity(ByVal PPor As String, ByVal StartDepth As Double)
        Dim outstring As String = ""

        ' Static locals keep their value between calls for the life of the process. StartAt is
        ' negative only before the very first call, and the run starts afresh at the first depth
        ' of every export, so a run left open by the last export is not written into this one.
        ' From then on a line is written only when the code changes, and it covers StartAt up to
        ' the depth where the new code begins.
        Static StartAt As Double = -1D
        Static CurrentPPor As String

        If StartAt < 0D Or StartDepth = m_StartDepth Then
            StartAt = StartDepth
            CurrentPPor = PPor
        End If

        If CurrentPPor.Trim <> PPor.Trim Then
            ' A run from 1000 to 1003.5 with code "18 " gives "   1000.00   CHOICE_DATUM   4407
            ' 1000.00   1003.50   18". The two depth fields sit side by side, and their leading
            ' spaces are the only gap between them.
            outstring = FormatDepth(StartAt) & "   CHOICE_DATUM   4407   " & FormatDepth(StartAt) & FormatDepth(StartDepth) & m_Spacing & CurrentPPor.Trim
            m_DATPerCntPor.AppendLine(outstring)
            StartAt = StartDepth
            CurrentPPor = PPor
        End If
    End Sub
    ''' <summary>
    ''' Uses the same run scheme as AppendPercentPorosity, writing to the lithology section. The
    ''' first call of an export opens a run, and each change of code closes the current run with a
    ''' line from its start to the new depth, then opens the next.
    ''' </summary>
    Private Sub AppendRockType(ByVal RockType As String, ByVal StartDepth As Double)
        Dim outstring As String = ""

        Static StartAt As Double = -1D
        Static CurrentRockType As String

        ' A blank code is what GetLithoCode gives for a name missing from the rock type table. It
        ' is replaced by 1220, the BLANK entry in the lithology header, so unknown names still
        ' take part in the runs.
        If RockType Is Nothing Or RockType.Trim = "" Then
            RockType = "1220"
        End If

        If StartAt < 0D Or StartDepth = m_StartDepth Then
            ' This must be the first one.
            StartAt = StartDepth
            CurrentRockType = RockType
        End If

        ' Codes come from GetLithoCode with a trailing space, so both sides are trimmed before
        ' comparing, and the line carries the trimmed code.
        If CurrentRockType.Trim <> RockType.Trim Then
            outstring = FormatDepth(StartAt) & "   CHOICE_DATUM   4408   " & FormatDepth(StartAt) & FormatDepth(StartDepth) & m_Spacing & CurrentRockType.Trim
            m_DATLitho.AppendLine(outstring)
            StartAt = StartDepth
            CurrentRockType = RockType
        End If
    End Sub
    ''' <summary>
    ''' Routes an accessory code to its section by text range. Select Case compares strings here,
    ''' which for the four-digit codes of the accessory table orders them as numbers would: "1415"
    ''' falls between "1400" and "1427" and goes to fossils. An empty code matches no case, and
    ''' nothing is written.
    ''' </summary>
    Private Sub ParseAccessories(ByVal Acc As String, ByVal Depth As Double)
        '' Accesories are 
        '' if between 1600 and 1634 it is a mineral
        '' if between 1800 and 1810 it is a stringer
        '' if between 2000 and 2010 it is a texture
        '' if between 1400 and 1427 it is a fossil

        Select Case Acc
            Case "1600" To "1634"
                AppendMineral(Acc, Depth)
            Case "1800" To "1810"
                AppendStringer(Acc, Depth)
            Case "2000" To "2010"
                AppendTexture(Acc, Depth)
            Case "1400" To "1427"
                AppendFossil(Acc, Depth)
        End Select
    End Sub
    ''' <summary>
    ''' Fossil, mineral, stringer and texture lines are single-depth points, and every occurrence is
    ''' written with no run merging. The same code in two accessory slots of one record therefore
    ''' gives two identical lines.
    ''' </summary>
    Private Sub AppendFossil(ByVal Fos As String, ByVal Depth As Double)
        Dim Line As String

        Line = FormatDepth(Depth) & "   CHOICE_DATUM   4410   "
        Line = Line & FormatDepth(Depth) & m_Spacing & Fos

        m_DATFossil.AppendLine(Line)
    End Sub
    Private Sub AppendMineral(ByVal Min As String, ByVal Depth As Double)
        Dim Line As String

        Line = FormatDepth(Depth) & "   CHOICE_DATUM   4411   "
        Line = Line & FormatDepth(Depth) & m_Spacing & Min

        m_DATMineral.AppendLine(Line)
    End Sub
    Private Sub AppendStringer(ByVal str As String, ByVal Depth As Double)
        Dim Line As String

        Line = FormatDepth(Depth) & "   CHOICE_DATUM   4412   "
        Line = Line & FormatDepth(Depth) & m_Spacing & str

        m_DATStringer.AppendLine(Line)
    End Sub
    Private Sub AppendTexture(ByVal txt As String, ByVal Depth As Double)
        Dim Line As String

        Line = FormatDepth(Depth) & "   CHOICE_DATUM   4413   "
        Line = Line & FormatDepth(Depth) & m_Spacing & txt

        m_DATTextures.AppendLine(Line)
    End Sub
    ''' <summary>
    ''' Tracks grain-size runs as AppendPercentPorosity does. The Static named StartDepth holds the
    ''' run's start, while Depth is the current reading. The written code is not trimmed, so it
    ''' keeps the padding from GetGrainsizeCode, for example "2  ".
    ''' </summary>
    Private Sub AppendGrainsize(ByVal Grnsz As String, ByVal Depth As Double)
        Dim Line As String
        Static StartDepth As Double = -1D
        Static CurrentGrainSize As String

        ' The exact comparison with m_StartDepth restarts the run at the first reading of each
        ' export, since CreateLithologySection's first depth is m_StartDepth itself.
        If StartDepth < 0 Or Depth = m_StartDepth Then
            StartDepth = Depth
            CurrentGrainSize = Grnsz
        End If

        If CurrentGrainSize.Trim <> Grnsz.Trim Then
            Line = FormatDepth(StartDepth) & "   CHOICE_DATUM   4414   "
            Line = Line & FormatDepth(StartDepth) & FormatDepth(Depth) & m_Spacing & CurrentGrainSize
            m_DATGrainsize.AppendLine(Line)
            CurrentGrainSize = Grnsz
            StartDepth = Depth
        End If
    End Sub
    ''' <summary>
    ''' Writes one single-depth line per reading. A blank code, which GetPORCode gives for an
    ''' unknown or missing name, writes nothing, and a written code keeps the trailing space added
    ''' by GetPORCode.
    ''' </summary>
    Private Sub AppendPorosity(ByVal por As String, ByVal Depth As Double)
        Dim Line As String

        If por.Trim <> "" Then
            Line = FormatDepth(Depth) & "   CHOICE_DATUM   4406   "
            Line = Line & FormatDepth(Depth) & m_Spacing & por
            m_DATPorosity.AppendLine(Line)
        End If
    End Sub
    ''' <summary>
    ''' Follows the same single-depth pattern for rounding codes 2600 to 2603 in section 4416.
    ''' </summary>
    Private Sub AppendRounding(ByVal rnd As String, ByVal Depth As Double)
        Dim Line As String
        If rnd.Trim <> "" Then
            Line = FormatDepth(Depth) & "   CHOICE_DATUM   4416   "
            Line = Line & FormatDepth(Depth) & m_Spacing & rnd
            m_DATRounding.AppendLine(Line)
        End If
    End Sub
    ''' <summary>
    ''' Follows the same single-depth pattern for sorting codes 2400 to 2402 in section 4415.
    ''' </summary>
    Private Sub AppendSorting(ByVal srt As String, ByVal Depth As Double)
        Dim Line As String

        If srt.Trim <> "" Then
            Line = FormatDepth(Depth) & "   CHOICE_DATUM   4415   "
            Line = Line & FormatDepth(Depth) & m_Spacing & srt
            m_DATSorting.AppendLine(Line)
        End If
    End Sub
    ''' <summary>
    ''' Follows the same single-depth pattern for oil stain codes 2200 to 2203 in section 4417.
    ''' </summary>
    Private Sub AppendOilStain(ByVal OS As String, ByVal Depth As Double)
        Dim Line As String

        If OS.Trim <> "" Then
            Line = FormatDepth(Depth) & "   CHOICE_DATUM   4417   "
            Line = Line & FormatDepth(Depth) & m_Spacing & OS
            m_DATOilStain.AppendLine(Line)
        End If
    End Sub
    ''' <summary>
    ''' Clears and refills every lookup table, so each export starts from the same fixed contents.
    ''' Several names share one code: every shale variant except ShaleColored maps to 1214. A name
    ''' not listed has no code, and the Get functions return blank for it.
    ''' </summary>
    Private Sub InitDATCodes()
        m_LookupRockType.Clear()
        m_LookupAccessory.Clear()
        m_LookupOS.Clear()
        m_LookupPOR.Clear()
        m_LookupRND.Clear()
        m_LookupSRT.Clear()

        ''Create the Lookup codes for the different rock types.
        With m_LookupRockType
            .Item("Breccia") = "1202"
            .Item("Conglomerate") = "1206"
            .Item("Sandstone") = "1218"
            .Item("Siltstone") = "1217"
            .Item("ShaleMedium") = "1214"
            .Item("ShaleBlack") = "1214"
            .Item("ShaleLight") = "1214"
            .Item("ShaleDark") = "1214"
            .Item("ShaleColored") = "1215"
            .Item("ShaleBrown") = "1214"
            .Item("ShaleRed") = "1214"
            .Item("ClaystoneGrey") = "1204"
            .Item("ClaystoneColored") = "1204"
            .Item("ClaystoneBrown") = "1204"
            .Item("Bentonite") = "1201"
            .Item("ChertLight") = "1203"
            .Item("ChertDark") = "1203"
            .Item("MarlstoneCalcareous") = "1212"
            .Item("MarlstoneDolomitic") = "1212"
            .Item("LimestoneMud.") = "1210"
            .Item("LimestoneGrain.") = "1210"
            .Item("DolomitePrimary") = "1207"
            .Item("DolomiteSecondary") = "1207"
            .Item("Siderite") = "1221"
            .Item("AnhydritePrimary") = "1200"
            .Item("AnhydriteSecondary") = "1200"
            .Item("Gypsum") = "1208"
            .Item("Salt") = "1213"
            .Item("Sylvite") = "1213"
            .Item("Carnallite") = "1213"
            .Item("Halite") = "1213"
            .Item("Coal") = "1205"
            .Item("CoalIbd.") = "1205"
            .Item("IgneousBasic") = "1209"
            .Item("IgneousAcidic") = "1209"
            .Item("Tuff") = "1222"
            .Item("WeldedTuff") = "1222"
            .Item("Metamorphic") = "1211"
            .Item("Karst") = "1223"
            .Item("NoSample") = "1220"
            .Item("NotInterpretable") = "1220"
            .Item("Questionable") = "1220"
            .Item("Unconformity") = "1220"
        End With
        '' and the lookup codes for the mineral and rock accessories.
        With m_LookupAccessory

            ' Accessory names map into four code families that ParseAccessories tells apart by
            ' range: 1400s are fossils, 1600s minerals, 1800s stringers and 2000s textures. Some
            ' names share a code: chertDK, chertTP and chttrpdk all give 1608, and pellets and pel
            ' both give 1417.
            .Item("anhy") = "1600"
            .Item("argillite") = "1601"
            .Item("arg") = "1602"
            .Item("bent") = "1603"
            .Item("CemBitSub") = "1604"
            .Item("brecc") = "1605"
            .Item("calc") = "1606"
            .Item("carb") = "1607"
            .Item("chertDK") = "1608"
            .Item("chertLT") = "1609"
            .Item("chertTP") = "1608"
            .Item("dol") = "1610"
            .Item("feld") = "1611"
            .Item("ferrpell") = "1612"
            .Item("ferr") = "1613"
            .Item("glau") = "1614"
            .Item("gypsum") = "1615"
            .Item("hvymin") = "1616"
            .Item("kao") = "1617"

            .Item("minxl") = "1619"
            .Item("nodules") = "1620"
            .Item("phos") = "1621"
            .Item("pyr") = "1622"
            .Item("salt") = "1623"
            .Item("sdygrns") = "1624"
            .Item("sdy") = "1624"
            .Item("shllam") = "1629"
            .Item("sil") = "1626"
            .Item("slty") = "1625"

            .Item("tuff") = "1628"
            .Item("pbls") = "1630"
            .Item("coal") = "1631"
            .Item("sid") = "1632" ' dat 39 lists as 1604
            .Item("mica") = "1633"
            .Item("chttrpdk") = "1608"
            .Item("qtz") = "1634"

            .Item("anhys") = "1800"
            .Item("dols") = "1804"
            .Item("gyps") = "1805"
            .Item("lss") = "1806"
            .Item("cmrls") = "1807"
            .Item("dmrls") = "1807"
            .Item("sdys") = "1809"
            .Item("slts") = "1808"
            .Item("sids") = "1810"

            .Item("earthy") = "2003"
            .Item("chalky") = "2001"
            .Item("lithograph.") = "2006"
            .Item("crypto") = "2002"

            .Item("amph") = "1401"
            .Item("belm") = "1402"
            .Item("biocl") = "1403"
            .Item("brac") = "1404"
            .Item("bryoz") = "1405"
            .Item("coral") = "1407"
            .Item("crin") = "1408"
            .Item("echin") = "1409"
            .Item("fsrem") = "1410"
            .Item("pellets") = "1417"
            .Item("fos") = "1412"
            .Item("gast") = "1413"
            .Item("intcl") = "1421"
            .Item("ool") = "1414"
            .Item("ootoid") = "1422"
            .Item("ostr") = "1415"
            .Item("plcy") = "1416"
            .Item("pel") = "1417"
            .Item("pis") = "1418"
            .Item("plrem") = "1419"
            .Item("scaph") = "1423"
            .Item("skelet") = "1424"
            .Item("strom") = "1420"
            .Item("ceph") = "1406"
            .Item("n.desc") = "1425"
            .Item("lamin") = "1426"
            .Item("plspores") = "1427"

        End With

        ' Do the 4 roundness codes

        With m_LookupRND
            ' Roundness and sorting keys are capitalised, while the oil stain and porosity keys
            ' are lower case. Since the lookup is case-sensitive, stored values must use the same
            ' case to find a code.
            .Item("Angular") = "2603"
            .Item("Subangular") = "2602"
            .Item("Rounded") = "2600"
            .Item("Subrounded") = "2601"
        End With

        ' Do the 4 OS codes

        With m_LookupOS
            .Item("dead") = "2203"
            .Item("ques") = "2202"
            .Item("spot") = "2201"
            .Item("live") = "2200"
        End With
        ' Do the 3 sorting codes

        With m_LookupSRT
            .Item("Well") = "2400"
            .Item("Moderate") = "2401"
            .Item("Poor") = "2402"
        End With
        ' Do the 9 POR codes

        With m_LookupPOR


            .Item("x") = "1003"
            .Item("io") = "1008"
            .Item("v") = "1007"
            .Item("p") = "1006"
            .Item("m") = "1004"
            .Item("o") = "1005"
            .Item("f") = "1002"
            .Item("e") = "1000"
            .Item("fn") = "1001"
        End With

    End Sub
    ''' <summary>
    ''' Returns the bare code, with no trailing space, for ParseAccessories to compare against exact
    ''' string ranges. A trailing space would put "1427 " above "1427" and outside the fossil range.
    ''' </summary>
    Private Function GetAccessoryCode(ByVal Acc As String) As String
        '' Convert the accessory into the codes for gp.net

        If Acc Is Nothing Then
            Return ""
        End If

        Return FromDB(m_LookupAccessory, Acc)

    End Function
    ''' <summary>
    ''' A lookup hit returns the code plus one space, so "Sandstone" gives "1218 ". A miss gives "
    ''' ", and a Nothing name gives "". The callers trim before testing or comparing, so all three
    ''' blank forms behave alike.
    ''' </summary>
    Private Function GetLithoCode(ByVal Lith As String) As String

        If Lith Is Nothing Then
            Return ""
        End If

        Return FromDB(m_LookupRockType, Lith) & " "
    End Function
    Private Function GetPORCode(ByVal POR As String) As String
        If POR Is Nothing Then
            Return ""
        End If
        Return FromDB(m_LookupPOR, POR) & " "
    End Function
    Private Function GetSRTCode(ByVal SRT As String) As String
        If SRT Is Nothing Then
            Return ""
        End If
        Return FromDB(m_LookupSRT, SRT) & " "
    End Function
    Private Function GetOSCode(ByVal OS As String) As String
        If OS Is Nothing Then
            Return ""
        End If
        Return FromDB(m_LookupOS, OS) & " "
    End Function
    Private Function GetRNDCode(ByVal Roundness As String) As String
        If Roundness Is Nothing Then
            Return ""
        End If
        Return FromDB(m_LookupRND, Roundness) & " "
    End Function
    ''' <summary>
    ''' Buckets the stored byte into one of the percent porosity codes, each padded to three
    ''' characters. For example, 10 falls in 8 to 15 and gives "18 ". Zero and anything above 31
    ''' give "0  ".
    ''' </summary>
    Private Function GetPercentPorosityCode(ByVal PercentPorosity As Byte) As String
        Select Case PercentPorosity
            Case 16 To 31
                ''Percent porosity is 21% to 30%
                Return "24 "
            Case 8 To 15
                ''Percent porosity is 11% to 20%
                Return "18 "
            Case 4 To 7
                ''Percent porosity is 6% to 10%
                Return "12 "
            Case 2 To 3
                ''Percent porosity is 1% to 2%
                Return "6  "
            Case 1
                ''Percent porosity is less that 1%
                Return "3  "
            Case Else
                ''Default is no porosity.
                Return "0  "
        End Select
    End Function
    ''' <summary>
    ''' Buckets the stored byte into grain-size codes padded to three characters: 12 gives "2  " and
    ''' 5 gives "4  ". Both 16 to 31 and 32 to 63 give "1  ", while zero and anything from 64 up
    ''' give "0  ".
    ''' </summary>
    Private Function GetGrainsizeCode(ByVal GrainSize As Byte) As String
        Select Case GrainSize
            Case 32 To 63
                ''the range for whole numbers (very coarse)
                Return "1  "
            Case 16 To 31
                ''Medium grain sands are .25 to .5 so
                ''thay are 4 in 1 out => 15/4.
                Return "1  "
            Case 8 To 15
                ''Fine grain sands are .125 to .25 
                ''so they go from 8 in 1 out => 7/8th
                Return "2  "
            Case 4 To 7
                ''The finer than fine sands go from
                ''16 in/1 out => 3/16th.
                Return "4  "
            Case 2 To 3
                ''The very fine silts go from 32 in 1 
                ''out => 1/32 (Note that silts continue
                ''on.
                Return "8  "
            Case 1
                ''To catch the remaining silts that go smaller
                ''than 1/32 and to catch all of the very fine
                ''and finer silts. 
                Return "16 "
            Case Else
                Return "0  "
        End Select
    End Function


    ''' <summary>
    ''' Writes the header first with append off, which creates or empties the file. The sections are
    ''' then appended in a fixed order: numeric curves, engineering text, intervals, sidewall cores,
    ''' porosity type, percent porosity, lithology, fossil, mineral, stringer, texture, grain size,
    ''' rounding, sorting, oil stain, descriptions.
    ''' </summary>
    Private Sub SaveAll(ByVal FileName As String)
        '' Write all the data to Well.dat.
        WriteOutData(FileName, m_DATHeader, False)
        WriteOutData(FileName, m_DATNumber, True)
        WriteOutData(FileName, m_DATEng, True)
        WriteOutData(FileName, m_DATDepthColumn, True)
        WriteOutData(FileName, m_DATSideWallCore, True)
        WriteOutData(FileName, m_DATPorosity, True)
        WriteOutData(FileName, m_DATPerCntPor, True)
        WriteOutData(FileName, m_DATLitho, True)
        WriteOutData(FileName, m_DATFossil, True)
        WriteOutData(FileName, m_DATMineral, True)
        WriteOutData(FileName, m_DATStringer, True)
        WriteOutData(FileName, m_DATTextures, True)
        WriteOutData(FileName, m_DATGrainsize, True)
        WriteOutData(FileName, m_DATRounding, True)
        WriteOutData(FileName, m_DATSorting, True)
        WriteOutData(FileName, m_DATOilStain, True)
        WriteOutData(FileName, m_DATLithoText, True)

    End Sub
    ''' <summary>
    ''' Empties each builder and then drops the reference. The lookup tables and the Static run
    ''' state in the Append routines are left as they are, and are reset by InitDATCodes and by the
    ''' first reading of the next export.
    ''' </summary>
    Private Sub ReleaseResources()
        '' Cleanup and release all resources held by the
        '' output routine before beginning another export
        m_DATHeader.Remove(0, m_DATHeader.Length)
        m_DATNumber.Remove(0, m_DATNumber.Length)
        m_DATEng.Remove(0, m_DATEng.Length)
        m_DATDepthColumn.Remove(0, m_DATDepthColumn.Length)
        m_DATSideWallCore.Remove(0, m_DATSideWallCore.Length)
        m_DATPorosity.Remove(0, m_DATPorosity.Length)
        m_DATPerCntPor.Remove(0, m_DATPerCntPor.Length)
        m_DATLitho.Remove(0, m_DATLitho.Length)
        m_DATFossil.Remove(0, m_DATFossil.Length)
        m_DATMineral.Remove(0, m_DATMineral.Length)
        m_DATStringer.Remove(0, m_DATStringer.Length)
        m_DATTextures.Remove(0, m_DATTextures.Length)
        m_DATGrainsize.Remove(0, m_DATGrainsize.Length)
        m_DATRounding.Remove(0, m_DATRounding.Length)
        m_DATSorting.Remove(0, m_DATSorting.Length)
        m_DATOilStain.Remove(0, m_DATOilStain.Length)
        m_DATLithoText.Remove(0, m_DATLithoText.Length)

        m_DATHeader = Nothing
        m_DATNumber = Nothing
        m_DATEng = Nothing
        m_DATDepthColumn = Nothing
        m_DATSideWallCore = Nothing
        m_DATPorosity = Nothing
        m_DATPerCntPor = Nothing
        m_DATLitho = Nothing
        m_DATFossil = Nothing
        m_DATMineral = Nothing
        m_DATStringer = Nothing
        m_DATTextures = Nothing
        m_DATGrainsize = Nothing
        m_DATRounding = Nothing
        m_DATSorting = Nothing
        m_DATOilStain = Nothing
        m_DATLithoText = Nothing

    End Sub
    ''' <summary>
    ''' Opens the file for one section, writes it in the system default encoding and closes it
    ''' again. With Append False an existing file is replaced; with True the text goes after what is
    ''' already there. Application.DoEvents before and after lets pending window messages run
    ''' between sections.
    ''' </summary>
    Private Sub WriteOutData(ByVal FileName As String, ByVal Data As StringBuilder, ByVal Append As Boolean)
        Application.DoEvents()
        ' The last argument is the stream's buffer size, 1000000.
        Dim DatStream As New StreamWriter(FileName, Append, System.Text.Encoding.Default, 1000000)
        DatStream.Write(Data.ToString)
        DatStream.Flush()
        DatStream.Close()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Looks up a code in the given table, returning "" for a Nothing key or a key not in the
    ''' table, otherwise the stored code as a string.
    ''' </summary>
    Private Function FromDB(ByVal db As Hashtable, ByVal arg As String) As String
        If arg Is Nothing Then
            Return ""
        End If

        If db.ContainsKey(arg) Then
            Return CStr(db.Item(arg))
        End If
        Return ""
    End Function
End Module
