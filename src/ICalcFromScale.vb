''' <summary>
''' Turns a curve value into an x position inside its track.
''' </summary>
Public Interface ICalcFromScale
    Function CalcScale(ByVal Left As Double, ByVal Width As Double, ByVal UnitWidth As Double, ByVal ScaleHigh As Double, ByVal ScaleLow As Double, ByVal Value As Double) As Double
End Interface
