' Builds one XML document for a well and returns it as a string. The document holds a declaration,
' a root element named from the header's UWI, XML comments carrying header values, lookup tables
' of code names and numbers, one table per exported curve, one text table per track that accepts
' text, and a lithology table. ExportXML stores its arguments in module fields and rebuilds the
' lookup hashtables, and the other routines here read those fields, so they work only after
' ExportXML has set them. The lookup tables serve twice: OutputDictionary writes them out, and
' OutputLithoRecord uses them to turn stored code names into numbers. Option Strict Off lets
' values read through Item properties be assigned straight to Double, Byte and String variables.
Option Strict Off

Imports System.Text

Module ModExportXML
    ' To create XML File
    Private XMLLookupRockType As New Hashtable
    ''' <summary>
    ''' Like the rock-type table above it, this table and the five below map an upper-case name to a
    ''' numeric code held as a string, and all seven stay empty until InitXMLCodes fills them.
    ''' </summary>
    Private XMLLookupAccessory As New Hashtable
    Private XMLLookupOilStain As New Hashtable
    Private XMLLookupSneider As New Hashtable
    Private XMLLookupPorType As New Hashtable
    Private XMLLookupRounding As New Hashtable
    Private XMLLookupSorting As New Hashtable
    ''' <summary>
    ''' These four fields hold ExportXML's arguments for the helper routines, and they keep the last
    ''' export's values after it returns.
    ''' </summary>
    Private XMLHeader As IControlLookUp
    Private XMLProject As clsTrackObject
    Private XMLDataToExport() As clsDataCurve
    Private XMLPointsPerLine As Int32
    Private XMLComment As String = "<!--"
    Private XMLEndComment As String = "-->"
    ''' <summary>
    ''' The declaration names the system default encoding, but the result is only a string, so
    ''' whatever writes it out must use that same encoding for the declaration to be true.
    ''' </summary>
    Private XMLOpenHeader As String = "<?xml version='1.0' encoding='" & Encoding.Default.WebName & "' standalone='yes' ?>"
    ''' <summary>
    ''' Clears and refills all seven tables, so every export starts from the same contents. Entries
    ''' are set through Item rather than Add, so a repeated key overwrites the earlier value instead
    ''' of throwing. Some keys keep a period, and a lookup must include it to match.
    ''' </summary>
    Private Sub InitXMLCodes()
        XMLLookupRockType.Clear()
        XMLLookupAccessory.Clear()
        XMLLookupOilStain.Clear()
        XMLLookupSneider.Clear()
        XMLLookupPorType.Clear()
        XMLLookupRounding.Clear()
        XMLLookupSorting.Clear()

        With XMLLookupRockType
            .Item("BRECCIA") = "1"
            .Item("CONGLOMERATE") = "2"
            .Item("SANDSTONE") = "3"
            .Item("SILTSTONE") = "4"
            .Item("SHALEMEDIUM") = "5"
            .Item("SHALEBLACK") = "6"
            .Item("SHALELIGHT") = "7"
            .Item("SHALEDARK") = "8"
            .Item("SHALECOLORED") = "9"
            .Item("SHALEBROWN") = "10"
            .Item("SHALERED") = "11"
            .Item("CLAYSTONEGREY") = "12"
            .Item("CLAYSTONECOLORED") = "13"
            .Item("CLAYSTONEBROWN") = "14"
            .Item("BENTONITE") = "15"
            .Item("CHERTLIGHT") = "16"
            .Item("CHERTDARK") = "17"
            .Item("MARLSTONECALCAREOUS") = "18"
            .Item("MARLSTONEDOLOMITIC") = "19"
            .Item("LIMESTONEMUD.") = "20"
            .Item("LIMESTONEGRAIN.") = "21"
            .Item("DOLOMITEPRIMARY") = "22"
            .Item("DOLOMITESECONDARY") = "23"
            .Item("SIDERITE") = "24"
            .Item("ANHYDRITEPRIMARY") = "25"
            .Item("ANHYDRITESECONDARY") = "26"
            .Item("GYPSUM") = "27"
            .Item("SALT") = "28"
            .Item("SYLVITE") = "29"
            .Item("CARNALLITE") = "30"
            .Item("HALITE") = "31"
            .Item("COAL") = "32"
            .Item("COALIBD.") = "33"
            .Item("IGNEOUSBASIC") = "34"
            .Item("IGNEOUSACIDIC") = "35"
            .Item("TUFF") = "36"
            .Item("WELDEDTUFF") = "37"
            .Item("METAMORPHIC") = "38"
            .Item("KARST") = "39"
            .Item("NOSAMPLE") = "40"
            .Item("NOTINTERPRETABLE") = "41"
            .Item("QUESTIONABLE") = "42"
            .Item("UNCONFORMITY") = "43"
        End With
        ' Names such as GYPSUM, SALT, TUFF and COAL also appear in the rock-type table without
        ' conflict, because each lookup is done against one named table. The numbers here are not
        ' continuous: they jump to 60, 80 and 100 between groups.
        With XMLLookupAccessory
            .Item("ANHY") = "1"
            .Item("ARGILLITE") = "2"
            .Item("ARG") = "3"
            .Item("BENT") = "4"
            .Item("CEMBITSUB") = "5"
            .Item("BRECC") = "6"
            .Item("CALC") = "7"
            .Item("CARB") = "8"
            .Item("CHERTDK") = "9"
            .Item("CHERTLT") = "10"
            .Item("CHERTTP") = "11"
            .Item("DOL") = "12"
            .Item("FELD") = "13"
            .Item("FERRPELL") = "14"
            .Item("FERR") = "15"
            .Item("GLAU") = "16"
            .Item("GYPSUM") = "17"
            .Item("HVYMIN") = "18"
            .Item("KAO") = "19"
            .Item("MINXL") = "20"
            .Item("NODULES") = "21"
            .Item("PHOS") = "22"
            .Item("PYR") = "23"
            .Item("SALT") = "24"
            .Item("SDYGRNS") = "25"
            .Item("SDY") = "26"
            .Item("SHLLAM") = "27"
            .Item("SIL") = "28"
            .Item("SLTY") = "29"
            .Item("TUFF") = "30"
            .Item("PBLS") = "31"
            .Item("COAL") = "32"
            .Item("SID") = "33"
            .Item("MICA") = "34"
            .Item("CHTTRPDK") = "35"
            .Item("QTZ") = "36"
            .Item("ANHYS") = "60"
            .Item("DOLS") = "61"
            .Item("GYPS") = "62"
            .Item("LSS") = "63"
            .Item("CMRLS") = "64"
            .Item("DMRLS") = "65"
            .Item("SDYS") = "66"
            .Item("SLTS") = "67"
            .Item("SIDS") = "68"
            .Item("EARTHY") = "80"
            .Item("CHALKY") = "81"
            .Item("LITHOGRAPH.") = "82"
            .Item("CRYPTO") = "83"
            .Item("AMPH") = "100"
            .Item("BELM") = "101"
            .Item("BIOCL") = "102"
            .Item("BRAC") = "103"
            .Item("BRYOZ") = "104"
            .Item("CORAL") = "105"
            .Item("CRIN") = "106"
            .Item("ECHIN") = "107"
            .Item("FSREM") = "108"
            .Item("PELLETS") = "109"
            .Item("FOS") = "110"
            .Item("GAST") = "111"
            .Item("INTCL") = "112"
            .Item("OOL") = "113"
            .Item("OOTOID") = "114"
            .Item("OSTR") = "115"
            .Item("PLCY") = "116"
            .Item("PEL") = "117"
            .Item("PIS") = "118"
            .Item("PLREM") = "119"
            .Item("SCAPH") = "120"
            .Item("SKELET") = "121"
            .Item("STROM") = "122"
            .Item("CEPH") = "123"
            .Item("N.DESC") = "124"
            .Item("LAMIN") = "125"
            .Item("PLSPORES") = "126"
        End With

        With XMLLookupOilStain
            .Item("DEAD") = "1"
            .Item("QUES") = "2"
            .Item("SPOT") = "3"
            .Item("LIVE") = "4"
        End With

        With XMLLookupSneider
            .Item("IA") = "1"
            .Item("IB") = "2"
            .Item("IC") = "3"
            .Item("ID") = "4"
            .Item("II") = "5"
            .Item("III") = "6"
        End With

        With XMLLookupPorType
            .Item("X") = "1"
            .Item("IO") = "2"
            .Item("V") = "3"
            .Item("P") = "4"
            .Item("M") = "5"
            .Item("O") = "6"
            .Item("F") = "7"
            .Item("E") = "8"
            .Item("FN") = "9"
        End With

        With XMLLookupRounding
            .Item("SUBROUNDED") = "1"
            .Item("ROUNDED") = "2"
            .Item("SUBANGULAR") = "3"
            .Item("ANGULAR") = "4"
        End With

        With XMLLookupSorting
            .Item("WELL") = "1"
            .Item("MODERATE") = "2"
            .Item("POOR") = "3"
        End With
    End Sub
    Private Function GetLocationFromHeader(ByVal hdr As IControlLookUp) As String
        Dim Ans As String = hdr.Item("txtLocation")
        Return Ans.ToUpper
    End Function
    ''' <summary>
    ''' Maps a byte to a label by bands that double in width, so the highest set bit decides the
    ''' result: 1 gives "6", 2–3 give "12", 4–7 "18", 8–15 "24" and 16–31 "&gt;24". For example, 10
    ''' lies in 8–15 and gives "24". Zero returns "0", and so does any value from 32 up, through
    ''' Case Else.
    ''' </summary>
    Private Function cnvPPER(ByVal arg As Byte) As String
        Select Case arg
            Case 0 : Return "0"
            Case 1 : Return "6"
            Case 2, 3 : Return "12"
            Case 4, 5, 6, 7 : Return "18"
            Case 8, 9, 10, 11, 12, 13, 14, 15 : Return "24"
            Case 16, 17, 18, 19, 20, 21, 22, 23, 24, 25, 26, 27, 28, 29, 30, 31 : Return ">24"
            Case Else : Return "0"
        End Select
    End Function
    ''' <summary>
    ''' Uses the same doubling bands as cnvPPER but starts at 1 and adds a 32–63 band, so 40 gives
    ''' VC. Zero and any value from 64 up return a single space, not an empty string.
    ''' </summary>
    Private Function cnvGRNSZ(ByVal arg As Byte) As String
        Select Case arg
            Case 1 : Return "SLT"
            Case 2, 3 : Return "VF"
            Case 4, 5, 6, 7 : Return "F"
            Case 8, 9, 10, 11, 12, 13, 14, 15 : Return "M"
            Case 16, 17, 18, 19, 20, 21, 22, 23, 24, 25, 26, 27, 28, 29, 30, 31 : Return "C"
            Case 32, 33, 34, 35, 36, 37, 38, 39, 40, 41, 42, 43, 44, 45, 46, 47, 48, 49, 50, 51, 52, 53, 54, 55, 56, 57, 58, 59, 60, 61, 62, 63 : Return "VC"
            Case Else : Return " "
        End Select
    End Function
    Private Sub AddXMLCommentHeader(ByVal txtData As StringBuilder)
        Dim MaxDepth As Double, MinDepth As Double
        ' Without a project, MinDepth and MaxDepth keep their default of zero, and the depth range
        ' line reads 0.00 0.00.
        If XMLProject IsNot Nothing Then
            XMLProject.FindDepthLimits(MinDepth, MaxDepth)
        End If
        txtData.AppendLine(XMLComment & "Wellname " & GetHeaderInfo("txtWellName") & XMLEndComment)
        txtData.AppendLine(XMLComment & "Location " & GetHeaderInfo("txtLocation") & XMLEndComment)
        txtData.AppendLine(XMLComment & "Licence  " & GetHeaderInfo("txtLicense") & XMLEndComment)
        txtData.AppendLine(XMLComment & "Spud Date " & GetHeaderInfo("dtpSpudDate1") & XMLEndComment)
        txtData.AppendLine(XMLComment & "Drilling Completed " & GetHeaderInfo("dtpTDDate1") & XMLEndComment)
        txtData.AppendLine(XMLComment & "Surface Coordinates " & GetHeaderInfo("txtWC1") & " " & GetHeaderInfo("txtWC2") & XMLEndComment)
        txtData.AppendLine(XMLComment & "Ground Elevation " & GetHeaderInfo("txtGL") & XMLEndComment)
        txtData.AppendLine(XMLComment & "K.B. Elevation " & GetHeaderInfo("txtKB") & XMLEndComment)
        txtData.AppendLine(XMLComment & "Total Depth " & GetHeaderInfo("txtTDMD1") & XMLEndComment)
        txtData.AppendLine(XMLComment & "Units " & GetHeaderInfo("hdrUnit") & XMLEndComment)

        txtData.AppendLine(XMLComment & "Depth Range " & FormatXMLNumber(MinDepth) & " " & FormatXMLNumber(MaxDepth) & XMLEndComment)
        ' The depth scale and null lines are fixed text, not taken from the header or the data.
        txtData.AppendLine(XMLComment & "Depth Scale 240" & XMLEndComment)
        txtData.AppendLine(XMLComment & "Null -999.25 " & XMLEndComment)
    End Sub
    ''' <summary>
    ''' Turns a missing argument, or a header item that is Nothing, into an empty string so the
    ''' comment lines can always be concatenated. XMLHeader must already be set.
    ''' </summary>
    Private Function GetHeaderInfo(ByVal Arg As String) As String
        If Arg Is Nothing Then Return ""
        If XMLHeader.Item(Arg) IsNot Nothing Then
            Return XMLHeader.Item(Arg)
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' The four field assignments must come before any helper call, and InitXMLCodes must run
    ''' before OutputDictionary and DoLitho read the tables. Data feeds only the numeric curve
    ''' tables, while text and lithology come from the project itself. PointsPerLine must not be
    ''' zero, because OutputNumericalData divides 10 by it using integer division, which throws on
    ''' zero.
    ''' </summary>
    Public Function ExportXML(ByVal Project As clsTrackObject, ByVal Header As IControlLookUp, ByVal Data() As clsDataCurve, ByVal PointsPerLine As Integer) As String
        Dim txtData As New StringBuilder
        Dim tabSpacing As String = "   "
        Dim WellUWI As String

        XMLHeader = Header
        XMLProject = Project
        XMLDataToExport = Data
        XMLPointsPerLine = PointsPerLine

        InitXMLCodes()

        ' A missing UWI becomes an empty string, so the root element is then just GPNET_.
        WellUWI = XMLHeader.Item("txtUWI")
        If WellUWI Is Nothing Then WellUWI = ""

        txtData.AppendLine(XMLOpenHeader)
        ' Only slashes are replaced, and the same cleaned value is used for the closing tag so the
        ' two tags match.
        WellUWI = WellUWI.Replace("/", "_")
        txtData.AppendLine("<GPNET_" & WellUWI & ">")

        AddXMLCommentHeader(txtData)
        OutputDictionary(tabSpacing, txtData)

        OutputNumericalData(tabSpacing, XMLDataToExport, txtData)
        OutputAllText(tabSpacing, txtData)
        DoLitho(tabSpacing, txtData)

        txtData.AppendLine("</GPNET_" & WellUWI & ">")
        Return txtData.ToString
    End Function


    ''' <summary>
    ''' Writes each lookup as pairs: the upper-case name goes into the _ID element and the number
    ''' into the other element, so SANDSTONE gives LITHO_ID SANDSTONE with LITHO 3. Entries come out
    ''' in the Hashtable's enumeration order, not the order InitXMLCodes added them, so readers
    ''' should match entries by content.
    ''' </summary>
    Private Sub OutputDictionary(ByVal Indent As String, ByVal txtData As StringBuilder)

        txtData.AppendLine(Indent & "<LOOKUP_LITHO>")
        For Each dct As DictionaryEntry In XMLLookupRockType
            txtData.AppendLine(Indent & Indent & "<LITHO_DATA>")
            txtData.AppendLine(Indent & Indent & Indent & "<LITHO_ID>" & dct.Key.ToString.Trim & "</LITHO_ID>")
            txtData.AppendLine(Indent & Indent & Indent & "<LITHO>" & dct.Value.ToString.Trim & "</LITHO>")
            txtData.AppendLine(Indent & Indent & "</LITHO_DATA>")
        Next
        txtData.AppendLine(Indent & "</LOOKUP_LITHO>")

        txtData.AppendLine(Indent & "<LOOKUP_ACCESSORY>")
        For Each dct As DictionaryEntry In XMLLookupAccessory
            txtData.AppendLine(Indent & Indent & "<ACC_DATA>")
            txtData.AppendLine(Indent & Indent & Indent & "<ACC_ID>" & dct.Key.ToString.Trim & "</ACC_ID>")
            txtData.AppendLine(Indent & Indent & Indent & "<ACC>" & dct.Value.ToString.Trim & "</ACC>")
            txtData.AppendLine(Indent & Indent & "</ACC_DATA>")
        Next
        txtData.AppendLine(Indent & "</LOOKUP_ACCESSORY>")

        txtData.AppendLine(Indent & "<LOOKUP_OS>")
        For Each dct As DictionaryEntry In XMLLookupOilStain
            txtData.AppendLine(Indent & Indent & "<OS_DATA>")
            txtData.AppendLine(Indent & Indent & Indent & "<OS_ID>" & dct.Key.ToString.Trim & "</OS_ID>")
            txtData.AppendLine(Indent & Indent & Indent & "<OS>" & dct.Value.ToString.Trim & "</OS>")
            txtData.AppendLine(Indent & Indent & "</OS_DATA>")
        Next
        txtData.AppendLine(Indent & "</LOOKUP_OS>")

        txtData.AppendLine(Indent & "<LOOKUP_POR_TYPE>")
        For Each dct As DictionaryEntry In XMLLookupPorType
            txtData.AppendLine(Indent & Indent & "<POR_T_DATA>")
            txtData.AppendLine(Indent & Indent & Indent & "<POR_TYPE_ID>" & dct.Key.ToString.Trim & "</POR_TYPE_ID>")
            txtData.AppendLine(Indent & Indent & Indent & "<POR_TYPE>" & dct.Value.ToString.Trim & "</POR_TYPE>")
            txtData.AppendLine(Indent & Indent & "</POR_T_DATA>")
        Next
        txtData.AppendLine(Indent & "</LOOKUP_POR_TYPE>")

        txtData.AppendLine(Indent & "<LOOKUP_ROUNDING>")
        For Each dct As DictionaryEntry In XMLLookupRounding
            txtData.AppendLine(Indent & Indent & "<RND_DATA>")
            txtData.AppendLine(Indent & Indent & Indent & "<RND_ID>" & dct.Key.ToString.Trim & "</RND_ID>")
            txtData.AppendLine(Indent & Indent & Indent & "<RND>" & dct.Value.ToString.Trim & "</RND>")
            txtData.AppendLine(Indent & Indent & "</RND_DATA>")
        Next
        txtData.AppendLine(Indent & "</LOOKUP_ROUNDING>")

        txtData.AppendLine(Indent & "<LOOKUP_SORTING>")
        For Each dct As DictionaryEntry In XMLLookupSorting
            txtData.AppendLine(Indent & Indent & "<SRT_DATA>")
            txtData.AppendLine(Indent & Indent & Indent & "<SRT_ID>" & dct.Key.ToString.Trim & "</SRT_ID>")
            txtData.AppendLine(Indent & Indent & Indent & "<SRT>" & dct.Value.ToString.Trim & "</SRT>")
            txtData.AppendLine(Indent & Indent & "</SRT_DATA>")
        Next
        txtData.AppendLine(Indent & "</LOOKUP_SORTING>")

        txtData.AppendLine(Indent & "<LOOKUP_SNEIDER>")
        For Each dct As DictionaryEntry In XMLLookupSneider
            txtData.AppendLine(Indent & Indent & "<SNDR_DATA>")
            txtData.AppendLine(Indent & Indent & Indent & "<SNDR_ID>" & dct.Key.ToString.Trim & "</SNDR_ID>")
            txtData.AppendLine(Indent & Indent & Indent & "<SNDR>" & dct.Value.ToString.Trim & "</SNDR>")
            txtData.AppendLine(Indent & Indent & "</SNDR_DATA>")
        Next
        txtData.AppendLine(Indent & "</LOOKUP_SNEIDER>")
    End Sub
    ''' <summary>
    ''' Writes one table per non-null curve, sampling it PointsPerLine times per header step.
    ''' SuperStepSize is the header step divided by PointsPerLine, and Fact is 10 integer-divided by
    ''' PointsPerLine. Each value comes from ExportNumber over a window ending just past Temp, while
    ''' DEPTH shows Temp itself.
    ''' </summary>
    Private Sub OutputNumericalData(ByVal Indent As String, ByVal CurvesToExport() As clsDataCurve, ByVal txtData As StringBuilder)
        Dim TopDepth As Double, BaseDepth As Double
        Dim Temp As Double
        Dim Curve As clsDataCurve
        Dim MinWellDepth As Double, MaxWellDepth As Double
        Dim RecTag As String, TableTag As String, RecName As String, TableName As String
        Dim WellStepSize As Double
        Dim SuperStepSize As Double
        Dim Fact As Int32
        Dim RecordIndent As String
        Dim DataIndent As String
        Dim DataValue As Double

        TableTag = "_TABLE"
        RecTag = "_RECORD"

        WellStepSize = XMLHeader.Item("hdrWellStepSize")

        SuperStepSize = XMLHeader.Item("hdrWellStepSize") / XMLPointsPerLine
        Fact = 10 \ XMLPointsPerLine ' to remove any rounding errors in the depth

        RecordIndent = Indent & Indent
        DataIndent = RecordIndent & Indent

        For Each Curve In CurvesToExport
            If Curve IsNot Nothing Then
                ' Tag names come from the curve name with spaces and other characters not allowed
                ' in a tag turned into underscores and then upper-cased, so "Gamma Ray" gives
                ' GAMMA_RAY_TABLE. Two curves with the same name
                ' produce tables with the same tag.
                TableName = (XMLName(Curve.DataName.Replace(" ", "_")) & TableTag).ToUpper
                RecName = (XMLName(Curve.DataName.Replace(" ", "_")) & RecTag).ToUpper
                txtData.AppendLine(Indent & "<" & TableName & ">")
                Curve.FindDepthLimits(MaxWellDepth, MinWellDepth)
                ' The step and end value are fixed when the loop starts. With a positive step the
                ' loop only runs while Temp is not above the end value, so rows are written only
                ' when the step's sign carries MinWellDepth toward MaxWellDepth.
                For Temp = MinWellDepth To MaxWellDepth Step SuperStepSize
                    ' With a header step of 0.5 and PointsPerLine 2, SuperStepSize is 0.25 and
                    ' Fact is 5, so at Temp 100 the window runs from 100 - 0.5*4/10 = 99.8 to
                    ' 100.0005. PointsPerLine 1 gives Fact 10 and a window starting 0.9 of a step
                    ' before Temp. Above 10, Fact is 0, and TopDepth becomes Temp plus a tenth of
                    ' a step.
                    TopDepth = Temp - (WellStepSize) * (Fact - 1) / 10
                    BaseDepth = Temp + 0.0005
                    txtData.AppendLine(RecordIndent & "<" & RecName & ">")
                    DataValue = Curve.ExportNumber(TopDepth, BaseDepth)
                    txtData.AppendLine(DataIndent & "<DEPTH>" & FormatXMLNumber(Temp) & "</DEPTH>")
                    txtData.AppendLine(DataIndent & "<DATA>" & FormatXMLNumber(DataValue) & "</DATA>")
                    txtData.AppendLine(RecordIndent & "</" & RecName & ">")
                Next
                txtData.AppendLine(Indent & "</" & TableName & ">")
            End If
        Next
    End Sub
    ''' <summary>
    ''' Always gives two decimals and at least one integer digit, with no grouping, so 1234.5 gives
    ''' 1234.50 and 0.004 gives 0.00. Format follows the current culture, so the decimal mark can be
    ''' a comma.
    ''' </summary>
    Private Function FormatXMLNumber(ByVal arg As Double) As String
        Return Format(arg, "####0.00")
    End Function
    ''' <summary>
    ''' Characters other than letters, digits, underscore, hyphen and period become underscores, and
    ''' an underscore is put in front when the result does not start with a letter or underscore.
    ''' For example, a curve named "3 Phi%" reaches this function as "3_Phi%" and leaves as
    ''' "_3_Phi_", and the caller turns that into _3_PHI__TABLE. An empty name stays empty and
    ''' yields the tag _TABLE.
    ''' </summary>
    Friend Function XMLName(ByVal arg As String) As String
        Dim sb As New StringBuilder
        For Each c As Char In arg
            If Char.IsLetterOrDigit(c) OrElse c = "_"c OrElse c = "-"c OrElse c = "."c Then
                sb.Append(c)
            Else
                sb.Append("_"c)
            End If
        Next
        If sb.Length > 0 AndAlso Not (Char.IsLetter(sb(0)) OrElse sb(0) = "_"c) Then sb.Insert(0, "_"c)
        Return sb.ToString
    End Function
    ''' <summary>
    ''' Writes nothing at all, not even an empty table, when the track has no objText item or
    ''' RenderToLabel returns Nothing. Null items in the array are skipped, and each record pairs an
    ''' item's Depth with its trimmed Text after GetText.
    ''' </summary>
    Private Sub OutputTrack(ByVal Indent As String, ByVal Track As clsTrackItem, ByVal txtData As StringBuilder)
        Dim TableName As String, RecName As String
        Dim TextData() As clsTextItem
        Dim TextItem As clsTextItem
        Dim RecordIndent As String
        Dim DataIndent As String
        RecordIndent = Indent & Indent
        DataIndent = RecordIndent & Indent
        TableName = (XMLName(Track.Name.Replace(" ", "_")) & "_TEXT_TABLE").ToUpper
        RecName = (XMLName(Track.Name.Replace(" ", "_")) & "_TEXT_RECORD").ToUpper
        Dim Depth As Double
        Dim Text As String
        Dim TextObject As clsTextObject
        TextObject = Track("objText")
        If TextObject Is Nothing Then Exit Sub
        TextData = TextObject.RenderToLabel(0, 99999)
        If TextData Is Nothing Then Exit Sub
        txtData.AppendLine(Indent & "<" & TableName & ">")
        For Each TextItem In TextData
            If TextItem IsNot Nothing Then
                Depth = TextItem("Depth")
                Text = CStr(TextItem("Text")).Trim
                txtData.AppendLine(RecordIndent & "<" & RecName & ">")
                txtData.AppendLine(DataIndent & "<DEPTH>" & FormatXMLNumber(Depth) & "</DEPTH>")
                txtData.AppendLine(DataIndent & "<TEXT>" & GetText(Text) & "</TEXT>")
                txtData.AppendLine(RecordIndent & "</" & RecName & ">")
            End If
        Next
        txtData.AppendLine(Indent & "</" & TableName & ">")
    End Sub
    ''' <summary>
    ''' The ampersand must be replaced first, or the &amp;lt; added for &lt; would become
    ''' &amp;amp;lt;. Only a CR LF pair turns into the two characters \r, tabs turn into \t, and
    ''' double quotes become single quotes. For example, A &amp; B&lt;C, then CR LF, then D gives A
    ''' &amp;amp; B&amp;lt;C\rD.
    ''' </summary>
    Private Function GetText(ByVal arg As String) As String
        Dim s As String
        s = arg.Replace("&", "&amp;").Replace("<", "&lt;")
        s = s.Replace(vbCrLf, "\r")
        s = s.Replace(vbTab, "\t")
        s = s.Replace(Chr(34), "'")
        Return s
    End Function
    ''' <summary>
    ''' Only tracks whose CanAcceptText is true reach OutputTrack. Unlike AddXMLCommentHeader, this
    ''' needs XMLProject to be set.
    ''' </summary>
    Private Sub OutputAllText(ByVal Indent As String, ByVal txtdata As StringBuilder)
        Dim Tracks() As clsTrackItem
        Dim Track As clsTrackItem

        Tracks = XMLProject.AllTrackItems
        For Each Track In Tracks
            If Track IsNot Nothing Then
                If Track.CanAcceptText Then
                    OutputTrack(Indent, Track, txtdata)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Picks the lithology curve by the type of its NullData and stops at the first match, so at
    ''' most one LITHOLOGY_TABLE is written. If there is no such curve, or no curve list, the
    ''' section is left out.
    ''' </summary>
    Private Sub DoLitho(ByVal Indent As String, ByVal txtData As StringBuilder)
        Dim ld As clsDataCurve
        Dim alldata() As clsDataCurve
        alldata = XMLProject.AllDataCurves
        If alldata Is Nothing Then Exit Sub
        For Each ld In alldata
            If ld IsNot Nothing Then
                If TypeOf (ld.NullData) Is clsLithoData Then
                    OutputLithology(Indent, ld, txtData)
                    Exit For
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Steps by the full header step, not the finer step used for numeric curves. With the
    ''' three-space indent from ExportXML, records sit at 6 spaces and their fields at 12, because
    ''' OutputLithoRecord doubles the indent again.
    ''' </summary>
    Private Sub OutputLithology(ByVal Indent As String, ByVal Data As clsDataCurve, ByVal txtData As StringBuilder)
        Dim MinWellDepth As Double, MaxWellDepth As Double
        Dim Temp As Double
        Dim Litho As clsLithoData
        Dim WellStepSize As Double
        WellStepSize = XMLHeader.Item("hdrWellStepSize")
        Data.FindDepthLimits(MaxWellDepth, MinWellDepth)
        txtData.AppendLine(Indent & "<LITHOLOGY_TABLE>")
        For Temp = MinWellDepth To MaxWellDepth Step WellStepSize
            ' Depths the curve does not hold are skipped.
            If Data.ContainsDepth(Temp) Then
                Litho = Data(Temp)
                OutputLithoRecord(Indent & Indent, Temp, Litho, txtData)
            End If
        Next
        txtData.AppendLine(Indent & "</LITHOLOGY_TABLE>")
    End Sub
    ''' <summary>
    ''' Code names go through HashTableField and come out as lookup numbers, or as empty text when
    ''' unknown. The byte fields go through cnvPPER and cnvGRNSZ instead.
    ''' </summary>
    Private Sub OutputLithoRecord(ByVal Indent As String, ByVal Depth As Double, ByVal Litho As clsLithoData, ByVal txtData As StringBuilder)
        Dim uLithoCode As String
        Dim lLithoCode As String
        Dim uPERPOR As Byte
        Dim lPERPOR As Byte
        Dim ugrnsz As Byte
        Dim lgrnsz As Byte

        ' Indexes 0 to 2 hold the Uac items and 3 to 5 the Lac items, in the order the UAC and LAC
        ' elements are written.
        Dim acc(5) As String

        Dim OS As String
        Dim POR As String
        Dim Rnd As String
        Dim Srt As String
        Dim Sneid As String

        With Litho
            uLithoCode = .Item("ULitho")
            lLithoCode = .Item("LLitho")
            ' These values are converted to Byte on assignment, so a value outside 0 to 255 raises
            ' an OverflowException here.
            uPERPOR = .Item("UPerPor")
            lPERPOR = .Item("LPerPor")
            ugrnsz = .Item("Ugrnsz")
            lgrnsz = .Item("Lgrnsz")

            OS = .Item("OS")
            POR = .Item("POR")
            Rnd = .Item("Round")
            Srt = .Item("Sort")
            Sneid = .Item("Sneider")

            acc(0) = .Item("Uac1")
            acc(1) = .Item("Uac2")
            acc(2) = .Item("Uac3")
            acc(3) = .Item("Lac1")
            acc(4) = .Item("Lac2")
            acc(5) = .Item("Lac3")
        End With

        Dim BaseIndent As String = Indent
        Dim DataIndent As String = Indent + Indent

        txtData.AppendLine(BaseIndent & "<LITHO_RECORD>")
        txtData.AppendLine(DataIndent & "<DEPTH>" & FormatXMLNumber(Depth) & "</DEPTH>")
        txtData.AppendLine(DataIndent & "<ULITHO>" & HashTableField(XMLLookupRockType, uLithoCode) & "</ULITHO>")
        txtData.AppendLine(DataIndent & "<LLITHO>" & HashTableField(XMLLookupRockType, lLithoCode) & "</LLITHO>")
        txtData.AppendLine(DataIndent & "<UAC1>" & HashTableField(XMLLookupAccessory, acc(0)) & "</UAC1>")
        txtData.AppendLine(DataIndent & "<UAC2>" & HashTableField(XMLLookupAccessory, acc(1)) & "</UAC2>")
        txtData.AppendLine(DataIndent & "<UAC3>" & HashTableField(XMLLookupAccessory, acc(2)) & "</UAC3>")
        txtData.AppendLine(DataIndent & "<LAC1>" & HashTableField(XMLLookupAccessory, acc(3)) & "</LAC1>")
        txtData.AppendLine(DataIndent & "<LAC2>" & HashTableField(XMLLookupAccessory, acc(4)) & "</LAC2>")
        txtData.AppendLine(DataIndent & "<LAC3>" & HashTableField(XMLLookupAccessory, acc(5)) & "</LAC3>")

        txtData.AppendLine(DataIndent & "<UPERPOR>" & cnvPPER(uPERPOR) & "</UPERPOR>")
        txtData.AppendLine(DataIndent & "<LPERPOR>" & cnvPPER(lPERPOR) & "</LPERPOR>")
        txtData.AppendLine(DataIndent & "<UGRNSZ>" & cnvGRNSZ(ugrnsz) & "</UGRNSZ>")
        txtData.AppendLine(DataIndent & "<LGRNSZ>" & cnvGRNSZ(lgrnsz) & "</LGRNSZ>")

        txtData.AppendLine(DataIndent & "<OS>" & HashTableField(XMLLookupOilStain, OS) & "</OS>")
        txtData.AppendLine(DataIndent & "<POR>" & HashTableField(XMLLookupPorType, POR) & "</POR>")
        txtData.AppendLine(DataIndent & "<RND>" & HashTableField(XMLLookupRounding, Rnd) & "</RND>")
        txtData.AppendLine(DataIndent & "<SRT>" & HashTableField(XMLLookupSorting, Srt) & "</SRT>")
        txtData.AppendLine(DataIndent & "<SNDR>" & HashTableField(XMLLookupSneider, Sneid) & "</SNDR>")
        txtData.AppendLine(BaseIndent & "</LITHO_RECORD>")

    End Sub
    ''' <summary>
    ''' Matches regardless of case by upper-casing the argument, since the keys are stored in upper
    ''' case, so sandstone returns 3. Nothing or an unknown name returns empty text, so the element
    ''' is still written but left empty.
    ''' </summary>
    Private Function HashTableField(ByVal ht As Hashtable, ByVal arg As String) As String
        If arg Is Nothing Then Return ""
        If ht.ContainsKey(arg.ToUpper) Then
            Return ht(arg.ToUpper)
        End If
        Return ""
    End Function

End Module
