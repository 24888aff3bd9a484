Module ModErrorlog 'write errors to the logfile 'errorlog.txt' & send it by e-mail

    ''' <summary>
    ''' Both files sit beside the executable; the mail attaches the copy, not the live log.
    ''' </summary>
    Dim m_AttachedErrorFile As String = My.Application.Info.DirectoryPath & "\errorlog.txt"
    Dim m_CopyOfErrorLog As String = My.Application.Info.DirectoryPath & "\CopyOfErrorlog.txt"

    Private WithEvents EmailSender As Net.Mail.SmtpClient
    Dim EmailBusy As Boolean = False
    ' The mail being sent; SendCompleted disposes its attachments, which closes the copy (Mono's
    ' MailMessage.Dispose leaves them open).
    Dim TestMail As Net.Mail.MailMessage

    ''' <summary>
    ''' Appends one block framed by START and END lines. Each line reopens the file in append mode,
    ''' so a failure partway leaves a partial block. Failures show a message box and are not
    ''' rethrown.
    ''' </summary>
    Public Sub ErrorEvent(ByVal ex As Exception)
        'This subroutine will attempt to send a log yfile ccontaining the details of the error

        Dim path As String = My.Application.Info.DirectoryPath
        Dim errorLogFile As String
        errorLogFile = path & "\errorlog.txt"
        Try
            m_AttachedErrorFile = errorLogFile

            AppendError(errorLogFile, "ERROR DETAILS START")
            AppendError(errorLogFile, "Version =" & My.Application.Info.Version.ToString)
            AppendError(errorLogFile, "Time    =" & Format(Now, "yyyy-MM-dd  HH:mm:ss"))

            If ex.ToString IsNot Nothing Then
                AppendError(errorLogFile, "Error   =" & ex.ToString)
            End If

            If ex.Message IsNot Nothing Then
                AppendError(errorLogFile, "Message =" & ex.Message)
            End If

            If ex.Source IsNot Nothing Then
                AppendError(errorLogFile, "Source  =" & ex.Source)
            End If

            If ex.StackTrace IsNot Nothing Then
                AppendError(errorLogFile, "Trace   =" & ex.StackTrace)
            End If

            If Not (ex.TargetSite Is Nothing) Then
                AppendError(errorLogFile, "Target  =" & ex.TargetSite.ToString)
            End If

            AppendError(errorLogFile, "ERROR DETAILS END")
            ' Overwritten after every error, so the copy holds the whole log up to the latest
            ' block.
            My.Computer.FileSystem.CopyFile(m_AttachedErrorFile, m_CopyOfErrorLog, True)
        Catch ex2 As Exception

            MsgBox("Error creating Errorlog. " & ex2.Message)

        End Try
    End Sub

    Private Sub AppendError(ByVal file As String, ByVal arg As String)
        My.Computer.FileSystem.WriteAllText(file, arg & vbNewLine, True)
    End Sub


    ''' <summary>
    ''' Returns once the send is queued. Exceptions thrown by SendAsync itself show a message box;
    ''' later failures arrive in SendCompleted. Without the copy file the mail goes out with no
    ''' attachment.
    ''' </summary>
    Public Sub MailErrorLog()
        Const EmailAddress As String = "GP_Error@lab.example"
        Dim Attachment As System.Net.Mail.Attachment
        Dim RecepientStr As String = "GP Support <gp.support@lab.example>"
        Dim UserState As String = "GP error state"

        EmailBusy = True
        ' A new client on each call; WithEvents moves the SendCompleted handler to it. The server is
        ' the SmtpServer setting (PelleDex.exe.config); the port comes from system.net/mailSettings.
        EmailSender = New Net.Mail.SmtpClient(My.Settings.SmtpServer)

        TestMail = New Net.Mail.MailMessage()

        TestMail.From = New Net.Mail.MailAddress(EmailAddress)
        TestMail.To.Add(RecepientStr)
        TestMail.Subject = "GP.Net error log"
        TestMail.Body = "Hello Support, Attached is the latest errorlog. Email Created @ " & Format(Now, "yyyy-MM-dd  HH:mm:ss") & "From user:" & My.User.Name & " Computer:" & My.Computer.Name

        If My.Computer.FileSystem.FileExists(m_CopyOfErrorLog) Then
            Attachment = New Net.Mail.Attachment(m_CopyOfErrorLog)
            Attachment.TransferEncoding = System.Net.Mime.TransferEncoding.Base64
            TestMail.Attachments.Add(Attachment)
        End If

        Try
            EmailSender.SendAsync(TestMail, UserState)
        Catch ex As Exception
            TestMail.Attachments.Dispose()
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Every outcome clears EmailBusy and closes the attached copy; status text is set only on success.
    ''' </summary>
    Private Sub EmailSender_SendCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs) Handles EmailSender.SendCompleted
        Dim token As String = e.UserState.ToString
        EmailBusy = False
        TestMail.Attachments.Dispose()
        If e.Cancelled Then
        Else
            If e.Error Is Nothing Then
                Form1.lblStatus.Text = "Error log send"
            Else
            End If
        End If
    End Sub

End Module
