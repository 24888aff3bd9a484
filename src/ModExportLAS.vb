' Exports a well project's depth curves as LAS text: a version 2.0 or 3.0 header, plus a data
' section with one row per depth step. The caller must set LASProject and LAS3 first.
' CreateLAS3Header fills the LAS3 lookup tables, LASTextTracks and LASLithoData. CreateLASData and
' WriteLAS3Text later read that shared state, so in 3.0 mode the header must be built before the
' data. The header and data functions number and order their columns the same way: depth first,
' then each non-Nothing curve, then, for 3.0 only, the lithology descriptor columns and one column
' per text track.
Imports System.Text

Module ModExportLAS
    ' the following MUST be set in the calling procedure
    Public LASProject As clsTrackObject
    ''' <summary>
    ''' CreateLASData reads this flag to choose tab-delimited 3.0 rows, to shift the start depth by
    ''' one well step, and to append descriptor columns. It must agree with the header function the
    ''' caller used, or the header and data columns will not line up.
    ''' </summary>
    Public LAS3 As Boolean = False
    ''' <summary>
    ''' Holds the first project curve whose NullData is a clsLithoData, as set by ExtractTextTracks.
    ''' When it is Nothing, every LAS3 row uses a fresh, empty clsLithoData record.
    ''' </summary>
    Dim LASLithoData As clsDataCurve

    ''' <summary>
    ''' These four tables map stored codes to LAS3 output codes. FromDB uppercases its argument
    ''' before lookup, so every key here must be uppercase to be found.
    ''' </summary>
    Dim LookupRockType As New Hashtable
    Dim LookupAccessory As New Hashtable
    Dim LookupOilStain As New Hashtable
    Dim LookupPorosity As New Hashtable

    ''' <summary>
    ''' Slots 0 to 10 hold the tracks that accept text, in project order. The list ends at the first
    ''' Nothing slot, and both CreateLAS3Header and AppendLAS3Text stop their While loops there.
    ''' </summary>
    Private LASTextTracks(10) As clsTrackItem

    ''' <summary>
    ''' Clears and refills all four tables, so calling it again for each export gives the same
    ''' contents.
    ''' </summary>
    Public Sub InitLAS3Codes()
        LookupRockType.Clear()
        LookupAccessory.Clear()
        LookupOilStain.Clear()
        LookupPorosity.Clear()

        ' Several rock types share one output code. For example, SALT, SYLVITE, CARNALLITE and
        ' HALITE all become "S", so the exported column cannot tell them apart.
        With LookupRockType
            .Item("BRECCIA") = "BR"
            .Item("CONGLOMERATE") = "CG"
            .Item("SANDSTONE") = "SS"

            .Item("SILTSTONE") = "SLT"
            .Item("SHALEMEDIUM") = "SH G"
            .Item("SHALEBLACK") = "SH BL"
            .Item("SHALELIGHT") = "SH LT"
            .Item("SHALEDARK") = "SH DK"
            .Item("SHALECOLORED") = "SH C"
            .Item("SHALEBROWN") = "SH B"
            .Item("SHALERED") = "SH R"
            .Item("CLAYSTONEGREY") = "C G"
            .Item("CLAYSTONECOLORED") = "C C"
            .Item("CLAYSTONEBROWN") = "C B"
            .Item("BENTONITE") = "B"
            .Item("CHERTLIGHT") = "CH LT"
            .Item("CHERTDARK") = "CH DK"
            .Item("MARLSTONECALCAREOUS") = "MRL CAL"
            .Item("MARLSTONEDOLOMITIC") = "MRL DOL"
            ' Keys that end in a period only match stored values that carry the same trailing
            ' period.
            .Item("LIMESTONEMUD.") = "LS M"
            .Item("LIMESTONEGRAIN.") = "LS G"
            .Item("DOLOMITEPRIMARY") = "DOL P"
            .Item("DOLOMITESECONDARY") = "DOL S"
            .Item("SIDERITE") = "SD"
            .Item("ANHYDRITEPRIMARY") = "ANHY P"
            .Item("ANHYDRITESECONDARY") = "ANHY S"
            .Item("GYPSUM") = "GYP"
            .Item("SALT") = "S"
            .Item("SYLVITE") = "S"
            .Item("CARNALLITE") = "S"
            .Item("HALITE") = "S"

            .Item("COAL") = "COAL"
            .Item("COALIBD.") = "COAL I"
            .Item("IGNEOUSBASIC") = "IGN B"
            .Item("IGNEOUSACIDIC") = "IGN A"
            .Item("TUFF") = "TUFF"
            .Item("WELDEDTUFF") = "W TUFF"
            .Item("METAMORPHIC") = "META"
            .Item("KARST") = "KARST"

            .Item("NOSAMPLE") = "NS"
            .Item("NOTINTERPRETABLE") = "N/I"
            .Item("QUESTIONABLE") = "Q"
            .Item("UNCONFORMITY") = "UN"
        End With

        ' Accessory codes appear in the AC1, AC2 and AC3 columns. An unmatched code produces the
        ' blank fail cell rather than the raw code.
        With LookupAccessory
            .Item("ANHY") = "ANTIC"
            .Item("ARGILLITE") = "ARGILLITE"
            .Item("ARG") = "ARGILLACEOUS"
            .Item("BENT") = "BENT"
            .Item("CEMBITSUB") = "CEM BIT SUBST"
            .Item("BRECC") = "BREC"
            .Item("CALC") = "CALCA"
            .Item("CARB") = "CARBO"
            .Item("CHERTDK") = "CH D"
            .Item("CHERTLT") = "CH L"
            .Item("CHERTTP") = "CH T"
            .Item("DOL") = "DOL"
            .Item("FELD") = "FELD"
            .Item("FERRPELL") = "FERR PELL"
            .Item("FERR") = "FERR"
            .Item("GLAU") = "GLAU"
            .Item("GYPSUM") = "GYPS"
            .Item("HVYMIN") = "HVY MIN"
            .Item("KAO") = "KAO"
            .Item("MINXL") = "MIN"
            .Item("NODULES") = "NOD"
            .Item("PHOS") = "PHOS"
            .Item("PYR") = "PYR"
            .Item("SALT") = "SALT"
            .Item("SDYGRNS") = "SDY GRNS"
            .Item("SDY") = "SDY"
            .Item("SHLLAM") = "LAM SH"
            .Item("SIL") = "SIL"
            .Item("SLTY") = "SILTY"
            .Item("TUFF") = "TUFF"
            .Item("PBLS") = "PEBB"
            .Item("COAL") = "COAL"
            .Item("SID") = "SID"
            .Item("MICA") = "MIC"
            .Item("CHTTRPDK") = "CH T DK."
            .Item("QTZ") = "QTZ"
            .Item("ANHYS") = "ANHY STR"
            .Item("DOLS") = "DOL STR"
            .Item("GYPS") = "GYP STR"
            .Item("LSS") = "LIME STR"
            .Item("CMRLS") = "MARL CAL STR"
            .Item("DMRLS") = "MARL DOL STR"
            .Item("SDYS") = "SAND STR"
            .Item("SLTS") = "SILT STR"
            .Item("SIDS") = "SID STR"
            .Item("EARTHY") = "EARTHY"
            .Item("CHALKY") = "CHALKY"
            .Item("LITHOGRAPH.") = "LITHOGRAPHIC"
            .Item("CRYPTO") = "CRYPTOCRYSTALLINE"
            .Item("AMPH") = "AMPH"
            .Item("BELM") = "BELEM"
            .Item("BIOCL") = "BIO"
            .Item("BRAC") = "BRACH"
            .Item("BRYOZ") = "BRYOZOA"
            .Item("CORAL") = "CORAL"
            .Item("CRIN") = "CRIN"
            .Item("ECHIN") = "ECHI"
            .Item("FSREM") = "FISH REM"
            .Item("PELLETS") = "PELLET"
            .Item("FOS") = "FOSSIL"
            .Item("GAST") = "GASTRO"
            .Item("INTCL") = "INTRA"
            .Item("OOL") = "OOL"
            .Item("OOTOID") = "OOT"
            .Item("OSTR") = "OSTR"
            .Item("PLCY") = "PELE"
            .Item("PEL") = "PELLET"
            .Item("PIS") = "PISO"
            .Item("PLREM") = "PL REM"
            .Item("SCAPH") = "SCAPH"
            .Item("SKELET") = "SKEL"
            .Item("STROM") = "STROM"
            .Item("CEPH") = "CEPH"
            .Item("N.DESC") = "NON DES"
            .Item("LAMIN") = "LAM"
            .Item("PLSPORES") = "PL SP"
        End With

        ' Only these four oil stain codes produce output. Any other value writes the blank fail
        ' cell.
        With LookupOilStain
            .Item("DEAD") = "DEAD"
            .Item("QUES") = "QUEST"
            .Item("SPOT") = "SPOTTY"
            .Item("LIVE") = "LIVE"
        End With

        ' Most porosity codes map to themselves, but IO becomes L, O becomes R and FN becomes H.
        With LookupPorosity
            .Item("X") = "X"
            .Item("IO") = "L"
            .Item("V") = "V"
            .Item("P") = "P"
            .Item("M") = "M"
            .Item("O") = "R"
            .Item("F") = "F"
            .Item("E") = "E"
            .Item("FN") = "H"
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds LASTextTracks from the project's text-capable tracks and picks the lithology curve
    ''' for the current export.
    ''' </summary>
    Private Sub ExtractTextTracks()
        Dim TextEtr As Integer
        Dim TextTracks() As clsTrackItem
        Dim LogCurves() As clsDataCurve
        Dim Trk As clsTrackItem
        Dim Crv As clsDataCurve

        ' Clearing removes tracks left from an earlier export and restores the Nothing terminator
        ' that the readers rely on.
        Array.Clear(LASTextTracks, 0, LASTextTracks.Length)

        TextEtr = 0
        TextTracks = LASProject.AllTrackItems
        LogCurves = LASProject.AllDataCurves()
        For Each Trk In TextTracks
            If Trk IsNot Nothing Then
                If Trk.CanAcceptText = True Then
                    ' The array grows one slot ahead of use, which keeps a trailing Nothing slot.
                    ' With the starting bound of 10, the eleventh track (TextEtr 10) grows the
                    ' bound to 11 and is stored at slot 10, leaving slot 11 empty.
                    If TextEtr >= UBound(LASTextTracks) Then
                        ReDim Preserve LASTextTracks(TextEtr + 1)
                    End If
                    LASTextTracks(TextEtr) = Trk
                    TextEtr = TextEtr + 1
                End If
            End If
        Next

        ' extract the lithology record
        LASLithoData = Nothing
        ' Only the first curve whose NullData is clsLithoData is used; any later ones are ignored.
        For Each Crv In LogCurves
            If Crv IsNot Nothing Then
                If (TypeOf Crv.NullData Is clsLithoData) Then
                    LASLithoData = Crv
                    Exit For
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Create the LAS header
    ''' </summary>
    ''' <param name="hdr"></param>
    ''' <param name="Curves"></param>
    ''' <param name="PointsPerLine"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CreateLASHeader(ByVal hdr As IControlLookUp, ByVal Curves() As clsDataCurve, ByVal PointsPerLine As Integer) As String
        Dim Cnt As Integer
        Dim Sb As New StringBuilder
        Dim StpUnit As String
        Dim Lbl As String
        Dim Dta, Unit As String
        Dim DepthHdr As String
        Dim LastCurve As Integer
        Dim LowerLimit, UpperLimit, StpSize As Double
        Dim Location As String

        ' Builds the LAS 2.0 header with space-aligned columns. The ~A line's column names are
        ' padded to 12 characters to sit above the 12-character values that CreateLASData writes
        ' in 2.0 mode.
        StpUnit = hdr.Item("hdrUnit")

        ' get the limits of the original data before we start changing resolution
        LastCurve = UBound(Curves)
        DepthHdr = "~A DEPTH  "
        ' For example, a well step of 1.0 with PointsPerLine 2 gives a STEP of 0.5.
        StpSize = CDbl(hdr.Item("hdrWellStepSize")) / PointsPerLine

        ' Only the first curve is checked, and the depth limits come from it alone. When it is
        ' Nothing the whole header is an empty string.
        If Curves(0) Is Nothing Then
            Return ""
        End If

        Curves(0).FindDepthLimits(LowerLimit, UpperLimit)

        Sb.AppendLine("~VERSION INFORMATION")
        Sb.AppendLine(" VERS.                    2.0:      CWLS LOG ASCII STANDARD  - VERSION 2.0")
        Sb.AppendLine(" WRAP.                     NO:      ONE LINE PER DEPTH STEP ")

        Sb.AppendLine("~WELL INFORMATION BLOCK")
        Sb.AppendLine("#MNEM.UNIT          DATA                DESCRIPTION OF MNEMONIC")
        Sb.AppendLine("#---------      ------------            -----------------------")

        ' STRT comes from UpperLimit and STOP from LowerLimit, matching the direction of the
        ' CreateLASData loop.
        Sb.AppendLine("STRT." & StpUnit & "      " & FormatLASNumber(UpperLimit) & vbTab & vbTab & ":START DEPTH")
        Sb.AppendLine("STOP." & StpUnit & "      " & FormatLASNumber(LowerLimit) & vbTab & vbTab & ":STOP DEPTH  ")
        Sb.AppendLine("STEP." & StpUnit & "      " & FormatLASNumber(StpSize) & vbTab & vbTab & ":STEPVALUE")
        Sb.AppendLine("NULL.                -999.25            :NULL VALUE")
        Sb.AppendLine("COMP.     " & FormatLASHeaderString(hdr.Item("txtCompany")) & ":COMPANY NAME")
        Sb.AppendLine("WELL.     " & FormatLASHeaderString(hdr.Item("txtWellName")) & ":WELLNAME")
        Sb.AppendLine("FLD.      " & FormatLASHeaderString(hdr.Item("txtField")) & ":FIELDNAME")

        ' build up the location
        Location = GetLocationFromHeader(hdr)

        Sb.AppendLine("LOC.      " & FormatLASHeaderString(Location) & ":LOCATION")
        Sb.AppendLine("PROV.     " & FormatLASHeaderString(hdr.Item("txtProvince")) & ":PROVINCE")
        Sb.AppendLine("SRVC.     " & FormatLASHeaderString(hdr.Item("txtConsultingFirm")) & ":SERVICE COMPANY NAME")
        Sb.AppendLine("DATE.     " & FormatLASHeaderString(hdr.Item("dtpTDDate1")) & ":DATE")
        Sb.AppendLine("LIC.      " & FormatLASHeaderString(hdr.Item("txtLicense")) & ":WELL LICENCE")
        Sb.AppendLine("UWI.      " & FormatLASHeaderString(hdr.Item("txtUWI")) & ":UNIQUE WELL IDENTIFIER")

        Sb.AppendLine("~CURVE INFORMATION")
        Sb.AppendLine("#MNEM.UNIT           APICODE             CURVE DESCRIPTION")
        Sb.AppendLine("#---------         -----------           ------------------")
        Sb.AppendLine("DEPT." & StpUnit & vbTab & vbTab & vbTab & vbTab & ": 1 DEPTH")

        ' Numbering starts at 2 because DEPT is column 1. Nothing entries are skipped without
        ' using a number, just as CreateLASData skips them, so the numbers stay contiguous and
        ' match the data columns.
        Cnt = 2
        For Ptr As Integer = 0 To LastCurve
            If Not Curves(Ptr) Is Nothing Then
                Lbl = CStr(Curves(Ptr).CurveAttributes.Item("Label")).Trim
                Unit = CStr(Curves(Ptr).CurveAttributes.Item("Unit")).Trim
                Dta = Curves(Ptr).DataName.Trim
                ' A label longer than 12 characters keeps only its rightmost 12 characters here.
                DepthHdr = DepthHdr & FormatImperialData(Lbl.Trim)
                Sb.AppendLine(Lbl & "." & Unit & vbTab & vbTab & vbTab & vbTab & ": " & Cnt.ToString & " " & Dta)
                Cnt = Cnt + 1
            End If
        Next

        Sb.AppendLine(DepthHdr)
        Return Sb.ToString
    End Function

    ''' <summary>
    ''' Builds the LAS 3.0 tab-delimited header. As a side effect it loads the lookup tables and
    ''' text tracks that CreateLASData needs when LAS3 is True.
    ''' </summary>
    Public Function CreateLAS3Header(ByVal hdr As IControlLookUp, ByVal Curves() As clsDataCurve, ByVal PointsPerLine As Integer) As String
        Dim Cnt As Integer
        Dim Sb As New StringBuilder
        Dim StpUnit As String
        Dim Lbl As String
        Dim Dta, Unit As String
        Dim DepthHdr As String
        Dim LastCurve As Integer
        Dim LowerLimit, UpperLimit, StpSize As Double
        Dim Location As String
        Dim TabString As String
        Dim ULthLB As Integer

        StpUnit = hdr.Item("hdrUnit")

        ' get the limits of the original data before we start changing resolution
        LastCurve = UBound(Curves)
        ' Every column name is followed by a tab; the final Trim removes the last one.
        DepthHdr = "~A DEPTH" & vbTab
        ULthLB = 0
        StpSize = CDbl(hdr.Item("hdrWellStepSize")) / PointsPerLine
        TabString = vbTab & vbTab & vbTab & vbTab

        If Curves(0) Is Nothing Then
            Return ""
        End If

        Curves(0).FindDepthLimits(LowerLimit, UpperLimit)

        ' These calls run only after the first-curve check passes, so an empty first curve leaves
        ' the shared state from the previous export untouched.
        InitLAS3Codes()
        ExtractTextTracks()

        Sb.AppendLine("~VERSION INFORMATION")
        Sb.AppendLine(" VERS.                    3.0:      CWLS LOG ASCII STANDARD  - VERSION 3.0")
        Sb.AppendLine(" WRAP.                     NO:      ONE LINE PER DEPTH STEP ")
        Sb.AppendLine(" DLM .                    TAB:      DELIMITING CHARACTER BETWEEN DATA COLUMNS")

        Sb.AppendLine("~WELL INFORMATION BLOCK")
        Sb.AppendLine("#MNEM.UNIT          DATA                DESCRIPTION OF MNEMONIC")
        Sb.AppendLine("#---------      ------------            -----------------------")

        ' STRT is raised by one full well step (StpSize times PointsPerLine), matching the shift
        ' in CreateLASData. For example, an upper limit of 1000 with a step of 1.0 writes 1001.00.
        Sb.AppendLine("STRT." & StpUnit & "      " & FormatLASNumber(UpperLimit + (StpSize * PointsPerLine)) & vbTab & vbTab & ":START DEPTH")
        Sb.AppendLine("STOP." & StpUnit & "      " & FormatLASNumber(LowerLimit) & vbTab & vbTab & ":STOP DEPTH  ")
        Sb.AppendLine("STEP." & StpUnit & "      " & FormatLASNumber(StpSize) & vbTab & vbTab & ":STEPVALUE")
        Sb.AppendLine("NULL.                -999.25            :NULL VALUE")
        Sb.AppendLine("COMP.     " & FormatLASHeaderString(hdr.Item("txtCompany")) & ":COMPANY NAME")
        Sb.AppendLine("WELL.     " & FormatLASHeaderString(hdr.Item("txtWellName")) & ":WELLNAME")
        Sb.AppendLine("FLD .     " & FormatLASHeaderString(hdr.Item("txtField")) & ":FIELDNAME")

        ' build up the location
        Location = GetLocationFromHeader(hdr)

        Sb.AppendLine("LOC .     " & FormatLASHeaderString(Location) & ":LOCATION")
        Sb.AppendLine("SRVC.     " & FormatLASHeaderString(hdr.Item("txtConsultingFirm")) & ":SERVICE COMPANY NAME")
        Sb.AppendLine("DATE.     " & FormatLASHeaderString(hdr.Item("dtpTDDate1")) & ":DATE")
        Sb.AppendLine("PROV.     " & FormatLASHeaderString(hdr.Item("txtProvince")) & ":PROVINCE")
        Sb.AppendLine("CTRY.     " & FormatLASHeaderString(hdr.Item("txtCountry")) & ":COUNTRY")
        Sb.AppendLine("UWI .     " & FormatLASHeaderString(hdr.Item("txtUWI")) & ":UNIQUE WELL IDENTIFIER")
        Sb.AppendLine("LIC .     " & FormatLASHeaderString(hdr.Item("txtLicense")) & ":WELL LICENCE")
        ' These four entries carry no data; FormatLASHeaderString pads the single space to 30
        ' blanks.
        Sb.AppendLine("API .     " & FormatLASHeaderString(" ") & ":API NUMBER")
        Sb.AppendLine("LATI.DEG  " & FormatLASHeaderString(" ") & ":LATITUDE")
        Sb.AppendLine("LONG.DEG  " & FormatLASHeaderString(" ") & ":LONGITUDE")
        Sb.AppendLine("GDAT.     " & FormatLASHeaderString(" ") & ":GEODETIC DATUM")

        Sb.AppendLine("~CURVE INFORMATION")
        Sb.AppendLine("#MNEM.UNIT           APICODE             CURVE DESCRIPTION")
        Sb.AppendLine("#---------         -----------           ------------------")
        Sb.AppendLine("DEPT." & StpUnit & TabString & ": 1 DEPTH")

        Cnt = 2
        For Ptr As Integer = 0 To LastCurve
            If Not Curves(Ptr) Is Nothing Then
                Lbl = CStr(Curves(Ptr).CurveAttributes.Item("Label")).Trim
                Unit = CStr(Curves(Ptr).CurveAttributes.Item("Unit")).Trim
                Dta = Curves(Ptr).DataName.Trim
                DepthHdr = DepthHdr & Lbl.Trim & vbTab
                Sb.AppendLine(Lbl & "." & Unit & TabString & ": " & Cnt.ToString & " " & Dta)
                Cnt = Cnt + 1
            End If
        Next

        ' these curves are not standard LAS curves defined in the Geoplot DD
        ' they need to be added into the file even if they have NO data
        ' they are 10:1 and have the format of a depth curve
        ' do lithology ?
        Sb.AppendLine("LITHO  ." & TabString & ": " & Cnt.ToString & " LITHOLOGY               {S}")
        DepthHdr = DepthHdr & "LITHO" & vbTab

        ' do Accessory 1-3, grain size, roundness, sorting, oil stain, % porosity, porosity type and rock index
        Cnt = Cnt + 1
        Sb.AppendLine("AC1    ." & TabString & ": " & Cnt.ToString & " ACCESSORY 1             {S}")
        DepthHdr = DepthHdr & "AC1" & vbTab
        Cnt = Cnt + 1
        Sb.AppendLine("AC2    ." & TabString & ": " & Cnt.ToString & " ACCESSORY 2             {S}")
        DepthHdr = DepthHdr & "AC2" & vbTab
        Cnt = Cnt + 1
        Sb.AppendLine("AC3    ." & TabString & ": " & Cnt.ToString & " ACCESSORY 3             {S}")
        DepthHdr = DepthHdr & "AC3" & vbTab
        Cnt = Cnt + 1
        Sb.AppendLine("GRNSZ  ." & TabString & ": " & Cnt.ToString & " GRAINSIZE               {S}")
        DepthHdr = DepthHdr & "GRNSZ" & vbTab
        Cnt = Cnt + 1
        Sb.AppendLine("RND    ." & TabString & ": " & Cnt.ToString & " ROUNDNESS               {S}")
        DepthHdr = DepthHdr & "RND" & vbTab
        Cnt = Cnt + 1
        Sb.AppendLine("SRT    ." & TabString & ": " & Cnt.ToString & " SORTING                 {S}")
        DepthHdr = DepthHdr & "SRT" & vbTab
        Cnt = Cnt + 1
        Sb.AppendLine("OS     ." & TabString & ": " & Cnt.ToString & " OIL STAIN               {S}")
        DepthHdr = DepthHdr & "OS" & vbTab
        Cnt = Cnt + 1
        Sb.AppendLine("PPOR   ." & TabString & ": " & Cnt.ToString & " PERCENT POROSITY        {S}")
        DepthHdr = DepthHdr & "PPOR" & vbTab
        Cnt = Cnt + 1
        Sb.AppendLine("PORT   ." & TabString & ": " & Cnt.ToString & " POROSITY TYPE           {S}")
        DepthHdr = DepthHdr & "PORT" & vbTab
        Cnt = Cnt + 1
        Sb.AppendLine("SNDR   ." & TabString & ": " & Cnt.ToString & " SNEIDER ROCK INDEX      {S}")
        DepthHdr = DepthHdr & "SNDR" & vbTab

        ' lastly do the text tracks
        While Not LASTextTracks(ULthLB) Is Nothing
            Lbl = LASTextTracks(ULthLB).Name.ToUpper & "TXT."
            Unit = " " & LASTextTracks(ULthLB).Name.ToUpper & "  {S}"
            ' Cnt is incremented before use because SNDR took the current number.
            Cnt = Cnt + 1
            ULthLB = ULthLB + 1
            Sb.AppendLine(Lbl & TabString & ": " & Cnt.ToString & Unit)
            DepthHdr = DepthHdr & Lbl & vbTab
        End While

        ' Trim drops the trailing tab after the last column name.
        Sb.AppendLine(DepthHdr.Trim)
        Return Sb.ToString
    End Function

    ''' <summary>
    ''' Writes one line per depth step: the depth, then each non-Nothing curve's value over a window
    ''' ending at that depth, then, in 3.0 mode, the descriptor and text cells.
    ''' </summary>
    Public Function CreateLASData(ByVal hdr As IControlLookUp, ByVal Curves() As clsDataCurve, ByVal PointsPerLine As Integer) As String
        Dim LastCurve As Integer
        Dim Sb As New StringBuilder
        Dim DepAggregtion As Integer
        Dim Ptr As Integer
        Dim LowerLimit, UpperLimit, StpSize, CurveDataSize As Double
        Dim WellStepSize As Double
        Dim nXLow As Double
        Dim nXHigh As Double
        Dim YVal As Double
        Dim Dta As clsLithoData
        Dim ULthLB As Integer

        ' Find last curve in data set
        LastCurve = UBound(Curves)
        ' This is integer division. PointsPerLine 1 gives 10, 2 gives 5, and 3 gives 3; any value
        ' above 10 gives 0.
        DepAggregtion = 10 \ PointsPerLine
        WellStepSize = CDbl(hdr.Item("hdrWellStepSize"))
        StpSize = CDbl(hdr.Item("hdrWellStepSize")) / PointsPerLine
        ' This equals one full well step and is used both for the 3.0 start shift and to offset
        ' the lithology lookup depth.
        CurveDataSize = StpSize * PointsPerLine
        ' This value toggles every row and is passed to WriteLAS3Text as UL. Because it starts at
        ' 1, the first row reads the lower (L-prefixed) fields, the next reads the upper
        ' (U-prefixed) fields, and so on.
        ULthLB = 1

        If Curves(0) Is Nothing Then
            Return ""
        End If

        Curves(0).FindDepthLimits(LowerLimit, UpperLimit)

        ' The start is shifted by one well step, matching the STRT line in CreateLAS3Header.
        If LAS3 = True Then
            UpperLimit = UpperLimit + (CurveDataSize)
        End If

        ' With a positive step, the loop runs only while Depth is not greater than LowerLimit. For
        ' example, UpperLimit 1000, LowerLimit 1002 and step 0.5 give rows at 1000, 1000.5 and so
        ' on up to 1002.
        For Depth As Double = UpperLimit To LowerLimit Step StpSize
            ' For example, a well step of 1.0 with PointsPerLine 1 gives DepAggregtion 10 and a
            ' window from Depth - 0.9 to Depth + 0.0005. With PointsPerLine 2 the window starts at
            ' Depth - 0.4.
            nXLow = Depth - WellStepSize * (DepAggregtion - 1) / 10
            nXHigh = Depth + 0.0005

            ' Write current point depth
            If LAS3 = False Then
                ' Version 2.0 depths are left-aligned in 10 characters, while version 3.0 depths
                ' are tab-terminated with two decimals.
                Sb.Append(FormatLASDepth(Depth))
            Else
                Sb.Append(Format(Depth, "#####0.00") & vbTab)
            End If

            For Ptr = 0 To LastCurve
                If Not Curves(Ptr) Is Nothing Then
                    YVal = Curves(Ptr).ExportNumber(nXLow, nXHigh)
                    If LAS3 = False Then
                        Sb.Append(FormatLASNumber(YVal))
                    Else
                        Sb.Append(Format(YVal, "######0.00") & vbTab)
                    End If
                End If
            Next

            ' dump the strings for each text track
            If LAS3 = True Then
                ' write the lithonumber 30:30:00
                If LASLithoData Is Nothing Then
                    Dta = New clsLithoData
                Else
                    If LASLithoData.ContainsDepth(Fix(Depth - (0.5 * CurveDataSize) + 0.001)) = True Then
                        Dta = LASLithoData.Item(Fix(Depth - (0.5 * CurveDataSize) + 0.001))
                    Else
                        Dta = New clsLithoData
                    End If
                End If
                ' The same offset depth is passed on, so the text tracks are sampled around it
                ' within plus or minus 0.05.
                Sb.Append(WriteLAS3Text(Depth - (0.5 * CurveDataSize) + 0.001, Dta, ULthLB))
                ULthLB = 1 - ULthLB
            End If
            ' Rows end with an explicit CR LF whatever the platform's line ending.
            Sb.Append(Chr(13) & Chr(10))
        Next

        Return Sb.ToString
    End Function

    ''' <summary>
    ''' Pads on the left to 12 characters and keeps the rightmost 12. For example, "GR" becomes ten
    ''' spaces followed by GR.
    ''' </summary>
    Private Function FormatImperialData(ByVal arg As String) As String
        Dim Len As Integer
        Dim Arglet As String

        Arglet = "            " & arg
        Len = Arglet.Length

        Return Arglet.Substring(Len - 12)
    End Function

    ''' <summary>
    ''' Right-aligns a two-decimal number in 12 characters. For example, 1234.5 becomes seven spaces
    ''' followed by 1234.50, and digits beyond the 12th character from the right are cut off.
    ''' </summary>
    Private Function FormatLASNumber(ByVal arg As Double) As String
        Dim Len As Integer
        Dim Arglet As String

        Arglet = "            " & Format(arg, "####0.00")
        Len = Arglet.Length

        Return Arglet.Substring(Len - 12)
    End Function

    ''' <summary>
    ''' Left-aligns the depth in 10 characters. For example, 1000 becomes "1000.00" followed by
    ''' three spaces.
    ''' </summary>
    Private Function FormatLASDepth(ByVal arg As Double) As String
        Dim Len As Integer
        Dim Arglet As String

        Arglet = Format(arg, "####0.00") & "          "
        Len = Arglet.Length

        Return Left(Arglet, 10)
    End Function

    ''' <summary>
    ''' Right-aligns the value in 30 characters, so a longer value loses its leftmost characters.
    ''' </summary>
    Private Function FormatLASHeaderString(ByVal arg As String) As String
        Dim Len As Integer
        Dim Arglet As String

        Arglet = Space(30) & arg
        Len = Arglet.Length

        Return Arglet.Substring(Len - 30)
    End Function

    ''' <summary>
    ''' When the latitude degrees are blank, the free-text location is used. Otherwise the six
    ''' coordinate fields are joined as "deg min sec / deg min sec" and uppercased; for example, 49
    ''' 12 30 and 114 5 0 give "49 12 30 / 114 5 0".
    ''' </summary>
    Private Function GetLocationFromHeader(ByVal hdr As IControlLookUp) As String
        Dim LD, LM, LS As String
        Dim SLD, SLM, SLS As String
        Dim ALD As String

        LD = hdr.Item("txtLatDeg")
        LM = hdr.Item("txtLatMin")
        LS = hdr.Item("txtLatSec")

        SLD = hdr.Item("txtLongDeg")
        SLM = hdr.Item("txtLongMin")
        SLS = hdr.Item("txtLongSec")

        ALD = hdr.Item("txtLocation")

        If LD.Trim = "" Then
            Return ALD.ToUpper
        End If

        Return (LD & " " & LM & " " & LS & " / " & SLD & " " & SLM & " " & SLS).ToUpper
    End Function

    ''' <summary>
    ''' Builds the quoted, tab-separated cells for one 3.0 row. UL 0 reads the upper fields of the
    ''' record and any other value reads the lower fields, while Round, Sort, OS, POR and Sneider
    ''' are shared by both.
    ''' </summary>
    Private Function WriteLAS3Text(ByVal Depth As Double, ByVal Record As clsLithoData, ByVal UL As Integer) As String
        Dim Acc(3) As String
        Dim GR As String
        Dim GRsz As Byte
        Dim POR As String
        Dim RND As String
        Dim SNDR As String
        Dim SRT As String
        Dim OS As String
        Dim PPOR As Byte
        Dim Ptr As Integer
        Dim FailString As String
        Dim Lith As String
        Dim Sb As StringBuilder

        ' A quoted single space plus a tab fills any coded column whose value has no lookup entry,
        ' so the column count never changes.
        FailString = """ """ & vbTab
        Sb = New StringBuilder

        If UL = 0 Then
            Lith = CStr(Record.Item("ULitho"))
            Acc(1) = CStr(Record.Item("Uac1"))
            Acc(2) = CStr(Record.Item("Uac2"))
            Acc(3) = CStr(Record.Item("Uac3"))
            GRsz = CByte(Record.Item("Ugrnsz"))
            RND = CStr(Record.Item("Round"))
            SRT = CStr(Record.Item("Sort"))
            OS = CStr(Record.Item("OS"))
            PPOR = CByte(Record.Item("UPerPor"))
            POR = CStr(Record.Item("POR"))
            SNDR = CStr(Record.Item("Sneider"))
        Else
            Lith = CStr(Record.Item("LLitho"))
            Acc(1) = CStr(Record.Item("Lac1"))
            Acc(2) = CStr(Record.Item("Lac2"))
            Acc(3) = CStr(Record.Item("Lac3"))
            GRsz = CByte(Record.Item("Lgrnsz"))
            RND = CStr(Record.Item("Round"))
            SRT = CStr(Record.Item("Sort"))
            OS = CStr(Record.Item("OS"))
            PPOR = CByte(Record.Item("LPerPor"))
            POR = CStr(Record.Item("POR"))
            SNDR = CStr(Record.Item("Sneider"))
        End If

        ' Each coded value goes through FromDB, which uppercases it before the lookup.
        GR = FromDB(LookupRockType, Lith)
        If GR <> "" Then
            Sb.Append("""" & GR & """" & vbTab)
        Else
            Sb.Append(FailString)
        End If

        For Ptr = 1 To 3
            GR = FromDB(LookupAccessory, Acc(Ptr))
            If GR <> "" Then
                Sb.Append("""" & GR & """" & vbTab)
            Else
                Sb.Append(FailString)
            End If
        Next

        ' cnvGRNSZ picks the class from the highest set bit; for example, 12 falls in 8 to 15 and
        ' gives M. A value of 0 or 64 and above gives a single space.
        Sb.Append("""" & cnvGRNSZ(GRsz) & """" & vbTab)

        ' RND, SRT and SNDR are written as stored, without a lookup; Nothing becomes an empty
        ' quoted cell.
        If RND Is Nothing Then
            RND = ""
        End If

        Sb.Append("""" & RND & """" & vbTab)

        If SRT Is Nothing Then
            SRT = ""
        End If

        Sb.Append("""" & SRT & """" & vbTab)

        GR = FromDB(LookupOilStain, OS)
        If GR <> "" Then
            Sb.Append("""" & GR & """" & vbTab)
        Else
            Sb.Append(FailString)
        End If

        Sb.Append("""" & cnvPPER(PPOR) & """" & vbTab)

        GR = FromDB(LookupPorosity, POR)
        If GR <> "" Then
            Sb.Append("""" & GR & """" & vbTab)
        Else
            Sb.Append(FailString)
        End If

        If SNDR Is Nothing Then
            SNDR = ""
        End If

        Sb.Append("""" & SNDR & """" & vbTab)

        ' The text track cells follow the eleven descriptor cells, matching the header order.
        AppendLAS3Text(Depth, Sb)

        ' Trim removes the tab after the last cell; CreateLASData then ends the line.
        Return Sb.ToString.Trim
    End Function

    ''' <summary>
    ''' Adds one quoted cell per entry in LASTextTracks, stopping at the first Nothing slot, so the
    ''' count matches the TXT columns in the header. A track with no text object, or no items in the
    ''' window, gives an empty quoted cell.
    ''' </summary>
    Private Sub AppendLAS3Text(ByVal Depth As Double, ByVal txtData As StringBuilder)
        Dim TxtObj As clsTextObject
        Dim TxtEtr As Integer
        Dim TxtItems() As clsTextItem
        Dim CombineText As String
        Dim TxtItem As clsTextItem

        TxtEtr = 0
        While LASTextTracks(TxtEtr) IsNot Nothing
            TxtObj = CType(LASTextTracks(TxtEtr).Item("objText"), clsTextObject)
            If TxtObj IsNot Nothing Then
                ' The window of plus or minus 0.05 around the given depth selects which labels
                ' belong to this row.
                TxtItems = TxtObj.RenderToLabel(Depth - 0.05, Depth + 0.05)
                If TxtItems Is Nothing Then
                    txtData.Append(Chr(34) & Chr(34) & vbTab)
                Else
                    CombineText = ""
                    For Each TxtItem In TxtItems
                        If TxtItem IsNot Nothing Then
                            ' Each item is escaped by GetText and joined with a space; the
                            ' trailing space is trimmed before quoting.
                            CombineText = CombineText & GetText(CStr(TxtItem.Item("Text"))) & " "
                        End If
                    Next
                    txtData.Append(Chr(34) & CombineText.Trim & Chr(34) & vbTab)
                End If
            Else
                txtData.Append(Chr(34) & Chr(34) & vbTab)
            End If
            TxtEtr = TxtEtr + 1
        End While
    End Sub

    ''' <summary>
    ''' Escapes a label so it fits in one quoted, tab-delimited cell. CR LF is replaced first so
    ''' that a pair becomes a single \r rather than two; lone CR and LF follow, tabs become \t, and
    ''' double quotes become apostrophes.
    ''' </summary>
    Private Function GetText(ByVal arg As String) As String
        Dim rltn As String

        rltn = arg.Replace(Chr(13) & Chr(10), "\r")
        rltn = rltn.Replace(Chr(13), "\r")
        rltn = rltn.Replace(Chr(10), "\r")
        rltn = rltn.Replace(vbTab, "\t")
        rltn = rltn.Replace(Chr(34), "'")
        Return rltn
    End Function

    ''' <summary>
    ''' Maps a byte by power-of-two range: 16 to 31 gives 8, 8 to 15 gives 7, 4 to 7 gives 4, 2 to 3
    ''' gives 2, and 1 gives 1. For example, 10 gives 7, while 0 or 32 and above give a single
    ''' space.
    ''' </summary>
    Private Function cnvPPER(ByVal arg As Byte) As String
        Select Case arg
            Case 16 To 31
                Return "8"
            Case 8 To 15
                Return "7"
            Case 4 To 7
                Return "4"
            Case 2 To 3
                Return "2"
            Case 1
                Return "1"
            Case Else
                Return " "
        End Select
    End Function

    Private Function cnvGRNSZ(ByVal arg As Byte) As String
        Select Case arg
            Case 32 To 63
                Return "VC"
            Case 16 To 31
                Return "C"
            Case 8 To 15
                Return "M"
            Case 4 To 7
                Return "F"
            Case 2 To 3
                Return "VF"
            Case 1
                Return "SLT"
            Case Else
                Return " "
        End Select
    End Function

    ''' <summary>
    ''' Returns the table value for the uppercased argument, or an empty string for Nothing or a
    ''' missing key. Callers treat the empty string as a miss and write the fail cell instead.
    ''' </summary>
    Private Function FromDB(ByVal db As Hashtable, ByVal arg As String) As String
        If arg Is Nothing Then
            Return ""
        End If

        If db.ContainsKey(arg.ToUpper) = True Then
            Return CStr(db.Item(arg.ToUpper))
        End If

        Return ""
    End Function
End Module
