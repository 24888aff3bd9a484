Public Class ErrorLogTests
    <Fact>
    Public Sub ErrorEventAppendsABlockAndRefreshesTheCopyThatIsMailed()
        ' ErrorEvent writes beside the program (under xunit, its shadow-copy folder).
        Dim Folder As String = PelleDex.My.MyProject.Application.Info.DirectoryPath
        Dim Log As String = IO.Path.Combine(Folder, "errorlog.txt")
        Dim Before As String = If(IO.File.Exists(Log), IO.File.ReadAllText(Log), "")
        Try
            Throw New InvalidOperationException("disk full at 1234 m")
        Catch ex As Exception
            ModErrorlog.ErrorEvent(ex)
        End Try
        Dim After As String = IO.File.ReadAllText(Log)
        Assert.StartsWith(Before, After)
        Dim Block As String = After.Substring(Before.Length)
        Assert.StartsWith("ERROR DETAILS START" & vbNewLine & "Version =", Block)
        Assert.Contains("Message =disk full at 1234 m" & vbNewLine, Block)
        Assert.Contains("Trace   =", Block)
        Assert.EndsWith("ERROR DETAILS END" & vbNewLine, Block)
        ' E-Mail Errorlog attaches the copy, which must hold the whole log.
        Assert.Equal(After, IO.File.ReadAllText(IO.Path.Combine(Folder, "CopyOfErrorlog.txt")))
    End Sub
End Class
