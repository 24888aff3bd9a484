' Three serializable render strategies derive from clsTypeRenderData, and each Render override
' passes all its arguments unchanged to one ModRenderDataRoutines routine. Depth columns go to
' RenderDepth, numeric data to RenderData and lithology to RenderLithoData.
Imports System.Windows.Forms
Imports System.Drawing.Printing
<Serializable()> Public Class clsRenderDepthColumn
    Inherits clsTypeRenderData


    ''' <summary>
    ''' Callers choose the drawing style by choosing the subclass, because the signature is
    ''' identical across all three.
    ''' </summary>
    Public Overrides Sub Render(ByVal objgraphics As IGraphicsObject, ByVal FromDepth As Double, ByVal EndDepth As Double, ByVal inc As Double, ByVal y As Double, ByVal dy As Double, ByVal DataToRender As clsDataCurve)
        ModRenderDataRoutines.RenderDepth(objgraphics, FromDepth, EndDepth, inc, y, dy, DataToRender)
    End Sub
End Class
<Serializable()> Public Class clsRenderNumbers
    Inherits clsTypeRenderData


    Public Overrides Sub Render(ByVal objgraphics As IGraphicsObject, ByVal FromDepth As Double, ByVal EndDepth As Double, ByVal inc As Double, ByVal y As Double, ByVal dy As Double, ByVal DataToRender As clsDataCurve)
        ModRenderDataRoutines.RenderData(objgraphics, FromDepth, EndDepth, inc, y, dy, DataToRender)
    End Sub
End Class
<Serializable()> Public Class clsRenderLithology
    Inherits clsTypeRenderData

    Public Overrides Sub Render(ByVal objgraphics As IGraphicsObject, ByVal FromDepth As Double, ByVal EndDepth As Double, ByVal inc As Double, ByVal y As Double, ByVal dy As Double, ByVal DataToRender As clsDataCurve)
        ModRenderDataRoutines.RenderLithoData(objgraphics, FromDepth, EndDepth, inc, y, dy, DataToRender)
    End Sub
End Class
