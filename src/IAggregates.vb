''' <summary>
''' A keyed collection of the objects that make up a well, a track or a curve.
''' </summary>
Public Interface IAggregates
    Sub Add(ByVal key As String, ByVal value As Object)
    Sub Clear()
    ReadOnly Property Count() As Integer
    Property Item(ByVal key As Integer) As Object
    Property Item(ByVal key As String) As Object
    Sub Remove(ByVal key As Integer)
    Sub Remove(ByVal key As String)
End Interface
