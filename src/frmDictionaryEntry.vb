'SKELETON: to be replaced
Public Class frmDictionaryEntry
    Inherits System.Windows.Forms.Form
    Public CorrectShortHand As Boolean
    Public OutputFile, SaveCopy As String
    Public Track As clsTrackItem
End Class
