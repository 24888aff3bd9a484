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

        ' Mailed twice in a row with an error between: the second mail carries both errors. The
        ' sends complete through the message loop, as on the program's UI thread.
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
        Dim First As String = MailErrorLog()
        Dim Answerer As Timer = TestWell.DialogAnswerer(New List(Of String), Nothing)
        Answerer.Start()
        Try
            Throw New InvalidOperationException("pump failed at 1250 m")
        Catch ex As Exception
            ModErrorlog.ErrorEvent(ex)
        End Try
        Answerer.Dispose()
        Dim Second As String = MailErrorLog()
        Global.PelleDex.My.MyProject.Forms.Form1 = Nothing
        Assert.Equal(After, First)
        Assert.Equal(IO.File.ReadAllText(Log), Second)
    End Sub

    ''' <summary>
    ''' File > E-Mail Errorlog to a mail stand-in on this machine, until the send has completed
    ''' (the status bar says so); returns the mail's attachment.
    ''' </summary>
    Private Function MailErrorLog() As String
        Dim Server As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Server.Start()
        ' The mailSettings port and the SmtpServer setting (README) point at the stand-in.
        CType(Configuration.ConfigurationManager.GetSection("system.net/mailSettings/smtp"), Net.Configuration.SmtpSection).Network.Port = CType(Server.LocalEndpoint, Net.IPEndPoint).Port
        PelleDex.My.MySettings.Default("SmtpServer") = "127.0.0.1"
        Global.PelleDex.My.MyProject.Forms.Form1.lblStatus.Text = ""
        ModErrorlog.MailErrorLog()
        Dim Mail As New Text.StringBuilder
        Using Client As Net.Sockets.TcpClient = Server.AcceptTcpClient(), Reader As New IO.StreamReader(Client.GetStream), Writer As New IO.StreamWriter(Client.GetStream)
            Writer.AutoFlush = True
            Writer.Write("220 stand-in" & vbCrLf)
            Dim Line As String = Reader.ReadLine
            Do Until Line = "QUIT"
                If Line = "DATA" Then
                    Writer.Write("354 go on" & vbCrLf)
                    Do Until Line = "."
                        Line = Reader.ReadLine
                        Mail.Append(Line).Append(vbLf)
                    Loop
                End If
                Writer.Write("250 ok" & vbCrLf)
                Line = Reader.ReadLine
            Loop
            Writer.Write("221 bye" & vbCrLf)
        End Using
        Server.Stop()
        Dim Deadline As Date = Now.AddSeconds(30)
        Do While Global.PelleDex.My.MyProject.Forms.Form1.lblStatus.Text = "" AndAlso Now < Deadline
            Application.DoEvents()
        Loop
        Dim Base64 As String = Mail.ToString.Substring(Mail.ToString.IndexOf("filename=CopyOfErrorlog.txt")).Split({vbLf & vbLf, vbLf & "--"}, StringSplitOptions.None)(1)
        Return New IO.StreamReader(New IO.MemoryStream(Convert.FromBase64String(Base64))).ReadToEnd
    End Function
End Class
