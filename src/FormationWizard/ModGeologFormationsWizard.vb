' Loads a table of formation abbreviations, age ranges and full names from a text file beside the
' executable into an in-memory dictionary, then matches typed text against it and reports the
' result on the console and on frmFormationWizard's result label. ReadFormationsFile must run
' before either matcher, because both only read the dictionary it fills. Each record gets a regex
' built from its normalized full name in which every character is optional, so a shortened
' spelling can still match. FindFormationMatch2 ranks records by matched-character count, while
' FindFormationMatch tries exact text first and then those regexes.
Namespace FormationWizard
Module ModGeologFormationsWizard
    ''' <summary>
    ''' Keys are load-order integers from 0, so repeated abbreviations in the file become separate
    ''' entries.
    ''' </summary>
    Private FormationsDB As New Dictionary(Of Integer, ClsGeologFormationRecord)
    Public FormationsPattern As String = "^\s*(?<num1>\S*)\s*TEXT_DATUM\s*(?<ID>\d*)\s(?<depth>\S*)\s*(?<txt>.+?)\s*(?<top>\d{2,})"

    Public Sub ReadFormationsFile()
        ' If the file is missing, the method returns before the Clear call, so records from an
        ' earlier load stay in place.
        Dim FilePath As String = My.Application.Info.DirectoryPath & "\frms.txt"
        If Not My.Computer.FileSystem.FileExists(FilePath) Then
            Return
        End If
        Dim FileContent As String = My.Computer.FileSystem.ReadAllText(FilePath)
        ' One match per line as abbreviation, start age, end age, then the rest as the name: "Kt
        ' 66 145 Upper Chalk" gives Kt, 66, 145 and "Upper Chalk". Because \s also matches line
        ' breaks, a line with fewer than three tokens takes the missing ones from the next line.
        Dim MyRegexPattern As String = "^\s*(?<abbrev>\S+)\s*(?<AgeFrom>\S+)\s*(?<AgeTo>\S+)\s*(?<Formation>.*)\s*$"
        Dim FormationAbbrev As String
        Dim FormationLongHand As String
        Dim FormationAgeFrom, FormationAgeTo As Double
        Dim ctMatches As Integer = 0
        Dim ctKey As Integer = 0
        ' Any exception ends the load silently, leaving whatever records were already added.
        Try
            Dim MyRegex As New System.Text.RegularExpressions.Regex(MyRegexPattern, Text.RegularExpressions.RegexOptions.Multiline)
            FormationsDB.Clear()
            For Each m As System.Text.RegularExpressions.Match In MyRegex.Matches(FileContent)
                ctMatches += 1
                FormationAbbrev = m.Groups("abbrev").Value.ToString.Trim
                ' Val reads only a leading number, so a non-numeric age token becomes 0.
                FormationAgeFrom = Val(m.Groups("AgeFrom").Value.ToString)
                FormationAgeTo = Val(m.Groups("AgeTo").Value.ToString)
                FormationLongHand = m.Groups("Formation").Value.ToString.Trim

                Dim r As New ClsGeologFormationRecord
                Dim srchPatt As String = NormalizeText(FormationLongHand)
                ' Built from the full name but applied to the typed text. "^" ties the match to
                ' the start, so each record yields at most one match. "h?a?p?p?y?
                ' \ ?b?i?r?t?h?d?a?y?" matches all 8 characters of "hpy bday".
                srchPatt = "^" & MakeTextSearchable(srchPatt)
                r.AgeFrom = FormationAgeFrom
                r.AgeTo = FormationAgeTo
                r.FormationAbbreviation = FormationAbbrev
                r.FormationLongHand = FormationLongHand
                r.SearchPattern = srchPatt
                ' ctKey rises once per record, so Add never meets a duplicate key.
                FormationsDB.Add(ctKey, r)
                ctKey += 1
            Next
            Console.WriteLine("done count=" & FormationsDB.Count.ToString)
        Catch Ex As Exception
            'nop
        End Try
    End Sub

    ''' <summary>
    ''' Two passes. The first records the highest character score and returns at once on a
    ''' case-sensitive exact abbreviation match. The second picks, among the records tying that
    ''' score, the one with the shortest trimmed full name. A strict &lt; keeps the earliest record
    ''' on equal length. For example, scores of 5, 7 and 7 with names of 20 and 12 characters select
    ''' the 12-character name. An empty dictionary reports "No solution found".
    ''' </summary>
    Public Sub FindFormationMatch2(ByVal Source As String)
        Dim BestGuess As ClsGeologFormationRecord = Nothing
        Dim m As Double = 0
        Dim qty As Double = 0
        ' Starts at 9999, so a full name of 9999 or more characters can never be chosen.
        Dim minLen As Long = 9999
        For Each MyKvp As KeyValuePair(Of Integer, ClsGeologFormationRecord) In FormationsDB
            m = MyKvp.Value.NumberOfMatchedCharacters(Source)
            If m > qty Then qty = m
            If MyKvp.Value.FormationAbbreviation = Source Then
                Console.WriteLine("Solution=" & MyKvp.Value.FormationLongHand)
                frmFormationWizard.lblResult.Text = "Solution=" & MyKvp.Value.FormationLongHand
                Return
            End If
        Next

        For Each MyKvp As KeyValuePair(Of Integer, ClsGeologFormationRecord) In FormationsDB
            m = MyKvp.Value.NumberOfMatchedCharacters(Source)
            Dim l As Long = MyKvp.Value.FormationLongHand.Trim.Length
            If m = qty And l < minLen Then
                minLen = l
                BestGuess = MyKvp.Value
            End If
        Next

        If BestGuess IsNot Nothing Then
            Console.WriteLine("Suggested solution=" & BestGuess.FormationLongHand & " abbrev=" & BestGuess.FormationAbbreviation)
            frmFormationWizard.lblResult.Text = "Suggested solution=" & BestGuess.FormationLongHand & " abbrev=" & BestGuess.FormationAbbreviation
        Else
            Console.WriteLine("Nothing found")
            frmFormationWizard.lblResult.Text = "No solution found"
        End If
        frmFormationWizard.lblResult.Refresh()

    End Sub

    ''' <summary>
    ''' Step 1 compares the raw input case-sensitively with both forms. Step 2 runs each record's
    ''' anchored pattern on the normalized input, which yields at most one match per record,
    ''' possibly empty.
    ''' </summary>
    Private Sub FindFormationMatch(ByVal Source As String)
        Dim BestGuess As ClsGeologFormationRecord = Nothing
        Dim m As System.Text.RegularExpressions.Match
        Dim ret As String = ""
        Dim NormalizedText As String = ""
        Dim pctMatchQty As Double = 0
        Dim i As Integer
        Dim IndexesFound As New Hashtable
        Dim ctKey As Integer = 0
        Dim TestMin As Integer = 999
        Dim TestMin2 As Integer = 999
        Dim MatchedFormation, CurrentFormation As ClsGeologFormationRecord
        NormalizedText = NormalizeText(Source)
        'step 1: exact match of either the abbrev or longhand form
        For Each MyKvp As System.Collections.Generic.KeyValuePair(Of Integer, ClsGeologFormationRecord) In FormationsDB
            CurrentFormation = MyKvp.Value
            If Source = CurrentFormation.FormationAbbreviation Then
                'exact match found
                MatchedFormation = CurrentFormation
                GoTo ShowResult
            End If
            If Source = CurrentFormation.FormationLongHand Then
                'exact match found
                MatchedFormation = CurrentFormation
                GoTo ShowResult
            End If
        Next
        'step 2: pattern search
        For Each MyKvp As System.Collections.Generic.KeyValuePair(Of Integer, ClsGeologFormationRecord) In FormationsDB
            CurrentFormation = MyKvp.Value
            Dim MyRegex As New System.Text.RegularExpressions.Regex(CurrentFormation.SearchPattern)
            For Each m In MyRegex.Matches(NormalizedText)
                ' A record replaces the current choice only if it is no worse on both distances
                ' together. Using <= lets later records win ties. For input "hpy bday" against
                ' "happy birthday", the match is 8 long, giving distances of 0 to the input and 6
                ' to the name.
                If Math.Abs(m.Length - NormalizedText.Length) <= TestMin2 And _
                    Math.Abs(m.Length - CurrentFormation.FormationLongHand.Length) <= TestMin Then
                    pctMatchQty = m.Length / CurrentFormation.FormationLongHand.Length
                    TestMin = Math.Abs(m.Length - CurrentFormation.FormationLongHand.Length)
                    TestMin2 = Math.Abs(m.Length - NormalizedText.Length)
                    i = m.Length
                    Console.WriteLine(m.Length.ToString & " " & CurrentFormation.FormationLongHand & " min=" & TestMin.ToString & " min2=" & TestMin2.ToString)
                    MatchedFormation = CurrentFormation
                End If
            Next
        Next

' Both the exact-match jumps and the end of the pattern loop arrive here.
ShowResult:
        If MatchedFormation IsNot Nothing Then
            Console.WriteLine("Suggested solution=" & MatchedFormation.FormationLongHand & " abbrev=" & MatchedFormation.FormationAbbreviation)
            frmFormationWizard.lblResult.Text = "Suggested solution=" & MatchedFormation.FormationLongHand & " abbrev=" & MatchedFormation.FormationAbbreviation
        Else
            Console.WriteLine("Nothing found")
            frmFormationWizard.lblResult.Text = "No solution found"
        End If
        frmFormationWizard.lblResult.Refresh()

    End Sub

    ''' <summary>
    ''' Runs the pattern on sample text. "happy,-.     birthday" normalizes to "happy birthday", and
    ''' the message prints only when a match equals the whole test string.
    ''' </summary>
    Private Sub Substitute()
        Dim Txt As String = "happy,-.     birthday"
        Dim NormalizedText As String = ""
        Dim m As System.Text.RegularExpressions.Match
        Dim ret As String = ""
        Dim rex As System.Text.RegularExpressions.Regex
        NormalizedText = NormalizeText(Txt)
        ret = MakeTextSearchable(NormalizedText)
        rex = New System.Text.RegularExpressions.Regex(ret)
        Console.WriteLine(NormalizedText)
        Console.WriteLine(ret)
        ret = "hpy bday"

        For Each m In rex.Matches(ret)
            If m.ToString = ret Then
                Console.WriteLine(m.Length.ToString & " " & ret & " matches " & NormalizedText)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Escapes every character except newline, which "." does not match, and makes it optional. For
    ''' example, "ab c" becomes "a?b?\ ?c?".
    ''' </summary>
    Private Function MakeTextSearchable(ByVal txt As String) As String
        Dim rex As New System.Text.RegularExpressions.Regex("(?<char>.)")
        Return rex.Replace(txt, Function(c As System.Text.RegularExpressions.Match) System.Text.RegularExpressions.Regex.Escape(c.Value) & "?")
    End Function

    ''' <summary>
    ''' Turns quotes and the listed punctuation into spaces, then collapses whitespace runs into one
    ''' space. Case and trimming are left unchanged, so "Upper-Jurassic (Malm)" becomes "Upper
    ''' Jurassic Malm " with a trailing space.
    ''' </summary>
    Public Function NormalizeText(ByVal OldText As String) As String
        Dim Ret As String = ""
        Dim RemovePunctRex, RemoveSpacesRex As System.Text.RegularExpressions.Regex
        Dim rexPattern As String = "[,;:\.\-\(\)\t\\\/]"
        Dim rexPattern2 As String = "\s+"
        RemoveSpacesRex = New System.Text.RegularExpressions.Regex(rexPattern2)
        RemovePunctRex = New System.Text.RegularExpressions.Regex(rexPattern)
        Ret = OldText.Replace("""", " ")
        Ret = Ret.Replace("'", " ")
        Ret = RemovePunctRex.Replace(Ret, " ")
        Ret = RemoveSpacesRex.Replace(Ret, " ")
        Return Ret
    End Function

    ''' <summary>
    ''' Splits on single spaces, so runs of spaces add empty entries to the count, and an empty
    ''' string counts as 1.
    ''' </summary>
    Private Function WordCount(ByVal txt As String) As Integer
        Dim words() As String
        Dim ctr As Integer = 0
        words = Split(txt, " ")
        Return words.Length
    End Function

End Module
End Namespace
