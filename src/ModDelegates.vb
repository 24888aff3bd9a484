Module ModDelegates
    ''' <summary>
    ''' Hands a double-click on a text label back to the form that owns the log.
    ''' </summary>
    Public Delegate Sub LabelToText(ByVal sender As Object, ByVal e As EventArgs)
End Module
