Imports System.Drawing.Printing


''' <summary>
''' Base for drawing one data curve. Subclasses draw DataToRender on objgraphics between FromDepth
''' and EndDepth.
''' </summary>
<Serializable()> Public MustInherit Class clsTypeRenderData

    ''' <summary>
    ''' Base class for all data curve renders
    ''' </summary>
    ''' <param name="objgraphics"></param>
    ''' <param name="FromDepth"></param>
    ''' <param name="EndDepth"></param>
    ''' <param name="inc"></param>
    ''' <param name="y"></param>
    ''' <param name="dy"></param>
    ''' <param name="DataToRender"></param>
    ''' <remarks></remarks>
    Public MustOverride Sub Render(ByVal objgraphics As IGraphicsObject, ByVal FromDepth As Double, ByVal EndDepth As Double, ByVal inc As Double, ByVal y As Double, ByVal dy As Double, ByVal DataToRender As clsDataCurve)

End Class
