Imports System.Drawing.Printing
Imports System.Collections
Imports System.Text.RegularExpressions
''' <summary>
''' Iterface class used to build a column header records
''' </summary>
Public Class ClsGeologFormationRecord
    Private m_Abbreviation As String = ""
    Private m_Longhand As String = ""
    Private m_SearchPattern As String = ""
    Private m_AgeFrom As Double = 0
    Private m_AgeTo As Double = 0
    Private m_MatchString As String = ""
    Private m_Re As Regex
    ''' <summary>
    ''' Used to check if more than one word in a pattern has been found
    ''' </summary>
    ''' <remarks></remarks>
    Private m_MultiWordPattern As String = "(?<word>\s*\w+\s*)(\w+\s*){#}"

    Property FormationAbbreviation() As String
        Get
            Return m_Abbreviation
        End Get
        Set(ByVal value As String)
            m_Abbreviation = value

        End Set
    End Property
    Property FormationLongHand() As String
        Get
            Return m_Longhand
        End Get
        Set(ByVal value As String)
            m_Longhand = value
            InitSearch(RemoveIllegalCharacters(m_Longhand))
        End Set
    End Property
    Private Function RemoveIllegalCharacters(ByVal Item As String) As String
        Item = Item.Replace("""", "")
        Item = Item.Replace("/", " ")
        Item = Item.Replace(",", " ")
        Item = Item.Replace(".", " ")
        Item = Item.Replace("-", " ")
        Item = Item.Replace("#", "")
        Item = Item.Replace("&", "AND")
        Item = Item.Replace("(", "")
        Item = Item.Replace(")", "")

        Item = Item.Replace(" 1ST", "1ST")
        Item = Item.Replace(" 2ND", "2ND")
        Item = Item.Replace(" 3RD", "3RD")
        Item = Item.Replace(" 4TH", "4TH")
        Item = Item.Replace(" 5TH", "5TH")
        Item = Item.Replace(" 6TH", "6TH")
        Item = Item.Replace(" 7TH", "7TH")
        Item = Item.Replace("'", "")
        Return Item
    End Function
    Property SearchPattern() As String
        Get
            Return m_SearchPattern
        End Get
        Set(ByVal value As String)
            m_SearchPattern = value
        End Set
    End Property

    Property AgeFrom() As Double
        Get
            Return m_AgeFrom
        End Get
        Set(ByVal value As Double)
            m_AgeFrom = value
        End Set
    End Property
    Property AgeTo() As Double
        Get
            Return m_AgeTo
        End Get
        Set(ByVal value As Double)
            m_AgeTo = value
        End Set
    End Property
    Private Sub InitSearch(ByVal StringToMatch As String)
        Dim st As String = ""
        Dim MatchCounter As Hashtable
        'returns the full pattern to match
        ' This pattern basically allows one letter to be missed out given that there is a following letter,
        'or to skip two letters.  It replaces the need for a spellchecker.
        Dim Pattern2 As String = "(?<char>\w)"
        Dim Pattern1 As String = "(.{0,2}?${char})?"

        Dim ExpressionPattern As String = "\s+|\-"
        Dim GotMatch As New Regex(ExpressionPattern)
        'split the search string into a string array, on spaces - so each word comes out separate
        Dim Words() As String = Regex.Split(StringToMatch, ExpressionPattern)

        Dim itemKey As String
        Dim itemCount As Integer
        'splits and parses the search pattern
        MatchCounter = New Hashtable
        itemCount = 1
        st = GotMatch.Replace(StringToMatch, " ")
        GotMatch = New Regex(Pattern2)
        m_MatchString = ""
        m_MultiWordPattern = "(?<word>\s*\w+\s*)(\w+\s*){#}".Replace("#", (Words.Length - 1).ToString.Trim)
        For Each itemKey In Words
            If itemKey IsNot Nothing Then
                itemCount = 1
                If MatchCounter.ContainsKey(itemKey.ToString.ToUpper.Trim) Then
                    itemCount = CInt(MatchCounter.Item(itemKey.ToString.ToUpper.Trim))
                    itemCount = itemCount + 1
                    MatchCounter.Item(itemKey.ToString.ToUpper.Trim) = itemCount
                Else
                    MatchCounter.Add(itemKey.ToString.ToUpper.Trim, itemCount)
                End If
                st = "(?<" + Regex.Replace(Regex.Replace(itemKey.Trim, "\W", ""), "^(?=\d)", "_") + itemCount.ToString.Trim() + ">" + _
                     GotMatch.Replace(Regex.Escape(itemKey), Pattern1) + ")"
                m_MatchString &= st & "\s*"
            End If
        Next
        m_Re = New Regex(m_MatchString)
    End Sub
    Public Function NumberOfMatchedCharacters(ByVal CompareTo As String) As Integer
        Dim i As Integer = 0
        Dim gname As String
        Dim MyNames() As String
        Dim count As Integer = 0
        Dim m As Match

        Dim MaxCount As Integer = 0
        Dim charCount As Integer = 0
        Dim Mwm As Match
        Dim st As String = ""
        Dim Rsp As New Regex("\s+")
        st = Rsp.Replace(CompareTo, " ")
        st = RemoveIllegalCharacters(st)
        count = 0
        charCount = 0
        MyNames = m_Re.GetGroupNames()
        m = m_Re.Match(st)
        Dim start As Integer = 0
        MaxCount = 0
        Dim MuliWordRegEx As New Regex(m_MultiWordPattern)
        If CompareTo = m_Abbreviation Then
            Console.WriteLine("Abbv=" + CompareTo.Length.ToString)
            Return m_Abbreviation.Length
        End If
        start = 0
        'For each word in the string
        Do
            Mwm = MuliWordRegEx.Match(st, start)
            If Not Mwm.Success Then
                Exit Do
            End If
            m = m_Re.Match(Mwm.ToString)
            i = 0
            ' For each group name or named match
            For Each gname In MyNames
                If gname IsNot Nothing Then
                    If Not IsNumeric(gname) Then
                        ' If we have a match to a named match
                        If m.Groups(gname).Value.ToString.Trim.Length > 1 Then
                            i += Me.Characters(gname, m.Groups(gname).Value.ToString.Trim) ' count character too!
                        End If
                        'add the character count to the i count of names matched
                    End If
                End If
                If i > MaxCount Then MaxCount = i
            Next
            start = start + Mwm.Groups("word").Length
        Loop
        Return MaxCount
    End Function
    Private Function Characters(ByVal Data As String, ByVal Guess As String) As Integer
        Dim Count As Integer = 0
        For i As Integer = 1 To Guess.Length
            If Data.Contains(Guess.Substring(i - 1, 1)) Then
                Count += 1
            Else
                Count -= 1
            End If
        Next
        Return Count
    End Function
End Class

''' <summary>
''' Stores and formats the GPNET Header information
''' This should be updated by the Header Configuration Dialogue
''' </summary>
''' <remarks></remarks>
<Serializable()> _
Public Class clsGPXHeader
    Implements IControlLookUp
    ''' <summary>
    ''' Stores the values by tags in a hash table
    ''' </summary>
    ''' <remarks></remarks>
    Private m_HeaderFields As New Hashtable(1000)
    ''' <summary>
    ''' Used for Indenting XML statements
    ''' </summary>
    ''' <remarks></remarks>
    Private m_Indent As String = "    "

    Private m_PrintHeaderType As clsTypePrintedHeader
    WriteOnly Property PrintHeader() As clsTypePrintedHeader Implements IControlLookUp.PrintHeader
        Set(ByVal value As clsTypePrintedHeader)
            m_PrintHeaderType = value
        End Set
    End Property
    Private Sub IControlLookUp_Add(ByVal key As String, ByVal Value As String) Implements IControlLookUp.Add
        If key.Trim = "" Then Return
        If m_HeaderFields.ContainsKey(key) Then
            m_HeaderFields.Item(key) = Value
        Else
            m_HeaderFields.Add(key, Value)
        End If
    End Sub
    Private Sub IControlLookUp_Remove(ByVal Key As String) Implements IControlLookUp.Remove
        m_HeaderFields.Remove(Key)
    End Sub
    Private Sub IControlLookUp_Clear() Implements IControlLookUp.Clear
        m_HeaderFields.Clear()
    End Sub
    Public Sub Render(ByVal sender As Object, ByVal e As PrintPageEventArgs, ByVal Canvas As IGraphicsObject) Implements IControlLookUp.Render
        If Not m_PrintHeaderType Is Nothing Then m_PrintHeaderType.PrintHeader(sender, e, Me, Canvas)
        ' Unless it's explicitly made clear that the print should end, it continues until
        'all the columns in the sample file have been exhausted.
        If Item("Hdr_Done") = "1" Then e.HasMorePages = True
    End Sub
    Private Function Item(ByVal Key As String) As String Implements IControlLookUp.Item


        If m_HeaderFields.Contains(Key) Then
            Return m_HeaderFields.Item(Key).ToString.Trim
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Prints the XML header info for all the
    ''' stored keys and values. Only prints if the key value .ToString.Length is not 0
    ''' </summary>
    ''' <param name="Indent"></param>
    ''' <param name="Root"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ExportXMLRecord(ByVal Indent As String, ByVal Root As String) As String Implements IControlLookUp.ExportXMLRecord

        Dim MyDictionaryItem As DictionaryEntry
        Dim MyIndent As String = Indent & vbTab
        Dim NextIndent As String = MyIndent & vbTab
        Dim XMlString As String = ""

        XMlString = Indent & "<GPNET_Header>" & vbCrLf
        For Each MyDictionaryItem In m_HeaderFields
            If MyDictionaryItem.Value.ToString.Trim <> "" Then
                XMlString &= MyIndent & "<GPNET_Header_Data>" & vbCrLf
                XMlString &= NextIndent & _
                    "<GPNET_Header_Field>" & _
                    System.Security.SecurityElement.Escape(MyDictionaryItem.Key.ToString) & _
                    "</GPNET_Header_Field>" & vbCrLf
                XMlString &= NextIndent & _
                    "<GPNET_Header_Value>" & _
                    System.Security.SecurityElement.Escape(MyDictionaryItem.Value.ToString) & _
                    "</GPNET_Header_Value>" & vbCrLf
                XMlString &= MyIndent & "</GPNET_Header_Data>" & vbCrLf
            End If
        Next
        XMlString &= Indent & "</GPNET_Header>" & vbCrLf

        Return XMlString

    End Function
End Class
