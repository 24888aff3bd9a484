' Turns free-text rock sample descriptions into shorthand text and into values stored per depth.
' InitGPData must run first. It binds the depth curve and text track and stores StepSize, then
' through InitForDragon loads the two comma-separated word files and fills the keyword-to-code
' tables. ExtractDepthRange reads a leading depth pair, converts the rest with CleanUp and places
' a sized text item. ExtractSingleDescription splits text into depth-bounded records and hands
' each one to DisectDescription, which groups lithology terms with their descriptions. Every depth
' write goes through AddToDataBase, which snaps the depth to the StepSize grid and writes only
' while OutData is set.
Imports System.Text.RegularExpressions

Partial Module ModShorthandFunctions
    ''' <summary>
    ''' Keyed by shorthand (field one of GP.dic) with the long form as value. CleanUp, IsKnownWord,
    ''' SuggestShorthand and GetKnownWords all walk it in sorted key order.
    ''' </summary>
    Private Dictionary As New SortedList(5000) '5000 entries including all word and homophones
    ''' <summary>
    ''' Holds each lower-cased word split out of every long form in Dictionary. Only ContainsKey is
    ''' ever used, so the stored True carries no information.
    ''' </summary>
    Private KnownWords As New Hashtable(5000) 'Hash table of all known words
    ''' <summary>
    ''' Keyed by the lower-cased, trimmed second field of each cnv.dic line, with the trimmed first
    ''' field as value. ConvertHomoPhones replaces each key found in text with its value,
    ''' lower-cased.
    ''' </summary>
    Private HomoPhones As New SortedList(5000) '5000 entries including all word and homophones
    ''' <summary>
    ''' AutoTest creates this. AddToDataBase writes nothing while it is Nothing, so it also acts as
    ''' the gate that lets parsed values reach Lithodata.
    ''' </summary>
    Private OutData As System.Text.StringBuilder
    ''' <summary>
    ''' Depth bounds of the record being processed, set by ExtractSingleDescription from the First
    ''' and Second groups and read by FillInLithology. A record without a Second group keeps the
    ''' EndInterval of the record before it.
    ''' </summary>
    Private StartInterval As Double
    Private EndInterval As Double

    ''' <summary>
    ''' Each table maps a lower-cased, space-free keyword to the code that its FindGP function
    ''' returns. The Init routines clear each table before refilling it, so InitForDragon can run
    ''' again without Hashtable.Add failing on a duplicate key.
    ''' </summary>
    Private LithoLookup As New Hashtable(200)
    Private AccesLookup As New Hashtable(200)
    Private GrainSizeLookup As New Hashtable(20)
    Private PerPorLookup As New Hashtable(20)
    Private OilStainLookup As New Hashtable(20)
    Private RoundedLookUp As New Hashtable(10)
    Private SortingLookUp As New Hashtable(10)

    ''' <summary>
    ''' An AutoSize label used only to measure how tall a text item must be at the track width.
    ''' AddTextBox copies its width and height onto the item.
    ''' </summary>
    Private TextBoxSizing As New Label
    ''' <summary>
    ''' The same font is set on the measuring label and stored on each text item, so the measured
    ''' height matches the recorded font.
    ''' </summary>
    Private DefaultFont As New Font("Arial", 10, FontStyle.Regular)

    Private Access() As String

    ''' <summary>
    ''' Thirteen slots (0 to 12); InitLithoItemData fills 0 to 11 with the per-depth field names.
    ''' </summary>
    Private LithoItemData(12) As String

    ''' <summary>
    ''' Depth-indexed curve given to InitGPData. AddToDataBase fetches its item at a snapped depth
    ''' and skips the write when that item is Nothing.
    ''' </summary>
    Private Lithodata As clsDataCurve

    Private TextColumn As clsTrackItem

    ''' <summary>
    ''' Text collection kept on the track item under "objText"; AddTextBox appends each shorthand
    ''' block here.
    ''' </summary>
    Private TextObject As clsTextObject

    ''' <summary>
    ''' Grid spacing taken from the curve's track. Snapping throughout uses Fix(depth / StepSize +
    ''' 0.05) * StepSize. With StepSize 0.5, depth 1.48 gives Fix(3.01) = 3, so 1.5, and 1.9 gives
    ''' Fix(3.85) = 3, also 1.5.
    ''' </summary>
    Private StepSize As Double

#Region "Declarations for Lithology Descriptions"
    ''' <summary>
    ''' Captures the dashes and spaces between a lithology word and its qualifier as LSEP.
    ''' ExtractSingleDescription writes LSEP back in its replacement.
    ''' </summary>
    Private LithoSep As String = "(?<LSEP>[\-\s]*)"
    ''' <summary>
    ''' The word after medium, light or dark must be grey or gray, so a bare "light" is not a shale
    ''' colour here. ParseForShale later strips grey, gray and spaces, so "dark grey" becomes
    ''' "dark".
    ''' </summary>
    Private ShaleColors As String = "((medium|light|dark)(\s*gr(e|a)y)|black|colored|green|brown|red)"
    ''' <summary>
    ''' Matches "shale" with an optional colon or dash, then an optional OP stretch without comma,
    ''' semicolon or period. OP holds two colours joined by a dash or "to" (TYP1, RGN, TYP2), two
    ''' colours without a joiner, or one colour in TYP2. Example: "shale: light grey to dark grey"
    ''' sets TYP1 "light grey", RGN "to" and TYP2 "dark grey".
    ''' </summary>
    Private ComplexShalePattern As String = "(?<LT>shale\s*(:|-)?)" & LithoSep & _
                                            "(?<OP>[^,;\.]*?((?<TYP1>" & ShaleColors & ")[^,;\.]*?(?<RGN>(-|\bto\b))[^,;\.]*?(?<TYP2>" & ShaleColors & ")|(?<TYP1>" & ShaleColors & ")[^,;\.]*?(?<TYP2>" & ShaleColors & ")|(?<TYP2>" & ShaleColors & ")))?"
#End Region

    ''' <summary>
    ''' The two file loads come first, and the lookup tables do not depend on them.
    ''' </summary>
    Friend Sub InitForDragon()
        LoadHomoPhones()
        LoadDictionary()

        ' Must follow both loads, since it compares HomoPhones keys against the long forms in
        ' Dictionary.
        RemoveDuplicates()

        InitLithoLookup()
        InitAccessLookup()
        InitLithoItemData()
        InitGrainSizedata()
        InitPercentPorosity()
        InitOilStain()
        InitRoundness()
        InitSorting()
    End Sub

    ''' <summary>
    ''' Binds the module to one curve and one text track and keeps both in module fields, so all
    ''' later parsing writes into these same instances. An existing text collection under "objText"
    ''' is reused, and a new one is created and stored only when it is missing. Repeated calls
    ''' therefore keep adding to the same list.
    ''' </summary>
    Public Sub InitGPData(ByRef Litho As clsDataCurve, ByRef Text As clsTrackItem)
        Dim TrackWidth As Double

        ' InitTextBox treats the width as inches at 96 pixels each, so a width of 2.5 gives a
        ' 240-pixel label.
        TrackWidth = Text.Item("Width")
        Lithodata = Litho
        TextColumn = Text
        InitTextBox(TrackWidth)

        TextObject = CType(Text.Item("objText"), clsTextObject)
        If TextObject Is Nothing Then
            TextObject = New clsTextObject
            Text.Item("objText") = TextObject
        End If
        ' Read before any parsing, because every depth snap divides by it.
        StepSize = Lithodata.Track.StepSize
        InitForDragon()
    End Sub

    ''' <summary>
    ''' Minimum and maximum width are both the track width, so AutoSize can only grow the height,
    ''' between 24 and 480 pixels. Long text therefore wraps rather than widening the label.
    ''' </summary>
    Private Sub InitTextBox(ByVal FixedTrackWidthInches As Double)
        TextBoxSizing.AutoSize = True
        TextBoxSizing.MaximumSize = New Size(FixedTrackWidthInches * 96, 480)
        TextBoxSizing.MinimumSize = New Size(FixedTrackWidthInches * 96, 24)
    End Sub

#Region "Look Up Tables"
    ''' <summary>
    ''' "medium", "moderately" and "poorly" fold into the same three grades that FindGPSRT returns.
    ''' </summary>
    Private Sub InitSorting()
        SortingLookUp.Clear()
        With SortingLookUp
            .Add("well", "Well")
            .Add("moderate", "Moderate")
            .Add("moderately", "Moderate")
            .Add("medium", "Moderate")
            .Add("poor", "Poor")
            .Add("poorly", "Poor")
        End With
    End Sub

    ''' <summary>
    ''' Upper case marks the full grade and lower case the sub-grade. FindGPRND removes spaces, so
    ''' "sub rounded" still reaches "subrounded".
    ''' </summary>
    Private Sub InitRoundness()
        RoundedLookUp.Clear()
        With RoundedLookUp
            .Add("rounded", "R")
            .Add("subrounded", "r")
            .Add("angular", "A")
            .Add("subangular", "a")
        End With
    End Sub

    ''' <summary>
    ''' ParseOilStain treats "dead", "ques", "spot" and "live" as a stain kind and "no" as none.
    ''' "non" maps to itself and so matches neither case there.
    ''' </summary>
    Private Sub InitOilStain()
        OilStainLookup.Clear()
        With OilStainLookup
            .Add("dead", "dead")
            .Add("questionable", "ques")
            .Add("spotty", "spot")
            .Add("live", "live")
            .Add("no", "no")
            .Add("non", "non")
        End With
    End Sub

    ''' <summary>
    ''' Two kinds of entry share this table. Quality words map to a percent that
    ''' FillinPercentPorosity buckets with ConvertPercentToByte, and porosity-type words map to
    ''' letter codes written to the POR field. FindGPPerPor removes spaces, so "very good" finds
    ''' "verygood".
    ''' </summary>
    Private Sub InitPercentPorosity()
        PerPorLookup.Clear()
        With PerPorLookup
            .Add("verypoor", "3")
            .Add("poor", "3")
            .Add("fair", "9")
            .Add("good", "15")
            .Add("verygood", "21")
            .Add("excellent", "27")
            .Add("intergranular", "ig")
            .Add("intercrystalline", "x")
            .Add("interoolitic", "io")
            .Add("vuggy", "v")
            .Add("pinpoint", "p")
            .Add("moldic", "m")
            .Add("organic", "o")
            .Add("fracture", "f")
            .Add("earthy", "e")
            .Add("fenestral", "fn")
        End With
    End Sub

    ''' <summary>
    ''' Values are single-bit flags (1, 2, 4, 8, 16, 32), so GetGRNSZValue can OR a range of sizes
    ''' and AddToDataBase can OR repeated writes. "0" means no size, and GetGRNSZValue treats it as
    ''' absent.
    ''' </summary>
    Private Sub InitGrainSizedata()
        GrainSizeLookup.Clear()
        With GrainSizeLookup
            .Add("silt", "1")
            .Add("silty", "1")
            .Add("veryfine", "2")
            .Add("ultrafine", "1")
            .Add("fine", "4")
            .Add("medium", "8")
            .Add("coarse", "16")
            .Add("verycoarse", "32")
            .Add("cryptocrystalline", "0")
            .Add("microcrystalline", "1")
            .Add("sucrosic", "1")
        End With
    End Sub

    ''' <summary>
    ''' Field names in slot order: three upper and three lower accessory slots, then ULitho/LLitho
    ''' pairs repeated.
    ''' </summary>
    Private Sub InitLithoItemData()
        LithoItemData(0) = "Uac1"
        LithoItemData(1) = "Uac2"
        LithoItemData(2) = "Uac3"
        LithoItemData(3) = "Lac1"
        LithoItemData(4) = "Lac2"
        LithoItemData(5) = "Lac3"

        LithoItemData(6) = "ULitho"
        LithoItemData(7) = "LLitho"

        LithoItemData(8) = "ULitho"
        LithoItemData(9) = "LLitho"

        LithoItemData(10) = "ULitho"
        LithoItemData(11) = "LLitho"
    End Sub

    ''' <summary>
    ''' Keys are lithology text with spaces removed, after SplitLitho has picked one side of a shale
    ''' range. Plain names default to one variant, e.g. "shale" to ShaleLight and "chert" to
    ''' ChertDark. The values are what FillInLithology writes to ULitho and LLitho.
    ''' </summary>
    Private Sub InitLithoLookup()
        LithoLookup.Clear()
        With LithoLookup
            .Add("breccia", "Breccia")
            .Add("conglomerate", "Conglomerate")
            .Add("sandstone", "Sandstone")
            .Add("siltstone", "Siltstone")
            .Add("shale", "ShaleLight")
            .Add("shalemedium", "ShaleMedium")
            .Add("shaleblack", "ShaleBlack")
            .Add("shalelight", "ShaleLight")
            .Add("shaledark", "ShaleDark")
            .Add("shalecolored", "ShaleColored")
            .Add("shalegreen", "ShaleColored")
            .Add("shalebrown", "ShaleBrown")
            .Add("shalered", "ShaleRed")
            .Add("claystonegrey", "ClaystoneGrey")
            .Add("claystonecolored", "ClaystoneColored")
            .Add("claystonebrown", "ClaystoneBrown")
            .Add("bentonite", "Bentonite")
            .Add("chert", "ChertDark")
            .Add("chertlight", "ChertLight")
            .Add("chertdark", "ChertDark")
            .Add("marlstone", "MarlstoneCalcareous")
            .Add("marlstonecalcareous", "MarlstoneCalcareous")
            .Add("marlstonedolomitic", "MarlstoneDolomitic")
            ' ReasonOutLimestone hands over "LIMESTONEMUD" or "LIMESTONEGRAIN", and
            ' FindGPLithoCode lower-cases them to reach these two keys.
            .Add("limestonemud", "LimestoneMud.")
            .Add("limestonegrain", "LimestoneGrain.")
            .Add("dolomite", "DolomitePrimary")
            .Add("dolomiteprimary", "DolomitePrimary")
            .Add("dolomitesecondary", "DolomiteSecondary")
            .Add("siderite", "Siderite")
            .Add("anhydrite", "AnhydritePrimary")
            .Add("anhydriteprimary", "AnhydritePrimary")
            .Add("anhydritesecondary", "AnhydriteSecondary")
            .Add("gypsum", "Gypsum")
            .Add("salt", "Salt")
            .Add("sylvite", "Sylvite")
            .Add("carnallite", "Carnallite")
            .Add("halite", "Halite")
            .Add("coal", "Coal")
            .Add("coalinterbedded", "CoalIbd.")
            .Add("igneous", "IgneousBasic")
            .Add("igneousbasic", "IgneousBasic")
            .Add("igneousacidic", "IgneousAcidic")
            .Add("tuff", "Tuff")
            .Add("weldedtuff", "WeldedTuff")
            .Add("metamorphic", "Metamorphic")
            .Add("karst", "Karst")
            .Add("nosample", "NoSample")
            .Add("nosamples", "NoSample")
            .Add("notinterpretable", "NotInterpretable")
            .Add("questionable", "Questionable")
            .Add("unconformity", "Unconformity")
        End With
    End Sub
#End Region

    ''' <summary>
    ''' Drops any homophone whose key equals a dictionary long form, so a word that is itself a
    ''' known long form is not rewritten by ConvertHomoPhones. Only HomoPhones changes while
    ''' Dictionary is enumerated, so the loop is not disturbed.
    ''' </summary>
    Private Sub RemoveDuplicates()
        For Each TempEntry As DictionaryEntry In Dictionary
            If HomoPhones.ContainsKey(TempEntry.Value.ToString.ToLower.Trim) Then
                HomoPhones.Remove(TempEntry.Value.ToString.ToLower)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reads cnv.dic from the program folder as comma-separated fields, and the first line for a
    ''' key wins. A malformed line shows its message and reading goes on. Any other failure shows a
    ''' message and stops the load, keeping what was already read; this includes a missing file or a
    ''' line with only one field, where the index into field two fails.
    ''' </summary>
    Private Sub LoadHomoPhones()
        Try
            Dim MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(My.Application.Info.DirectoryPath & "\cnv.dic")
            Dim LineArray() As String
            Dim LineError As Microsoft.VisualBasic.FileIO.MalformedLineException

            ' Cleared first so that a reload replaces the earlier contents instead of merging with
            ' them.
            HomoPhones.Clear()

            MyReader.TextFieldType = FileIO.FieldType.Delimited
            MyReader.SetDelimiters(",")
            While Not MyReader.EndOfData
                Try
                    LineArray = MyReader.ReadFields()
                    If Not HomoPhones.ContainsKey(LineArray(1).ToString.ToLower.Trim) Then HomoPhones.Add(LineArray(1).ToString.ToLower.Trim, LineArray(0).Trim)
                Catch ex As FileIO.MalformedLineException
                    LineError = ex
                    MsgBox(LineError.Message)
                End Try
            End While
            MyReader.Close()
            Console.WriteLine("Homophone count=" & HomoPhones.Count.ToString)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same parse as LoadHomoPhones, but malformed lines are passed over without a message. Keys
    ''' keep the case found in the file, and GetKnownWords runs only once the whole file has loaded.
    ''' </summary>
    Private Sub LoadDictionary()
        Try
            Dim MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(My.Application.Info.DirectoryPath & "\GP.dic")
            Dim LineArray() As String
            Dim LineError As Microsoft.VisualBasic.FileIO.MalformedLineException

            Dictionary.Clear()

            MyReader.TextFieldType = FileIO.FieldType.Delimited
            MyReader.SetDelimiters(",")
            While Not MyReader.EndOfData
                Try
                    LineArray = MyReader.ReadFields()

                    ' The length test guards the index into field two. A repeated shorthand key
                    ' keeps its first long form.
                    If LineArray.Length > 1 AndAlso Not Dictionary.ContainsKey(LineArray(0).Trim) Then Dictionary.Add(LineArray(0).Trim, LineArray(1).Trim)

                Catch ex As FileIO.MalformedLineException
                    LineError = ex
                End Try
            End While
            MyReader.Close()
            GetKnownWords()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Splits every long form on punctuation, spaces and line breaks and records each lower-cased
    ''' piece; "very fine-grained" adds "very", "fine" and "grained". The count of 15 caps the
    ''' pieces, so a longer long form leaves its remaining text unsplit in the fifteenth.
    ''' </summary>
    Private Sub GetKnownWords()
        Dim mydictionaryEntry As DictionaryEntry
        Dim Delimiters As String = ",. ;:-?!()" & vbCrLf
        KnownWords.Clear()
        For Each mydictionaryEntry In Dictionary
            Dim Variants As String
            Dim words() As String
            Dim TempString As String
            TempString = mydictionaryEntry.Value.ToString
            words = TempString.Split(Delimiters.ToCharArray, 15, StringSplitOptions.RemoveEmptyEntries)

            For Each Variants In words
                If Not KnownWords.ContainsKey(Variants.ToLower) Then KnownWords.Add(Variants.ToLower, True)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Switch True makes CleanUp search for each HomoPhones key and write its lower-cased value in
    ''' its place.
    ''' </summary>
    Public Function ConvertHomoPhones(ByVal data As String) As String
        Return CleanUp(data, HomoPhones, True)
    End Function

    ''' <summary>
    ''' Switch False searches for each lower-cased long form and writes its key as cased by
    ''' ConvertLitho, longest long forms first. If the dictionary pairs "ss" with "sandstone", then
    ''' "sandstone" becomes "SS" before any shorter entry inside it is tried.
    ''' </summary>
    Private Function ConvertToShorthand(ByVal data As String) As String
        Return CleanUp(data, Dictionary, False)
    End Function

    ''' <summary>
    ''' Expands each shorthand key found in the text to its long form, longest key first.
    ''' </summary>
    Friend Function ConvertToLongHand(ByVal data As String) As String
        ' The long forms come back lower-cased, because CleanUp lower-cases every dictionary value
        ' before writing it.
        Return CleanUp(data, Dictionary, True)
    End Function

    ''' <summary>
    ''' A word passes when it is a shorthand key or a word of a long form, in any case.
    ''' </summary>
    Friend Function IsKnownWord(ByVal Word As String) As Boolean
        ' The hash lookup is tried first; the linear scan over trimmed keys with a
        ' case-insensitive compare runs only when it misses.
        If KnownWords.ContainsKey(Word.ToLower) Then Return True
        For Each Entry As DictionaryEntry In Dictionary
            If String.Compare(Entry.Key.ToString.Trim, Word, True) = 0 Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Dictionary entries at most two edits, and fewer edits than the word has letters, from the
    ''' word. Nearest first, as "shorthand,longhand" with the shorthand cased as ConvertToShorthand
    ''' writes it.
    ''' </summary>
    Friend Function SuggestShorthand(ByVal Word As String) As String()
        Dim Found As New List(Of KeyValuePair(Of Integer, String))
        Dim Distance As Integer
        For Each Entry As DictionaryEntry In Dictionary
            ' Both sides are lower-cased, so case never adds distance. The Distance < Word.Length
            ' test drops keys reached only by rewriting the whole word: a two-letter word is at
            ' distance 2 from any other two-letter key and gets none of them.
            Distance = EditDistance(Word.ToLower, Entry.Key.ToString.Trim.ToLower)
            If Distance <= 2 And Distance < Word.Length Then
                Found.Add(New KeyValuePair(Of Integer, String)(Distance, ConvertLitho(Entry.Value.ToString.Trim, Entry.Key.ToString.Trim) & "," & Entry.Value.ToString.Trim))
            End If
        Next
        ' OrderBy is a stable sort, so entries at equal distance keep the SortedList's key order.
        Return Found.OrderBy(Function(f) f.Key).Select(Function(f) f.Value).ToArray
    End Function

    ''' <summary>
    ''' Levenshtein distance: the fewest one-character inserts, deletes and changes that turn A into
    ''' B.
    ''' </summary>
    Private Function EditDistance(ByVal A As String, ByVal B As String) As Integer
        ' d(i, j) is the distance between the first i letters of A and the first j letters of B.
        ' Row and column zero hold the cost of deleting or inserting all of them. "shle" to
        ' "shale" ends at 1, a single insert.
        Dim d(A.Length, B.Length) As Integer
        Dim i, j As Integer
        For i = 0 To A.Length
            d(i, 0) = i
        Next
        For j = 0 To B.Length
            d(0, j) = j
        Next
        For i = 1 To A.Length
            For j = 1 To B.Length
                ' Takes the cheapest of a delete (cell above), an insert (cell to the left) or a
                ' change (the diagonal, which costs nothing when the letters agree).
                d(i, j) = Math.Min(Math.Min(d(i - 1, j) + 1, d(i, j - 1) + 1), d(i - 1, j - 1) + If(A(i - 1) = B(j - 1), 0, 1))
            Next
        Next
        Return d(A.Length, B.Length)
    End Function

    ''' <summary>
    ''' Rewrites each whole-word occurrence of one side of every pair into the other. Search lengths
    ''' run from 40 down to 1, so longer phrases are replaced before shorter ones inside them, and
    ''' search text longer than 40 is never tried. The search text goes into the pattern as it
    ''' stands, so any regex characters in an entry keep their regex meaning.
    ''' </summary>
    Private Function CleanUp(ByVal data As String, ByVal DataToUse As SortedList, ByVal Switch As Boolean) As String
        Dim Longhand As String
        Dim shorthand As String
        Dim ShortL As Integer
        Dim mydictionaryEntry As DictionaryEntry
        ' A hit must be bounded on both sides by punctuation, a space, a carriage return, or a
        ' line start or end (Multiline), so "sh" inside "shale" is left alone. The bounding
        ' characters are captured and written back through ${pre} and ${del}.
        Dim delimiters As String = "(?<del>[,\. ;:\-\?!\r\(\)\[\]]|$)"
        Dim prefix As String = "(?<pre>[,\. ;:\-\?!\r\(\)\[\]]|^)"
        Dim TrashHolder As String
        For ShortL = 40 To 1 Step -1
            For Each mydictionaryEntry In DataToUse
                shorthand = mydictionaryEntry.Key.ToString.Trim
                Longhand = mydictionaryEntry.Value.ToString.ToLower.Trim
                ' ConvertLitho runs before the swap, so longhand expansion also searches for the
                ' cased key. IgnoreCase makes that casing irrelevant to matching.
                shorthand = ConvertLitho(Longhand, shorthand)
                If Switch Then
                    TrashHolder = shorthand
                    shorthand = Longhand
                    Longhand = TrashHolder
                End If
                ' The length test selects the current pass. Entries whose replacement text is "&"
                ' are skipped in either direction.
                If Longhand.Length = ShortL And shorthand <> "&" Then
                    ' [sS]? absorbs a trailing s, so plurals are replaced too and the s is
                    ' dropped. If ls is paired with limestone, "limestones, tan" becomes "LS,
                    ' tan".
                    data = Text.RegularExpressions.Regex.Replace(data, prefix & Longhand & "[sS]?" & delimiters, "${pre}" & shorthand & "${del}", Text.RegularExpressions.RegexOptions.IgnoreCase Or Text.RegularExpressions.RegexOptions.Multiline)
                End If
            Next
        Next
        Return data
    End Function

    ''' <summary>
    ''' Chooses how a shorthand key is written. Listed keys, and keys whose long form is one of
    ''' seven rock names, are upper-cased; every other key is returned as stored. ("dolomite",
    ''' "dol") gives "DOL" through the second list, while ("fine", "f") stays "f".
    ''' </summary>
    Private Function ConvertLitho(ByVal Longhand As String, ByVal shorthand As String) As String
        Select Case shorthand.ToLower
            Case "brec", "cht", "chtd", "chtl"
                Return shorthand.ToUpper
            Case "clst", "clstc", "cmrl", "coal", "dmrl", "gyp"
                Return shorthand.ToUpper
            Case "icoal", "ign", "ignb", "ls", "marl", "salt", "sh"
                Return shorthand.ToUpper
            Case "shc", "shd", "shl", "shm"
                Return shorthand.ToUpper
        End Select
        Select Case Longhand.ToLower
            Case "bentonite", "anhydrite", "conglomerate", "dolomite", "siderite", "siltstone", "sandstone"
                Return shorthand.ToUpper
        End Select


        Return shorthand
    End Function

    ''' <summary>
    ''' Reads an optional leading depth pair into the two labels, removes lone-period lines and
    ''' writes the shorthand of the text to Aout. When a start depth was found and a letter follows
    ''' it, the text before the first letter becomes the interval, and the remainder is also added
    ''' as a text item at the start depth. data is ByRef, so the caller's string loses the
    ''' lone-period lines.
    ''' </summary>
    Public Sub ExtractDepthRange(ByRef data As String, ByRef FromDepth As Label, ByRef EndDepth As Label, ByVal Aout As Label)
        Dim Matches As MatchCollection
        Dim Matches2 As MatchCollection
        Dim MyRegex As System.Text.RegularExpressions.Regex
        ' The separator group accepts a dash or any single character. So "1200-1210" and
        ' "(1200/1210)" both give First 1200 and Second 1210.
        Dim pattern As String = "^\s*(\[|\(|\s*)(?<First>\d+(\.\d)?)\s*(\-|.|\s*)\s*(?<Second>\d+(\.\d)?)?\s*(\]|\)|\s*)"
        MyRegex = New System.Text.RegularExpressions.Regex(pattern)
        Matches = MyRegex.Matches(data)

        ' A line break, a lone period, then another line break.
        Dim RegEx As New System.Text.RegularExpressions.Regex("(\r\n|\r|\n)\.(\r\n|\r|\n)", Text.RegularExpressions.RegexOptions.Multiline)
        ' Finds the first letter, which marks where the depth prefix ends and the description
        ' starts.
        Dim RegEx2 As New System.Text.RegularExpressions.Regex("[a-zA-Z]")
        FromDepth.Text = ""
        EndDepth.Text = ""
        Dim MixDepth As Double
        If Matches.Count > 0 Then
            If Matches.Item(0).Groups("First").Success Then
                FromDepth.Text = "Start: " & Matches.Item(0).Groups("First").Value.ToString
                ' Val reads the numeric start, e.g. "1200.5" gives 1200.5. Without a start depth
                ' it stays 0, but that path never reaches AddTextBox because FromDepth is then
                ' empty.
                MixDepth = Val(Matches.Item(0).Groups("First").Value.ToString)
            Else
                FromDepth.Text = ""
            End If

            If Matches.Item(0).Groups("Second").Success Then
                EndDepth.Text = "End: " & Matches.Item(0).Groups("Second").Value.ToString
            Else
                EndDepth.Text = ""
            End If
        End If


        If RegEx.IsMatch(data) Then 'replaces any "NEW LINE" followed by just a period followed by "NEW LINE" with nothing
            ' The count argument limits removal to the first two such runs; any later lone-period
            ' lines stay.
            data = RegEx.Replace(data, "", 2)
        End If

        Matches2 = RegEx2.Matches(data)
        If Matches2.Count > 0 Then
            ' Index > 0 means text precedes the first letter. The substring stops one character
            ' short of that letter, dropping the character just before it. "1200-1210 shale" gives
            ' the interval "[1200-1210]" and the text "shale".
            If Matches2.Item(0).Index > 0 And FromDepth.Text.Trim <> "" Then
                Aout.Text = ConvertToShorthand("[" & data.Substring(0, Matches2.Item(0).Index - 1) & "] " & data.Substring(Matches2.Item(0).Index))
                Dim Interval As String = "[" & data.Substring(0, Matches2.Item(0).Index - 1) & "] "
                ' The text item holds only the converted description. The interval is passed
                ' separately and is joined back only in the measuring label.
                AddTextBox(ConvertToShorthand(data.Substring(Matches2.Item(0).Index)), Interval, MixDepth)
            Else
                Aout.Text = ConvertToShorthand(data)
            End If
        Else
            Aout.Text = ConvertToShorthand(data)
        End If
    End Sub


    ''' <summary>
    ''' Normalises a spoken type or index phrase to Roman numerals. The lead-in (sndr) ends in words
    ''' like "rock type", "type", "index" or "scale", followed by one number or two joined by "and",
    ''' "to", "2", "two" or "-". Digits and words such as "one", "won", "too" and "free" become I,
    ''' II or III. The result from the first match is written over every match, each keeping its own
    ''' lead-in.
    ''' </summary>
    Public Function ConvertSneiderFirst(ByVal data As String) As String
        Dim nmbr2 As String = ""
        Dim nmbr As String
        Dim CNVSnider As System.Text.RegularExpressions.Regex
        Dim Matches As MatchCollection
        Dim pattern As String
        Dim OKtoadd As Boolean
        Dim Mod2 As String
        Dim numFirstAssign As String = "((?<frnum>III|II|I|1|one|won|2|two|too|to|3|three|free)\s*(?<fidx>A|B|C|D|\s*))"
        Dim numSecondAssign As String = "((?<tonum>III|II|I|1|one|won|2|two|too|to|3|three|free)\s*(?<tidx>A|B|C|D|\s*))"
        pattern = "(?i)((?<sndr>(sneider|archie)?(.+?)(rock\s*type|rock\s*index|type|index|scale)(.*?)\s+)(" & "((?<sep1>.*?)" & numFirstAssign & "(?<rgn>\s+and\s+|\s+2\s+|\s+two\s+|\s+too\s+|\s+to\s+|\s*-\s*)(?<mod>[^,;:]*?\s+|\s*)?" & numSecondAssign & ")" & "|" & "((?<sep1>.*?)" & numFirstAssign & ")))"
        CNVSnider = New System.Text.RegularExpressions.Regex(pattern, Text.RegularExpressions.RegexOptions.Multiline)
        Matches = CNVSnider.Matches(data)
        If Matches.Count > 0 Then
            nmbr2 = ""
            If Matches.Item(0).Groups("sndr").Success Then
            End If
            If Matches.Item(0).Groups("sep1").Success Then
                nmbr2 &= Matches.Item(0).Groups("sep1").Value.ToString
            End If
            If Matches.Item(0).Groups("sep2").Success Then
                nmbr2 &= Matches.Item(0).Groups("sep2").Value.ToString
            End If
            If Matches.Item(0).Groups("mod").Success Then
                Mod2 = Matches.Item(0).Groups("mod").Value.ToString
            Else
                Mod2 = " "
            End If
            If Matches.Item(0).Groups("frnum").Success Then
                Select Case Matches.Item(0).Groups("frnum").Value.ToString.ToLower.Trim
                    Case "i", "1", "one", "won"
                        ' A letter A to D is attached only after I (OKtoadd True). After II or III
                        ' it is dropped, so "two b" gives just "II".
                        nmbr2 &= "I "
                        OKtoadd = True
                    Case "ii", "2", "two", "too", "to"
                        nmbr2 &= "II "
                        OKtoadd = False
                    Case "iii", "3", "three", "free"
                        nmbr2 &= "III "
                        OKtoadd = False
                End Select
            End If
            If Matches.Item(0).Groups("fidx").Success Then
                Select Case Matches.Item(0).Groups("fidx").Value.ToString.ToLower.Trim
                    Case "a", "b", "c", "d"
                        ' RTrim removes the space left after the numeral, so "rock type one a"
                        ' becomes "rock type IA".
                        If OKtoadd = True Then nmbr2 = RTrim(nmbr2) & Matches.Item(0).Groups("fidx").Value.ToUpper
                End Select
            End If
            ' The joiner is normalised to " and " or " to ", followed by any text captured between
            ' it and the second number (mod).
            If Matches.Item(0).Groups("rgn").Success Then
                Select Case Matches.Item(0).Groups("rgn").Value.ToString.ToLower.Trim
                    Case "and"
                        nmbr2 &= " and " & Mod2
                    Case "2", "two", "too", "to", "-"
                        nmbr2 &= " to " & Mod2
                End Select
            End If
            If Matches.Item(0).Groups("tonum").Success Then
                Select Case Matches.Item(0).Groups("tonum").Value.ToString.ToLower.Trim
                    Case "i", "1", "one", "won"
                        nmbr2 &= "I "
                        OKtoadd = True
                    Case "ii", "2", "two", "too", "to"
                        nmbr2 &= "II "
                        OKtoadd = False
                    Case "iii", "3", "three", "free"
                        nmbr2 &= "III "
                        OKtoadd = False
                End Select
            End If
            If Matches.Item(0).Groups("tidx").Success Then
                Select Case Matches.Item(0).Groups("tidx").Value.ToString.ToLower.ToLower
                    Case "a", "b", "c", "d"
                        If OKtoadd = True Then nmbr2 = RTrim(nmbr2) & Matches.Item(0).Groups("tidx").Value.ToString.ToUpper
                End Select
            End If

            ' Regex.Replace runs the pattern again over data, so every match is rewritten with its
            ' own sndr but the numerals built from the first match.
            data = Text.RegularExpressions.Regex.Replace(data, pattern, "${sndr}" & nmbr2, Text.RegularExpressions.RegexOptions.Multiline)
            nmbr2 = ""
        End If
        Return data
    End Function

    ''' <summary>
    ''' Builds one alternation of lithology phrases. Each is an LT group (the rock word with an
    ''' optional colon or dash), the LSEP separator and an optional OP qualifier.
    ''' ExtractSingleDescription rewrites matches as "LT LSEP OP", and DisectDescription splits text
    ''' at them. The first alternative that fits at a position wins, so "no samples" is listed
    ''' before "no sample" to keep the s.
    ''' </summary>
    Private Function AssembleLithoType() As String
        Dim MyString As String = ""
        Dim LSType As String = ""
        Dim LSEP As String = "(?<LSEP>[\-\s]*)"
        MyString &= "(bent|anhy|brec|cgl|cht|chtd|chtl"
        MyString &= "|clstc|clst|cmrl|icoal|dmrl|dol|gyp"
        MyString &= "|coal|ignb|ign|ls|marl|salt"
        MyString &= "|shc|shd|shl|shm|sh|sid|slt|ss)"
        LSType &= "((?<LT>bentonite\s*(:|-)?)" & LSEP & "(?<OP>streaks|laminae|flakes)?"
        LSType &= "|(?<LT>anhydrite\s*(:|-)?)" & LSEP & "(?<OP>primary|secondary|streaks|laminae|flakes)?"
        LSType &= "|(?<LT>breccia\s*(:|-)?)" & LSEP & "(?<OP>streaks|laminae|flakes)?"
        LSType &= "|(?<LT>conglomerate\s*(:|-)?|karst\s*(:|-)?|unconformity\s*(:|-)?)" & LSEP & "(?<OP>streaks|laminae|flakes)?"
        LSType &= "|(?<LT>(dark\s*|light\s*)?chert\s*(:|-)?)" & LSEP & "(?<OP>dark|light|streaks|laminae|flakes)?"
        LSType &= "|(?<LT>claystone\s*(:|-)?)" & LSEP & "(?<OP>grey|brown|colored|streaks|laminae|flakes)?"
        ' Calcareous or dolomitic may stand before or after marlstone. ReasonOutMarlstone later
        ' picks the variant from the description text, not from OP.
        LSType &= "|(?<LT>(calcareous|dolomitic)?\s*marlstone\s*(:|-)?)" & LSEP & "(?<OP>calcareous(\s*stringers)?|dolomitic(\s*stringers)?|streaks|laminae|flakes)?"
        LSType &= "|(?<LT>coal\s*(:|-)?)" & LSEP & "(?<OP>interbedded|seams|streaks|laminae|flakes)?"
        LSType &= "|(?<LT>dolomite\s*(:|-)?)" & LSEP & "(?<OP>primary|secondary|streaks|laminae|flakes)?"
        LSType &= "|(?<LT>gypsum\s*(:|-)?)" & LSEP & "(?<OP>streaks|stringers|laminae|flakes)?"
        LSType &= "|(?<LT>igneous\s*(:|-)?|(welded\s*)?tuff\s*(:|-)?|metamorphic\s*(:|-)?)" & LSEP & "(?<OP>acidic|basic|streaks|laminae|flakes)?"
        LSType &= "|(?<LT>limestone\s*(:|-)?)" & LSEP & "(?<OP>mud|grain|streaks|stringers|laminae|flakes)?"
        LSType &= "|(?<LT>salt\s*(:|-)?|sylvite\s*(:|-)?|carnallite\s*(:|-)?|halite\s*(:|-)?)" & LSEP & "(?<OP>and\s*pepper|streaks|laminae|flakes)?"
        LSType &= "|" & ComplexShalePattern
        LSType &= "|(?<LT>siderite\s*(:|-)?)" & LSEP & "(?<OP>streaks|stringers|laminae|flakes)?"
        LSType &= "|(?<LT>siltstone\s*(:|-)?)" & LSEP & "(?<OP>streaks|stringers|laminae|flakes)?"
        LSType &= "|(?<LT>sandstone\s*(:|-)?)" & LSEP & "(?<OP>streaks|stringers|laminae|flakes)?"
        LSType &= "|(?<LT>no samples\s*(:|-)?)"
        LSType &= "|(?<LT>no sample\s*(:|-)?)"
        LSType &= "|(?<LT>not interpretable\s*(:|-)?)"
        LSType &= "|(?<LT>questionable\s*(:|-)?))"
        Return LSType
    End Function

    ''' <summary>
    ''' Keys are accessory phrases with spaces removed, as FindGPAccsCode builds them. Values
    ''' beginning with "!" repeat a LithoLookup code after the mark; the others are short accessory
    ''' codes that ParseAccessories places into the fill slots.
    ''' </summary>
    Private Sub InitAccessLookup()
        AccesLookup.Clear()
        With AccesLookup
            .Add("anhydritic", "anhy")
            .Add("anhydrite", "!AnhydritePrimary")
            .Add("argillite", "argillite")
            .Add("argillaceous", "arg")
            .Add("argilleceouslaminae", "arg")
            .Add("bentonitic", "bent")
            .Add("bentonite", "!Bentonite")
            .Add("cementedbituminoussubstance", "CemBitSub")
            .Add("bitumen", "CemBitSub")
            .Add("bituminous", "CemBitSub")
            .Add("brecciated", "brecc")
            .Add("breccia", "!Breccia")
            .Add("calcareous", "calc")
            .Add("carbonaceous", "carb")
            .Add("carbonaceousstreaks", "carb")
            .Add("carbonaceousflakes", "carb")
            .Add("conglomerate", "!Conglomerate")
            .Add("cherty", "chertDK")
            .Add("chert", "chertDK")
            .Add("chertdark", "chertDK")
            .Add("darkchert", "chertDK")
            .Add("chertlight", "chertLT")
            .Add("lightchert", "chertLT")
            .Add("cherttripolitic", "chertTP")
            .Add("cherttripoliticdark", "chttrpdk")
            .Add("tripoliticchert", "chertTP")
            .Add("darktripoliticchert", "chttrpdk")
            .Add("dolomitic", "dol")
            .Add("dolomite", "!DolomitePrimary")
            .Add("feldspar", "feld")
            .Add("feldsparthic", "feld")
            .Add("ferruginous", "ferr")
            .Add("ferruginouspellet", "ferrpell")
            .Add("ferruginouspellets", "ferrpell")
            .Add("glauconite", "glau")
            .Add("glauconitic", "glau")
            .Add("gypsum", "!Gypsum")
            .Add("gypsiferous", "gypsum")
            .Add("heavyminerals", "hvymin")
            .Add("kaolin", "kao")
            .Add("kaolinitic", "kao")
            .Add("limestone", "!LimestoneMud.")
            .Add("marlstone", "!MarlstoneCalcareous")
            .Add("mineralcrystals", "minxl")
            .Add("nodules", "nodules")
            .Add("phosphate", "phos")
            .Add("phosphatic", "phos")
            .Add("pyrite", "pyr")
            .Add("pyritic", "pyr")
            .Add("salt", "salt")
            .Add("sandygrains", "sdygrns")
            .Add("sandy", "sdy")
            .Add("laminatedshale", "shllam")
            .Add("shale", "!ShaleLight")
            .Add("silica", "sil")
            .Add("siliceous", "sil")
            .Add("silt", "slty")
            .Add("silty", "slty")
            .Add("tuffaceous", "tuff")
            .Add("pebble", "pbls")
            .Add("pebbles", "pbls")
            .Add("coal", "coal")
            .Add("interbeddedcoal", "coal")
            .Add("coalseams", "coal")
            .Add("interbeddedcoalseams", "coal")
            .Add("siderite", "!Siderite")
            .Add("sideritic", "sid")
            .Add("mica", "mica")
            .Add("micaceous", "mica")
            .Add("quartz", "qtz")
            .Add("quartzose", "qtz")
            .Add("quartzitic", "qtz")
            .Add("quartzite", "qtz")
            .Add("anhydriticstringers", "anhys")
            .Add("anhydritestringers", "anhys")
            .Add("dolomitestringers", "dols")
            .Add("dolomiticstringers", "dols")
            .Add("gypsumstringers", "gyps")
            .Add("limestonestringers", "lss")
            .Add("marlstonecalcareousstringers", "cmrls")
            .Add("marlstonedolomiticstringers", "dmrls")
            .Add("sandstonestringers", "sdys")
            .Add("sandstone", "!Sandstone")
            .Add("sandstringers", "sdys")
            .Add("sandystringers", "sdys")
            .Add("siltstonestringers", "slts")
            .Add("siltstone", "!Siltstone")
            .Add("siltstringers", "slts")
            .Add("siltystringers", "slts")
            .Add("sideritestringers", "sids")
            .Add("sideriticstringers", "sids")
            .Add("interlaminatedshale", "shint")
            .Add("earthytexture", "earthy")
            .Add("chalkytexture", "chalky")
            .Add("lithographictexture", "lithograph.")
            .Add("cryptocrystallinetexture", "crypto")
            .Add("cryptocrystalline", "crypto")
            .Add("amphipora", "amph")
            .Add("belemnite", "belm")
            .Add("bioclastic", "biocl")
            .Add("brachiopod", "brac")
            .Add("bryozoa", "bryoz")
            .Add("coral", "coral")
            .Add("crinoid", "crin")
            .Add("crinoidal", "crin")
            .Add("echinoid", "echin")
            .Add("echinoidal", "echin")
            .Add("fishscales", "fsrem")
            .Add("fishremains", "fsrem")
            .Add("pellets", "pellets")
            .Add("fossil", "fos")
            .Add("fossiliferous", "fos")
            .Add("gastropod", "gast")
            .Add("gastropodal", "gast")
            .Add("intraclasts", "intcl")
            .Add("oolite", "ool")
            .Add("oolitic", "ool")
            .Add("oolites", "ool")
            .Add("ootoids", "ootoid")
            .Add("ootoid", "ootoid")
            .Add("ostracod", "ostr")
            .Add("pelecypod", "plcy")
            .Add("pelletal", "pel")
            .Add("pisolite", "pis")
            .Add("pisolitic", "pis")
            .Add("plantremains", "plrem")
            .Add("scaphopod", "scaph")
            .Add("skeletal", "skelet")
            .Add("stromatoporoid", "strom")
            .Add("cephalopod", "ceph")
            .Add("plantspores", "plspores")
        End With
    End Sub

    ''' <summary>
    ''' One ACC alternation, where the earlier of two overlapping entries decides what ACC holds.
    ''' The (?!\s*str) look-aheads stop a bare rock word from matching when "str" follows. For
    ''' "gypsum stringers" the first gypsum entry fails, and the later "gypsum(\s*stringers)?" entry
    ''' takes the whole phrase.
    ''' </summary>
    Private Function AssembleAccessories() As String
        Dim Accessories As String = ""
        Accessories = "(?<ACC>algae"
        Accessories &= "|algal"
        Accessories &= "|amphipora"
        Accessories &= "|anhydrit(ic|e)(\s*stringers)?"
        Accessories &= "|argillite"
        Accessories &= "|argillaceous(\s*laminae)?"
        Accessories &= "|arkose"
        Accessories &= "|arcosic"
        Accessories &= "|asphalt(ic)?"
        Accessories &= "|bindstone"
        Accessories &= "|belemnite"
        Accessories &= "|bentonitic"
        Accessories &= "|bentonite(?!\s*str)"
        Accessories &= "|buff"
        Accessories &= "|bafflestone"
        Accessories &= "|bioclastic"
        Accessories &= "|biotite"
        Accessories &= "|bitumen"
        Accessories &= "|bituminous"
        Accessories &= "|boulder(s)?"
        Accessories &= "|band(ed|s)?"
        Accessories &= "|brachiopod"
        Accessories &= "|bryozoa"
        Accessories &= "|brecciated"
        Accessories &= "|breccia(?!\s*str)"
        Accessories &= "|basal"
        Accessories &= "|bulbous"
        Accessories &= "|calcite"
        Accessories &= "|calcareous"
        Accessories &= "|calcirudite"
        Accessories &= "|calcarenite"
        Accessories &= "|carbonaceous(\s*streaks|\s*flakes)?"
        Accessories &= "|calcisphaera"
        Accessories &= "|cobble(s)?"
        Accessories &= "|cephalopod"
        Accessories &= "|conglomeratic"
        Accessories &= "|conglomerate(?!\s*str)"
        Accessories &= "|chalky\s*texture"
        Accessories &= "|chlorite"
        Accessories &= "|(dark\s*|light\s*)?chert"
        Accessories &= "|tripolitic\s*chert"
        Accessories &= "|dark\s*tripolitic\s*chert"
        Accessories &= "|chert(y)?\s*(dark|light|tripolitic(\s*dark)?)?"
        Accessories &= "|clasts"
        Accessories &= "|clay"
        Accessories &= "|cement(ed)?(\s*bituminous\s*substance)?"
        Accessories &= "|(interbedded\s*)?coal(\s*seams)?"
        Accessories &= "|concretions"
        Accessories &= "|consolidated"
        Accessories &= "|contaminated"
        Accessories &= "|coquina"
        Accessories &= "|coral"
        Accessories &= "|crinoid(al)?"
        Accessories &= "|cryptocrystalline\s*texture"
        Accessories &= "|(inter\s*|crypto(\s*|\s*-\s*)|micro(\s*|\s*-\s*))?crystalline"
        Accessories &= "|dolomite(?!\s*str)"
        Accessories &= "|dolomit(ic|e)(\s*stringers)?"
        Accessories &= "|dolomitization"
        Accessories &= "|echinoid"
        Accessories &= "|earthy\s*texture"
        Accessories &= "|feldspar(thic)?"
        Accessories &= "|ferruginous(\s*pellet(s)?)?"
        Accessories &= "|ironstone"
        Accessories &= "|(sub)?fissile"
        Accessories &= "|flake(s)?"
        Accessories &= "|floatstone"
        Accessories &= "|foraminifera"
        Accessories &= "|fossil(iferous)?"
        Accessories &= "|friable"
        Accessories &= "|framestone"
        Accessories &= "|fish\s*(scales|remains)?"
        Accessories &= "|gastropod"
        Accessories &= "|glass"
        Accessories &= "|gloss"
        Accessories &= "|glauconit(e|ic)"
        Accessories &= "|granite wash"
        Accessories &= "|grainstone"
        Accessories &= "|gypsum(?!\s*str)"
        Accessories &= "|gypsum(\s*stringers)?"
        Accessories &= "|gypsiferous"
        Accessories &= "|graywacke"
        Accessories &= "|hematite"
        Accessories &= "|heavy minerals"
        Accessories &= "|hornblende"
        Accessories &= "|interfragmental"
        Accessories &= "|intrafossil"
        Accessories &= "|interlaminated"
        Accessories &= "|interlocking"
        Accessories &= "|imbedded"
        Accessories &= "|inclusions"
        Accessories &= "|indurated"
        Accessories &= "|indistinct"
        Accessories &= "|inoceramus"
        Accessories &= "|intraclasts"
        Accessories &= "|invert"
        Accessories &= "|interoolitic"
        Accessories &= "|interpelletoid"
        Accessories &= "|interstitial"
        Accessories &= "|kaolin(itic)?"
        Accessories &= "|laminae"
        Accessories &= "|laminated(\s*shale)?"
        Accessories &= "|lenses"
        Accessories &= "|lenticular"
        Accessories &= "|lignite"
        Accessories &= "|lithic"
        Accessories &= "|lithographic\s*texture"
        Accessories &= "|limonite"
        Accessories &= "|limy"
        Accessories &= "|limestone(?!\s*str)"
        Accessories &= "|limestone(\s*stringers)?"
        Accessories &= "|marlstone(\s*calcareous\s*stringers)?"
        Accessories &= "|marlstone(\s*dolomitic\s*stringers)?"
        Accessories &= "|mudstone"
        Accessories &= "|moldic"
        Accessories &= "|(micro)?mica(ceous)?"
        Accessories &= "|mineral(s)?"
        Accessories &= "|mineral crystals"
        Accessories &= "|molluska"
        Accessories &= "|micritic"
        Accessories &= "|muscovite"
        Accessories &= "|(no\s+)?fluorescence"
        Accessories &= "|nodules"
        Accessories &= "|no visual show"
        Accessories &= "|oil"
        Accessories &= "|oolite(s)?"
        Accessories &= "|oolitic"
        Accessories &= "|ootoid(s)?"
        Accessories &= "|orthoquartz"
        Accessories &= "|ostracod"
        Accessories &= "|pebble(s)?"
        Accessories &= "|pellet(s|al)?"
        Accessories &= "|petroliferous"
        Accessories &= "|phosphat(e|ic)"
        Accessories &= "|pisolit(e|ic)"
        Accessories &= "|packstone"
        Accessories &= "|planes"
        Accessories &= "|pelecypod"
        Accessories &= "|plant(\s*(remain(s)?|spore(s)?))?"
        Accessories &= "|pyrobitumen"
        Accessories &= "|pyrit(e|ic)"
        Accessories &= "|quartz(ose|itic|ite)?"
        Accessories &= "|rudstone"
        Accessories &= "|rhombs"
        Accessories &= "|recrystallization"
        Accessories &= "|sandstone(?!\s*str)"
        Accessories &= "|sand(stone|y)?\s*stringers"
        Accessories &= "|sand(y)?(\s*grains)?"
        Accessories &= "|scaphopod"
        Accessories &= "|semifriable"
        Accessories &= "|shale(\s*stringers)?"
        Accessories &= "|shale(?!\s*str)"
        Accessories &= "|shaly"
        Accessories &= "|silica"
        Accessories &= "|sideritic"
        Accessories &= "|siderite(?!\s*str)"
        Accessories &= "|siderite(\s*stringers)?"
        Accessories &= "|siliceous"
        Accessories &= "|siltstone(?!\s*str)"
        Accessories &= "|silt(stone|y)?\s*stringers"
        Accessories &= "|skeletal"
        Accessories &= "|slickenside(s|d)"
        Accessories &= "|silt(y)?"
        Accessories &= "|seams"
        Accessories &= "|salt(y)?(\s*and pepper)?"
        Accessories &= "|specks"
        Accessories &= "|speckled"
        Accessories &= "|spicula"
        Accessories &= "|sparry"
        Accessories &= "|sparce"
        Accessories &= "|spott(ed|y)?"
        Accessories &= "|stain(ed)?"
        Accessories &= "|semitransluent"
        Accessories &= "|stromatoporoid"
        Accessories &= "|stylolit(e|ic|es)"
        Accessories &= "|sucrosic"
        Accessories &= "|sugary"
        Accessories &= "|surface(s)?"
        Accessories &= "|swelling"
        Accessories &= "|tabular"
        Accessories &= "|tuffaceous"
        Accessories &= "|tubular"
        Accessories &= "|unconformity"
        Accessories &= "|unconsolidated"
        Accessories &= "|varicolored"
        Accessories &= "|very fluid"
        Accessories &= "|vug(s|gy)?"
        Accessories &= "|vitreous"
        Accessories &= "|vein(ing)?"
        Accessories &= "|volcanic tuff"
        Accessories &= "|very poor samples"
        Accessories &= "|visual show"
        Accessories &= "|welded tuff"
        Accessories &= "|wackstone"
        Accessories &= "|weathered"
        Accessories &= "|water"
        Accessories &= "|cross-bedded"
        Accessories &= "|cross-bedding"
        Accessories &= "|pyrobitumen"
        Accessories &= "|crystals)"
        Return Accessories
    End Function

    ''' <summary>
    ''' Wrapped as the optional COLOR group that ParseAccessories allows just before an accessory
    ''' word.
    ''' </summary>
    Private Function AssembleColor() As String
        Dim Colors As String = ""
        Colors = "(amber"
        Colors &= "|blue"
        Colors &= "|black"
        Colors &= "|brown"
        Colors &= "|brownish"
        Colors &= "|cream"
        Colors &= "|green"
        Colors &= "|gold"
        Colors &= "|gray"
        Colors &= "|maroon"
        Colors &= "|orange"
        Colors &= "|pink"
        Colors &= "|purple"
        Colors &= "|red"
        Colors &= "|varicolored"
        Colors &= "|white"
        Colors &= "|yellow)"
        Return Colors
    End Function

    Private Function AssembleAdjectives() As String
        'Adjectives may come before a word or phrase of accessories

        Dim Adjectives As String = ""
        Adjectives = "(abundant(ly)?"
        Adjectives &= "|approximately"
        Adjectives &= "|below"
        Adjectives &= "|bright"
        Adjectives &= "|brittle"
        Adjectives &= "|blocky"
        Adjectives &= "|common(ly)?"
        Adjectives &= "|dark"
        Adjectives &= "|decrease"
        Adjectives &= "|decreasing"
        Adjectives &= "|degrees"
        Adjectives &= "|diminishing"
        Adjectives &= "|dense(ly)?"
        Adjectives &= "|downward"
        Adjectives &= "|drusy"
        Adjectives &= "|excellent"
        Adjectives &= "|even(ly)?"
        Adjectives &= "|faint(ly)?"
        Adjectives &= "|flaky"
        Adjectives &= "|free"
        Adjectives &= "|firm"
        Adjectives &= "|frosted"
        Adjectives &= "|glossy"
        Adjectives &= "|glassy"
        Adjectives &= "|grainy"
        Adjectives &= "|greasy"
        Adjectives &= "|hard"
        Adjectives &= "|high(ly)?"
        Adjectives &= "|heavy"
        Adjectives &= "|increase"
        Adjectives &= "|increasing"
        Adjectives &= "|interbedded"
        Adjectives &= "|large"
        Adjectives &= "|loose"
        Adjectives &= "|light"
        Adjectives &= "|locally"
        Adjectives &= "|marly"
        Adjectives &= "|minor"
        Adjectives &= "|milky"
        Adjectives &= "|moderate(ly)?"
        Adjectives &= "|mostly"
        Adjectives &= "|no(n)?"
        Adjectives &= "|numerous"
        Adjectives &= "|occasional(ly)?"
        Adjectives &= "|opaque"
        Adjectives &= "|pale"
        Adjectives &= "|plastic"
        Adjectives &= "|polished"
        Adjectives &= "|possibl(e|y)"
        Adjectives &= "|platy"
        Adjectives &= "|pearly"
        Adjectives &= "|prominent(ly)?"
        Adjectives &= "|predominant(ly)?"
        Adjectives &= "|rare(ly)?"
        Adjectives &= "|salty"
        Adjectives &= "|saturated"
        Adjectives &= "|scattered"
        Adjectives &= "|secondary"
        Adjectives &= "|soft"
        Adjectives &= "|shaly"
        Adjectives &= "|slightly"
        Adjectives &= "|silty"
        Adjectives &= "|slowly"
        Adjectives &= "|smooth"
        Adjectives &= "|small"
        Adjectives &= "|soluble"
        Adjectives &= "|some"
        Adjectives &= "|streaming"
        Adjectives &= "|streaky"
        Adjectives &= "|sugary"
        Adjectives &= "|surface"
        Adjectives &= "|surfaces"
        Adjectives &= "|swelling"
        Adjectives &= "|tabular"
        Adjectives &= "|this"
        Adjectives &= "|throughout"
        Adjectives &= "|thin"
        Adjectives &= "|thinly"
        Adjectives &= "|trace"
        ' "very" is refused before fine, coarse, rare, poor or good, so those phrases stay whole
        ' for the grain-size and porosity patterns.
        Adjectives &= "|very(?!\s*(fine|coarse|rare|poor|good))"
        Adjectives &= "|wavy"
        Adjectives &= "|waxy"
        Adjectives &= "|to)"
        Return Adjectives
    End Function


    ''' <summary>
    ''' Alternation of linking words that ParseAccessories wraps as a CONN group.
    ''' </summary>
    Private Function AssembleConnectors() As String
        Dim Connectors As String = ""
        Connectors = "(and"
        Connectors &= "|with"
        Connectors &= "|at"
        Connectors &= "|above"
        Connectors &= "|amount"
        Connectors &= "|below"
        Connectors &= "|in"
        Connectors &= "|of"
        Connectors &= "|off"
        Connectors &= "|or"
        Connectors &= "|to"
        Connectors &= "|very)"
        Return Connectors
    End Function

    ''' <summary>
    ''' Needs "texture" or "textures" after one of four texture names; TXTR holds the name.
    ''' </summary>
    Private Function AssembleTextures() As String
        Dim Textures As String = ""
        Textures = "(?<TXTR>chalky"
        Textures &= "|cryptocrystalline"
        Textures &= "|earthy"
        Textures &= "|lithographic)\s*(texture(s)?)"
        Return Textures
    End Function

    ''' <summary>
    ''' Splits one record into lithology blocks. Each match is a lithology phrase plus the lazy text
    ''' up to the next lithology phrase or line end. A phrase with ":" or "-" opens a new row. Any
    ''' other phrase, or a qualifier form such as "... streaks", is folded into the current row's
    ''' description. Each row is then filled over the interval, with all rows sharing the half
    ''' steps.
    ''' </summary>
    Private Sub DisectDescription(ByVal txt As String)

        Dim row As Integer
        Dim col As Integer
        Dim LS2Shale As Boolean
        Dim ParseData2(,) As String

        Dim LitSTypes As String = AssembleLithoType()
        ' Row 0 holds the lithology term and row 1 its description, for at most 101 blocks per
        ' record.
        ReDim ParseData2(1, 100)
        row = -1

        ' The look-ahead ends each Desc at the next lithology phrase without consuming it, so that
        ' phrase starts the next match. (?m) lets $ close a block at each line end.
        Dim RegExMatchLookAheadExtractAndSeperateForAnyLithoDesc As String = "(?im)(?<Litho>" & LitSTypes & ")(?<Desc>.*?)(?=" & LitSTypes & "|$)"

        Dim MyRegEx2 As New System.Text.RegularExpressions.Regex(RegExMatchLookAheadExtractAndSeperateForAnyLithoDesc)
        Dim Matches As MatchCollection = MyRegEx2.Matches(txt)
        row = -1
        For col = 0 To 100
            ParseData2(0, col) = ""
            ParseData2(1, col) = ""
        Next

        For Each Match As Match In Matches
            If Match.Groups("Litho").Success Then
                Dim LithoValue As String = Match.Groups("Litho").Value.ToString.Trim
                ' For a shale phrase, ParseForShale may turn LithoValue into a shade key or a
                ' range such as "shalelight/shaledark". Other phrases come back unchanged, and the
                ' colon is then removed.
                If InStr(LithoValue, ":") > 0 Then
                    LS2Shale = True
                    ParseForShale(Match, LithoValue)

                    LithoValue = LithoValue.Replace(":", "")
                ElseIf InStr(LithoValue, "-") > 0 Then
                    LS2Shale = True
                    ParseForShale(Match, LithoValue)
                    LithoValue = LithoValue.Replace("-", "")
                Else
                    LS2Shale = False
                End If

                ' A block opens a row only when it had a colon or dash and is not a qualifier
                ' form. So "Shale: grey, sandstone streaks" keeps "sandstone streaks" inside the
                ' shale row's description.
                If Not LithoValue.ToLower.EndsWith("stringers") And Not LithoValue.ToLower.EndsWith("streaks") And Not LithoValue.ToLower.EndsWith("pepper") And Not LithoValue.ToLower.EndsWith("seams") And Not LithoValue.ToLower.EndsWith("laminae") And Not LithoValue.ToLower.EndsWith("flakes") And Not LithoValue.ToLower.StartsWith("dark") And Not LithoValue.ToLower.StartsWith("light") And Not LithoValue.ToLower.StartsWith("colored") And Not LithoValue.ToLower.StartsWith("medium") And Not LithoValue.ToLower.StartsWith("cherty") And LS2Shale = True Then
                    row = row + 1
                    ParseData2(0, row) = LithoValue
                    If Match.Groups("Desc").Success Then ParseData2(1, row) = Match.Groups("Desc").Value.ToString
                ElseIf row > -1 Then
                    ParseData2(1, row) += " " & LithoValue.Trim & " "

                    If Match.Groups("Desc").Success Then ParseData2(1, row) += Match.Groups("Desc").Value.ToString

                End If
            End If

        Next

        ' FillInLithology receives the index of the last row as row, so row + 1 blocks share the
        ' half steps. GetGPData receives each description.
        For col = 0 To row
            FillInLithology(row, ParseData2, StepSize, col)
            GetGPData(ParseData2(1, col))
        Next

    End Sub

    ''' <summary>
    ''' Fills the lithology of row col into StartInterval to EndInterval. The half steps (ULitho,
    ''' LLitho, split as in FillGrainSize) are dealt out in turn to the row + 1 lithologies, so
    ''' "Sandstone: ... Shale: ..." gives sandstone in the upper and shale in the lower half of each
    ''' step. Marlstone and limestone take their kind from the text, and a shale range alternates
    ''' through SplitLitho. A term not in LithoLookup fills nothing.
    ''' </summary>
    Private Sub FillInLithology(ByVal row As Integer, ByVal ParseData2(,) As String, ByVal StepSize As Double, ByVal col As Integer)
        Dim Litho As String = ParseData2(0, col)
        Dim Desc As String = ParseData2(1, col)
        Dim LithoCode As String
        Dim depth As Double
        Dim landmark1 As Double
        Dim HalfStep As Integer = 0

        ' Either call may replace Litho, a marlstone with its calcareous or dolomitic key and a
        ' limestone with its mud or grain name, based on words in Desc.
        ReasonOutMarlstone(Litho, Desc)
        ReasonOutLimestone(Litho, Desc)

        ' HalfStep counts every half step, and a block writes only where HalfStep Mod (row + 1)
        ' equals its index. With StepSize 1, an interval of 100 to 102 and two blocks, the half
        ' steps 100, 100.5, 101, 101.5 and 102 go to blocks 0, 1, 0, 1, 0.
        For depth = StartInterval To EndInterval Step 0.5 * StepSize

            If HalfStep Mod (row + 1) = col Then
                ' Looked up on each written half step, because SplitLitho alternates a shale range
                ' on every call.
                LithoCode = FindGPLithoCode(Litho)
                ' landmark1 is the step at or below the depth. Depth 100 goes to ULitho of step
                ' 100; depth 100.5 also snaps to 100 but is not below 100.49, so it goes to
                ' LLitho.
                landmark1 = Fix(depth / StepSize + 0.05) * StepSize
                If LithoCode <> "" Then
                    If depth < landmark1 + 0.49 * StepSize Then
                        AddToDataBase(landmark1, "ULitho", LithoCode)
                    Else
                        AddToDataBase(landmark1, "LLitho", LithoCode)
                    End If
                End If
            End If
            HalfStep = HalfStep + 1
        Next

    End Sub

    ''' <summary>
    ''' Builds a lookup key from the shale colour groups of the whole match m, not from Shale. TYP2
    ''' alone gives one key such as "shaledark". When RGN matched, TYP1 and TYP2 are joined with "/"
    ''' for SplitLitho to alternate; without RGN, TYP1 is ignored. Text without "shale" is returned
    ''' unchanged.
    ''' </summary>
    Private Sub ParseForShale(ByVal m As Match, ByRef Shale As String)

        Dim Shale2 As String = ""
        Dim Shale3 As String = Shale
        Dim OKToMrgeShales As Boolean = False

        If InStr(Shale.ToLower, "shale") = 0 Then
            Shale = Shale3

            Exit Sub

        End If


        If m.Groups("RGN").Success Then
            OKToMrgeShales = True
        Else
            OKToMrgeShales = False
        End If


        If m.Groups("TYP1").Success And OKToMrgeShales Then
            Shale2 = "shale" & m.Groups("TYP1").Value.ToString.Trim
            ' Removing grey, gray and spaces turns "medium grey" into "shalemedium", a LithoLookup
            ' key.
            Shale2 = Shale2.Replace("grey", "")
            Shale2 = Shale2.Replace("gray", "")
            Shale2 = Shale2.Replace(" ", "")
            Shale2 &= "/"
        End If

        If m.Groups("TYP2").Success Then
            Shale3 = "shale" & m.Groups("TYP2").Value.ToString.Trim
            Shale3 = Shale3.Replace("grey", "")
            Shale3 = Shale3.Replace("gray", "")
            Shale3 = Shale3.Replace(" ", "")
            If OKToMrgeShales = True Then
                ' "shale: light grey to dark grey" ends as "shalelight/shaledark".
                Shale3 = Shale2 & Shale3
            End If

        End If
        Console.WriteLine("Stored as " & Shale3)
        Shale = Shale3

    End Sub

    ''' <summary>
    ''' Finds accessory phrases in data and spreads their codes over the Fill slots. A match may
    ''' have up to two adjectives and a colour before the ACC word and a POST word after it. The
    ''' adjectives decide how many slots the code gets, and "interbedded" switches to one slot per
    ''' six. A code seen again first erases its earlier slots, so the last mention wins.
    ''' </summary>
    Private Sub ParseAccessories(ByVal data As String, ByRef Fill() As String)

        Dim LS1 As String
        Dim accessory As String
        Dim AllAdjectives() As String
        Dim UB As Integer
        Dim StartLocation As Integer
        Dim AdjectiveID As String
        Dim Adj1 As String
        Dim Adj2 As String
        Dim Adj As String
        Dim Accessories As String
        Dim color As String
        Dim Conn As String
        Dim Post As String
        Dim Textures As String
        Dim PostStopListShale As String

        Dim AdjectiveGap As String = "[^,;\.]*?"
        Dim AdjAcs As String = "[^,;\.\-]*?"
        Dim LastIndex As New Hashtable
        Dim numberFound As Integer
        Dim ActualLocation As String
        Dim UsedLocations As New Hashtable
        Dim Location As Integer

        Conn = "((?<CONN>" & AssembleConnectors() & ")" & AdjectiveGap & ")?"
        Adj = AssembleAdjectives()
        Adj1 = "((?<ADJ1>" & Adj & ")" & AdjectiveGap & ")?"
        Adj2 = "((?<ADJ2>" & Adj & ")" & AdjAcs & ")?"
        Accessories = AssembleAccessories()
        color = "((?<COLOR>" & AssembleColor() & ")" & AdjAcs & ")?"
        ' Allows up to 17 characters, none of them a comma, semicolon, period or dash, between the
        ' accessory and its POST word.
        PostStopListShale = "([^,;\.\-]{0,17}?"

        Post = PostStopListShale & "(?<POST>in\s*part|chunks|fragments|streaks|flakes|interbedded|laminae|grain(s|ed)))?"
        accessory = "(?im)" & Adj1 & Adj2 & color & Accessories & Post
        AdjectiveID = "(?im)shal(e|y)"

        ReDim AllAdjectives(2)
        ' Index of the last slot, so the slot count is UB + 1.
        UB = UBound(Fill)
        Location = 4
        StartLocation = 0

        Dim groupnames As String() = ReturnNamedGroups(accessory)
        Dim Matches As MatchCollection = Text.RegularExpressions.Regex.Matches(data, accessory)
        If Matches.Count = 0 Then Exit Sub

        System.Console.WriteLine("Max=" & UB.ToString)
        numberFound = 0

        Select Case UB
            Case Is <= 6
                StartLocation = 2
            Case Is <= 12
                StartLocation = 4
            Case Is <= 30
                StartLocation = 10
            Case Is <= 60
                StartLocation = 20
            Case Else
                StartLocation = 999
        End Select


        For Each Match As Match In Matches
            Dim Number4Accessory As Integer
            Dim NumberOfLoops As Integer
            Dim LoopStep As Integer
            Dim groupname As String
            System.Console.WriteLine("acc=" & Match.Value.ToString)
            If Match.Groups("ADJ1").Success Then
                AllAdjectives(0) = Match.Groups("ADJ1").Value.ToLower
            Else
                AllAdjectives(0) = ""

            End If


            If Match.Groups("ADJ2").Success Then
                AllAdjectives(1) = Match.Groups("ADJ2").Value.ToLower
            Else
                AllAdjectives(1) = ""

            End If

            ' ACC is the one required group, so it always has a value here.
            AllAdjectives(2) = Match.Groups("ACC").Value.ToLower

            If Match.Groups("POST").Success Then
                Post = Match.Groups("POST").Value.ToLower.Trim
                System.Console.WriteLine("POST=" & Post)
                ' After "interbedded", an "-ic" word becomes its noun and ADJ2 becomes
                ' "interbedded", so "dolomitic interbedded" looks up "dolomite" with the
                ' interbedded count. After "laminae", a shale word becomes "interlaminatedshale"
                ' and anything else gets "stringers", so "silty laminae" looks up
                ' "siltystringers".
                Select Case Post
                    Case "interbedded"
                        If AllAdjectives(2).EndsWith("ic") Then
                            AllAdjectives(2) = AllAdjectives(2).Replace("ic", "e")
                            AllAdjectives(1) = "interbedded"

                        End If
                    Case "laminae"
                        If System.Text.RegularExpressions.Regex.IsMatch(AllAdjectives(2), AdjectiveID) Then
                            AllAdjectives(2) = "interlaminatedshale"
                        Else
                            AllAdjectives(2) = AllAdjectives(2).Trim & "stringers"

                        End If
                End Select
            Else
                Post = ""
            End If

            LS1 = FindGPAccsCode(AllAdjectives(2))
            ' The count comes back as a string and is converted to Integer on assignment.
            Number4Accessory = AssignNumberOfAccessorySymbols(AllAdjectives)

            ' A negative count means interbedded. The code gets (UB - 1) \ 6 slots, stepping 6
            ' from slot 0; with UB 12 that is one slot, at 6.
            If Number4Accessory < 0 Then
                Number4Accessory = ((UB - 1) \ 6)
                System.Console.WriteLine("interbedded=" & Number4Accessory.ToString & "Max=" & UB.ToString)
                LoopStep = 6
                Location = 0
            Else
                LoopStep = 4
            End If

            NumberOfLoops = 0


            ' An accessory with no code in AccesLookup places nothing.
            If LS1.Trim <> "" Then


                ' LastIndex records the slot count given to each code in this call. A repeated
                ' code first has every slot holding it blanked, and is then placed again with the
                ' new count.
                If LastIndex.ContainsKey(LS1) Then
                    EraseAccessory(Fill, LS1)
                    numberFound = numberFound - LastIndex.Item(LS1)
                    LastIndex.Remove(LS1)
                End If

                LastIndex.Item(LS1) = Number4Accessory


                ' Ends when all slots for the code are placed, or after 21 tries in a row find no
                ' empty slot. A full array therefore cannot keep the loop running. Location
                ' carries over from the previous accessory, which spreads codes apart.
                Do While Number4Accessory <> 0 And NumberOfLoops <= 20


                    ' With UB 11 (12 slots), step 4 and Location 4, the slots taken are 8, then 0,
                    ' then 4. A slot already used in this call pushes the step one slot further.
                    Location = (Location + LoopStep) Mod (UB + 1)
                    If UsedLocations.ContainsKey(Location) Then Location = (Location + 1) Mod (UB + 1)
                    If Fill(Location).Trim = "" Then
                        Fill(Location) = LS1

                        Number4Accessory = Number4Accessory - 1
                        NumberOfLoops = 0
                        numberFound = numberFound + 1
                        UsedLocations.Item(Location) = True
                    End If

                    NumberOfLoops = NumberOfLoops + 1
                Loop


            End If
        Next


        LastIndex.Clear()
        UsedLocations.Clear()


    End Sub

    ''' <summary>
    ''' Blanks every slot holding exactly AccCode. ParseAccessories calls it before placing a
    ''' repeated code again.
    ''' </summary>
    Public Sub EraseAccessory(ByRef fill() As String, ByVal AccCode As String)
        Dim row As Integer
        Dim ub As Integer
        ub = UBound(fill)
        For row = 0 To ub
            If fill(row) = AccCode Then fill(row) = ""
        Next

    End Sub

    ''' <summary>
    ''' Matches texture phrases in data and returns early when there are none.
    ''' </summary>
    Private Sub ParseTexture(ByVal data As String)
        Dim textures As String
        Dim groupname As String
        Dim groupnames As String()
        Dim Matches As MatchCollection

        textures = "(?im)" & AssembleTextures()
        groupnames = ReturnNamedGroups(textures)
        Matches = Text.RegularExpressions.Regex.Matches(data, textures)
        If Matches.Count = 0 Then Exit Sub
    End Sub

    ''' <summary>
    ''' Finds up to three sorting words ending in "sorted" and writes their codes to Sort once per
    ''' step. Each later match rewrites the same steps, so the last phrase in data wins.
    ''' </summary>
    Private Sub ParseSorting(ByVal data As String, ByVal StartInterval As Double, ByVal EndInterval As Double, ByVal Stepsize As Double)
        Dim SRTST As String = "(poor(ly)?|moderate(ly)?|medium|well)"
        Dim SR4Gap As String = "[^,;\.]{1,8}?"
        Dim Sorting1 As String = "((?<SRT1>" & SRTST & ")" & SR4Gap & ")?"
        Dim Sorting2 As String = "((?<SRT2>" & SRTST & ")" & SR4Gap & ")?"
        ' SRT3 is required and the gap after it needs at least one character, so "well sorted"
        ' matches but "wellsorted" does not.
        Dim Sorting3 As String = "(?<SRT3>" & SRTST & ")" & SR4Gap
        Dim Sortingall As String = "(?im)" & Sorting1 & Sorting2 & Sorting3 & "(sorted)"
        Dim AllSorting(3) As String
        Dim Location As Integer
        Dim groupname As String
        Dim groupnames As String() = ReturnNamedGroups(Sortingall)
        Dim Matches As MatchCollection = Text.RegularExpressions.Regex.Matches(data, Sortingall)
        Dim Depth As Double
        Dim TrueDepth As Double
        Dim numberFound As Integer

        If Matches.Count = 0 Then Exit Sub

        For Each Match As Match In Matches
            For Location = 0 To 3
                AllSorting(Location) = ""
            Next

            numberFound = 0

            For Each groupname In groupnames
                If Match.Groups(groupname).Success Then
                    numberFound = numberFound + 1
                    ' Groups are read in pattern order, SRT1, SRT2, SRT3, so slots 1 to
                    ' numberFound hold the codes in text order.
                    AllSorting(numberFound) = FindGPSRT(Match.Groups(groupname).Value.ToLower)
                End If
            Next

            Location = 0

            For Depth = StartInterval To EndInterval Step Stepsize

                TrueDepth = Fix(Depth / Stepsize + 0.05) * Stepsize

                If numberFound > 0 Then
                    Location = Location + 1
                    ' Location Mod numberFound + 1 starts at slot 2 when there are two codes.
                    ' "poorly to moderately sorted" over three steps gives Moderate, Poor,
                    ' Moderate.
                    AddToDataBase(TrueDepth, "Sort", AllSorting(Location Mod numberFound + 1))
                Else
                    AddToDataBase(TrueDepth, "Sort", "")
                End If

            Next
        Next


    End Sub

    ''' <summary>
    ''' Same scheme as ParseSorting for up to three roundness words, writing R, r, A or a to Round,
    ''' but with no closing word required.
    ''' </summary>
    Private Sub ParseRoundness(ByVal data As String, ByVal StartInterval As Double, ByVal EndInterval As Double, ByVal StepSize As Double)
        Dim RNDST As String = "(sub\s*)?(rounded|angular)"
        Dim RND4Gap As String = "[^,;\.]{1,20}?"
        Dim RND1 As String = "((?<RND1>" & RNDST & ")" & RND4Gap & ")?"
        Dim RND2 As String = "((?<RND2>" & RNDST & ")" & RND4Gap & ")?"
        Dim RND3 As String = "(?<RND3>" & RNDST & ")"
        Dim RNDall As String = "(?im)" & RND1 & RND2 & RND3
        Dim AllRND(3) As String
        Dim Location As Integer
        Dim groupname As String
        Dim groupnames As String() = ReturnNamedGroups(RNDall)

        Dim Matches As MatchCollection = Text.RegularExpressions.Regex.Matches(data, RNDall)
        Dim Depth As Double

        Dim TrueDepth As Double
        Dim numberFound As Integer

        If Matches.Count = 0 Then Exit Sub

        For Each Match As Match In Matches
            For Location = 0 To 3
                AllRND(Location) = ""
            Next

            numberFound = 0

            For Each groupname In groupnames
                If Match.Groups(groupname).Success Then
                    numberFound = numberFound + 1
                    AllRND(numberFound) = FindGPRND(Match.Groups(groupname).Value.ToLower)
                End If
            Next

            Location = 0

            For Depth = StartInterval To EndInterval Step StepSize

                TrueDepth = Fix(Depth / StepSize + 0.05) * StepSize

                If numberFound > 0 Then
                    Location = Location + 1
                    AddToDataBase(TrueDepth, "Round", AllRND(Location Mod numberFound + 1))
                Else
                    AddToDataBase(TrueDepth, "Round", "")
                End If

            Next
        Next


    End Sub

    ''' <summary>
    ''' Chooses how grain size is filled for one block. When there is no crystal word at a clause
    ''' end, or the text says "grained", siltstone, dolomite and limestone get 1 and shale gets 0,
    ''' and then ParseGrainSize adds any "...grained" phrases. Otherwise sucrosic or
    ''' microcrystalline gives 1, cryptocrystalline gives 0, and anything else goes to
    ''' ParseCarbonateGrainSize.
    ''' </summary>
    Private Sub GrainSizeDemux(ByVal Litho As String, ByVal desc As String, ByVal StartInterval As Double, _
                               ByVal EndInterval As Double, ByVal Stepsize As Double, ByVal i As Integer)
        Dim crypto As String
        Dim micro As String
        Dim crystalline As String
        Dim ignore As String
        Dim CS1 As String
        Dim CS2 As String
        Dim CS3 As String
        Dim Sucrosic As String
        Dim Shale As String

        Dim ltho As String
        ltho = Litho.ToLower.Trim
        CS3 = desc.ToLower.Trim

        Sucrosic = "(?im)sucrosic"
        micro = "(?im)micro(\s*|\s*-\s*)crystalline"
        crypto = "(?im)crypto(\s*|\s*-\s*)crystalline"
        ' A crystal word counts only when a comma, semicolon, period or line end follows it. So
        ' "dolomite, sucrosic." counts, but "sucrosic texture" does not.
        crystalline = "(?im)(crystals|crystalline|sucrosic)(?=\s*([,;\.]|$))"
        Shale = "(?im)shale"
        CS1 = "(?im)(siltstone|dolomite|limestone)"

        ignore = "(?im)grained"


        If Not Text.RegularExpressions.Regex.IsMatch(desc, crystalline) Or Text.RegularExpressions.Regex.IsMatch(desc, ignore) Then
            If Text.RegularExpressions.Regex.IsMatch(ltho, CS1) Then
                FillGrainSize("1", StartInterval, EndInterval, Stepsize, i)
            ElseIf Text.RegularExpressions.Regex.IsMatch(ltho, Shale) Then
                ' A "0" ORs nothing into flags already stored; in AddToDataBase only "-0" clears a
                ' size field.
                FillGrainSize("0", StartInterval, EndInterval, Stepsize, i)
            End If
            ParseGrainSize(desc, StartInterval, EndInterval, Stepsize, i)
        ElseIf Text.RegularExpressions.Regex.IsMatch(desc, Sucrosic) Then
            FillGrainSize("1", StartInterval, EndInterval, Stepsize, i)
        ElseIf Text.RegularExpressions.Regex.IsMatch(desc, micro) Then
            FillGrainSize("1", StartInterval, EndInterval, Stepsize, i)
        ElseIf Text.RegularExpressions.Regex.IsMatch(desc, crypto) Then
            FillGrainSize("0", StartInterval, EndInterval, Stepsize, i)
        Else
            ParseCarbonateGrainSize(desc, StartInterval, EndInterval, Stepsize, i)

        End If
    End Sub


    ''' <summary>
    ''' Finds size words before "crystalline" or "crystals", turns them into flag ranges and writes
    ''' Ugrnsz and Lgrnsz on each quarter step. The first range is always written. When there is a
    ''' second range, it is added at random about a quarter of the time. Text after the crystal word
    ''' (XTRA) is parsed again with " crystalline" appended, which catches a second phrase in the
    ''' same clause.
    ''' </summary>
    Private Sub ParseCarbonateGrainSize(ByVal data As String, ByVal StartInterval As Double, ByVal EndInterval As Double, ByVal StepSize As Double, ByVal i As Integer)
        Dim GRNSZ As String
        Dim GRNSZ1 As String
        Dim GRNSZ2 As String
        Dim GrnSzSep As String = "[^,;\.]{1,21}?"
        Dim GRSZST As String = "(silt(y)?|(ultra\s*|very\s*)?fine|medium|(very\s*)?coarse)"
        ' A wide first pass: one size word, then anything except clause punctuation, then the
        ' crystal word. GrainSZ is then run inside each hit.
        Dim GRNSZ0 As String = "(?im)" & GRSZST & "[^,;\.]*?(?<GRNTP>crystalline|crystals)(?<XTRA>[^,;\.]*)"
        Dim GRN1 As String = "(?<GRN1>" & GRSZST & ")" & GrnSzSep
        Dim GRN2 As String = "(?<GRN2>" & GRSZST & ")" & GrnSzSep
        Dim GRN3 As String = "(?<GRN3>" & GRSZST & ")" & GrnSzSep
        Dim Sz1 As Byte
        Dim Sz2 As Byte
        Dim GRNSZ3 As String
        ' GRN3 is required and GRN1 and GRN2 are optional, so the last size word before the
        ' crystal word lands in GRN3. "fine to medium crystalline" gives GRN2 fine and GRN3
        ' medium, hence Sz2 = 4 Or 8 = 12.
        Dim GrainSZ As String = "(?im)(((" & GRN1 & ")?" & GRN2 & ")?" & GRN3 & ")(?<GRNTP>crystalline|crystals)(?<XTRA>[^,;\.]*)"
        Dim groupnames As String() = ReturnNamedGroups(GrainSZ)

        Dim Matches2 As MatchCollection
        Dim Match2 As Match
        Dim Matches As MatchCollection = Text.RegularExpressions.Regex.Matches(data, GRNSZ0)
        Dim depth As Double
        Dim landmark1 As Double
        Dim groupname As String

        Dim GrainSzType As String
        Dim GN1 As String
        Dim GN2 As String
        Dim GN3 As String
        Dim XTRA As String
        If Matches.Count = 0 Then Exit Sub

        For Each Match As Match In Matches
            Matches2 = Text.RegularExpressions.Regex.Matches(Match.Value.ToString, GrainSZ)
            CollectGroupNames(Matches2, groupnames)
            For Each Match2 In Matches2

                If Match2.Groups("GRN1").Success Then
                    GN1 = Match2.Groups("GRN1").Value.ToLower
                    GN1 = FindGPGrnSize(GN1)
                Else
                    GN1 = "0"
                End If
                If Match2.Groups("GRN2").Success Then
                    GN2 = Match2.Groups("GRN2").Value.ToLower
                    GN2 = FindGPGrnSize(GN2)
                Else
                    GN2 = "0"
                End If
                If Match2.Groups("GRN3").Success Then
                    GN3 = Match2.Groups("GRN3").Value.ToLower
                    GN3 = FindGPGrnSize(GN3)
                Else
                    GN3 = "0"
                End If
                If Match2.Groups("GRNTP").Success Then
                    GrainSzType = Match2.Groups("GRNTP").Value.ToLower
                Else
                    GrainSzType = ""
                End If
                If Match2.Groups("XTRA").Success Then
                    XTRA = Match2.Groups("XTRA").Value.ToString.Trim
                Else
                    XTRA = ""
                End If

                GetGRNSZValue(GN1, GN2, GN3, Sz1, Sz2)

                ' Quarter steps at 0 and 0.25 of a step fall in the upper band and 0.5 and 0.75 in
                ' the lower. The lower writes go to landmark1 + 0.5 step, which AddToDataBase
                ' snaps back to landmark1, the same record.
                For depth = StartInterval To EndInterval Step 0.25 * StepSize


                    landmark1 = Fix(depth / StepSize + 0.05) * StepSize

                    Select Case depth

                        Case landmark1 To landmark1 + 0.49 * StepSize

                            If Sz1 <> 0 Then
                                AddToDataBase(landmark1, "Ugrnsz", Sz1.ToString)
                                If Sz2 <> 0 Then
                                    ' Rnd(1) returns the next value in [0, 1), so about one call
                                    ' in four adds the second range.
                                    If Rnd(1) < 0.25 Then
                                        AddToDataBase(landmark1, "Ugrnsz", Sz2.ToString)
                                    End If

                                End If

                            ElseIf Sz2 <> 0 Then

                                AddToDataBase(landmark1, "Ugrnsz", Sz2.ToString)

                            End If


                        Case landmark1 + 0.5 * StepSize To landmark1 + StepSize

                            If Sz1 <> 0 Then
                                AddToDataBase(landmark1 + 0.5 * StepSize, "Lgrnsz", Sz1.ToString)
                                If Sz2 <> 0 Then
                                    If Rnd(1) < 0.25 Then AddToDataBase(landmark1 + 0.5 * StepSize, "Lgrnsz", Sz2.ToString)
                                End If

                            ElseIf Sz2 <> 0 Then
                                AddToDataBase(landmark1 + 0.5 * StepSize, "Lgrnsz", Sz2.ToString)
                            End If

                    End Select
                Next
                ' The recursive call gets only the text after the crystal word, so each pass
                ' covers a shorter string.
                If XTRA.Trim <> "" Then ParseCarbonateGrainSize(XTRA & " crystalline", StartInterval, EndInterval, StepSize, i)

            Next

        Next


    End Sub

    ''' <summary>
    ''' Writes the same Data to Ugrnsz for the upper half and to Lgrnsz for the lower half of every
    ''' step in the interval, walking in quarter steps. Both writes land on the step's own record
    ''' once AddToDataBase snaps them.
    ''' </summary>
    Private Sub FillGrainSize(ByVal Data As String, ByVal StartInterval As Double, ByVal EndInterval As Double, ByVal Stepsize As Double, ByVal i As Integer)

        Dim depth As Double
        Dim landmark1 As Double

        For depth = StartInterval To EndInterval Step 0.25 * Stepsize

            landmark1 = Fix(depth / Stepsize + 0.05) * Stepsize

            Select Case depth

                Case landmark1 To landmark1 + 0.49 * Stepsize

                    AddToDataBase(landmark1, "Ugrnsz", Data)

                Case landmark1 + 0.5 * Stepsize To landmark1 + Stepsize

                    AddToDataBase(landmark1 + 0.5 * Stepsize, "Lgrnsz", Data)

            End Select
        Next

    End Sub

    ''' <summary>
    ''' Same scheme as ParseCarbonateGrainSize for clastic phrases ending in "grained". The
    ''' (?!\s*silt) guard rejects a size word directly before "silt", so in "fine silt grained" the
    ''' word "fine" is skipped.
    ''' </summary>
    Private Sub ParseGrainSize(ByVal data As String, ByVal StartInterval As Double, ByVal EndInterval As Double, ByVal StepSize As Double, ByVal i As Integer)

        Dim GRNSZ As String
        Dim GRNSZ1 As String
        Dim GRNSZ2 As String
        Dim GrnSzSep As String = "[^,;\.]{1,21}?"
        Dim GRSZST As String = "(silt(y)?|(ultra\s*|very\s*)?fine|medium|(very\s*)?coarse)(?!\s*silt)"
        Dim GRNSZ0 As String = "(?im)" & GRSZST & "[^,;\.]*?(?<GRNTP>grained)(?<XTRA>[^,;\.]*)"
        Dim GRN1 As String = "(?<GRN1>" & GRSZST & ")" & GrnSzSep
        Dim GRN2 As String = "(?<GRN2>" & GRSZST & ")" & GrnSzSep
        Dim GRN3 As String = "(?<GRN3>" & GRSZST & ")" & GrnSzSep
        Dim Sz1 As Byte
        Dim Sz2 As Byte
        Dim GRNSZ3 As String
        Dim GrainSZ As String = "(?im)(((" & GRN1 & ")?" & GRN2 & ")?" & GRN3 & ")(?<GRNTP>grained)(?<XTRA>[^,;\.]*)"
        Dim groupnames As String() = ReturnNamedGroups(GrainSZ)

        Dim Matches2 As MatchCollection
        Dim Match2 As Match
        Dim Matches As MatchCollection = Text.RegularExpressions.Regex.Matches(data, GRNSZ0)
        Dim depth As Double
        Dim landmark1 As Double
        Dim groupname As String
        Dim GrainSzType As String
        Dim GN1 As String
        Dim GN2 As String
        Dim GN3 As String
        Dim XTRA As String

        If Matches.Count = 0 Then Exit Sub

        For Each Match As Match In Matches
            Matches2 = Text.RegularExpressions.Regex.Matches(Match.Value.ToString, GrainSZ)
            CollectGroupNames(Matches2, groupnames)
            For Each Match2 In Matches2

                If Match2.Groups("GRN1").Success Then
                    GN1 = Match2.Groups("GRN1").Value.ToLower
                    GN1 = FindGPGrnSize(GN1)
                Else
                    GN1 = "0"
                End If
                If Match2.Groups("GRN2").Success Then
                    GN2 = Match2.Groups("GRN2").Value.ToLower
                    GN2 = FindGPGrnSize(GN2)
                Else
                    GN2 = "0"
                End If
                If Match2.Groups("GRN3").Success Then
                    GN3 = Match2.Groups("GRN3").Value.ToLower
                    GN3 = FindGPGrnSize(GN3)
                Else
                    GN3 = "0"
                End If
                If Match2.Groups("GRNTP").Success Then
                    GrainSzType = Match2.Groups("GRNTP").Value.ToLower
                Else
                    GrainSzType = ""
                End If
                If Match2.Groups("XTRA").Success Then
                    XTRA = Match2.Groups("XTRA").Value.ToString.Trim
                Else
                    XTRA = ""
                End If

                Select Case GrainSzType.ToLower

                    Case "grained"

                        GetGRNSZValue(GN1, GN2, GN3, Sz1, Sz2)

                        For depth = StartInterval To EndInterval Step 0.25 * StepSize


                            landmark1 = Fix(depth / StepSize + 0.05) * StepSize

                            Select Case depth

                                Case landmark1 To landmark1 + 0.49 * StepSize

                                    If Sz1 <> 0 Then
                                        AddToDataBase(landmark1, "Ugrnsz", Sz1.ToString)
                                        If Sz2 <> 0 Then
                                            If Rnd(1) < 0.25 Then
                                                AddToDataBase(landmark1, "Ugrnsz", Sz2.ToString)
                                            End If

                                        End If

                                    ElseIf Sz2 <> 0 Then

                                        AddToDataBase(landmark1, "Ugrnsz", Sz2.ToString)

                                    End If


                                Case landmark1 + 0.5 * StepSize To landmark1 + StepSize

                                    If Sz1 <> 0 Then
                                        AddToDataBase(landmark1 + 0.5 * StepSize, "Lgrnsz", Sz1.ToString)
                                        If Sz2 <> 0 Then
                                            If Rnd(1) < 0.25 Then AddToDataBase(landmark1 + 0.5 * StepSize, "Lgrnsz", Sz2.ToString)
                                        End If

                                    ElseIf Sz2 <> 0 Then
                                        AddToDataBase(landmark1 + 0.5 * StepSize, "Lgrnsz", Sz2.ToString)
                                    End If


                            End Select
                        Next

                End Select

                ' Reparses the text after "grained" with " grained" appended, catching a second
                ' size phrase in the same clause.
                If XTRA.Trim <> "" Then ParseGrainSize(XTRA & " grained", StartInterval, EndInterval, StepSize, i)

            Next

        Next

    End Sub

    ''' <summary>
    ''' Turns up to three size flags into two range masks by OR-ing every power of two from the
    ''' smaller to the larger. SZ1 covers GRN1 to GRN2 and is 0 unless both are nonzero. SZ2 covers
    ''' GRN2 to GRN3, or is GRN3 alone when GRN2 is 0. fine (4) to coarse (16) with GRN1 absent
    ''' gives SZ1 0 and SZ2 = 4 Or 8 Or 16 = 28.
    ''' </summary>
    Private Sub GetGRNSZValue(ByVal GRN1 As String, ByVal GRN2 As String, ByVal GRN3 As String, ByRef SZ1 As Byte, ByRef SZ2 As Byte)

        Dim GrainSz1 As Byte
        Dim GrainSz2 As Byte
        Dim Sz3 As Byte
        Dim HigSz12 As Byte
        Dim LowSz12 As Byte
        Dim LowSz23 As Byte
        Dim HigSz23 As Byte
        Dim HighestSz13 As Byte
        Dim BinValue As Byte

        Dim TempSZ(2) As Byte




        ' The inputs are strings such as "4", or "0" when a group did not match or FindGPGrnSize
        ' knew no code.
        GrainSz1 = CByte(GRN1)
        GrainSz2 = CByte(GRN2)
        Sz3 = CByte(GRN3)

        TempSZ(0) = 0
        TempSZ(1) = 0
        TempSZ(2) = 0


        If GrainSz1 <> 0 And GrainSz2 <> 0 Then

            HigSz12 = Math.Max((GrainSz1), (GrainSz2))
            LowSz12 = Math.Min((GrainSz1), (GrainSz2))

            BinValue = LowSz12
            TempSZ(0) = 0

            Do Until BinValue > HigSz12
                TempSZ(0) = TempSZ(0) Or BinValue
                BinValue = BinValue * 2
            Loop

        End If


        If GrainSz2 <> 0 And Sz3 <> 0 Then

            HigSz23 = Math.Max((GrainSz2), (Sz3))
            LowSz23 = Math.Min((GrainSz2), (Sz3))

            BinValue = LowSz23
            TempSZ(1) = 0


            Do Until BinValue > HigSz23
                TempSZ(1) = TempSZ(1) Or BinValue
                BinValue = BinValue * 2

            Loop

        ElseIf Sz3 <> 0 Then

            TempSZ(1) = Sz3


        End If

        SZ1 = TempSZ(0)
        SZ2 = TempSZ(1)

    End Sub


    ''' <summary>
    ''' Finds up to three stain words before "oil" and writes one value to OS on every step. The
    ''' first of dead, ques, spot or live wins. A "no" anywhere clears the value and blocks any kind
    ''' after it. Words with no code, such as "trace", leave the value "live". So "trace oil stain"
    ''' gives "live" and "dead oil" gives "dead".
    ''' </summary>
    Private Sub ParseOilStain(ByVal Data As String, ByVal StartInterval As Double, ByVal EndInterval As Double, ByVal StepSize As Double)
        Dim OilSTN As String = "(dead|questionable|spotty|live|rare|trace|patchy|common|minor|medium|moderate(ly)?|no(n)?|even|dark|light|brown)"
        Dim OST1 As String = "((?<OST1>" & OilSTN & ")[^,;\.]{0,30}?)?"
        Dim OST2 As String = "((?<OST2>" & OilSTN & ")[^,;\.]{0,30}?)?"
        Dim OST3 As String = "(?<OST3>" & OilSTN & ")[^,;\.]{0,30}?"
        Dim AllOS(3) As String
        Dim Location As Integer
        Dim groupname As String
        Dim OScode As String
        Dim Oil As String = "(?im)" & OST1 & OST2 & OST3 & "\s*oil\s*(staining|stained|stain)?"
        Dim groupnames As String() = ReturnNamedGroups(Oil)
        Dim Matches As MatchCollection = Text.RegularExpressions.Regex.Matches(Data, Oil)
        Dim trueDepth As Double
        Dim depth As Double
        Dim numberFound As Integer
        Dim gotdead As Boolean

        If Matches.Count = 0 Then Exit Sub
        CollectGroupNames(Matches, groupnames)

        For Each Match As Match In Matches
            For Location = 0 To 3
                AllOS(Location) = ""
            Next

            numberFound = 0

            For Each groupname In groupnames
                If Match.Groups(groupname).Success Then
                    numberFound = numberFound + 1
                    AllOS(numberFound) = FindGPOS(Match.Groups(groupname).Value.ToString)
                End If
            Next
            gotdead = False
            For Location = 0 To 3
                OScode = AllOS(Location).ToLower.Trim
                Select Case OScode
                    Case "dead", "spot", "ques", "live"
                        If Not gotdead Then

                            gotdead = True
                            ' OilSTN is reused here to hold the result; the pattern it held
                            ' earlier is already built into Oil.
                            OilSTN = AllOS(Location).ToLower.Trim

                        End If
                    Case "no"
                        gotdead = True
                        OilSTN = ""

                End Select

            Next
            If Not gotdead And numberFound > 0 Then
                OilSTN = "live"
            End If
            Location = 0

            For depth = StartInterval To EndInterval Step StepSize

                trueDepth = Fix(depth / StepSize + 0.05) * StepSize

                If numberFound > 0 Then
                    Location = Location + 1
                    AddToDataBase(trueDepth, "OS", OilSTN)
                Else
                    AddToDataBase(trueDepth, "OS", "")
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Works in two layers. A wide pass finds each run of a quality word, a percent or a porosity
    ''' type that ends in "porosity". The Porosity pattern then reads up to three quality values
    ''' (pd1 to pd3) and up to three types (portp to portp3) from that run. Quality values fill
    ''' UPerPor and LPerPor per half step, types cycle over steps in POR, and text after "porosity"
    ''' is parsed again.
    ''' </summary>
    Private Sub ParsePorosity(ByVal data As String, ByVal StartInterval As Double, ByVal EndInterval As Double, ByVal StepSize As Double)

        Dim PORST As String = "(occasional|common|upper|some|(very\s+)?rare|trace|(very\s+)?poor(ly)?|fair|(very\s+)?good|excellent|no\s*(visible|observable)|\d{1,2}%?)"
        Dim POR4Gap As String = "[^,;\.]{1,35}?"
        Dim POR4GapNoEnd As String = "[^,;\.]{0,35}?"
        Dim PD1 As String
        Dim PD2 As String
        Dim PD3 As String
        Dim AllPD() As String
        Dim AllOS() As String
        Dim PortP As String
        Dim num As String
        Dim NUM1 As String
        Dim NUM2 As String
        Dim NUM3 As String
        Dim NUM1DSH2 As String
        Dim NUM1Por As String
        Dim NUM2Por As String
        Dim PinPoint As String
        Dim Porosity As String
        Dim XTRA As String
        Dim Location As Integer
        Dim groupname As String
        Dim OSep As String = "(\s*to\s*|\s*and\s*|\s*-\s*|\s+)"
        Dim PortType1 As String = POR4GapNoEnd & "(?<portp>(vuggy|pinpoint|moldic|organic|fracture|fenestral|int(er|ra)clastic|intergranular|intercrystalline|interoolitic|earthy))"
        Dim PortType2 As String = POR4GapNoEnd & "(?<portp2>(vuggy|pinpoint|moldic|organic|fracture|fenestral|int(er|ra)clastic|intergranular|intercrystalline|interoolitic|earthy))"
        Dim PortType3 As String = POR4GapNoEnd & "(?<portp3>(vuggy|pinpoint|moldic|organic|fracture|fenestral|int(er|ra)clastic|intergranular|intercrystalline|interoolitic|earthy))"
        Dim PorosityTypes As String = "(vuggy|pinpoint|moldic|organic|fracture|fenestral|int(er|ra)clastic|intergranular|intercrystalline|interoolitic|earthy)"
        Dim POR As String = ".*?(?<pd1>" & PORST & "|" & PorosityTypes & ").*?" & OSep & _
                            ".*?(?<pd2>" & PORST & "|" & PorosityTypes & ").*?(((" & PortType1 & ")?" & PortType2 & ")?" & PortType3 & ")?(porosity)"
        Dim porosityPre As String = PortType1 & PortType2 & "(porosity)"

        PortP = ""
        NUM1 = "(?<!" & PorosityTypes & ")"
        Porosity = "((((?<pd1>" & PORST & ")" & POR4Gap & ")?(?<pd2>" & PORST & ")" & POR4Gap & ")?(?<pd3>" & PORST & "))?" & _
                   "(((" & PortType1 & ")?" & PortType2 & ")?" & PortType3 & ")?[^,;\.]{0,20}?(porosity)(?<XTRA>[^,\.;]*)"
        NUM3 = "(\d{1,2}%?)"
        NUM1DSH2 = "((?<n1>" & NUM3 & ")" & OSep & "(?<n2>" & NUM3 & "))"
        NUM1Por = "(?<n1>" & NUM3 & ")"
        NUM2Por = PortType1 & "porosity\s+.*?(" & NUM1DSH2 & "|" & NUM1Por & ")"
        Porosity = "(?i)" & Porosity
        ReDim AllPD(3)
        ReDim AllOS(3)
        Dim groupnames As String()
        Dim MorePORDD As MatchCollection
        Dim Matches As MatchCollection
        Dim numb As Integer
        Dim depth As Double
        Dim trueDepth As Double
        Dim numberFound As Integer
        Dim SubStr As String

        ' The first pass allows up to 40 characters without clause punctuation between the lead
        ' word and "porosity", and captures what follows as XTRA.
        Matches = Text.RegularExpressions.Regex.Matches(data, "(?i)(" & PORST & "|" & PorosityTypes & ")[^,;\.]{0,40}?(porosity)(?<XTRA>[^,\.;]*)")

        If Matches.Count = 0 Then Exit Sub
        groupnames = ReturnNamedGroups(Porosity)

        For Each MorePORD2 As Match In Matches
            numberFound = 0
            MorePORDD = Text.RegularExpressions.Regex.Matches(MorePORD2.Value.ToString, Porosity, Text.RegularExpressions.RegexOptions.IgnoreCase Or Text.RegularExpressions.RegexOptions.Multiline)
            CollectGroupNames(MorePORDD, groupnames)
            For numb = 0 To 3
                AllPD(numb) = ""
            Next

            For Each Match3 As Match In MorePORDD

                If Match3.Groups("pd1").Success Then
                    AllPD(1) = FindGPPerPor(Match3.Groups("pd1").Value.ToString.Trim)
                Else
                    AllPD(1) = ""
                End If

                If Match3.Groups("pd2").Success Then
                    AllPD(2) = FindGPPerPor(Match3.Groups("pd2").Value.ToString.Trim)
                Else
                    AllPD(2) = ""
                End If

                If Match3.Groups("pd3").Success Then
                    AllPD(3) = FindGPPerPor(Match3.Groups("pd3").Value.ToString.Trim)
                Else
                    AllPD(3) = ""
                End If

                AllOS(0) = ""
                AllOS(1) = ""
                AllOS(2) = ""
                AllOS(3) = ""

                numberFound = 0

                If Match3.Groups("portp").Success Then
                    numberFound = numberFound + 1
                    AllOS(numberFound) = FindGPPerPor(Match3.Groups("portp").Value.ToString.Trim)
                    ' A type word with no code is not counted, and the next type reuses its slot.
                    If AllOS(numberFound).Trim = "" Then numberFound = numberFound - 1
                End If

                If Match3.Groups("portp2").Success Then
                    numberFound = numberFound + 1
                    AllOS(numberFound) = FindGPPerPor(Match3.Groups("portp2").Value.ToString.Trim)
                    If AllOS(numberFound).Trim = "" Then numberFound = numberFound - 1
                End If

                If Match3.Groups("portp3").Success Then
                    numberFound = numberFound + 1
                    AllOS(numberFound) = FindGPPerPor(Match3.Groups("portp3").Value.ToString.Trim)
                    If AllOS(numberFound).Trim = "" Then numberFound = numberFound - 1

                End If

                XTRA = ""
                If Match3.Groups("XTRA").Success Then XTRA = Match3.Groups("XTRA").Value.ToLower.Trim


                Location = 0
                For depth = StartInterval To EndInterval Step 0.25 * StepSize

                    trueDepth = Fix(depth / StepSize + 0.05) * StepSize
                    Select Case depth
                        Case trueDepth To trueDepth + 0.49 * StepSize
                            ' FillinPercentPorosity ORs into the upper or lower field of the step,
                            ' in the same way as the grain-size fills.
                            FillinPercentPorosity(trueDepth, "UPerPor", AllPD)
                        Case trueDepth + 0.5 * StepSize To trueDepth + StepSize
                            FillinPercentPorosity(trueDepth + 0.5 * StepSize, "LPerPor", AllPD)

                    End Select

                Next

                If numberFound > 0 Then
                    For depth = StartInterval To EndInterval Step StepSize
                        trueDepth = Fix(depth / StepSize) * StepSize
                        Location = Location + 1
                        ' Location was reset before the half-step loop, so each phrase starts its
                        ' type cycle afresh. Vuggy and pinpoint over three steps give p, v, p.
                        AddToDataBase(trueDepth, "POR", AllOS(Location Mod numberFound + 1))

                    Next
                End If

                ' The recursive call sees only the text after "porosity", so each pass covers a
                ' shorter string.
                If XTRA.Trim <> "" Then ParsePorosity(XTRA & " porosity", StartInterval, EndInterval, StepSize)

            Next
        Next


    End Sub

    ''' <summary>
    ''' Collects the nonzero numbers among pd(1) to pd(3), packed to the front of TempSZ; type
    ''' letters read as 0 through Val and are skipped. One value writes its bucket flag. Two or
    ''' three values write every flag from the lower to the higher bucket of the first two, and a
    ''' third value is ignored. "fair to good" gives 9 and 15, buckets 2 and 4, and writes 6.
    ''' </summary>
    Private Sub FillinPercentPorosity(ByVal Depth As Double, ByVal arg As String, ByVal pd() As String)

        Dim Sz1 As Byte
        Dim Sz2 As Byte
        Dim TempSZ(3) As Byte
        Dim UB As Integer
        Dim Low2 As Byte
        Dim High2 As Byte
        Dim LowHigh2 As Byte
        UB = 0

        If Val(pd(1)) > 0 Then

            UB = UB + 1
            TempSZ(UB) = CByte(Val(pd(1)))

        End If

        If Val(pd(2)) > 0 Then

            UB = UB + 1
            TempSZ(UB) = CByte(Val(pd(2)))

        End If

        If Val(pd(3)) > 0 Then

            UB = UB + 1
            TempSZ(UB) = CByte(Val(pd(3)))

        End If

        ' With no numbers (Case 0) nothing is written, so existing flags stay.
        Select Case UB
            Case 0

            Case 1

                Sz1 = ConvertPercentToByte(TempSZ(UB))
                AddToDataBase(Depth, arg, Sz1.ToString)

            Case 2, 3


                Sz1 = ConvertPercentToByte(TempSZ(1))
                Sz2 = ConvertPercentToByte(TempSZ(2))

                High2 = Math.Max((Sz1), (Sz2))
                Low2 = Math.Min((Sz1), (Sz2))

                LowHigh2 = Low2
                Sz1 = 0

                Do Until LowHigh2 > High2
                    Sz1 = Sz1 Or LowHigh2
                    LowHigh2 = LowHigh2 * 2
                Loop

                AddToDataBase(Depth, arg, Sz1.ToString)

        End Select

    End Sub


    Private Sub ParseSneider(ByVal data As String, ByVal StartInterval As Double, ByVal EndInterval As Double, ByVal Stepsize As Double)
        Dim temp As String
        Dim location As Integer
        Dim Depth As Double
        Dim TrueDepth As Double
        Dim NumberFound As Integer
        Dim SneiderR As String
        Dim S As String
        Dim Tem As String

        Dim TempStore(10) As String
        Dim SSS() As String
        Dim Pattern1(5) As String
        Dim CC As MatchCollection


        Tem = data

        Pattern1(0) = "III"
        Pattern1(1) = "II"
        Pattern1(2) = "I\s*A"
        Pattern1(3) = "I\s*B"
        Pattern1(4) = "I\s*C"
        Pattern1(5) = "I\s*D"
        SSS = New String() {"III", "II", "IA", "IB", "IC", "ID"}
        NumberFound = 0


        For Each format As String In Pattern1


            CC = Text.RegularExpressions.Regex.Matches(Tem, format)

            For location = 1 To CC.Count

                NumberFound = NumberFound + 1
                TempStore(NumberFound) = format.Replace("\s*", "")
            Next

            ' Each pattern's matches are removed before the next, shorter pattern runs, so "III"
            ' is not also counted as "II" and "I".
            Tem = Text.RegularExpressions.Regex.Replace(Tem, format, "")

        Next

        If NumberFound = 0 Then Exit Sub

        location = 0

        For Depth = StartInterval To EndInterval Step Stepsize

            TrueDepth = Fix(Depth / Stepsize + 0.05) * Stepsize

            If NumberFound > 0 Then
                location = location + 1

                AddToDataBase(TrueDepth, "Sneider", TempStore(location Mod NumberFound + 1))
            Else
                AddToDataBase(TrueDepth, "Sneider", "")
            End If
        Next

    End Sub

    ''' <summary>
    ''' Runs ExtractSingleDescription over Data with a new OutData, which is what allows
    ''' AddToDataBase to write. It prints the elapsed seconds (ticks times 1e-7) and writes
    ''' OutData's text to TestResults.txt in the program folder.
    ''' </summary>
    Public Sub AutoTest(ByVal Data As String)

        Dim AllData As String
        Dim FileOut As String
        Dim OutFile As System.IO.StreamWriter


        FileOut = My.Application.Info.DirectoryPath & "\DragonTest32.txt"
        Dim fileName As String = My.Application.Info.DirectoryPath & "\TestResults.txt"

        OutData = New System.Text.StringBuilder
        AllData = Data

        Dim StartTick As Long
        Dim EndTick As Long
        StartTick = Now.Ticks

        ExtractSingleDescription(AllData)

        EndTick = Now.Ticks

        System.Console.Write("Elapsed=" & ((EndTick - StartTick) * 0.0000001).ToString)
        My.Computer.FileSystem.WriteAllText(fileName, OutData.ToString, False)

    End Sub

    ''' <summary>
    ''' Returns the group names that are not numbers, in the order Regex.GetGroupNames gives them.
    ''' Named groups follow the numbered ones there, in order of appearance, so SRT1, SRT2 and SRT3
    ''' come back in that order. A name used several times appears once. A pattern with no named
    ''' group gives an empty array.
    ''' </summary>
    Private Function ReturnNamedGroups(ByVal Pattern As String) As String()
        Dim regex As New Text.RegularExpressions.Regex(Pattern)
        Dim groupname As String
        Dim groupnames() As String
        Dim Result() As String
        Dim count As Integer
        Dim counter As Integer

        count = 0

        groupname = ""
        groupnames = regex.GetGroupNames

        For Each groupname In groupnames
            If Not IsNumeric(groupname) Then
                count = count + 1
            End If
        Next

        ReDim Result(count - 1)
        count = 0

        For Each groupname In groupnames
            If Not IsNumeric(groupname) Then
                Result(count) = groupname
                count = count + 1
            End If
        Next

        Return Result

    End Function

    Private Sub CollectGroupNames(ByVal mc As MatchCollection, ByVal GroupNames() As String)


    End Sub


    ''' <summary>
    ''' Splits Data into records, each a depth pair followed by the rest of its line. For each
    ''' record it sets StartInterval and EndInterval and rewrites lithology phrases into spaced
    ''' form. It then passes the record through ExtractDepthRange with throwaway labels, which also
    ''' adds the text item, and dissects it. DoEvents lets the window process messages between
    ''' records.
    ''' </summary>
    Private Sub ExtractSingleDescription(ByVal Data As String)

        Dim AllLithos As MatchCollection
        Dim [single] As Match
        Dim AllDescriptions As MatchCollection
        Dim SingleDescription As Match
        Dim pattern As String
        Dim StartEndStr As String
        Dim PreRuleOut As String
        Dim SPACE4Str As String
        Dim DescriptorStart As String
        Dim SPACE4WDLITHO As String
        Dim PostRuleOut As String

        ' Unlike ExtractDepthRange, the second depth is required here, so a line with a single
        ' depth is not a record.
        StartEndStr = "(\[|\(|\s*)(?<First>\d+(\.\d)?)\s*(\-|.|\s*)\s*(?<Second>\d+(\.\d)?)\s*(\]|\)|\s*)"
        PreRuleOut = "$"
        SPACE4Str = ".{1,8}?"
        DescriptorStart = AssembleLithoType()

        ' With (?m), the lazy (.*?) runs to the line end, so a record never spans lines.
        pattern = "(?im)" & StartEndStr & "(.*?)" & PreRuleOut

        Dim n As Integer

        n = 0

        AllLithos = Text.RegularExpressions.Regex.Matches(Data, pattern)


        For Each [single] In AllLithos
            System.Windows.Forms.Application.DoEvents()

            If [single].Groups("First").Success Then
                ' Val reads the leading number, e.g. "1200.5" gives 1200.5.
                StartInterval = Val([single].Groups("First").Value.ToString)

            End If

            If [single].Groups("Second").Success Then
                EndInterval = Val([single].Groups("Second").Value.ToString)

            End If

            Dim Scrub As String
            Scrub = [single].Value.ToString.Trim
            ' Each lithology phrase is rewritten as LT, LSEP, a space and OP, so
            ' "sandstone:streaks" becomes "sandstone: streaks". The colon or dash stays for
            ' DisectDescription to see.
            Scrub = Text.RegularExpressions.Regex.Replace(Scrub, "(?i)" & DescriptorStart, "${LT}${LSEP} ${OP}")

            Dim FromDepth As New Label
            Dim ToDepth As New Label

            ' ExtractDepthRange takes Scrub ByRef, so the lone-period lines are already removed
            ' when Scrub reaches DisectDescription.
            ExtractDepthRange(Scrub, FromDepth, ToDepth, New Label)

            DisectDescription(Scrub.Trim)
            n = n + 1

        Next

    End Sub

#Region "Do GP"


    Private Sub GetGPData(ByVal data As String)


    End Sub

#End Region

#Region "AccessoryRegEx Generator"
    ''' <summary>
    ''' Writes one line per dictionary long form, quoted and prefixed with "|", to DicRegEx.txt in
    ''' the current directory rather than the program folder.
    ''' </summary>
    Private Sub CreateAccessoryRegex()
        Dim mydictionaryEntry As DictionaryEntry
        Dim sb As New System.Text.StringBuilder

        For Each mydictionaryEntry In Dictionary

            sb.AppendLine("""|" & mydictionaryEntry.Value.ToString.Trim & """")
        Next
        My.Computer.FileSystem.WriteAllText(".\DicRegEx.txt", sb.ToString, False)

    End Sub

#End Region

    ''' <summary>
    ''' Turns the two adjectives into a slot count, with 10 marking an unknown or blank word. When
    ''' both are known and positive, they are averaged with integer division. A negative
    ''' (interbedded) gives -1. One known and one 0 takes the larger. When either is 10 the smaller
    ''' is used, and two 10s are capped to 1. "rare" and "abundant" give 2, "abundant" alone gives
    ''' 3, and "no" alone gives 0.
    ''' </summary>
    Private Function AssignNumberOfAccessorySymbols(ByVal Data() As String) As String

        Dim ac1 As Integer
        Dim ac2 As Integer
        Dim NumberOfSymbols As Integer
        ac1 = AccessoryNumber(Data(0))
        ac2 = AccessoryNumber(Data(1))


        If ac1 < 10 And ac2 < 10 Then

            If ac1 > 0 And ac2 > 0 Then
                NumberOfSymbols = (ac1 + ac2) \ 2
            ElseIf ac1 < 0 Or ac2 < 0 Then
                NumberOfSymbols = -1
            Else
                NumberOfSymbols = Math.Max(ac1, ac2)
            End If

        Else


            NumberOfSymbols = Math.Min(ac1, ac2)
        End If

        If NumberOfSymbols > 3 Then NumberOfSymbols = 1


        Return NumberOfSymbols.ToString

    End Function

    ''' <summary>
    ''' Returns -1 for interbedded, 1 to 3 from sparse to dense words, 0 for no or non, and 10 for
    ''' anything else, including an empty string.
    ''' </summary>
    Private Function AccessoryNumber(ByVal Num As String) As Integer

        Select Case Num.ToLower.Trim
            Case "interbedded"

                Return -1

            Case "minor", "rare", "rarely", "slightly", "some", "trace"

                Return 1

            Case "moderate", "moderately", "occasional", "occasionally", "commonly", "common", "evenly", "even"

                Return 2

            Case "abundant", "abundantly", "dense", "densely", "very", "highly", "high", "predominant", "predominantly"

                Return 3

            Case "no", "non"

                Return 0

        End Select

        Return 10

    End Function

    ''' <summary>
    ''' Acts only when Litho contains "marlstone". A "dolomitic" anywhere in Desc picks the
    ''' dolomitic LithoLookup key, and anything else picks the calcareous one. Desc is never
    ''' changed.
    ''' </summary>
    Private Sub ReasonOutMarlstone(ByRef Litho As String, ByRef Desc As String)
        Dim Marlstone As String
        Dim desc2 As String
        Dim Dolomitic As String
        Dim MarlstoneLithoType As String

        desc2 = Desc.ToLower
        Dolomitic = "(?im)dolomitic"

        MarlstoneLithoType = Litho.ToLower
        Marlstone = "(?im)marlstone"

        If Not Text.RegularExpressions.Regex.IsMatch(Litho, Marlstone) Then Exit Sub

        If Text.RegularExpressions.Regex.IsMatch(Desc, Dolomitic) Then
            Litho = "marlstonedolomitic"
        Else
            Litho = "marlstonecalcareous"
        End If

    End Sub

    ''' <summary>
    ''' True only for a limestone or dolomite lithology whose description has none of crystals,
    ''' cryptocrystalline or sucrosic; every other case gives False.
    ''' </summary>
    Private Function ReasonOutCrystallineAccessory(ByRef Litho As String, ByRef Desc As String) As Boolean
        Dim Limestone As String
        Dim Dolomite As String
        Dim crystalline As String

        Limestone = "(?im)(limestone|dolomite)"
        crystalline = "(?im)(crystals|cryptocrystalline|sucrosic)"

        If Text.RegularExpressions.Regex.IsMatch(Litho, Limestone) Then
            If Text.RegularExpressions.Regex.IsMatch(Desc, crystalline) Then
                Return (False)
            Else
                Return (True)
            End If
        End If

        Return (False)

    End Function


    ''' <summary>
    ''' A limestone whose description has "crypto" and "crystalline" with up to four characters
    ''' between them, as in "crypto-crystalline", becomes the mud variant. Any other limestone
    ''' becomes the grain variant.
    ''' </summary>
    Private Sub ReasonOutLimestone(ByRef Litho As String, ByRef Desc As String)
        Dim LimestoneLithoType As String
        Dim Microcrypto As String
        Dim desc2 As String
        Dim Limestone As String

        desc2 = Desc.ToLower
        Microcrypto = "(?im)crypto(.){0,4}?crystalline"
        LimestoneLithoType = Litho.ToLower.Trim
        Limestone = "(?im)limestone"

        If Not Text.RegularExpressions.Regex.IsMatch(Litho, Limestone) Then Exit Sub

        If Text.RegularExpressions.Regex.IsMatch(Desc, Microcrypto) Then
            Litho = "limestonemud".ToUpper
        Else
            Litho = "limestonegrain".ToUpper

        End If

    End Sub

    ''' <summary>
    ''' Lower-cases the term, lets SplitLitho pick one side of an "a/b" range, removes spaces and
    ''' looks the result up. An unknown term gives "", and FillInLithology writes nothing for it.
    ''' </summary>
    Private Function FindGPLithoCode(ByVal Litho As String) As String

        Dim LithoTemp As String
        LithoTemp = SplitLitho(Litho.ToLower)
        LithoTemp = LithoTemp.Replace(" ", "")

        If LithoLookup.ContainsKey(LithoTemp) Then

            Return LithoLookup.Item(LithoTemp).ToString

        Else

            Return ""

        End If

    End Function

    ''' <summary>
    ''' Picks one side of a "/" pair. The Static counters last for the whole program run, not for
    ''' one block. SliceNumber rises on each call that has a slash, and SelectItem rises on every
    ''' second such call. Successive calls give sides 0, 1, 1, 0, 0, 1, 1, so each side is chosen
    ''' twice in a row after the first call.
    ''' </summary>
    Private Function SplitLitho(ByVal Litho As String) As String
        Static SelectItem As Integer = 0
        Static SliceNumber As Integer = 0

        If InStr(Litho, "/") = 0 Then
            Return (Litho)
        End If

        SliceNumber = SliceNumber + 1

        If (SliceNumber Mod 2 = 0) Then
            SelectItem = SelectItem + 1
        End If

        Dim Part() As String = Litho.Split("/".ToCharArray, StringSplitOptions.RemoveEmptyEntries)

        Return Part(SelectItem Mod 2)

    End Function

    ''' <summary>
    ''' Lower-cases and removes spaces before the lookup, so "heavy minerals" finds "heavyminerals".
    ''' Unknown phrases give "", and ParseAccessories does not place them.
    ''' </summary>
    Private Function FindGPAccsCode(ByVal Accs As String) As String

        Dim AcsTemp As String
        AcsTemp = Accs.ToLower
        AcsTemp = AcsTemp.Replace(" ", "")


        If AccesLookup.ContainsKey(AcsTemp) Then

            Return AccesLookup.Item(AcsTemp).ToString

        Else

            Return ""

        End If

    End Function

    ''' <summary>
    ''' Dashes are removed as well, so "very-fine" and "very fine" both find "veryfine". Unknown
    ''' words give "0", which GetGRNSZValue treats as absent.
    ''' </summary>
    Private Function FindGPGrnSize(ByVal GrnSz As String) As String

        Dim GrnzSzTemp As String
        GrnzSzTemp = GrnSz.ToLower
        GrnzSzTemp = GrnzSzTemp.Replace(" ", "")
        GrnzSzTemp = GrnzSzTemp.Replace("-", "")

        If GrainSizeLookup.ContainsKey(GrnzSzTemp) Then
            Return GrainSizeLookup.Item(GrnzSzTemp).ToString
        End If
        Return "0"
    End Function

    ''' <summary>
    ''' A table word gives its percent or type code. Otherwise, text that Val reads as a positive
    ''' number, such as "12%", is returned as typed, and anything else gives "".
    ''' </summary>
    Private Function FindGPPerPor(ByVal PerPor As String) As String

        Dim PerPorTemp As String
        PerPorTemp = PerPor.ToLower
        PerPorTemp = PerPorTemp.Replace(" ", "")


        If PerPorLookup.ContainsKey(PerPorTemp) Then
            Return PerPorLookup.Item(PerPorTemp).ToString
        End If

        If Val(PerPorTemp) > 0 Then Return PerPor

        Return ""

    End Function

    ''' <summary>
    ''' Unmatched stain words such as "trace" return "", which ParseOilStain counts as neither a
    ''' kind nor "no".
    ''' </summary>
    Private Function FindGPOS(ByVal OS As String) As String
        Dim OSTemp As String

        OSTemp = OS.ToLower
        OSTemp = OSTemp.Replace(" ", "")


        If OilStainLookup.ContainsKey(OSTemp) Then
            Return OilStainLookup.Item(OSTemp).ToString
        End If

        Return ""
    End Function

    Private Function FindGPRND(ByVal RND As String) As String
        Dim RNDTemp As String

        RNDTemp = RND.ToLower
        RNDTemp = RNDTemp.Replace(" ", "")

        If RoundedLookUp.ContainsKey(RNDTemp) Then Return RoundedLookUp.Item(RNDTemp).ToString

        Return ""
    End Function

    Private Function FindGPSRT(ByVal SRT As String) As String
        Dim SRTTemp As String

        SRTTemp = SRT.ToLower
        SRTTemp = SRTTemp.Replace(" ", "")

        If SortingLookUp.ContainsKey(SRTTemp) Then Return SortingLookUp.Item(SRTTemp).ToString

        Return ""
    End Function

    ''' <summary>
    ''' Buckets a percent into one flag: 0 to 6 gives 1, then up to 12 gives 2, up to 18 gives 4, up
    ''' to 24 gives 8, and above 24 gives 16. Select Case takes the first matching range, so a
    ''' shared bound goes to the lower bucket: 6 gives 1 and 12 gives 2.
    ''' </summary>
    Private Function ConvertPercentToByte(ByVal arg As Byte) As Byte

        Select Case arg
            Case 0 To 6
                ConvertPercentToByte = 1
            Case 6 To 12
                ConvertPercentToByte = 2
            Case 12 To 18
                ConvertPercentToByte = 4
            Case 18 To 24
                ConvertPercentToByte = 8
            Case Is > 24
                ConvertPercentToByte = 16
            Case Else
                ConvertPercentToByte = 0
        End Select


    End Function


    ''' <summary>
    ''' Measures the text at the track width through TextBoxSizing and stores a text item with that
    ''' size at CurvePosition. CurvePosition snaps the start depth plus half a step, so with
    ''' StepSize 1, depth 1200.3 gives Fix(1200.9) = 1200 and 1200.6 gives Fix(1201.2) = 1201.
    ''' </summary>
    Private Sub AddTextBox(ByVal ShorthandText As String, ByVal Interval As String, ByVal Depth As Double)
        Dim TextItem As New clsTextItem
        Dim CurvePosition As Double

        CurvePosition = Fix((Depth + 0.5 * StepSize + 0.05) / StepSize + 0.05) * StepSize


        TextBoxSizing.Font = DefaultFont
        TextBoxSizing.Text = Interval.Trim & " " & ShorthandText
        TextBoxSizing.BorderStyle = BorderStyle.FixedSingle
        ' PreferredHeight reflects the text wrapped at the fixed width; 20 pixels are added, and
        ' that height is stored on the item.
        TextBoxSizing.Height = TextBoxSizing.PreferredHeight + 20

        TextItem.Item("Bold") = False
        TextItem.Item("Color") = Color.Black
        TextItem.Item("Depth") = CurvePosition
        TextItem.Item("Height") = TextBoxSizing.Height
        TextItem.Item("Interval") = Interval
        TextItem.Item("Italic") = False
        TextItem.Item("Justify") = HorizontalAlignment.Left
        TextItem.Item("Left") = "0"
        TextItem.Item("Text") = ShorthandText
        TextItem.Item("Underline") = False
        TextItem.Item("Width") = TextBoxSizing.Width
        TextItem.Item("Font") = DefaultFont

        TextObject.Add(TextItem)

    End Sub

    ''' <summary>
    ''' The single write path into Lithodata. It snaps Depth to the grid and does nothing while
    ''' OutData is Nothing or when the curve returns Nothing at that depth. For the four size and
    ''' porosity fields it ORs the new flag into the stored one, so writes add up: "4" plus "8"
    ''' stores "12". "-0" resets such a field to "0". All other fields are overwritten, so the last
    ''' write wins.
    ''' </summary>
    Private Sub AddToDataBase(ByVal Depth As Double, ByVal Field As String, ByVal Value As String)
        Dim TrueDepth As Double
        Dim TempLitho As clsLithoData
        Dim LifeStreams As Byte
        TrueDepth = Fix(Depth / StepSize + 0.05) * StepSize

        If OutData IsNot Nothing Then

            TempLitho = CType(Lithodata.Item(TrueDepth), clsLithoData)

            If Not TempLitho Is Nothing Then

                Select Case Field

                    Case "UPerPor", "LPerPor", "Ugrnsz", "Lgrnsz"

                        If Value = "-0" Then
                            TempLitho.Item(Field) = "0"
                        Else
                            LifeStreams = CType(TempLitho.Item(Field), Byte) Or CType(Value, Byte)
                            TempLitho.Item(Field) = LifeStreams.ToString
                        End If

                    Case Else
                        TempLitho.Item(Field) = Value

                End Select

            End If


        End If


    End Sub
#Region "2010 update"

    ''' <summary>
    ''' Joins split spellings so that later lookups see one word: "sub rounded" becomes "subrounded"
    ''' and "crypto - crystalline" becomes "cryptocrystalline", with subangular and microcrystalline
    ''' handled the same way. Desc is rewritten in place.
    ''' </summary>
    Private Sub ProprocessDescription(ByRef Desc As String)

        Desc = Text.RegularExpressions.Regex.Replace(Desc, "(?im)sub\s*rounded", "subrounded")

        Desc = Text.RegularExpressions.Regex.Replace(Desc, "(?im)sub\s*angular", "subangular")

        Desc = Text.RegularExpressions.Regex.Replace(Desc, "(?im)crypto(\s*|\s*-\s*)crystalline", "cryptocrystalline")
        Desc = Text.RegularExpressions.Regex.Replace(Desc, "(?im)micro(\s*|\s*-\s*)crystalline", "microcrystalline")

    End Sub
#End Region

End Module
