' Keeps annotation items in a SortedList keyed by each item's formatted start depth, and Add
' refuses duplicate keys and overlapping ranges. RetrieveByDepth finds the item whose range holds
' a depth: it checks the last hit, kept in m_current, before scanning in key order. Remove clears
' that cache.
Option Strict On

<Serializable()> _
Public Class clsAnnotationObject

    Private m_AnnotationItems As SortedList


    Sub New()
        m_AnnotationItems = New SortedList
    End Sub

    Public Sub Add(ByVal arg As clsAnnotationItem)
        ' The duplicate key check comes before the overlap check, so an item with an existing
        ' start depth key always gets the duplicate error.
        If m_AnnotationItems.ContainsKey(arg.Key) = False Then
            If Me.ValidItem(arg) = True Then
                m_AnnotationItems.Add(arg.Key, arg)
            Else
                Throw New Exception("Overlapping Annotations error.")
            End If
        Else
            Throw New Exception("Duplicate starting depth error.")
        End If
    End Sub
    Public Sub Remove(ByRef arg As clsAnnotationItem)
        If m_AnnotationItems.ContainsKey(arg.Key) Then
            m_AnnotationItems.Remove(arg.Key)
            m_current = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Returns the live list, so items added through it skip both checks.
    ''' </summary>
    Public ReadOnly Property AllItems() As SortedList
        Get
            Return m_AnnotationItems
        End Get
    End Property

    ''' <summary>
    ''' Last item examined by RetrieveByDepth; a scan that finds nothing leaves it set to the final
    ''' item in the list.
    ''' </summary>
    Private m_current As clsAnnotationItem

    Public Function RetrieveByDepth(ByVal LookUpDepth As Double) As clsAnnotationItem
        Dim I As IDictionaryEnumerator
        Dim de As DictionaryEntry


        If m_AnnotationItems.Count = 0 Then Return Nothing

        If Not IsNothing(m_current) Then ' we first check whether the current one contains the toplookupdepth.
            If InDepth(m_current, LookUpDepth) Then Return m_current

        End If


        ' do a linear search ourselves.
        I = m_AnnotationItems.GetEnumerator
        Do While I.MoveNext = True
            de = CType(I.Current, DictionaryEntry)
            m_current = CType(de.Value, clsAnnotationItem)
            If InDepth(m_current, LookUpDepth) Then Return m_current
        Loop
        Return Nothing ' no match found.

    End Function
    Private Function InDepth(ByVal Arg As clsAnnotationItem, ByVal LookupDepth As Double) As Boolean
        Dim DepthValue As Double

        DepthValue = LookupDepth
        ' Both ends are inclusive. At a depth shared by two touching items, such as 100-200 and
        ' 200-300 with a lookup of 200, the cached item wins if it holds the depth, otherwise the
        ' earlier key wins.
        If DepthValue >= Arg.StartDepth AndAlso DepthValue <= Arg.EndDepth Then Return True

        Return False
    End Function
    Private Function ValidItem(ByVal Arg As clsAnnotationItem) As Boolean
        ' Check if main item intersects with any other
        Dim item As clsAnnotationItem
        Dim de As DictionaryEntry
        Dim I As IDictionaryEnumerator

        I = m_AnnotationItems.GetEnumerator
        Do While I.MoveNext = True
            de = CType(I.Current, DictionaryEntry)
            item = CType(de.Value, clsAnnotationItem)
            ' Calls stored.Intersects(new) and new.Intersects(stored), so the end depths of each
            ' item are tested against the other's range.
            If item.Intersects(Arg) OrElse Arg.Intersects(item) Then Return False
        Loop
        Return True

    End Function

End Class
