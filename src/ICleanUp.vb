''' <summary>
''' Releases what a control built on the log holds.
''' </summary>
Public Interface ICleanUp
    Sub CleanUp()
End Interface
