Imports System.IO
Imports System.Collections
Imports System.Security.Cryptography


Module ModBackups
    Public Sub RetrieveBackup(ByVal BackupFilename As String, ByVal DestinationDirectory As String)
        Dim MyHash As System.Collections.Hashtable = Nothing
        Dim MyData As System.Collections.DictionaryEntry
        Dim CurrentFileBytes As Byte()
        Dim CurrentFilename As String
        ' Must match the password used in CreateBackup, or decrypting fails.
        Dim CurrentFilePassword As String = "<backup-password>"

        'get information
        MyHash = BackupInput(BackupFilename, GetDecryptTransform(CurrentFilePassword))
        ' On a read failure no files are written.
        If MyHash Is Nothing Then Exit Sub

        For Each MyData In MyHash
            'extract Hash Table data
            CurrentFilename = DestinationDirectory & "\" & My.Computer.FileSystem.GetName(CStr(MyData.Key))
            CurrentFileBytes = CType(MyData.Value, Byte())
            'write data to file
            My.Computer.FileSystem.WriteAllBytes(CurrentFilename, CurrentFileBytes, False)
        Next
    End Sub

    Public Sub CreateBackup(ByVal BackupFilename As String, ByVal Source As String)
        Dim SourceDirectory As String = Source
        Dim MyCollection As New Collection, MyHash As New System.Collections.Hashtable
        Dim CurrentFilePath As String, CurrentFileBytes As Byte()
        Dim CurrentFilePassword As String = "<backup-password>"
        Dim DefaultTemplateFilename As String

        'replace current template file with default
        DefaultTemplateFilename = My.Application.Info.DirectoryPath
        ' Guarantees the separator before "Backups" is appended.
        If DefaultTemplateFilename.EndsWith("\") = False Then DefaultTemplateFilename = DefaultTemplateFilename & "\"
        If My.Computer.FileSystem.DirectoryExists(DefaultTemplateFilename & "Backups") = False Then My.Computer.FileSystem.CreateDirectory(DefaultTemplateFilename & "Backups")
        ' A second copy goes to the application's Backups folder under the same file name as
        ' the backup.
        DefaultTemplateFilename = DefaultTemplateFilename & "Backups\" & My.Computer.FileSystem.GetName(BackupFilename)

        'get the list of files to back up
        For Each CurrentFilePath In My.Computer.FileSystem.GetFiles(SourceDirectory)
            ' Extensions are matched case-insensitively. Other files and subfolders are not
            ' backed up.
            Select Case UCase(My.Computer.FileSystem.GetFileInfo(CurrentFilePath).Extension)
                Case ".ENC", ".DOC", ".XLS", ".ZIP", ".BIN", ".XML", ".LAS", ".LAS3", ".DAT", ".GASC"
                    MyCollection.Add(CurrentFilePath)
            End Select
        Next

        If MyCollection.Count = 0 Then
            MsgBox("nothing to back up")
            Exit Sub
        End If


        'create the hash table
        MyHash.Clear()
        For Each CurrentFilePath In MyCollection
            CurrentFileBytes = My.Computer.FileSystem.ReadAllBytes(CurrentFilePath)
            ' Keys are full source paths, so they stay unique within one folder.
            MyHash.Add(CurrentFilePath, CurrentFileBytes)
        Next


        ' write has table to backup file
        BackupOutput(BackupFilename, MyHash, GetEncryptTransform(CurrentFilePassword))

        ' write has table to default backup file
        BackupOutput(DefaultTemplateFilename, MyHash, GetEncryptTransform(CurrentFilePassword))
        MyHash.Clear()
    End Sub

    Private Sub BackupOutput(ByVal Filename As String, ByVal Data As System.Collections.Hashtable, ByVal Transform As ICryptoTransform)
        ' FileMode.CreateNew throws if the file exists, so any old one is removed first.
        If My.Computer.FileSystem.FileExists(Filename) Then My.Computer.FileSystem.DeleteFile(Filename)

        ' creates the file stream to output 
        Dim FileStr As New FileStream(Filename, FileMode.CreateNew, FileAccess.Write)

        ' creates the cryptostream  to encrypt
        Dim CryptoStr As New CryptoStream(FileStr, Transform, CryptoStreamMode.Write)

        ' converts back to object
        Dim BinaryFormatWriter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Try
            BinaryFormatWriter.Serialize(CryptoStr, Data)
        Catch ex As Exception
            ' Only the file stream is closed here, since closing the CryptoStream would try to
            ' write its final block again. Its own flush can fail the same way, but the handle is
            ' released all the same.
            Try : FileStr.Close() : Catch : End Try
            If My.Computer.FileSystem.FileExists(Filename) Then My.Computer.FileSystem.DeleteFile(Filename)
            MsgBox("Error writing backup file")
            Exit Sub
        End Try

        ' Closing the CryptoStream writes the final padded block. It must close before the
        ' file stream.
        CryptoStr.Close()
        FileStr.Close()
    End Sub

    Private Function BackupInput(ByVal Filename As String, ByVal Transform As ICryptoTransform) As System.Collections.Hashtable
        ' opens the file stream to input
        Dim MyFileStrm As New FileStream(Filename, FileMode.Open, FileAccess.Read)

        ' set the encryption
        Dim MyCryptoStrm As New CryptoStream(MyFileStrm, Transform, CryptoStreamMode.Read)

        ' converts back to object
        Dim BinaryFormatReader As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        ' The binder restricts which types the formatter may create from the file.
        BinaryFormatReader.Binder = New BackupBinder
        Dim MyData As System.Collections.Hashtable

        Try
            ' A wrong password or a damaged file surfaces as an exception here and is reported
            ' as a read error.
            MyData = CType(BinaryFormatReader.Deserialize(MyCryptoStrm), Hashtable)
        Catch ex As Exception
            ' Only the file stream is closed here, since closing the CryptoStream would try to
            ' decrypt its final block again.
            MyFileStrm.Close()
            MsgBox("Error reading backup file")
            Return Nothing
        End Try

        MyCryptoStrm.Close()
        MyFileStrm.Close()

        Return MyData
    End Function

    'only lets the types a backup file is made of be read back
    Private Class BackupBinder
        Inherits System.Runtime.Serialization.SerializationBinder

        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            ' A Hashtable of string keys and byte arrays serializes to only these mscorlib
            ' types. It stores its keys and values as Object arrays.
            If assemblyName.StartsWith("mscorlib,") Then
                Select Case typeName
                    Case "System.Collections.Hashtable", "System.String", "System.Byte[]", "System.Object[]"
                        Return Type.GetType(typeName & ", " & assemblyName)
                End Select
            End If
            ' Any other type aborts the read, and BackupInput reports it.
            Throw New System.Runtime.Serialization.SerializationException("Unexpected type in backup file")
        End Function
    End Class
End Module
