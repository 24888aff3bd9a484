Imports System.IO
Imports System.Reflection

''' <summary>
''' Well files: File > Open / Save / Save As in .bin, .zip, .enc and .BK, the refusals, the save on Exit,
''' and File > Backup / Restore, through Form1's own load and save code and the modules it calls.
''' The well (1000-1010) has lithology, a text item and GAS values.
''' </summary>
Public Class WellFileTests
    Implements IDisposable

    Private Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static
    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "WellFileTests-" & Guid.NewGuid.ToString("N")) & "/"
    Private ReadOnly frm As New Form1
    ' The message boxes shown, what is typed into frmPassword and picked in frmSelectFileToOpen.
    Private ReadOnly Shown As New List(Of String)
    Private Password As String = "abc"
    Private PickFile As String = ""

    Public Sub New()
        Directory.CreateDirectory(Dir)
        frm.Show()
        SetWell("Sandstone", "SS: lt gy, f-m gr", 40)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The form's closing save must not write into a folder that is gone.
        Field("m_LastSavedFileName") = ""
        frm.Dispose()
        Global.PelleDex.My.MyProject.Forms.frmPassword = Nothing
        Global.PelleDex.My.MyProject.Forms.frmSelectFileToOpen = Nothing
        Directory.Delete(Dir, True)
    End Sub

    Private Property Field(ByVal Name As String) As Object
        Get
            Return GetType(Form1).GetField(Name, Flags).GetValue(frm)
        End Get
        Set(ByVal value As Object)
            GetType(Form1).GetField(Name, Flags).SetValue(frm, value)
        End Set
    End Property

    Private Function Tracks() As clsTrackObject
        Return Field("AllTracks")
    End Function

    Private Function Header() As IControlLookUp
        Return Field("Header")
    End Function

    ''' <summary>
    ''' Puts a new well on the form: Rock from 1000 to 1005, shale below, Text at 1003, GAS rising from Gas.
    ''' </summary>
    Private Sub SetWell(ByVal Rock As String, ByVal Text As String, ByVal Gas As Double)
        Dim Well As clsTrackObject = TestWell.Build(1000, 1010)
        Dim Litho As clsDataCurve = TestWell.Curve(Well, "Lithology")
        For d As Double = 1000 To 1009
            ModLithologies.UpdateLithology(Litho.Item(d), d + 0.2, 1, If(d < 1005, Rock, "ShaleMedium"))
        Next
        Dim TextObject As New clsTextObject
        Dim Item As New clsTextItem
        TextObject.Add(Item)
        Item.Item("Interval") = "[1003.0-1004.0]"
        Item.Item("Text") = Text
        Item.Item("Depth") = 1003.0
        For Each t As clsTrackItem In Well.AllTrackItems
            If t IsNot Nothing AndAlso t.Name = "Description" Then t.Item("objText") = TextObject
        Next
        For i As Integer = 0 To 100
            TestWell.Curve(Well, "GAS").Item(1000 + i * 0.1) = Gas + i * 0.5
        Next
        Dim NewHeader As IControlLookUp = New clsGPXHeader
        NewHeader.Add("hdrUnit", "Meter")
        NewHeader.Add("txtWellName", Text)
        Field("AllTracks") = Well
        Field("Header") = NewHeader
    End Sub

    ' What the log on the form holds: lithology at 1002 and 1007, the text item, GAS at 1000 and 1005, the well name.
    Private Function Log() As String
        Dim Litho As clsDataCurve = TestWell.Curve(Tracks, "Lithology")
        Dim Text As String = ""
        For Each t As clsTrackItem In Tracks.AllTrackItems
            If t IsNot Nothing AndAlso t.Name = "Description" Then Text = CType(t.Item("objText"), clsTextObject).RenderToLabel(0, 100000000)(0).Item("Text")
        Next
        Dim Gas As clsDataCurve = TestWell.Curve(Tracks, "GAS")
        Return String.Join("|", Litho.Item(1002.0).Item("ULitho"), Litho.Item(1007.0).Item("ULitho"), Text, Gas.Item(1000.0), Gas.Item(1005.0), Header.Item("txtWellName"))
    End Function

    ''' <summary>
    ''' Runs one of Form1's private methods, answering its dialogs as a user would.
    ''' </summary>
    Private Function Run(ByVal Method As String, ByVal ParamArray Args() As Object) As Object
        Dim Driver As Timer = TestWell.DialogAnswerer(Shown, Sub(f)
                                                                 If TypeOf f Is frmPassword Then
                                                                     CType(f, frmPassword).txtPassword.Text = Password
                                                                     CType(f, frmPassword).btnOK.PerformClick()
                                                                 ElseIf TypeOf f Is frmSelectFileToOpen Then
                                                                     CType(f, frmSelectFileToOpen).SelectedFile = PickFile
                                                                     CType(f, frmSelectFileToOpen).btnOK.PerformClick()
                                                                 End If
                                                             End Sub)
        Driver.Start()
        Try
            Return GetType(Form1).GetMethod(Method, Flags, Nothing, Array.ConvertAll(Args, Function(a) a.GetType), Nothing).Invoke(frm, Args)
        Finally
            Driver.Dispose()
        End Try
    End Function

    <Fact>
    Public Sub WellReopensWithTheSameLogFromBinZipAndEnc()
        Dim Saved As String = Log()
        For Each Name As String In {"well.bin", "well.zip", "well.enc"}
            Run("SaveWell", Dir & Name)
            Assert.Equal(Dir & Name, Field("m_LastSavedFileName"))
            SetWell("LimestoneMud.", "other", 5)
            Run("OpenFile", Dir & Name)
            Assert.Equal(Saved, Log())
        Next
        Assert.Empty(Shown)
        ' The .enc is GZip inside Rijndael: without the password it is not even a GZip stream.
        Assert.NotEqual(&H1F, File.ReadAllBytes(Dir & "well.enc")(0))
    End Sub

    <Fact>
    Public Sub EncRefusesAWrongAndAnEmptyPasswordAndKeepsTheWellOnScreen()
        Run("SaveWell", Dir & "well.enc")
        SetWell("LimestoneMud.", "other", 5)
        Dim Other As String = Log()

        Password = "xyz"
        Run("OpenFile", Dir & "well.enc")
        Assert.Single(Shown)
        Assert.DoesNotContain("Loaded", frm.lblStatus.Text)
        Assert.Equal(Other, Log())
        ' The file is not taken as the name of the well on screen, so no later save writes over it.
        Assert.False(Field("m_SaveLastFileName"))

        Password = ""
        Run("OpenFile", Dir & "well.enc")
        Assert.Equal("No password supplied", frm.lblStatus.Text)
        Assert.False(Field("m_SaveLastFileName"))
        Assert.Equal(Other, Log())
        Run("SaveWell", Dir & "empty.enc")
        Assert.Equal("No password supplied", frm.lblStatus.Text)
        Assert.False(File.Exists(Dir & "empty.enc"))
    End Sub

    <Fact>
    Public Sub FilesThatAreNotProjectsAreRefusedWithTheirMessage()
        Dim Before As String = Log()
        Using fs As New FileStream(Dir & "other.bin", FileMode.Create)
            Call New Runtime.Serialization.Formatters.Binary.BinaryFormatter().Serialize(fs, New Hashtable From {{"objTrack", "x"}})
        End Using
        Run("OpenFile", Dir & "other.bin")
        Assert.Equal({"Expected a GP_Net  file"}, Shown)
        ' The well on screen keeps its header, so it can still be saved and opened again.
        Assert.Equal(Before, Log())

        File.WriteAllText(Dir & "archive.zip", "PK not a GZip stream")
        Run("OpenFile", Dir & "archive.zip")
        Assert.Equal(2, Shown.Count)
        Assert.False(Field("m_SaveLastFileName"))
        Assert.Equal(Before, Log())
    End Sub

    <Fact>
    Public Sub BkBackupOfAFolderWithTwoWellsRestoresBothAndOpensOne()
        Dim Wells As String = Dir & "wells/"
        Dim Restored As String = Dir & "restored/"
        Directory.CreateDirectory(Wells)
        Directory.CreateDirectory(Restored)
        Run("SaveWell", Wells & "a.bin")
        Dim First As String = Log()
        SetWell("LimestoneMud.", "LS: crm", 20)
        Run("SaveWell", Wells & "b.bin")

        ModBackups.CreateBackup(Dir & "wells.BK", Wells)
        ModBackups.RetrieveBackup(Dir & "wells.BK", Restored)
        Assert.Equal(File.ReadAllBytes(Wells & "a.bin"), File.ReadAllBytes(Restored & "a.bin"))
        Assert.Equal(File.ReadAllBytes(Wells & "b.bin"), File.ReadAllBytes(Restored & "b.bin"))

        ' Form1 then offers the restored wells and opens the one picked.
        PickFile = "a.bin"
        Dim Picked As String = Run("SelectFileToOpen", Restored.TrimEnd("/"c))
        Run("OpenFile", Picked)
        Assert.Equal(First, Log())
    End Sub

    <Fact>
    Public Sub OKInTheFileListTakesTheHighlightedFile()
        ' The list is shown again after a.bin was picked; b.bin is highlighted with the arrow keys.
        Dim Pick As New frmSelectFileToOpen
        Dim Files As New Collection
        Files.Add(Dir & "a.bin")
        Files.Add(Dir & "b.bin")
        Pick.SelectedFile = "a.bin"
        Pick.AllFiles = Files
        Pick.Show()
        Pick.lstFiles.SelectedIndex = 1
        Pick.btnOK.PerformClick()
        Pick.Dispose()

        Assert.Equal("b.bin", Pick.SelectedFile)
    End Sub

    <Fact>
    Public Sub ClosingTheProgramSavesTheWellToItsFile()
        Run("SaveWell", Dir & "well.zip")
        TestWell.Curve(Tracks, "GAS").Item(1005.0) = 77.0
        frm.Close()
        Field("AllTracks") = Nothing
        Run("OpenFile", Dir & "well.zip")
        Assert.Equal(77.0, TestWell.Curve(Tracks, "GAS").Item(1005.0))
    End Sub

    <Fact>
    Public Sub BackupThenRestoreOfAFolderGivesBackItsFiles()
        Dim Wells As String = Dir & "wells/"
        Directory.CreateDirectory(Wells & "sub")
        File.WriteAllText(Wells & "a.bin", "well a")
        File.WriteAllText(Wells & "sub/notes.txt", "notes")
        Dim Zip As Type = GetType(Form1).Assembly.GetType("PelleDex.modZipFile")
        Zip.GetMethod("ZipDirectory", Flags).Invoke(Nothing, {Wells.TrimEnd("/"c), Dir.TrimEnd("/"c)})
        Assert.True(File.Exists(Dir & "wells_VBackup.zip"))

        Dim Target As String = Dir & "program"
        Directory.CreateDirectory(Target)
        Zip.GetMethod("LoadFromZip", Flags).Invoke(Nothing, {Dir & "wells_VBackup.zip"})
        Zip.GetMethod("UnzipDirectory", Flags).Invoke(Nothing, {Target})
        Assert.Equal("well a", File.ReadAllText(Target & "/wells/a.bin"))
        Assert.Equal("notes", File.ReadAllText(Target & "/wells/sub/notes.txt"))
    End Sub

    <Fact>
    Public Sub BackupTakesThirtyFilesAndRestoresAOneLetterFolderIntoItself()
        Directory.CreateDirectory(Dir & "w")
        For i As Integer = 1 To 30
            File.WriteAllText(Dir & "w/" & i & ".bin", "well " & i)
        Next
        Dim Zip As Type = GetType(Form1).Assembly.GetType("PelleDex.modZipFile")
        Dim Driver As Timer = TestWell.DialogAnswerer(Shown, Nothing)
        Driver.Start()
        Zip.GetMethod("ZipDirectory", Flags).Invoke(Nothing, {Dir & "w", Dir.TrimEnd("/"c)})
        Driver.Dispose()
        Assert.Empty(Shown)

        Zip.GetMethod("LoadFromZip", Flags).Invoke(Nothing, {Dir & "w_VBackup.zip"})
        ' A backup made on Windows holds the folder as "w", without a leading separator.
        For Each Item As clsZipFileItem In CType(Zip.GetField("AllZippedFiles", Flags).GetValue(Nothing), clsZipFile).GetAllfiles.Values
            Item.Directory = "w"
        Next
        Directory.CreateDirectory(Dir & "program")
        Zip.GetMethod("UnzipDirectory", Flags).Invoke(Nothing, {Dir & "program"})
        Assert.Equal("well 30", File.ReadAllText(Dir & "program/w/30.bin"))
    End Sub
End Class
