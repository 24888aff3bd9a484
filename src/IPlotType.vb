''' <summary>
''' Collects the points of a curve and draws them.
''' </summary>
Public Interface IPlotType
    Sub AddPoint(ByVal x1 As Double, ByVal y1 As Double)
    Sub Plot(ByVal objGraphics As IGraphicsObject)
    Function GetCurveRegion() As Region
End Interface
