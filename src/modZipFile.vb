Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO.Compression


Module modZipFile


''' <summary>
''' Shared state between the steps: ZipDirectory fills it and SaveAsZip serializes it, while
''' LoadFromZip replaces it and UnzipDirectory reads it; Nothing signals a failed load to
''' PromptToRestore.
''' </summary>
Private AllZippedFiles As clsZipFile


#Region "  Zip Options  "

    ''' <summary>
    ''' Serializes the whole AllZippedFiles graph into memory first, then copies it in 4096-byte
    ''' chunks through a GZip stream into the destination file, which is created or overwritten.
    ''' </summary>
    Private Sub SaveAsZip(ByVal DestinationFile As String)
        Dim ChunkSize As Integer = 4096
        Dim Buffer(ChunkSize) As Byte
        Dim BytesRead As Integer
        Dim fs As New FileStream(DestinationFile, FileMode.Create, FileAccess.Write, FileShare.None, 300000)
        Dim gzs As New Compression.GZipStream(fs, Compression.CompressionMode.Compress)
        Dim dataStream As New MemoryStream()
        Dim binaryFormatter As New BinaryFormatter


        ' put everything into dataStream
        binaryFormatter.Serialize(dataStream, AllZippedFiles)

        'read from beginning
        dataStream.Position = 0
        'compress it
        Do
            BytesRead = dataStream.Read(Buffer, 0, ChunkSize)
            If BytesRead = 0 Then Exit Do
            gzs.Write(Buffer, 0, BytesRead)
        Loop

        'close them all up
        dataStream.Close()
        ' The GZip stream must close first so its final compressed block and footer reach the
        ' file; closing it also closes fs.
        gzs.Close()
        fs.Close()
    End Sub

    ''' <summary>
    ''' Reverses SaveAsZip by inflating the whole file into memory and then deserializing it into
    ''' AllZippedFiles; any failure leaves AllZippedFiles as Nothing after a message box.
    ''' </summary>
    Private Sub LoadFromZip(ByVal SourceFile As String)
        Dim ChunkSize As Integer = 4096
        Dim Buffer(ChunkSize) As Byte
        Dim BytesRead As Integer
        Dim fs As New IO.FileStream(SourceFile, FileMode.Open, FileAccess.Read)
        ' With leaveOpen True, closing gzs leaves fs open, so fs is closed separately on each exit
        ' path.
        Dim gzs As New Compression.GZipStream(fs, Compression.CompressionMode.Decompress, True)
        Dim dataStream As New MemoryStream()
        Dim formatter As IFormatter = New BinaryFormatter

        'decompress everything
        Try
            Do
                BytesRead = gzs.Read(Buffer, 0, ChunkSize)
                If BytesRead = 0 Then Exit Do
                dataStream.Write(Buffer, 0, BytesRead)
            Loop
        Catch ex As Exception
            ' Data that is not in GZip format fails here while reading, before anything is
            ' deserialized.
            gzs.Close()
            fs.Close()
            dataStream.Close()
            AllZippedFiles = Nothing
            MsgBox("Error opening file, not a valid ZIP file")
            Exit Sub
        End Try


        Try
            dataStream.Position = 0

            If AllZippedFiles IsNot Nothing Then
                AllZippedFiles.Clear()
            End If

            ' The binder is installed before Deserialize so it takes part in resolving the types
            ' named in the stream.
            formatter.Binder = New clsGPFileChecker
            AllZippedFiles = DirectCast(formatter.Deserialize(dataStream), clsZipFile)

        Catch ex As Exception
            fs.Close()
            gzs.Close()
            dataStream.Close()
            AllZippedFiles = Nothing
            MsgBox(ex.Message)
            Exit Sub
        End Try

        'close them all up
        fs.Close()
        gzs.Close()
        dataStream.Close()
    End Sub

    ''' <summary>
    ''' Reads every file under SrcDirectory, including subfolders, into AllZippedFiles, writes them
    ''' to a _VBackup.zip named after the folder, then empties the list; for example C:\Data\Proj
    ''' with destination C:\Backups gives C:\Backups\Proj_VBackup.zip.
    ''' </summary>
    Private Sub ZipDirectory(ByVal SrcDirectory As String, ByVal DestDirectory As String)
        Dim itm As String
        Dim name, path As String
        name = ""
        path = ""
        Dim zipitm As clsZipFileItem
        Dim fc As Integer
        Dim maxfileCount As Integer = 30
        Dim sParent As String
        Dim DestinationFile As String

        sParent = My.Computer.FileSystem.GetParentPath(SrcDirectory)

        ' Adds a separator only when the destination lacks one, so a drive root such as D:\ does
        ' not get a doubled backslash.
        If DestDirectory.EndsWith("\") Then
            DestinationFile = DestDirectory & My.Computer.FileSystem.GetName(SrcDirectory) & "_VBackup.zip"
        Else
            DestinationFile = DestDirectory & "\" & My.Computer.FileSystem.GetName(SrcDirectory) & "_VBackup.zip"
        End If

        If AllZippedFiles Is Nothing Then
            AllZippedFiles = New clsZipFile
        End If

        ' only take max number of files - too many files would take up too much RAM
        fc = 0
        For Each itm In My.Computer.FileSystem.GetFiles(SrcDirectory, FileIO.SearchOption.SearchAllSubDirectories, "*.*")
            name = My.Computer.FileSystem.GetName(itm)
            path = My.Computer.FileSystem.GetParentPath(itm)
            ' Removing the parent path keeps the source folder's own name in the stored Directory:
            ' for file C:\Data\Proj\sub\a.txt the parent C:\Data\Proj\sub becomes \Proj\sub, then
            ' Proj\sub once the leading backslash is dropped.
            path = path.Replace(sParent, "")

            If path.StartsWith("\") AndAlso path.Length > 1 Then
                path = path.Substring(1)
            End If

            fc = fc + 1
            ' The 31st file aborts the whole backup: the collected items are discarded and no zip
            ' file is written.
            If fc > maxfileCount Then
                MsgBox("Too many files")
                AllZippedFiles.Clear()
                Exit Sub
            End If

            zipitm = New clsZipFileItem
            zipitm.FileName = name
            zipitm.Directory = path
            zipitm.Data = My.Computer.FileSystem.ReadAllBytes(itm)
            AllZippedFiles.AddFile = zipitm
        Next

        SaveAsZip(DestinationFile)
        AllZippedFiles.Clear()
    End Sub

    ''' <summary>
    ''' Writes each loaded item back under DestDirectory, recreating its stored folder and
    ''' overwriting any existing file of the same name; Hashtable enumeration does not follow
    ''' insertion order, so files are written in no fixed order.
    ''' </summary>
    Private Sub UnzipDirectory(ByVal DestDirectory As String)
        Dim fullpath As String
        Dim filehash As Hashtable

        If AllZippedFiles Is Nothing Then
            Exit Sub
        End If

        filehash = AllZippedFiles.GetAllfiles

        If DestDirectory.EndsWith("\") Then
            DestDirectory = DestDirectory.Remove(DestDirectory.Length - 1, 1)
        End If

        Dim entry As DictionaryEntry
        Dim zipitem As clsZipFileItem
        Dim path As String

        ' Enumerate through each item.
        Dim myEnumerator As IDictionaryEnumerator = filehash.GetEnumerator()
        While myEnumerator.MoveNext()
            entry = CType(myEnumerator.Current, DictionaryEntry)
            zipitem = CType(entry.Value, clsZipFileItem)
            path = zipitem.Directory
            ' An empty or lone-backslash Directory puts the file directly in DestDirectory.
            If path.Length > 0 AndAlso path <> "\" Then
                fullpath = DestDirectory & "\" & path
            Else
                fullpath = DestDirectory
            End If

            ' Items whose combined path resolves outside DestDirectory are skipped: with
            ' DestDirectory C:\App and Directory ..\Other, C:\App\..\Other\f.txt resolves to
            ' C:\Other\f.txt and is not written.
            If Not IsInsideFolder(DestDirectory, fullpath & "\" & zipitem.FileName) Then
                Continue While
            End If

            If Not My.Computer.FileSystem.DirectoryExists(fullpath) Then
                My.Computer.FileSystem.CreateDirectory(fullpath)
            End If

            fullpath = fullpath & "\" & zipitem.FileName
            My.Computer.FileSystem.WriteAllBytes(fullpath, zipitem.Data, False)
        End While

        AllZippedFiles.Clear()
    End Sub

    ''' <summary>
    ''' Resolves both paths to absolute form and tests whether the target starts with the base
    ''' folder, ignoring case; an empty base means the current directory, and any path error gives
    ''' False.
    ''' </summary>
    Private Function IsInsideFolder(ByVal BaseFolder As String, ByVal TargetPath As String) As Boolean
        Try
            Dim baseFull As String
            If String.IsNullOrEmpty(BaseFolder) Then
                baseFull = System.IO.Directory.GetCurrentDirectory()
            Else
                baseFull = System.IO.Path.GetFullPath(BaseFolder)
            End If
            ' Ending the base with exactly one separator keeps a sibling such as C:\App2 from
            ' matching the base C:\App.
            baseFull = baseFull.TrimEnd(System.IO.Path.DirectorySeparatorChar) & System.IO.Path.DirectorySeparatorChar
            Dim targetFull As String = System.IO.Path.GetFullPath(TargetPath)
            Return targetFull.StartsWith(baseFull, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region "  Backup Options  "


    ''' <summary>
    ''' Asks for a source folder and then a destination folder, with both dialogs starting at the
    ''' application directory; cancelling either prompt or either dialog stops without backing up.
    ''' </summary>
    Public Sub PromptToBackup()
        Dim SrcDirectory As String = ""
        Dim DestDirectory As String = ""
        Dim DirBrowse As New FolderBrowserDialog
        Dim sResult As DialogResult
        Dim fr As MsgBoxResult

        fr = MsgBox("Select a source directory you want to backup." & vbNewLine & "Click 'OK' to continue", MsgBoxStyle.OkCancel)
        If fr = MsgBoxResult.Cancel Then
            Exit Sub
        End If

        DirBrowse.SelectedPath = My.Application.Info.DirectoryPath
        sResult = DirBrowse.ShowDialog
        If sResult = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        SrcDirectory = DirBrowse.SelectedPath

        fr = MsgBox("Select the destination where you want the backup to go." & vbNewLine & "Click 'OK' to continue", MsgBoxStyle.OkCancel)
        If fr = MsgBoxResult.Cancel Then
            Exit Sub
        End If
        DirBrowse.SelectedPath = My.Application.Info.DirectoryPath
        sResult = DirBrowse.ShowDialog
        If sResult = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        DestDirectory = DirBrowse.SelectedPath

        ZipDirectory(SrcDirectory, DestDirectory)

        MsgBox("Done")
    End Sub

    ''' <summary>
    ''' Lets the user pick a zip file and restores its contents into the application directory; a
    ''' missing or zero-length file, or a failed load, ends the restore without writing anything.
    ''' </summary>
    Public Sub PromptToRestore()
        Dim SrcFilePath As String = ""
        Dim DirBrowse As New OpenFileDialog
        Dim sResult As DialogResult

        DirBrowse.Filter = "Zip File (*.zip)|*.zip"
        sResult = DirBrowse.ShowDialog
        If sResult = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        SrcFilePath = DirBrowse.FileName
        If Not My.Computer.FileSystem.FileExists(SrcFilePath) Then
            Exit Sub
        End If

        If FileLen(SrcFilePath) = 0 Then
            Exit Sub
        End If

        LoadFromZip(SrcFilePath)
        If AllZippedFiles Is Nothing Then
            Exit Sub
        End If

        UnzipDirectory(My.Application.Info.DirectoryPath)

        MsgBox("Done")
    End Sub


#End Region

End Module
