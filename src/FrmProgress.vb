''' <summary>
''' Progress of File > Export. Form1 shows it over itself, advances ProgressBar1 (0 to 100) and
''' lblprogress as each format is written, and hides it when all are done.
''' </summary>
Public Class FrmProgress

End Class
