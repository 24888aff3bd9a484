' Three serializable printed-header classes override PrintHeader and forward sender, page event
' arguments, header lookup and canvas unchanged to a shared rendering routine. The wide header
' calls RenderGPWideHeader and the core variant calls RenderGPWideCoreHeader. Any drawing
' behaviour lives in those routines.
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
<Serializable()> Public Class clsPrintWideHeader
    Inherits clsTypePrintedHeader

    Public Overrides Sub PrintHeader(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal HeaderData As IControlLookUp, ByVal Canvas As IGraphicsObject)
        RenderGPWideHeader(sender, e, HeaderData, Canvas)
    End Sub
End Class
<Serializable()> Public Class clsPrintWideCoreHeader
    Inherits clsTypePrintedHeader

    Public Overrides Sub PrintHeader(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal HeaderData As IControlLookUp, ByVal Canvas As IGraphicsObject)
        RenderGPWideCoreHeader(sender, e, HeaderData, Canvas)
    End Sub
End Class
