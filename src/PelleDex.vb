' Depth-ranged scale settings and depth-positioned text labels are held here, along with their XML
' export. clsScaleObject keeps clsScaleItem ranges in a 1-based Collection, finds the range
' covering a depth and can stretch the outermost range ends to new limits. clsTextObject stores
' clsTextItem field tables under keys from an ever-increasing counter, picks the labels inside a
' depth window for rendering, and wraps their XML records in a table element. Export builds XML by
' string concatenation, with element names prefixed by the caller's Root.
Imports System.Windows.Forms

''' <summary>
''' One depth interval (FromDepth to ToDepth) paired with the low and high scale values used inside
''' it.
''' </summary>
<Serializable()> Public Class clsScaleItem
    Dim m_From As Double
    Dim m_To As Double
    Dim m_ScaleHigh As Double
    Dim m_ScaleLow As Double


    Public Property FromDepth() As Double
        Get
            Return m_From
        End Get
        Set(ByVal val As Double)
            m_From = val
        End Set
    End Property

    Public Property ToDepth() As Double
        Get
            Return m_To
        End Get
        Set(ByVal val As Double)
            m_To = val
        End Set
    End Property

    Public Property ScaleHigh() As Double
        Get
            Return m_ScaleHigh
        End Get
        Set(ByVal val As Double)
            m_ScaleHigh = val
        End Set
    End Property

    Public Property ScaleLow() As Double
        Get
            Return m_ScaleLow
        End Get
        Set(ByVal val As Double)
            m_ScaleLow = val
        End Set
    End Property

    ''' <summary>
    ''' The match uses a tolerance of 0.05 rather than exact equality, so a start depth of 1000
    ''' matches 1000.03 but not 1000.1.
    ''' </summary>
    Function IsScaleFromDepth(ByVal Depth As Double) As Boolean
        If System.Math.Abs(Depth - m_From) < 0.05 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Same 0.05 tolerance as IsScaleFromDepth, tested against the end depth.
    ''' </summary>
    Function IsScaleEndDepth(ByVal Depth As Double) As Boolean
        If System.Math.Abs(Depth - m_To) < 0.05 Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Writes one SCALE_DATA element in a fixed order: start depth, end depth, low scale, high
    ''' scale. Children get one extra tab beyond Indent, and numbers use Double.ToString.
    ''' </summary>
    Function ExportXMLRecord(ByVal Indent As String, ByVal Root As String) As String
        Dim rVal As String = ""
        rVal &= Indent & "<" & Root & "_SCALE_DATA>" & vbCrLf
        rVal &= Indent & vbTab & "<" & Root & "_STARTDEPTH>" & m_From.ToString & "</" & Root & "_STARTDEPTH>" & vbCrLf
        rVal &= Indent & vbTab & "<" & Root & "_ENDDEPTH>" & m_To.ToString & "</" & Root & "_ENDDEPTH>" & vbCrLf
        rVal &= Indent & vbTab & "<" & Root & "_SCALELOW>" & m_ScaleLow.ToString & "</" & Root & "_SCALELOW>" & vbCrLf
        rVal &= Indent & vbTab & "<" & Root & "_SCALEHIGH>" & m_ScaleHigh.ToString & "</" & Root & "_SCALEHIGH>" & vbCrLf
        rVal &= Indent & "</" & Root & "_SCALE_DATA>" & vbCrLf
        Return rVal
    End Function
End Class
''' <summary>
''' Ordered list of clsScaleItem ranges. The VB Collection it uses is 1-based, so valid positions
''' run from 1 to Count.
''' </summary>
<Serializable()> Public Class clsScaleObject
    Implements IAggregates
    Dim m_ScaleItems As New Collection
    Dim m_OutputScales As Boolean
    Dim m_ScaleInterval As Int32

    ''' <summary>
    ''' A stored 0, either the unset default or an explicit assignment, is replaced by 100 on the
    ''' first read and written back.
    ''' </summary>
    Property ScaleInterval() As Int32
        Get
            If m_ScaleInterval = 0 Then
                m_ScaleInterval = 100
            End If
            Return m_ScaleInterval
        End Get
        Set(ByVal val As Int32)
            m_ScaleInterval = val
        End Set
    End Property

    Property OutputScales() As Boolean
        Get
            Return m_OutputScales
        End Get
        Set(ByVal val As Boolean)
            m_OutputScales = val
        End Set
    End Property

    ''' <summary>
    ''' key is ignored and value is appended at the end. Members that loop with For Each cast every
    ''' entry to clsScaleItem, so any other type would fail there.
    ''' </summary>
    Public Sub Add(ByVal key As String, ByVal value As Object) Implements IAggregates.Add
        m_ScaleItems.Add(value)

    End Sub

    Public Sub Clear() Implements IAggregates.Clear
        m_ScaleItems.Clear()
    End Sub

    Public ReadOnly Property Count() As Integer Implements IAggregates.Count
        Get
            Return m_ScaleItems.Count
        End Get
    End Property

    ''' <summary>
    ''' Positions outside 1 to Count, including any position on an empty list, return Nothing
    ''' instead of raising. Assigning through this indexer calls Add, so it appends and never
    ''' replaces the item already at that position.
    ''' </summary>
    Default Public Property Item(ByVal key As Integer) As Object Implements IAggregates.Item
        Get
            Select Case key
                Case 1 To m_ScaleItems.Count
                    Return m_ScaleItems.Item(key)
                Case Else
                    Return Nothing
            End Select
        End Get
        Set(ByVal Value As Object)
            Me.Add(key, Value)
        End Set
    End Property

    ''' <summary>
    ''' The key must convert with CInt, and text that is not numeric throws. Otherwise this behaves
    ''' like the Integer indexer, appending on assignment.
    ''' </summary>
    Default Public Property Item(ByVal key As String) As Object Implements IAggregates.Item
        Get
            Select Case CInt(key)
                Case 1 To m_ScaleItems.Count
                    Return m_ScaleItems.Item(CInt(key))
                Case Else
                    Return Nothing
            End Select
        End Get
        Set(ByVal Value As Object)
            Me.Add(key, Value)
        End Set
    End Property

    ''' <summary>
    ''' Out-of-range positions are silently ignored. Removing an item shifts every later item down
    ''' by one position.
    ''' </summary>
    Public Sub Remove(ByVal key As Integer) Implements IAggregates.Remove
        Select Case key
            Case 1 To m_ScaleItems.Count
                m_ScaleItems.Remove(key)
            Case Else
                'do nothing
        End Select
    End Sub

    ''' <summary>
    ''' Same range guard as the Integer overload, after converting the key with CInt.
    ''' </summary>
    Public Sub Remove(ByVal key As String) Implements IAggregates.Remove
        Select Case CInt(key)
            Case 1 To m_ScaleItems.Count
                m_ScaleItems.Remove(CInt(key))
            Case Else
                'do nothing
        End Select
    End Sub

    ''' <summary>
    ''' Scans in insertion order and returns the first range whose inclusive bounds contain Depth,
    ''' so where ranges overlap the earlier item wins. Returns Nothing when no range covers the
    ''' depth.
    ''' </summary>
    Function ScaleAtDepth(ByVal Depth As Double) As clsScaleItem
        For Each itm As clsScaleItem In m_ScaleItems
            If Depth >= itm.FromDepth And Depth <= itm.ToDepth Then
                Return itm
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Gives every item the same start and end depth, so after this call ScaleAtDepth always
    ''' returns the first item for depths in that range.
    ''' </summary>
    Sub InitTemplate(ByVal StartDepth As Double, ByVal EndDepth As Double)
        For Each itm As clsScaleItem In m_ScaleItems
            itm.FromDepth = StartDepth
            itm.ToDepth = EndDepth
        Next
    End Sub

    ''' <summary>
    ''' Finds the smallest start and the largest end across all items, then moves only the items
    ''' sitting on those outer edges, using a 0.005 tolerance. Example: ranges 0–500 and 500–1200
    ''' with new limits -10 and 1500 become -10–500 and 500–1500, and the inner boundary at 500 is
    ''' left alone. An empty list changes nothing.
    ''' </summary>
    Sub RefreshScaleRange(ByVal NewMinDepth As Double, ByVal NewMaxDepth As Double)
        Dim dFrom As Double = 99999, dTo As Double = -99999
        For Each itm As clsScaleItem In m_ScaleItems
            If itm.FromDepth < dFrom Then dFrom = itm.FromDepth
            If itm.ToDepth > dTo Then dTo = itm.ToDepth
        Next
        For Each itm As clsScaleItem In m_ScaleItems
            If System.Math.Abs(itm.FromDepth - dFrom) < 0.005 Then
                itm.FromDepth = NewMinDepth
            End If
            If System.Math.Abs(itm.ToDepth - dTo) < 0.005 Then
                itm.ToDepth = NewMaxDepth
            End If
        Next
    End Sub

    ''' <summary>
    ''' Concatenates each item's SCALE_DATA element with no enclosing wrapper, and returns an empty
    ''' string when the list is empty.
    ''' </summary>
    Public Function ExportXMLRecord(ByVal Indent As String, ByVal Root As String) As String
        Dim rVal As String = ""
        For Each itm As clsScaleItem In m_ScaleItems
            rVal &= itm.ExportXMLRecord(Indent, Root)
        Next
        Return rVal
    End Function
End Class
''' <summary>
''' Text labels for a track, held in a Hashtable keyed by the string form of m_TextItemKey, plus a
''' free-form table of string properties.
''' </summary>
<Serializable()> Public Class clsTextObject


    Dim m_TextItems As New Hashtable(200)
    Dim m_TextItemKey As Int64
    Dim m_TrackID As String
    Dim m_Properties As Hashtable

    Sub New()
        m_Properties = New Hashtable(20)
    End Sub

    ''' <summary>
    ''' Unknown keys read as an empty string. Assigning adds the key or overwrites its existing
    ''' value.
    ''' </summary>
    Default Property PropertyItem(ByVal key As String) As String
        Get
            If m_Properties.ContainsKey(key) Then
                Return m_Properties.Item(key).ToString
            End If
            Return ""
        End Get
        Set(ByVal value As String)
            m_Properties.Item(key) = value
        End Set
    End Property

    Property TrackID() As String
        Get
            Return m_TrackID
        End Get
        Set(ByVal val As String)
            m_TrackID = val
        End Set
    End Property
    ''' <summary>
    ''' Appends a text item
    ''' </summary>
    ''' <param name="Item">The text item</param>
    ''' <remarks></remarks>
    Sub Add(ByVal Item As clsTextItem)
        ' The counter only ever increases, even after Remove or ClearText, so keys are never
        ' reused. The item also gets its own key in its Key field, stored as Int64.
        m_TextItemKey += 1
        Item.Item("Key") = m_TextItemKey
        m_TextItems.Add(m_TextItemKey.ToString, Item)
    End Sub
    ''' <summary>
    ''' Clears the text list
    ''' </summary>
    ''' <remarks></remarks>
    Sub ClearText()
        m_TextItems.Clear()
    End Sub
    ''' <summary>
    ''' Returns an item of type clsTextItem in the track at the specified index (record number)
    ''' </summary>
    ''' <param name="RecordIndx">Record index (number) of requested item in track</param>
    ''' <returns>Object of type clsTextItem</returns>
    ''' <remarks></remarks>
    Public Function ItemByIndex(ByVal RecordIndx As Integer) As clsTextItem
        ' RecordIndx is looked up as a key, not as a position. A number in range whose item has
        ' been removed returns Nothing, because the Hashtable indexer yields Nothing for a missing
        ' key.
        If RecordIndx > 0 And RecordIndx <= m_TextItemKey Then
            Return m_TextItems(RecordIndx.ToString)
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Returns an item of type clsTextItem from the track which is keyed to the specified value
    ''' </summary>
    ''' <param name="RecordKey">Required track item key value. Item is of type clsTextItem</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ItemByKey(ByVal RecordKey As String) As clsTextItem
        If m_TextItems.ContainsKey(RecordKey) Then
            Return m_TextItems.Item(RecordKey)
        End If
        Return Nothing
    End Function

    Public Sub Remove(ByVal RecordKey As String)
        If m_TextItems.ContainsKey(RecordKey) Then
            m_TextItems.Remove(RecordKey)
        End If
    End Sub
    ''' <summary>
    ''' Releases all resources held by the object
    ''' </summary>
    ''' <remarks></remarks>
    Sub ReleaseResources()
        ' Clears both tables without resetting the key counter, so later Adds continue numbering
        ' from the last key.
        m_TextItems.Clear()
        m_Properties.Clear()
    End Sub
    ''' <summary>
    ''' Returns an array of clsTextItems in track, which are to be rendered onto the current canvas
    ''' </summary>
    ''' <param name="FromDepth">Minimum (shallow) depth</param>
    ''' <param name="ToDepth">Maximum (deep) depth</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function RenderToLabel(ByVal FromDepth As Double, ByVal ToDepth As Double) As clsTextItem()
        ' Works in two passes over the table: the first counts labels whose Depth lies in the
        ' inclusive window so the array can be sized exactly, and the second fills it. Example:
        ' labels at 100, 250 and 400 with a window of 200 to 400 give a two-element array. Order
        ' follows Hashtable enumeration, not depth or insertion.
        Dim cnt As Integer
        Dim itm As DictionaryEntry
        Dim CurDepth As Double
        Dim enm As IDictionaryEnumerator = m_TextItems.GetEnumerator
        While enm.MoveNext
            itm = CType(enm.Current, DictionaryEntry)
            If TypeOf (itm.Value) Is clsTextItem Then
                CurDepth = CType(CType(itm.Value, clsTextItem).Item("Depth"), Double)
                Select Case CurDepth
                    Case FromDepth To ToDepth
                        cnt += 1
                End Select
            End If
        End While
        ' An empty window returns Nothing rather than a zero-length array. A FromDepth above
        ' ToDepth never matches.
        If cnt = 0 Then Return Nothing
        Dim rVal(cnt - 1) As clsTextItem
        cnt = 0
        enm = m_TextItems.GetEnumerator
        While enm.MoveNext
            itm = CType(enm.Current, DictionaryEntry)
            ' No type check is needed here because Add accepts only clsTextItem values.
            CurDepth = CType(CType(itm.Value, clsTextItem).Item("Depth"), Double)
            Select Case CurDepth
                Case FromDepth To ToDepth
                    rVal(cnt) = CType(itm.Value, clsTextItem)
                    cnt += 1
            End Select
        End While
        Return rVal
    End Function

    Function ExportXMLTextRecords(ByVal Indent As String, ByVal Root As String) As String
        Dim rVal As New System.Text.StringBuilder
        ' An empty table produces no TEXTTABLE wrapper at all.
        If m_TextItems.Count = 0 Then Return ""
        Dim itm As DictionaryEntry
        rVal.AppendLine(Indent & "<" & Root & "_TEXTTABLE>")
        Dim enm As IDictionaryEnumerator = m_TextItems.GetEnumerator
        While enm.MoveNext
            itm = CType(enm.Current, DictionaryEntry)
            If TypeOf (itm.Value) Is clsTextItem Then
                rVal.Append(CType(itm.Value, clsTextItem).ExportXMLTextRecord(Indent & vbTab, Root))
            End If
        End While
        rVal.AppendLine(Indent & "</" & Root & "_TEXTTABLE>")

        Return rVal.ToString
    End Function
End Class
''' <summary>
''' One label stored as named fields in a Hashtable, such as Depth, Text, Font, Color and position
''' values. Add throws on a duplicate key, while the indexer setter adds or overwrites. An Integer
''' key and a String key of the same digits are different Hashtable keys, and a missing key reads as
''' Nothing.
''' </summary>
<Serializable()> Public Class clsTextItem
    Implements IAggregates

    Dim m_TextItem As Hashtable
    Sub New()
        m_TextItem = New Hashtable(20)
    End Sub
    ''' <summary>
    ''' Appends a field to a text item
    ''' </summary>
    ''' <param name="key">Field key/name</param>
    ''' <param name="value">Field value</param>
    ''' <remarks></remarks>
    Public Sub Add(ByVal key As String, ByVal value As Object) Implements IAggregates.Add
        m_TextItem.Add(key, value)
    End Sub
    ''' <summary>
    ''' Clears the text item
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Clear() Implements IAggregates.Clear
        m_TextItem.Clear()
    End Sub
    ''' <summary>
    ''' Returns the specified field of the text item, where the key contains the name or index of the required value
    ''' </summary>
    ''' <param name="key">Name or index of required value</param>
    ''' <value>Object</value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Default Public Property Item(ByVal key As Integer) As Object Implements IAggregates.Item
        Get
            Return m_TextItem.Item(key)
        End Get
        Set(ByVal Value As Object)
            m_TextItem.Item(key) = Value
        End Set
    End Property

    Default Public Property Item(ByVal key As String) As Object Implements IAggregates.Item
        Get
            Return m_TextItem.Item(key)
        End Get
        Set(ByVal Value As Object)
            m_TextItem.Item(key) = Value
        End Set
    End Property

    Public Sub Remove(ByVal key As Integer) Implements IAggregates.Remove
        m_TextItem.Remove(key)
    End Sub

    Public Sub Remove(ByVal key As String) Implements IAggregates.Remove
        m_TextItem.Remove(key)
    End Sub
    ''' <summary>
    ''' Returns the number of fields in the text item
    ''' </summary>
    ''' <value>Integer</value>
    ''' <returns>Count of fields in the text item</returns>
    ''' <remarks></remarks>
    ReadOnly Property Count() As Integer Implements IAggregates.Count
        Get
            Return m_TextItem.Count
        End Get
    End Property

    Public Function ExportXMLTextRecord(ByVal Indent As String, ByVal Root As String) As String
        Dim rVal As New System.Text.StringBuilder
        ' When no Font field is set, a temporary Arial 12 regular font supplies the bold, size,
        ' underline and italic values.
        Dim FLabelFont As Font = CType(Me.Item("Font"), Font)
        If FLabelFont Is Nothing Then
            FLabelFont = New Font("Arial", 12, FontStyle.Regular)
        End If

        rVal.AppendLine(Indent & "<" & Root & "_TEXTRECORD>")
        rVal.AppendLine(Indent & vbTab & "<Bold>" & FLabelFont.Bold.ToString & "</Bold>")
        rVal.AppendLine(Indent & vbTab & "<Color>" & CType(Me.Item("Color"), Color).ToArgb.ToString & "</Color>")
        rVal.AppendLine(Indent & vbTab & "<Depth>" & CType(Me.Item("Depth"), Double).ToString & "</Depth>")
        rVal.AppendLine(Indent & vbTab & "<FONTSIZE>" & FLabelFont.SizeInPoints.ToString & "</FONTSIZE>")
        rVal.AppendLine(Indent & vbTab & "<Underline>" & FLabelFont.Underline.ToString & "</Underline>")
        rVal.AppendLine(Indent & vbTab & "<Italic>" & FLabelFont.Italic.ToString & "</Italic>")
        rVal.AppendLine(Indent & vbTab & "<Height>" & CStr(Me.Item("Height")) & "</Height>")
        rVal.AppendLine(Indent & vbTab & "<Interval>" & CStr(Me.Item("Interval")) & "</Interval>")
        rVal.AppendLine(Indent & vbTab & "<Justify>" & ConvertAlignment(CInt(Me.Item("Justify"))) & "</Justify>")
        rVal.AppendLine(Indent & vbTab & "<Left>" & CType(Me.Item("Left"), Double).ToString & "</Left>")
        rVal.AppendLine(Indent & vbTab & "<Survey>" & CType(Me.Item("Survey"), Boolean).ToString & "</Survey>")
        rVal.AppendLine(Indent & vbTab & "<Text>" & Me.ConvertItemText & "</Text>")
        rVal.AppendLine(Indent & vbTab & "<Top>" & CType(Me.Item("Top"), Double).ToString & "</Top>")
        rVal.AppendLine(Indent & vbTab & "<Width>" & CType(Me.Item("Width"), Double).ToString & "</Width>")
        rVal.AppendLine(Indent & "</" & Root & "_TEXTRECORD>")
        ' Only the temporary fallback font is disposed, so a font supplied by the caller stays
        ' usable after export.
        If Me.Item("Font") Is Nothing Then FLabelFont.Dispose()
        Return rVal.ToString

    End Function

    ''' <summary>
    ''' Only Right maps to RIGHT. Center and every other value, such as a Justify of 2, fall back to
    ''' LEFT.
    ''' </summary>
    Private Function ConvertAlignment(ByVal arg As HorizontalAlignment) As String
        Select Case arg
            Case HorizontalAlignment.Left
                Return "LEFT"
            Case HorizontalAlignment.Right
                Return "RIGHT"
            Case Else
                Return "LEFT"
        End Select
    End Function
    ''' <summary>
    ''' Converts the item text to a form suitable for output, ie.  tabs and linefeeds are replaced by \t and \n respectively
    ''' </summary>
    ''' <returns>Converted string</returns>
    ''' <remarks></remarks>
    Private Function ConvertItemText() As String
        ' The order matters: ampersands become "and" before angle brackets are escaped, otherwise
        ' the ampersands in &lt; and &gt; would be rewritten too. Example: A & <B> becomes A and
        ' &lt;B&gt;. Only CR+LF pairs become \n, so a lone line feed passes through unchanged.
        Dim t As String = CStr(Me.Item("Text"))
        t = t.Replace(vbTab, "\t")
        t = t.Replace(vbCrLf, "\n")
        t = t.Replace(Chr(34), "")      'remove quotes
        t = t.Replace("&", "and")      'replace ampersands
        t = t.Replace("<", "&lt;").Replace(">", "&gt;")
        Return t
    End Function
End Class
