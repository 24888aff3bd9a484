''' <summary>
''' These subclasses differ only in the layout module they call, so a header layout is chosen by
''' choosing the subclass.
''' </summary>
<Serializable()> Public Class clsPrintNarrowHeader
    Inherits clsTypePrintedHeader
    ''' <summary>
    ''' Overrides PrintHeader without calling the base version and passes the event arguments,
    ''' header data and canvas on unchanged, so the module routine does all the drawing.
    ''' </summary>
    Public Overrides Sub PrintHeader(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal HeaderData As IControlLookUp, ByVal Canvas As IGraphicsObject)
        Call ModGPNarrowHeader.RenderGPNarrowHeader(sender, e, HeaderData, Canvas)
    End Sub
End Class
''' <summary>
''' Each subclass needs its own Serializable attribute because the attribute is not inherited.
''' </summary>
<Serializable()> Public Class clsPrintNarrowCoreHeader
    Inherits clsTypePrintedHeader
    Public Overrides Sub PrintHeader(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal HeaderData As IControlLookUp, ByVal Canvas As IGraphicsObject)
        ' Uses the narrow header's module but calls its core routine.
        Call ModGPNarrowHeader.RenderGPNarrowCoreHeader(sender, e, HeaderData, Canvas)
    End Sub
End Class
<Serializable()> Public Class clsPrintGPMRatioHeader
    Inherits clsTypePrintedHeader
    Public Overrides Sub PrintHeader(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal HeaderData As IControlLookUp, ByVal Canvas As IGraphicsObject)
        ' This layout comes from a module separate from both narrow variants.
        Call ModGPMRatioHeader.RenderGPMRatioHeader(sender, e, HeaderData, Canvas)
    End Sub
End Class
