Imports System.Drawing.Printing

''' <summary>
''' Well objects keyed by string. The integer and string overloads address separate keys.
''' </summary>
<Serializable()> Public Class clsWellProject
    Implements IAggregates


    ''' <summary>
    ''' Keys are compared as objects, so an integer key 5 and the string key "5" are two separate
    ''' entries, and values are stored untyped.
    ''' </summary>
    Private m_WellObjects As Hashtable

    Public Sub New()
        ' The capacity of 10 only sets the starting size, and the table grows as entries are
        ' added.
        m_WellObjects = New Hashtable(10)

    End Sub

    ''' <summary>
    ''' Unlike clsTrackObject.Add, a duplicate key overwrites the existing entry instead of
    ''' throwing.
    ''' </summary>
    Public Sub Add(ByVal key As String, ByVal value As Object) Implements PelleDex.IAggregates.Add
        If Not m_WellObjects.ContainsKey(key) Then
            m_WellObjects.Add(key, value)
        Else
            m_WellObjects(key) = value
        End If

    End Sub

    Public Sub Clear() Implements PelleDex.IAggregates.Clear
        ' Entries under both integer and string keys are removed.
        m_WellObjects.Clear()
    End Sub

    Public ReadOnly Property Count() As Integer Implements PelleDex.IAggregates.Count
        Get
            ' Entries under integer and string keys are counted together, so two Add calls with 1
            ' and "1" give a count of 2.
            Return m_WellObjects.Count
        End Get
    End Property

    ''' <summary>
    ''' A missing key returns Nothing instead of throwing, and Remove ignores missing keys.
    ''' </summary>
    Public Property Item(ByVal key As Integer) As Object Implements PelleDex.IAggregates.Item
        Get
            If m_WellObjects.Contains(key) Then
                Return m_WellObjects(key)
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As Object)
            ' The setter adds the key if it is missing, so it also works as an insert for integer
            ' keys.
            m_WellObjects(key) = Value
        End Set
    End Property

    Public Property Item(ByVal key As String) As Object Implements PelleDex.IAggregates.Item
        Get
            If m_WellObjects.Contains(key) Then
                Return m_WellObjects(key)
            Else
                Return Nothing

            End If
        End Get
        Set(ByVal Value As Object)
            m_WellObjects(key) = Value
        End Set
    End Property

    Public Sub Remove(ByVal key As Integer) Implements PelleDex.IAggregates.Remove
        If m_WellObjects.Contains(key) Then
            m_WellObjects.Remove(key)
        End If
    End Sub
    Public Sub Remove(ByVal key As String) Implements PelleDex.IAggregates.Remove
        If m_WellObjects.Contains(key) Then
            m_WellObjects.Remove(key)
        End If
    End Sub

    Public Sub InitWell(ByVal StartDepth As Double, ByVal StopDepth As Double)

    End Sub
    Public Sub InsertAtTop(ByVal NewStartDepth As Double, ByVal inc As Double)

    End Sub
    Public Sub AppendToBottom(ByVal NewEndDepth As Double, ByVal inc As Double)

    End Sub

End Class
