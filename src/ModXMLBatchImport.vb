' Converts every XML file under a folder tree into a binary project file saved beside it, with the
' XML's values merged into a copy of the template Batch.TGP. For each file, ParseXML loads a fresh
' DataSet and reads five required well parameters from the header table. It then loads the
' template, whose curves and tracks become module state, and fills them from the lithology, depth,
' text and numeric tables it finds before serializing the result to a .bin file. The order of
' calls matters: GetWellParameters must run before CreateBinProject, because LoadData sizes the
' template from the start, end and step values. CreateBinProject must run before the parsers,
' because it sets m_DataCurves, m_NumericTables, m_TGAS, m_Descriptions and m_GPheader. The lookup
' arrays that turn integer codes into names are filled once per batch by InitCodes, and a failure
' in one file is logged while the loop goes on to the next.
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary

Module ModXMLBatchImport

    Dim m_Data As New DataSet
    ''' <summary>
    ''' m_Header is set by ParseXML before GetWellParameters runs, and GetWellParameters reads the
    ''' header rows from this field rather than from a parameter.
    ''' </summary>
    Dim m_Header As DataTable
    Dim m_Well As DataTable
    Dim m_DepthData As DataTable
    Dim m_LithoText As DataTable
    Dim m_EngText As DataTable
    Dim m_ExtraText As DataTable
    Dim m_NumAttributes As DataTable
    Dim m_NumScales As DataTable
    Dim m_NumData As DataTable

    ''' <summary>
    ''' Maps a curve name to its template curve. CreateBinProject clears and refills it for each
    ''' file, and ParseXML looks for the three tables NAME_ATTR_DATA, NAME_SCALE_DATA and NAME_DATA
    ''' for each key.
    ''' </summary>
    Dim m_NumericTables As New Generic.Dictionary(Of String, clsDataCurve)
    ''' <summary>
    ''' Set by GetWellParameters from the header and read by LoadData when it prepares the template,
    ''' so they must be filled before CreateBinProject is called.
    ''' </summary>
    Dim m_StartDepth As Double
    Dim m_EndDepth As Double
    Dim m_Scale As Double
    Dim m_Units As String
    Dim m_StepSize As Double

    ''' <summary>
    ''' For a .TGP template, LoadData replaces this with a new empty clsGPXHeader, and ParseHeader
    ''' then adds every non-blank header field to it.
    ''' </summary>
    Dim m_GPheader As IControlLookUp
    ''' <summary>
    ''' The template's track tree, which is deserialized by LoadData, filled by the parsers and
    ''' serialized by SaveData.
    ''' </summary>
    Dim m_GPTracks As clsTrackObject
    Dim m_DataCurves() As clsDataCurve
    ''' <summary>
    ''' Set by CreateBinProject from tracks named TGAS and DESCRIPTIONS. If the template has no such
    ''' track, the field keeps whatever it held before.
    ''' </summary>
    Dim m_TGAS, m_Descriptions As clsTrackItem

    ''' <summary>
    ''' Table names that ReadXml produces from the XML. Numeric tables are named as a curve key plus
    ''' a suffix, so GAMMA needs GAMMA_ATTR_DATA, GAMMA_SCALE_DATA and GAMMA_DATA.
    ''' </summary>
    Const HEADER_DATA As String = "GP_Header_Data"
    Const WELL_DATA As String = "WELL_DATA"
    Const LITHOTEXT As String = "LITHOTEXT_DATA"
    Const ENGTEXT As String = "ENGTEXT_DATA"
    Const EXTRATEXT As String = "EXTRATEXT_DATA"
    Const ATTRIB_SUFFIX As String = "_ATTR_DATA"
    Const SCALE_SUFFIX As String = "_SCALE_DATA"
    Const DATA_SUFFIX As String = "_DATA"
    Const DEPTH_DATA As String = "DEPTH_DATA"

    ''' <summary>
    ''' Values of the GP_Header_Field column that GetWellParameters must find, all five of them,
    ''' before a file is imported.
    ''' </summary>
    Const WELL_START As String = "hdrWellStart"
    Const WELL_END As String = "hdrWellEnd"
    Const WELL_STEPSIZE As String = "hdrWellStepSize"
    Const WELL_SCALE As String = "hdrWellScale"
    Const WELL_UNIT As String = "hdrUnit"

    ''' <summary>
    ''' Arrays indexed by the integer codes in WELL_DATA. Index 0 is always the empty string, and a
    ''' slot that InitCodes never fills holds Nothing.
    ''' </summary>
    Dim LookupLitho() As String = New String(60) {}
    Dim LookupAccessories() As String = New String(130) {}
    Dim LookupOilStain() As String = New String(10) {}
    Dim LookupPorosityTypes() As String = New String(15) {}
    Dim LookupRoundness() As String = New String(10) {}
    Dim LookupSorting() As String = New String(5) {}

    ''' <summary>
    ''' Converts each XML file in StartDir and all its subfolders. A file that throws is logged and
    ''' skipped, so FileCount counts only the files that were saved.
    ''' </summary>
    Public Sub BatchImport(ByVal StartDir As String)

        Dim FileName As String
        Dim FileCount As Long

        FileCount = 0
        ' The lookup arrays are filled once, here, and shared by every file in the batch.
        InitCodes()

        For Each FileName In My.Computer.FileSystem.GetFiles(StartDir, FileIO.SearchOption.SearchAllSubDirectories, "*.xml")

            Console.WriteLine(FileName)

            Try
                ParseXML(FileName)

                FileCount = FileCount + 1
                Console.WriteLine("File#=" & FileCount.ToString)
            Catch ex As Exception
                ErrorReporting("File=" & My.Computer.FileSystem.GetName(FileName))
                ErrorReporting("Message=" & ex.Message)
                ErrorReporting(ex.StackTrace)
            End Try

        Next

    End Sub

    ''' <summary>
    ''' Adds five fixed keys. Dictionary.Add throws on a key that is already present, and
    ''' CreateBinProject clears this dictionary before refilling it from the template.
    ''' </summary>
    Private Sub InitTableNames()

        m_NumericTables.Add("ROP", New clsDataCurve)
        m_NumericTables.Add("GAS", New clsDataCurve)
        m_NumericTables.Add("GAS2", New clsDataCurve)
        m_NumericTables.Add("GAMMA", New clsDataCurve)
        m_NumericTables.Add("TVD", New clsDataCurve)

    End Sub

    Private Sub ParseXML(ByVal XMLFile As String)
        ' A new DataSet for each file, so ReadXml infers every table and column this file has
        ' rather than keeping to the schema of an earlier file.
        m_Data = New DataSet
        ' ReadXml infers one DataTable per repeated element name. This lets the checks below test
        ' which sections this particular file contains.
        m_Data.ReadXml(XMLFile)

        If m_Data.Tables.Contains(HEADER_DATA) Then
            m_Header = m_Data.Tables(HEADER_DATA)

            ' Must come before CreateBinProject, because LoadData reads m_StartDepth, m_EndDepth
            ' and m_StepSize when it prepares the template.
            Call GetWellParameters()

            If Not CreateBinProject() Then
                Throw New System.Exception("could not create from template")

            End If

            ' Runs after CreateBinProject, so the header fields go into the fresh header that
            ' LoadData creates rather than the one stored in the template.
            Call ParseHeader(m_Header)

        Else
            ' A file without header rows is reported as incomplete, as one missing a header field is.
            Throw New System.Exception("Header parameters incomplete")
        End If

        If m_Data.Tables.Contains(WELL_DATA) Then
            ' Picks the first template curve whose NullData is a clsLithoData. If the template has
            ' none, the WELL_DATA table is read but not imported.
            Dim Curve As clsDataCurve = FindDataCurve(Of clsLithoData)(m_DataCurves)
            m_Well = m_Data.Tables(WELL_DATA)

            If Curve IsNot Nothing Then
                Console.WriteLine("Parsing Lithology")
                Call ParseWELL_DATA(Curve, m_Well)
            End If
        End If

        If m_Data.Tables.Contains(DEPTH_DATA) Then
            m_DepthData = m_Data.Tables(DEPTH_DATA)
            Dim Curve As clsDataCurve = FindDataCurve(Of clsDepthData)(m_DataCurves)
            If Curve IsNot Nothing Then
                Console.WriteLine("Parsing depth")
                Call ParseDEPTH_DATA(Curve, m_DepthData)
            End If
        End If

        If m_Data.Tables.Contains(LITHOTEXT) Then
            m_LithoText = m_Data.Tables(LITHOTEXT)
            Console.WriteLine("Found litho text")
            ' Both ENGTEXT and EXTRATEXT rows are added to m_TGAS, so their text items accumulate
            ' in the same clsTextObject.
            Call ImportText(m_Descriptions, m_LithoText)
        End If

        If m_Data.Tables.Contains(ENGTEXT) Then
            m_EngText = m_Data.Tables(ENGTEXT)
            Console.WriteLine("Found Eng text")
            Call ImportText(m_TGAS, m_EngText)
        End If

        If m_Data.Tables.Contains(EXTRATEXT) Then
            m_ExtraText = m_Data.Tables(EXTRATEXT)
            Console.WriteLine("Found Extra Text")
            Call ImportText(m_TGAS, m_ExtraText)
        End If

        ' Only curves whose three tables are all present are filled. A curve that has only its
        ' _DATA table keeps its template values.
        For Each item As KeyValuePair(Of String, clsDataCurve) In m_NumericTables
            If m_Data.Tables.Contains(item.Key.Trim & ATTRIB_SUFFIX) And
                m_Data.Tables.Contains(item.Key.Trim & SCALE_SUFFIX) And
                m_Data.Tables.Contains(item.Key.Trim & DATA_SUFFIX) Then
                Console.WriteLine("Found table=" & item.Key)
                Call ParseNUMBERS(item.Key.ToString,
                                  item.Value,
                                  m_Data.Tables(item.Key.Trim & DATA_SUFFIX),
                                  m_Data.Tables(item.Key.Trim & ATTRIB_SUFFIX),
                                  m_Data.Tables(item.Key.Trim & SCALE_SUFFIX))


            End If
        Next

        Dim DestinationFile As String
        ' Only the extension changes, so D:\Logs\Well1.xml is saved as D:\Logs\Well1.bin in the
        ' same folder, named as File > Open lists GP files.
        DestinationFile = Path.ChangeExtension(XMLFile, ".bin")

        ' BinaryFormatter serializes the merged header and tracks. FileMode.Create overwrites any
        ' .bin left by an earlier run.
        Call SaveData(DestinationFile)

    End Sub
    ''' <summary>
    ''' Scans the header rows until it has counted five recognised fields and throws if the rows run
    ''' out first. A repeated field name is counted again, so the count can reach five before every
    ''' parameter has been seen.
    ''' </summary>
    Private Sub GetWellParameters()
        Dim DataFields As Integer
        Dim FieldName As String
        Dim FieldValue As String
        Dim Row As DataRow
        DataFields = 0

        For Each Row In m_Header.Rows
            ' CStr on a DBNull cell raises an error, which goes up to BatchImport and is logged
            ' against the file.
            FieldName = CStr(Row("GP_Header_Field"))

            FieldValue = CStr(Row("GP_Header_Value"))

            Select Case FieldName

                Case WELL_START
                    DataFields = DataFields + 1
                    ' Val reads the leading number and ignores what follows, so "1200.5ft" gives
                    ' 1200.5 and a non-numeric value gives 0.
                    m_StartDepth = Val(FieldValue)
                    Console.WriteLine("Start=" & m_StartDepth.ToString)

                Case WELL_END
                    DataFields = DataFields + 1
                    m_EndDepth = Val(FieldValue)
                    Console.WriteLine("End=" & m_EndDepth.ToString)

                Case WELL_SCALE
                    DataFields = DataFields + 1
                    m_Scale = Val(FieldValue)
                    Console.WriteLine("Scale=" & m_Scale.ToString)

                Case WELL_STEPSIZE
                    DataFields = DataFields + 1
                    m_StepSize = Val(FieldValue)
                    Console.WriteLine("Stepsize=" & m_StepSize.ToString)

                Case WELL_UNIT
                    DataFields = DataFields + 1
                    m_Units = FieldValue
                    Console.WriteLine("units=" & m_Units)

            End Select

            ' Stops at the first point where five matches have been counted, so later header rows
            ' are not looked at here. ParseHeader still reads all of them.
            If DataFields = 5 Then
                Exit Sub
            End If

        Next
        If DataFields < 5 Then
            Throw New System.Exception("Header parameters incomplete")
        End If

    End Sub

    ''' <summary>
    ''' These Valid functions only check that the expected columns exist. When one returns False,
    ''' its caller skips that whole table without raising an error.
    ''' </summary>
    Private Function ValidHeader(ByVal Header As DataTable) As Boolean
        Dim Col As DataColumnCollection = Header.Columns

        If Not Col.Contains("GP_Header_Field") Then Return False
        If Not Col.Contains("GP_Header_Value") Then Return False

        Return True

    End Function

    ''' <summary>
    ''' Root is the curve key, so for GAMMA the columns required are GAMMA_ATTR_FIELD and
    ''' GAMMA_ATTR_VALUE.
    ''' </summary>
    Private Function ValidAttributes(ByVal Attrib As DataTable, ByVal Root As String) As Boolean

        Dim Col As DataColumnCollection = Attrib.Columns

        If Not Col.Contains(Root & "_ATTR_FIELD") Then Return False
        If Not Col.Contains(Root & "_ATTR_VALUE") Then Return False

        Return True
    End Function
    Private Function ValidScales(ByVal Scales As DataTable, ByVal Root As String) As Boolean

        Dim Col As DataColumnCollection = Scales.Columns

        If Not Col.Contains(Root & "_STARTDEPTH") Then Return False
        If Not Col.Contains(Root & "_ENDDEPTH") Then Return False
        If Not Col.Contains(Root & "_SCALELOW") Then Return False
        If Not Col.Contains(Root & "_SCALEHIGH") Then Return False

        Return True
    End Function

    Private Function ValidNumbers(ByVal Data As DataTable, ByVal Root As String) As Boolean
        Dim Col As DataColumnCollection = Data.Columns

        If Not Col.Contains(Root & "_DEPTH") Then Return False
        If Not Col.Contains(Root & "_VALUE") Then Return False

        Return True
    End Function

    ''' <summary>
    ''' WELL_DATA is imported only if all 18 of these columns are present.
    ''' </summary>
    Private Function ValidWellData(ByVal Well As DataTable) As Boolean
        Dim Col As DataColumnCollection = Well.Columns

        If Not Col.Contains("Depth") Then Return False
        If Not Col.Contains("Up_lith_ID") Then Return False
        If Not Col.Contains("Lo_lith_ID") Then Return False

        If Not Col.Contains("Up_Ac1") Then Return False
        If Not Col.Contains("Up_Ac2") Then Return False
        If Not Col.Contains("Up_Ac3") Then Return False

        If Not Col.Contains("Lo_Ac1") Then Return False
        If Not Col.Contains("Lo_Ac2") Then Return False
        If Not Col.Contains("Lo_Ac3") Then Return False

        If Not Col.Contains("Sn_Index") Then Return False
        If Not Col.Contains("Up_Grn_Sz") Then Return False
        If Not Col.Contains("Lo_Grn_Sz") Then Return False
        If Not Col.Contains("Up_Prcnt_Por") Then Return False
        If Not Col.Contains("Lo_Prcnt_Por") Then Return False
        If Not Col.Contains("OS_ID") Then Return False
        If Not Col.Contains("Por_Type_ID") Then Return False
        If Not Col.Contains("RND_ID") Then Return False
        If Not Col.Contains("SRT_ID") Then Return False

        Return True

    End Function

    Private Function ValidDepthData(ByVal DepthDat As DataTable) As Boolean
        Dim Col As DataColumnCollection = DepthDat.Columns

        If Not Col.Contains("DEPTH_FIELD") Then Return False
        If Not Col.Contains("DEPTH_VALUE") Then Return False
        If Not Col.Contains("DEPTH_DEPTH") Then Return False

        Return True

    End Function

    ''' <summary>
    ''' Returns the first curve whose NullData is of type T, skipping empty slots, or Nothing if no
    ''' curve matches. The type of NullData decides which kind of data a curve holds.
    ''' </summary>
    Private Function FindDataCurve(Of T)(ByRef Curves() As clsDataCurve) As clsDataCurve
        For Each Curve As clsDataCurve In Curves
            If Curve Is Nothing Then Continue For
            If TypeOf Curve.NullData Is T Then Return Curve
        Next
        Return Nothing
    End Function

#Region "Lookup Tables for Lithology Data"

    ''' <summary>
    ''' Fills the six lookup arrays that ParseWELL_DATA indexes with the codes from each row.
    ''' </summary>
    Private Sub InitCodes()

        Call InitSorting()
        Call InitRoundness()
        Call InitPorosityTypes()
        Call InitOilStain()
        Call InitAccessories()
        Call InitRockTypes()


    End Sub

    Private Sub InitSorting()
        LookupSorting(0) = ""
        LookupSorting(1) = "Well"
        LookupSorting(2) = "Moderate"           '2 used to be "Mod"
        LookupSorting(3) = "Poor"             '3 used to be "Sud"

    End Sub

    Private Sub InitRoundness()
        LookupRoundness(0) = ""
        LookupRoundness(1) = "Angular"  '1 used to be "A"
        LookupRoundness(2) = "Subangular"   '2 used to be "SA"
        LookupRoundness(3) = "Rounded"    '3 used to be "R"
        LookupRoundness(4) = "Subrounded"   '4 used to be "SR"

    End Sub

    ''' <summary>
    ''' Only slots 0 to 9 are filled, so a porosity code from 10 to 15 yields Nothing, and a code of
    ''' 16 or more is outside the array.
    ''' </summary>
    Private Sub InitPorosityTypes()
        LookupPorosityTypes(0) = ""
        LookupPorosityTypes(1) = "x"   '1 used to be "X"
        LookupPorosityTypes(2) = "io"    '2 used to be "io"
        LookupPorosityTypes(3) = "v"    '3 used to be "v"
        LookupPorosityTypes(4) = "p"    '4 used to be "P"
        LookupPorosityTypes(5) = "m"   '5 used to be "M"
        LookupPorosityTypes(6) = "o"   '6 used to be "O"
        LookupPorosityTypes(7) = "f"   '7 used to be "F"
        LookupPorosityTypes(8) = "e"   '8 used to be "E"
        LookupPorosityTypes(9) = "fn"   '17 used to be "FN"

    End Sub

    Private Sub InitOilStain()
        LookupOilStain(0) = ""
        LookupOilStain(1) = "dead"   '1 used to be "Dead"
        LookupOilStain(2) = "ques"    '2 used to be "Ques"
        LookupOilStain(3) = "spot"    '3 used to be "Spot"
        LookupOilStain(4) = "live"     '4 used to be "Live

    End Sub

    ''' <summary>
    ''' Slots 37 to 50, 60, 65 to 100 and 128 to 130 are not filled, so those codes yield Nothing.
    ''' </summary>
    Private Sub InitAccessories()
        'Note that Lookup(0) is the null string 
        'Lookup(1) is 1000-1999
        'Lookup(2) is coded 2000-2999, etc 
        ' codes under 30 are 10000-19999 and indicate color change 
        LookupAccessories(0) = ""
        LookupAccessories(1) = "anhy"   '1 used to be "Anhy"
        LookupAccessories(2) = "argillite"   '2 used to be "Argillite"
        LookupAccessories(3) = "arg"  '3 used to be ""
        LookupAccessories(4) = "bent"     '4 used to be "Bent"
        LookupAccessories(5) = "CemBitSub"  '5 used to be "Cem"
        LookupAccessories(6) = "brecc"  '6 used to be "Brecc"
        LookupAccessories(7) = "calc"  '7 used to be "Calc"
        LookupAccessories(8) = "carb"  '8 used to be "Carb"
        LookupAccessories(9) = "chertDK"   '9 used to be "Chert"
        LookupAccessories(10) = "chertLT" '10 used to be "LtChert"
        LookupAccessories(11) = "chertTP" '11 used to be "TPChert"
        LookupAccessories(12) = "dol"  '12 used to be "Dol"
        LookupAccessories(13) = "feld"  '13 used to be  "Feld"
        LookupAccessories(14) = "ferrpell"   '14 used to be "Ferr Pel"
        LookupAccessories(15) = "ferr" '15 used to be  "Ferr")
        LookupAccessories(16) = "glau"  '16 used to be "Glau"
        LookupAccessories(17) = "gypsum"  '17 used to be "Gypsum"
        LookupAccessories(18) = "hvymin" '18 used to be "HeavyMin"
        LookupAccessories(19) = "kao"  '19 used to be "Kao"
        LookupAccessories(20) = "minxl"   '20 used to be "MinXl"
        LookupAccessories(21) = "nodules"  '21 used to be "Nod"
        LookupAccessories(22) = "phos"   '22 used to be "Phos"
        LookupAccessories(23) = "pyr"    '23 used to be  "Pyr")
        LookupAccessories(24) = "salt"  '24 used to be "Salt"
        LookupAccessories(25) = "sdygrns"  '25 used to be "SdyGrns"
        LookupAccessories(26) = "sdy"   '26 used to be ""
        LookupAccessories(27) = "shllam"  '27 used to be "Shllam"
        LookupAccessories(28) = "sil"   '28 used to be "Sil"
        LookupAccessories(29) = "slty" '99 used to be "Slty")
        LookupAccessories(30) = "tuff"  '30 used to be "Tuff"
        LookupAccessories(31) = "pbls"  '31 used to be "Pbls"
        LookupAccessories(32) = "coal"  '96 used to be "Coal"
        LookupAccessories(33) = "sid"   '33 used to be "Sider"
        LookupAccessories(34) = "mica"  '94 used to be "Mica"
        LookupAccessories(35) = "chttrpdk"  '68 used to be "ChtTrPDk"
        LookupAccessories(36) = "qtz"   '97 used to be "Quartz"

        LookupAccessories(51) = "anhys"     '51 from old "Anhy"
        LookupAccessories(52) = "dols"   '52 from old "Dol"
        LookupAccessories(53) = "gyps"   '53 from old "Gyp"
        LookupAccessories(54) = "lss" '54 from old "Lst"
        LookupAccessories(55) = "cmrls"     '55 from old "Cmrlst"
        LookupAccessories(56) = "dmrls"     '56 from old "Dmrlst"
        LookupAccessories(57) = "slts"   '57 from old "Sltst"
        LookupAccessories(58) = "sdys"   '58 from old "Sdyst"
        LookupAccessories(59) = "sids"    '59 from old "Sidst"

        LookupAccessories(61) = "earthy"  '61 New from another software
        LookupAccessories(62) = "chalky"   '62 New from another software
        LookupAccessories(63) = "lithograph."  '63 New from another software
        LookupAccessories(64) = "crypto"  '64 New from another software

        ' ORGANIC ACCESSORIES 2000-2999 
        LookupAccessories(101) = "amph" '101 used to be  "Amph"
        LookupAccessories(102) = "belm"   '102 used to be "Bel
        LookupAccessories(103) = "biocl"  '103 used to be "Biocl"
        LookupAccessories(104) = "brac"   '104 used to be "Brac"
        LookupAccessories(105) = "bryoz"   '105 used to be  "Bryoz")
        LookupAccessories(106) = "coral"    '106 used to be  "Coral"
        LookupAccessories(107) = "crin"    '107 used to be  "Crin"
        LookupAccessories(108) = "echin"   '108 used to be  "Echin"
        LookupAccessories(109) = "fsrem"   '109 used to be  "Fsrem"
        LookupAccessories(110) = "pellets"   ' 110 used to be "Pellets"
        LookupAccessories(111) = "fos"     '16 used tp be "Fos" 
        LookupAccessories(112) = "gast"   '112 used tp be "Gast"
        LookupAccessories(113) = "intcl"  '113 used to be "Intcl"
        LookupAccessories(114) = "ool"  '114 used to be  "Oolite"
        LookupAccessories(115) = "ootoid"   '37 used to be "Ootoid"
        LookupAccessories(116) = "ostr"  '116 used to be "Ostr"
        LookupAccessories(117) = "plcy" '117 used to be "Plcy"
        LookupAccessories(118) = "pel"     ' 118 used to be "Pel"
        LookupAccessories(119) = "pis" ' 119 used to be "Pis"
        LookupAccessories(120) = "plrem" '43 used to be "Plrem"
        LookupAccessories(121) = "scaph"  ' 121 used to be "Scaph"
        LookupAccessories(122) = "skelet"  ' 122 used to be "Skelet"
        LookupAccessories(123) = "strom"  '123 used to be "Strom"
        LookupAccessories(124) = "ceph"   '145 used to be "Ceph"
        LookupAccessories(125) = "n.desc"    '93 used to be "N.Desc"
        LookupAccessories(126) = "lamin"     ' 126 used to be "Lamin"
        LookupAccessories(127) = "plspores"  ' 127 used to be "Plspores"

    End Sub

    ''' <summary>
    ''' Several codes share one name: 34, 37 and 44 all give "NoSample", 25 and 48 give "Salt", 9
    ''' and 39 give "ShaleColored", and 11 and 41 give "ClaystoneColored". Slots 49 to 60 stay
    ''' Nothing.
    ''' </summary>
    Private Sub InitRockTypes()
        LookupLitho(0) = ""
        LookupLitho(1) = "Breccia"  '1 used to be "Breccia")
        LookupLitho(2) = "Conglomerate" '2 used to be "Conglomerate")
        LookupLitho(3) = "Sandstone"    '3 used to be   "Sandstone"
        LookupLitho(4) = "Siltstone"    '4 used to be "Siltstone"
        LookupLitho(5) = "ShaleMedium"  '5 used to be "ShaleMed")
        LookupLitho(6) = "ShaleBlack"   '6 used to be "ShaleBlack"
        LookupLitho(7) = "ShaleLight"   '7 used to be "ShaleWhite"
        LookupLitho(8) = "ShaleDark"    '8 used to be "ShaleDark")
        LookupLitho(9) = "ShaleColored" '9 NEW
        LookupLitho(10) = "ClaystoneGrey"  '10 used to be  "ClaystoneGrey"
        LookupLitho(11) = "ClaystoneColored"   '11 NEW
        LookupLitho(12) = "Bentonite"      '12 used to be "Bentonite"
        LookupLitho(13) = "ChertLight"   '13 used to be "ChertLight"
        LookupLitho(14) = "ChertDark"      '14 used to be "ChertDark"
        LookupLitho(15) = "MarlstoneCalcareous"   '15 used to be "CalcMarlstone"
        LookupLitho(16) = "MarlstoneDolomitic"     '16 used to be "DolMarlstone"
        LookupLitho(17) = "LimestoneMud."    '17 used to be   "MudLimestone")
        LookupLitho(18) = "LimestoneGrain."   '18 used to be   "GrainLimestone")
        LookupLitho(19) = "DolomitePrimary"      '19 used to be   "PrimaryDolomite"
        LookupLitho(20) = "DolomiteSecondary"     '20 used to be    "SecondaryDolomite"
        LookupLitho(21) = "Siderite"      '21 used to be   "Siderite")
        LookupLitho(22) = "AnhydritePrimary"    '22 used to be   "PrimaryAnhyrite"  
        LookupLitho(23) = "AnhydriteSecondary"  '23 used to be   "SeconaryAnhydrite"
        LookupLitho(24) = "Gypsum"    '24 used to be  "Gypsum"
        LookupLitho(25) = "Salt"    '25 used to be   "Salt"
        LookupLitho(26) = "Coal"    '26 used to be  "Coal"
        LookupLitho(27) = "CoalIbd."        '27 used to be "Coal*"
        LookupLitho(28) = "IgneousBasic"       '28 used to be   "IgneousBasic"
        LookupLitho(29) = "IgneousAcidic"       '29 used to be   "IgneousAcidic"
        LookupLitho(30) = "Tuff"         '30 used to be    "Tuff"
        LookupLitho(31) = "WeldedTuff"      '31 used to be   "WeldedTuff"
        LookupLitho(32) = "Metamorphic"     '32 used to be  "Metamorphic")
        LookupLitho(33) = "Karst"      '33 used to be   "Karst")
        LookupLitho(34) = "NoSample"    '34 used to be  "NoSample")
        LookupLitho(35) = "NotInterpretable"        '35 used to be   "NotInterpretable")
        LookupLitho(36) = "Questionable"      ' 36 used to be   "*Questionable")
        LookupLitho(37) = "NoSample"   '37 not same as 34
        LookupLitho(38) = "Unconformity"     '38 used to be   "Unconformity")
        LookupLitho(39) = "ShaleColored"     '39 used to be   "ShaleGreen")
        LookupLitho(40) = "ShaleBrown"       ' 40 used to be "ShaleBrown")
        LookupLitho(41) = "ClaystoneColored"    '41 used to be  "ClaystoneGreen")
        LookupLitho(42) = "ClaystoneBrown"      '42 used to be   "ClaystoneBrown")
        LookupLitho(43) = "ShaleRed"         '43 used to be   "ShaleRed"
        LookupLitho(44) = "NoSample"    '144 OLD BACKUP
        LookupLitho(45) = "Sylvite"     '45 used to be   "Sylvite")
        LookupLitho(46) = "Carnallite"    '46 used to be  "Carnallite")
        LookupLitho(47) = "Halite"     '47 used to be  "Halite")
        LookupLitho(48) = "Salt"     '147 used to be "Salt")
    End Sub

#End Region


#Region "Really old binary conversion"
    ''' <summary>
    ''' Copies every header row into m_GPheader, trimming both the field name and its value. If
    ''' either of the two columns is missing, the method adds nothing.
    ''' </summary>
    Private Sub ParseHeader(ByRef hdrData As DataTable)

        Dim RowCount As Integer
        Dim GP_Field As String
        Dim GP_Value As String

        Dim Row As DataRow

        Dim MaxIndex As Integer = hdrData.Rows.Count - 1
        RowCount = 0

        If Not ValidHeader(hdrData) Then
            Exit Sub
        End If


        Do While RowCount <= MaxIndex

            Row = hdrData.Rows(RowCount)
            RowCount = RowCount + 1

            GP_Field = Row.Item("GP_Header_Field").ToString
            GP_Value = Row("GP_Header_Value").ToString

            ' Rows with a blank field name are skipped. Rows with a blank value are still added,
            ' with an empty string.
            If Not GP_Field.Trim = "" Then
                m_GPheader.Add(GP_Field.Trim, GP_Value.Trim)
            End If

        Loop

    End Sub


    ''' <summary>
    ''' Fills the lithology items of the template curve. Each row's integer codes are turned into
    ''' names through the lookup arrays, and its numeric fields are stored as bytes.
    ''' </summary>
    Private Sub ParseWELL_DATA(ByRef WellCurve As clsDataCurve, ByRef WellTable As DataTable)
        Dim RowCount As Integer = 0

        Dim WellRow As DataRow
        Dim Depth As Double
        Dim LI As clsLithoData

        Dim MaxIndex As Integer = WellTable.Rows.Count - 1

        If Not ValidWellData(WellTable) Then Exit Sub

        Do While RowCount <= MaxIndex
            WellRow = WellTable.Rows(RowCount)
            RowCount = RowCount + 1

            ' A depth that is missing or not numeric becomes -999.25, and that depth is then
            ' passed to ContainsDepth like any other.
            Depth = ParseDepth(WellRow("Depth").ToString)

            ' Rows are applied only at depths the template curve already holds. A row at any other
            ' depth is dropped.
            If WellCurve.ContainsDepth(Depth) Then

                LI = CType(WellCurve.Item(Depth), clsLithoData)

                With LI
                    ' ParseField turns a blank or non-numeric code into 0, which gives "". A code
                    ' past the end of an array, such as 61 for LookupLitho, throws, and the whole
                    ' file fails.
                    .Item("ULitho") = LookupLitho(ParseField(WellRow("Up_lith_ID").ToString))
                    .Item("LLitho") = LookupLitho(ParseField(WellRow("Lo_lith_ID").ToString))
                    .Item("Uac1") = LookupAccessories(ParseField(WellRow("Up_Ac1").ToString))
                    .Item("Uac2") = LookupAccessories(ParseField(WellRow("Up_Ac2").ToString))
                    .Item("Uac3") = LookupAccessories(ParseField(WellRow("Up_Ac3").ToString))
                    .Item("Lac1") = LookupAccessories(ParseField(WellRow("Lo_Ac1").ToString))
                    .Item("Lac2") = LookupAccessories(ParseField(WellRow("Lo_Ac2").ToString))
                    .Item("Lac3") = LookupAccessories(ParseField(WellRow("Lo_Ac3").ToString))
                    ' The Sn_Index value is stored as trimmed text, without a lookup.
                    .Item("Sneider") = WellRow("Sn_Index").ToString.Trim
                    ' CByte accepts 0 to 255. A value such as 300 or -1 raises an overflow, and
                    ' the whole file fails.
                    .Item("Ugrnsz") = CByte(ParseField(WellRow("Up_Grn_Sz").ToString))
                    .Item("Lgrnsz") = CByte(ParseField(WellRow("Lo_Grn_Sz").ToString))
                    .Item("UPerPor") = CByte(ParseField(WellRow("Up_Prcnt_Por").ToString))
                    .Item("LPerPor") = CByte(ParseField(WellRow("Lo_Prcnt_Por").ToString))
                    .Item("OS") = LookupOilStain(ParseField(WellRow("OS_ID").ToString))
                    .Item("POR") = LookupPorosityTypes(ParseField(WellRow("Por_Type_ID").ToString))
                    .Item("Round") = LookupRoundness(ParseField(WellRow("RND_ID").ToString))
                    .Item("Sort") = LookupSorting(ParseField(WellRow("SRT_ID").ToString))

                End With
            End If

        Loop

    End Sub

    ''' <summary>
    ''' Each row sets one field of the depth item at its depth. The DEPTH_FIELD column names which
    ''' field the row sets.
    ''' </summary>
    Private Sub ParseDEPTH_DATA(ByRef DepthCurve As clsDataCurve, ByRef DepthTable As DataTable)
        Dim RowCount As Integer

        Dim DepthRow As DataRow
        Dim Depth As Double
        Dim DI As clsDepthData
        Dim Field As String
        Dim Value As String

        Dim MaxIndex As Integer = DepthTable.Rows.Count - 1
        RowCount = 0

        If Not ValidDepthData(DepthTable) Then
            Exit Sub
        End If


        Do While RowCount <= MaxIndex

            DepthRow = DepthTable.Rows(RowCount)
            RowCount = RowCount + 1

            Depth = ParseDepth(DepthRow("DEPTH_DEPTH").ToString)

            If DepthCurve.ContainsDepth(Depth) Then

                DI = CType(DepthCurve.Item(Depth), clsDepthData)
                Field = DepthRow("DEPTH_FIELD").ToString.Trim
                Value = DepthRow("DEPTH_VALUE").ToString.Trim

                ' Field names are matched exactly after trimming. Any name other than RSTAT, LSTAT
                ' or FRM is ignored.
                Select Case Field
                    Case "RSTAT"
                        DI.Item("Depth_RS") = Value
                    Case "LSTAT"
                        DI.Item("Depth_LS") = Value
                    Case "FRM"
                        ' The FRM value gets a prefix, so a value of "12" is stored as "FRM12".
                        DI.Item("Depth_FRM") = "FRM" & Value.Trim
                End Select
            End If

        Loop

    End Sub

    ''' <summary>
    ''' Fills one numeric curve from three tables: values by depth from Data, scale ranges from
    ''' ScaleTable and display settings from AttributeTable. Each of these parts runs only if its
    ''' table has the columns named after RootName.
    ''' </summary>
    Private Sub ParseNUMBERS(ByVal RootName As String, ByRef NumberedCurve As clsDataCurve, ByRef Data As DataTable, ByRef AttributeTable As DataTable, ByRef ScaleTable As DataTable)
        Dim RowCount As Integer = 0

        Dim DataRw, AttributeRW, ScalesRW As DataRow

        Dim Depth, Value As Double
        Dim Field As String
        Dim Value1 As String

        Dim SI As clsScaleItem

        Dim LowScale, HighScale, FromDepth, ToDepth As Double


        If Data IsNot Nothing Then
            RowCount = 0
            'the next section take care of any number details
            Dim MaxIndex As Integer = Data.Rows.Count - 1

            'now do the data
            If ValidNumbers(Data, RootName) Then
                Do While RowCount <= MaxIndex

                    DataRw = Data.Rows(RowCount)

                    RowCount = RowCount + 1

                    Depth = ParseDepth(DataRw(RootName & "_DEPTH").ToString)
                    Value = ParseValue(DataRw(RootName & "_VALUE").ToString)

                    ' A value is stored only where the curve already has that depth, so XML depths
                    ' that are off the template's depth grid are dropped.
                    If NumberedCurve.ContainsDepth(Depth) Then
                        NumberedCurve.Item(Depth) = Value
                    End If
                Loop

            End If

            'now do the scales
            If ScaleTable IsNot Nothing Then
                MaxIndex = ScaleTable.Rows.Count - 1
                RowCount = 0

                ' The template's scales are removed whenever the XML supplies any scale rows, so
                ' the XML replaces the template's scales rather than adding to them.
                If ScaleTable.Rows.Count > 0 Then
                    With NumberedCurve.Scales
                        .Clear()
                    End With

                End If
                If ValidScales(ScaleTable, RootName) Then
                    Do While RowCount <= MaxIndex

                        ScalesRW = ScaleTable.Rows(RowCount)

                        RowCount = RowCount + 1
                        FromDepth = ParseDepth(ScalesRW(RootName & "_STARTDEPTH").ToString)
                        ToDepth = ParseDepth(ScalesRW(RootName & "_ENDDEPTH").ToString)
                        ' ParseValue gives -999.25 for a blank or non-numeric scale bound, and
                        ' that number is stored as the bound.
                        LowScale = ParseValue(ScalesRW(RootName & "_SCALELOW").ToString)
                        HighScale = ParseValue(ScalesRW(RootName & "_SCALEHIGH").ToString)

                        SI = New clsScaleItem

                        With SI
                            .FromDepth = FromDepth
                            .ToDepth = ToDepth
                            .ScaleLow = LowScale
                            .ScaleHigh = HighScale

                        End With

                        NumberedCurve.Scales.Add("1", SI)

                    Loop
                End If


            End If

            'now do the Attributes
            If AttributeTable IsNot Nothing Then
                MaxIndex = AttributeTable.Rows.Count - 1
                RowCount = 0

                If ValidAttributes(AttributeTable, RootName) Then
                    Do While RowCount <= MaxIndex

                        AttributeRW = AttributeTable.Rows(RowCount)

                        RowCount = RowCount + 1
                        Field = AttributeRW(RootName & "_ATTR_FIELD").ToString.Trim
                        Value1 = AttributeRW(RootName & "_ATTR_VALUE").ToString.Trim

                        ' Attribute names are matched exactly after trimming. Names not listed
                        ' here leave the template's value unchanged.
                        Select Case Field
                            Case "Color"
                                NumberedCurve.CurveAttributes.Item(Field) = SetColor(Value1)


                            Case "Label", "Unit"
                                NumberedCurve.CurveAttributes.Item(Field) = Value1

                            ' Maps codes to frequencies: "0" gives 1, "1" gives 2, "2" gives 5 and
                            ' "3" gives 10. Anything else, such as "4" or a blank, gives 1.
                            Case "PlotFreq"
                                Select Case Value1
                                    Case "0"
                                        NumberedCurve.CurveAttributes.Item(Field) = 1
                                    Case "1"
                                        NumberedCurve.CurveAttributes.Item(Field) = 2
                                    Case "2"
                                        NumberedCurve.CurveAttributes.Item(Field) = 5
                                    Case "3"
                                        NumberedCurve.CurveAttributes.Item(Field) = 10
                                    Case Else

                                        NumberedCurve.CurveAttributes.Item(Field) = 1
                                End Select

                            ' Val turns text into a number, so "2" gives 2 and a non-numeric value
                            ' gives 0.
                            Case "HatchStyle", "LineStyle", "LineWidth", "PlotWhich"
                                NumberedCurve.CurveAttributes.Item(Field) = Val(Value1.Trim)

                            ' UCase makes the test ignore case, so "true" gives 1 and "False"
                            ' gives 2. Any other text gives 1.
                            Case "PlotType"
                                Select Case UCase(Value1)
                                    Case "TRUE"
                                        NumberedCurve.CurveAttributes.Item(Field) = 1
                                    Case "FALSE"
                                        NumberedCurve.CurveAttributes.Item(Field) = 2
                                    Case Else

                                        NumberedCurve.CurveAttributes.Item(Field) = 1

                                End Select

                            ' "TRUE", "1" and "-1" count as True. Every other value, including
                            ' "yes" or a blank, is stored as False.
                            Case "PlotAnnotation", "PlotThisCurve", "Scaling", "Wrap"
                                Select Case UCase(Value1)
                                    Case "TRUE", "1", "-1"
                                        NumberedCurve.CurveAttributes.Item(Field) = True
                                    Case "FALSE", "0"
                                        NumberedCurve.CurveAttributes.Item(Field) = False

                                    Case Else
                                        NumberedCurve.CurveAttributes.Item(Field) = False

                                End Select


                        End Select
                    Loop
                End If
            End If
        End If

    End Sub
#End Region

    ''' <summary>
    ''' In Visual Basic an empty string equals Nothing, so "" also returns 0. IsNumeric accepts
    ''' "3.5", which is read as a Double and rounded to a whole number.
    ''' </summary>
    Private Function ParseField(ByVal arg As String) As Integer
        If arg = Nothing Then
            Return 0
        Else
            If IsNumeric(arg) Then
                ' CInt rounds halves to even, so "2.5" gives 2 and "3.5" gives 4.
                Return CInt(CDbl(arg))
            Else
                Return 0
            End If
        End If
    End Function

    ''' <summary>
    ''' A blank or non-numeric depth gives -999.25, which callers then look up with ContainsDepth
    ''' like any real depth.
    ''' </summary>
    Private Function ParseDepth(ByVal arg As String) As Double
        If arg = Nothing Then
            Return -999.25
        Else
            If IsNumeric(arg) Then
                Return Double.Parse(arg)
            Else
                Return -999.25
            End If
        End If
    End Function

    Private Function ParseValue(ByVal arg As String) As Double
        If arg = Nothing Then
            Return -999.25
        Else
            If IsNumeric(arg) Then
                Return Double.Parse(arg)
            Else
                Return -999.25
            End If
        End If
    End Function
    ''' <summary>
    ''' Builds one clsTextItem for each usable row and appends it to the track's clsTextObject. A
    ''' hidden Label sized to the track width is used to work out each item's width and height.
    ''' </summary>
    Private Sub ImportText(ByRef LithoTrack As clsTrackItem, ByRef LithoTextData As DataTable)

        Dim TextIndex, TextCount As Integer
        Dim NextDepth, CurrentDepth As Double
        Dim CurrentRow As DataRow
        Dim ExtraText As String
        Dim IsBold, IsItalic, IsUnderline As Boolean
        Dim LowInterval, HighInterval As Double
        Dim HasBold, HasItalic, HasUnderline, HasDepth, HasFontSize, HasJustify, HasText, HasColor, HasStart, HasEnd As Boolean
        Dim Justification, FullText As String
        Dim FS As FontStyle
        ' Width is read as a number. Multiplied by 96, a width of 2.5 gives 240, which is the
        ' label's size limit for a fixed-width track.
        Dim TextBoxWidth As Double = CDbl(LithoTrack.Item("Width"))

        TextIndex = 0
        Dim Temp As New Label
        Dim PrevFont As Font = Nothing
        FS = FontStyle.Regular



        Dim objText As clsTextObject

        ' Reuses the track's existing text object, so items from several text tables added to the
        ' same track accumulate in it.
        If LithoTrack.Item("objText") IsNot Nothing Then
            objText = CType(LithoTrack.Item("objText"), clsTextObject)
        Else
            objText = New clsTextObject
            LithoTrack.Item("objText") = objText
        End If

        Dim MaxHeight, MaxWidth, MinHeight, MinWidth As Integer
        ' With Width 2.5, a fixed-width track gives a label exactly 240 wide. Otherwise the label
        ' can range from 60 to 192 wide. Its height can range from 24 to 240 in both cases.
        If LithoTrack.FixedTextBoxWidth Then
            MaxWidth = CInt((TextBoxWidth * 96))

            MaxHeight = 240
            MinWidth = CInt(TextBoxWidth * 96)
            MinHeight = 24

        Else
            MaxWidth = CInt((TextBoxWidth * 96) * 0.8)

            MaxHeight = 240
            MinWidth = CInt((TextBoxWidth * 96) * 0.25)
            MinHeight = 24
        End If

        Temp.BorderStyle = BorderStyle.FixedSingle
        Temp.AutoSize = True
        Temp.MaximumSize = New System.Drawing.Size(MaxWidth, MaxHeight)

        Temp.MinimumSize = New System.Drawing.Size(MinWidth, MinHeight)

        TextCount = LithoTextData.Rows.Count - 1
        TextIndex = 0
        ' Column presence is checked once per table, so a table may leave out any of these
        ' columns. A missing DEPTH or TEXT column means that no row is imported.
        HasBold = LithoTextData.Columns.Contains("BOLD")
        HasItalic = LithoTextData.Columns.Contains("ITALIC")
        HasUnderline = LithoTextData.Columns.Contains("UNDERLINE")
        HasStart = LithoTextData.Columns.Contains("STARTINTERVAL")
        HasEnd = LithoTextData.Columns.Contains("ENDINTERVAL")
        HasDepth = LithoTextData.Columns.Contains("DEPTH")
        HasFontSize = LithoTextData.Columns.Contains("FONTSIZE")
        HasJustify = LithoTextData.Columns.Contains("JUSTIFY")
        HasText = LithoTextData.Columns.Contains("TEXT")
        HasColor = LithoTextData.Columns.Contains("COLOR")

        Do While TextIndex <= TextCount

            CurrentRow = LithoTextData.Rows(TextIndex)
            TextIndex = TextIndex + 1

            If HasDepth Then
                CurrentDepth = ParseDepth(CurrentRow("DEPTH").ToString)

            Else
                CurrentDepth = -9999

            End If

            ' Only depths strictly between 0 and 9999 are used, so the -999.25 and -9999 fallbacks
            ' skip the row.
            If (CurrentDepth > 0 And CurrentDepth < 9999) And HasText Then

                If HasFontSize Then
                    NextDepth = ParseValue(CurrentRow("FONTSIZE").ToString)
                    ' NextDepth holds the font size here. A size from 6.5 to 7.1 becomes 8, 7.5 to
                    ' 8.5 becomes 10, 10 to 12 becomes 12 and 13 to 15 becomes 14, and any other
                    ' size, such as 9, becomes 10.
                    Select Case NextDepth

                        Case 6.5 To 7.1
                            NextDepth = 8
                        Case 7.5 To 8.5
                            NextDepth = 10

                        Case 10 To 12
                            NextDepth = 12

                        Case 13 To 15
                            NextDepth = 14


                        Case Else
                            NextDepth = 10


                    End Select
                Else
                    NextDepth = 10


                End If

                If LithoTrack.FixedTextBoxWidth Then
                    If HasStart Then
                        HighInterval = ParseValue(CurrentRow("STARTINTERVAL").ToString)
                    Else
                        HighInterval = -9999

                    End If
                    If HasEnd Then
                        LowInterval = ParseValue(CurrentRow("ENDINTERVAL").ToString)
                    Else
                        LowInterval = -9999
                    End If

                    If HighInterval > 0 Or LowInterval > 0 Then
                        ' With a start of 1200 and an end of 1210.5, ExtraText becomes
                        ' "[1200.0-1210.5]". If only one bound is present, the other prints as
                        ' -9999.0.
                        ExtraText = "[" & Format(HighInterval, "####0.0") & "-" & Format(LowInterval, "####0.0") & "]"
                    Else
                        ExtraText = ""
                    End If

                    Justification = "LEFT"
                Else
                    ' The value is compared exactly below, so only "RIGHT" right-aligns the text,
                    ' and "right" or "CENTER" is aligned left.
                    If HasJustify Then

                        Justification = CurrentRow("JUSTIFY").ToString
                    Else
                        Justification = "LEFT"
                    End If
                    ExtraText = ""
                End If
                FS = FontStyle.Regular
                IsBold = False
                IsItalic = False
                IsUnderline = False

                If HasBold Then
                    SetFontStyle(CurrentRow("BOLD"), FontStyle.Bold, IsBold, FS)
                End If

                If HasItalic Then
                    SetFontStyle(CurrentRow("ITALIC"), FontStyle.Italic, IsItalic, FS)
                End If

                If HasUnderline Then
                    SetFontStyle(CurrentRow("UNDERLINE"), FontStyle.Underline, IsUnderline, FS)
                End If

                If Not HasText Then
                    FullText = ""
                Else

                    ' The two-character sequence backslash-n in the XML text becomes a real line
                    ' break.
                    FullText = CurrentRow("TEXT").ToString.Replace("\n", vbCrLf)
                End If

                If FS = FontStyle.Regular Then
                    Temp.Font = New Font("Arial", CSng(NextDepth), FontStyle.Regular)
                Else
                    Temp.Font = New Font("Arial", CSng(NextDepth), FS)
                End If
                ' The label's previous font is disposed only after a new one has replaced it, and
                ' the last font is disposed after the loop.
                If PrevFont IsNot Nothing Then PrevFont.Dispose()
                PrevFont = Temp.Font
                Temp.Text = ExtraText & " " & FullText
                Temp.Update()
                Temp.Refresh()

                ' Fixed-width tracks keep the full width. Otherwise the label takes its preferred
                ' width, which stays within the limits set above.
                If LithoTrack.FixedTextBoxWidth Then
                    Temp.Width = MaxWidth
                Else
                    Temp.Width = Temp.PreferredWidth
                End If

                ' The height passed on is the one WrappedTextHeight returns for the label's
                ' current text, font and width.
                Temp.Height = WrappedTextHeight(Temp)


                Dim xText As New clsTextItem

                xText.Item("Bold") = IsBold
                xText.Item("Italic") = IsItalic
                xText.Item("Underline") = IsUnderline
                xText.Item("Color") = Color.Black
                If HasColor Then
                    xText.Item("Color") = SetColor(CurrentRow("COLOR"))
                End If

                xText.Item("Depth") = CurrentDepth

                ' The item gets its own new Font, separate from the label's, so disposing the
                ' label's fonts does not affect the stored item.
                If FS <> FontStyle.Regular Then xText.Item("Font") = New Font("Arial", CSng(NextDepth), FS) Else xText.Item("Font") = New Font("Arial", CSng(NextDepth), FontStyle.Regular)

                xText.Item("Height") = Temp.Height
                xText.Item("Width") = Temp.Width

                xText.Item("Interval") = ExtraText


                Select Case Justification
                    Case "LEFT"
                        xText.Item("Justify") = HorizontalAlignment.Left
                    Case "RIGHT"
                        xText.Item("Justify") = HorizontalAlignment.Right
                    Case Else
                        xText.Item("Justify") = HorizontalAlignment.Left

                End Select

                ' In a free-width track, the item is indented by a tenth of the track width. A
                ' width of 2.5 gives 0.25.
                If LithoTrack.FixedTextBoxWidth Then
                    xText.Item("Left") = 0
                Else
                    xText.Item("Left") = (0.1 * TextBoxWidth)

                End If

                xText.Item("Text") = FullText

                ' Rows whose text is blank are measured but never added.
                If FullText.Trim <> "" Then
                    objText.Add(xText)
                End If
            End If

        Loop

        Temp.Dispose()
        If PrevFont IsNot Nothing Then PrevFont.Dispose()

    End Sub

    ''' <summary>
    ''' Sets Value to True only when Field trims to "TRUE", ignoring case. It then adds SetStyle to
    ''' TotalStyle, so bold and italic together give Bold Or Italic. A DBNull cell gives an empty
    ''' string and therefore False.
    ''' </summary>
    Private Sub SetFontStyle(ByVal Field As Object, ByVal SetStyle As FontStyle, ByRef Value As Boolean, ByRef TotalStyle As FontStyle)

        If Field Is Nothing Then
            Value = False
        Else
            Value = (Field.ToString.ToUpper.Trim = "TRUE")

            If Value Then
                If TotalStyle = FontStyle.Regular Then
                    TotalStyle = SetStyle
                Else
                    TotalStyle = TotalStyle Or SetStyle
                End If

            End If

        End If
    End Sub

    ''' <summary>
    ''' Non-numeric input gives black. Otherwise the low byte of the integer becomes the red
    ''' component and the third byte becomes blue, so 255 gives pure red and 16711680 gives pure
    ''' blue.
    ''' </summary>
    Private Function SetColor(ByVal arg As Object) As Color
        Dim BlueNdx, RedNdx, GreenNdx As Integer
        Dim RGBValue As Integer

        If arg Is Nothing Then
            Return Color.Black
        End If

        If Not IsNumeric(arg.ToString) Then
            Return Color.Black
        End If


        RGBValue = Integer.Parse(arg.ToString)
        BlueNdx = RGBValue And 255
        GreenNdx = (RGBValue \ 256) And 255
        RedNdx = (RGBValue \ 65536) And 255
        Return Color.FromArgb(BlueNdx, GreenNdx, RedNdx)

    End Function

    ''' <summary>
    ''' Loads the template Batch.TGP from the Templates folder beside the application and collects
    ''' its curves and named tracks into module state. It returns False if the file is missing or
    ''' cannot be loaded, and ParseXML then throws.
    ''' </summary>
    Private Function CreateBinProject() As Boolean


        Dim SourceFile As String
        Dim Tracks As clsTrackItem()
        Dim ProjTrack As clsTrackItem

        SourceFile = My.Application.Info.DirectoryPath & "\Templates\Batch.TGP"

        If Not My.Computer.FileSystem.FileExists(SourceFile) Then Return False
        If Not LoadData(SourceFile) Then Return False

        ' Rebuilt for each file from the template's numeric curves, keyed by DataName. Two curves
        ' with the same DataName would make Add throw.
        m_NumericTables.Clear()

        m_DataCurves = m_GPTracks.AllDataCurves()
        For Each Curve As clsDataCurve In m_DataCurves

            If Curve Is Nothing Then Continue For

            If Curve.IsDataNumeric Then
                Call m_NumericTables.Add(Curve.DataName, Curve)
            End If

        Next

        Tracks = m_GPTracks.AllTrackItems
        For Each ProjTrack In Tracks
            If ProjTrack IsNot Nothing Then
                ' Track names are matched after trimming and upper-casing, so a track named "tgas
                ' " is still found.
                Select Case ProjTrack.Name.ToUpper.Trim

                    Case "TGAS"
                        m_TGAS = ProjTrack
                    Case "DESCRIPTIONS"
                        m_Descriptions = ProjTrack

                End Select
            End If

        Next
        Return True

    End Function

    ''' <summary>
    ''' Deserializes a clsWellProject and takes its track tree and header from the "objTrack" and
    ''' "objHeader" entries. On any failure it logs the stack trace and returns False.
    ''' </summary>
    Private Function LoadData(ByVal SourceFile As String) As Boolean
        Dim Formatter As IFormatter = New BinaryFormatter
        Dim S As Stream = New FileStream(SourceFile, FileMode.Open, FileAccess.Read, FileShare.Read)

        Dim TempHeader As clsWellProject

        m_GPheader = Nothing

        Try


            ' The binder set here is applied while the stream is deserialized.
            Formatter.Binder = New clsGPFileChecker
            TempHeader = CType(Formatter.Deserialize(S), clsWellProject)
            S.Close()

            m_GPTracks = CType(TempHeader.Item("objTrack"), clsTrackObject)
            m_GPheader = CType(TempHeader.Item("objHeader"), clsGPXHeader)

        Catch ex As Exception
            S.Close()
            ErrorReporting(ex.StackTrace)
            Return False

        End Try

        S.Close()

        ' Only a .TGP source gets the fresh header, the step size and the depth range. The
        ' extension is tested without regard to case.
        If UCase(SourceFile).EndsWith(".TGP") Then
            m_GPheader = New clsGPXHeader

            m_GPTracks.StepSize = m_StepSize
            ' A start of 1000 with an end of 2500 passes that range to InitTemplate. An end of 0
            ' means InitTemplate is called without a range.
            If m_StartDepth >= 0 And m_EndDepth > 0 Then
                InitTemplate(m_GPTracks, m_StartDepth, m_EndDepth)
            Else
                InitTemplate(m_GPTracks)
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Writes the header and track tree as one clsWellProject, using the same entry names that
    ''' LoadData reads, so the saved file can be loaded the same way.
    ''' </summary>
    Private Sub SaveData(ByVal DestinationFile As String)
        Dim Formatter As IFormatter = New BinaryFormatter
        Dim S As Stream = New FileStream(DestinationFile, FileMode.Create, FileAccess.Write, FileShare.None, 100000)

        Dim TempHeader As clsWellProject
        TempHeader = New clsWellProject

        TempHeader.Add("objHeader", m_GPheader)
        TempHeader.Add("objTrack", m_GPTracks)
        Try
            Formatter.Serialize(S, TempHeader)
            S.Close()

        Catch ex As Exception
            ' The stack trace is logged, the partial .BIN is removed and the error is passed on,
            ' so BatchImport does not count the file as imported.
            S.Close()
            File.Delete(DestinationFile)
            ErrorReporting(ex.StackTrace)
            Throw

        End Try


    End Sub

    ''' <summary>
    ''' Appends the message and a line break to XMLErrors.txt in the application folder, creating
    ''' the file if it does not exist.
    ''' </summary>
    Private Sub ErrorReporting(ByVal message As String)
        Dim FileName As String
        FileName = My.Application.Info.DirectoryPath & "\XMLErrors.txt"
        My.Computer.FileSystem.WriteAllText(FileName, message & vbCrLf, True)

    End Sub
End Module
