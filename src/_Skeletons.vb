'SKELETON: members to be replaced by real ones in their own files
Partial Module ModRenderDataRoutines
    Public Sub RenderData(ByVal objgraphics As IGraphicsObject, ByVal FromDepth As Double, ByVal EndDepth As Double, ByVal inc As Double, ByVal y As Double, ByVal dy As Double, ByVal DataToRender As clsDataCurve)
    End Sub
End Module
Partial Class clsArrowItem
    Public Sub DrawArrow(ByVal gr As System.Drawing.Graphics, ByVal StartDepth As Double, ByVal LeftMargin As Double, ByVal TrackWidth As Double, ByVal StepSize As Double, ByVal Inc As Double, ByVal StartY As Double)
    End Sub
End Class
Partial Module ModShorthandFunctions
    Private Sub FillInLithology(ByVal row As Integer, ByVal ParseData2(,) As String, ByVal StepSize As Double, ByVal col As Integer)
    End Sub
End Module
