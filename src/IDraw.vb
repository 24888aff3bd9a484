''' <summary>
''' The grid of a track and the x position of its columns.
''' </summary>
Public Interface IDraw
    Sub DrawGrid(ByVal Dest As IGraphicsObject, ByVal StartY As Double, ByVal Track As clsTrackItem)
    ReadOnly Property GridColumn(ByVal Column As Integer) As Double
End Interface
