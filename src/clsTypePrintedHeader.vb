' Defines the abstract contract for printing header data onto a page canvas during a print-page
' event.
Imports System.Drawing.Printing

<Serializable()> Public MustInherit Class clsTypePrintedHeader


    Public MustOverride Sub PrintHeader(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal HeaderData As IControlLookUp, ByVal Canvas As IGraphicsObject)

End Class
