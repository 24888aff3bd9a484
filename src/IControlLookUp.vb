''' <summary>
''' Header values stored by key; clsGPXHeader implements it.
''' </summary>
Public Interface IControlLookUp
    Sub Add(ByVal key As String, ByVal Value As String)
    Sub Remove(ByVal Key As String)
    Sub Clear()
    ''' <summary>
    ''' Item is a function rather than a property, so a value can be read by key but changed only
    ''' through Remove and Add.
    ''' </summary>
    Function Item(ByVal Key As String) As String
    WriteOnly Property PrintHeader() As clsTypePrintedHeader
    Sub Render(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal Canvas As IGraphicsObject)
    Function ExportXMLRecord(ByVal Indent As String, ByVal Root As String) As String
End Interface
