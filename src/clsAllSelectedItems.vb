''' <summary>
''' Stores non-null values by key in a Hashtable, with integer and string indexers and Remove
''' overloads over the same table. Add ignores a null key or value, and it replaces the value of an
''' existing key instead of throwing. The indexer setters insert or replace any value, including
''' Nothing. Getters return Nothing for an absent key, and Remove does nothing for one. A boxed
''' Integer key never equals a String key, so an entry stored as "1" is not found through key 1.
''' </summary>
Public Class clsAllSelectedItems
    Implements IAggregates

    Private m_SelectedItems As Hashtable

    Public Sub New()
        m_SelectedItems = New Hashtable(50)
    End Sub

    Public Sub Add(ByVal key As String, ByVal value As Object) Implements IAggregates.Add
        If key Is Nothing Then Exit Sub
        If value Is Nothing Then Exit Sub
        If m_SelectedItems.Contains(key) Then
            m_SelectedItems.Item(key) = value
        Else
            m_SelectedItems.Add(key, value)
        End If
    End Sub
    Public Sub Clear() Implements IAggregates.Clear
        m_SelectedItems.Clear()
    End Sub
    Public ReadOnly Property Count() As Integer Implements IAggregates.Count
        Get
            Return m_SelectedItems.Count
        End Get
    End Property

    Default Public Overloads Property Item(ByVal key As Integer) As Object Implements IAggregates.Item
        Get
            If m_SelectedItems.ContainsKey(key) Then Return m_SelectedItems.Item(key)
            Return Nothing
        End Get
        Set(ByVal Value As Object)
            m_SelectedItems.Item(key) = Value
        End Set
    End Property

    Default Public Overloads Property Item(ByVal key As String) As Object Implements IAggregates.Item
        Get
            If Not key Is Nothing Then
                If m_SelectedItems.ContainsKey(key) Then Return m_SelectedItems.Item(key)
                Return Nothing
            End If
            Return Nothing
        End Get
        Set(ByVal Value As Object)
            m_SelectedItems.Item(key) = Value
        End Set
    End Property
    Public Sub Remove(ByVal key As Integer) Implements IAggregates.Remove
        If m_SelectedItems.ContainsKey(key) Then
            m_SelectedItems.Remove(key)
        End If
    End Sub
    Public Sub Remove(ByVal key As String) Implements IAggregates.Remove
        If m_SelectedItems.ContainsKey(key) Then
            m_SelectedItems.Remove(key)
        End If
    End Sub

End Class
