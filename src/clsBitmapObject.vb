' Keeps bitmap items in a Hashtable under keys it numbers itself, and returns the items whose
' depth lies in a range.
Option Strict On

<Serializable()> _
Public Class clsBitmapObject

    Private m_ImageItems As Hashtable
    ''' <summary>
    ''' Last key handed out; ClearBitmaps does not reset it, so keys keep rising and are not reused.
    ''' </summary>
    Private m_Key As Integer

    Public Sub New()
        m_ImageItems = New Hashtable(50)
    End Sub

    Public Sub AddImage(ByVal ImageData As clsBitmapItem)
        ' Add the image as the next integer. 
        m_Key += 1
        ' The item's Key is overwritten here so that RemoveImage can find the item later.
        ImageData.Key = m_Key
        m_ImageItems.Add(m_Key, ImageData)
    End Sub
    Public Sub ClearBitmaps()
        m_ImageItems.Clear()
    End Sub
    Public Sub RemoveImage(ByVal ImageData As clsBitmapItem)
        Dim index As Integer
        index = ImageData.Key
        m_ImageItems.Remove(index)
    End Sub

    Public Function ImageItems(ByVal FromDepth As Double, ByVal ToDepth As Double) As clsBitmapItem()
        Dim Item As DictionaryEntry
        Dim Counter As Integer
        Dim retArr() As clsBitmapItem = Nothing
        Dim TestDepth As Double
        Dim dep As IDictionaryEnumerator

        Counter = 0
        dep = m_ImageItems.GetEnumerator
        ' Two passes: the first counts matches so the array can be sized, and the second fills it.
        ' The range is inclusive at both ends, and the order follows the Hashtable, not depth.
        Do While dep.MoveNext
            Item = CType(dep.Current, DictionaryEntry)
            If TypeOf (Item.Value) Is clsBitmapItem Then
                TestDepth = CType(Item.Value, clsBitmapItem).Depth   ' Object containing extra fields beyond Index and Image.
                If TestDepth >= FromDepth AndAlso TestDepth <= ToDepth Then
                    Counter += 1
                End If
            End If
        Loop

        ' No match gives Nothing rather than an empty array.
        If Counter = 0 Then Return Nothing
        ReDim retArr(Counter - 1)

        Counter = 0
        dep = m_ImageItems.GetEnumerator
        Do While dep.MoveNext
            Item = CType(dep.Current, DictionaryEntry)
            If TypeOf (Item.Value) Is clsBitmapItem Then
                TestDepth = CType(Item.Value, clsBitmapItem).Depth
                If TestDepth >= FromDepth AndAlso TestDepth <= ToDepth Then
                    retArr(Counter) = CType(Item.Value, clsBitmapItem)
                    Counter += 1
                End If
            End If
        Loop
        Return retArr
    End Function

 End Class
