Imports System.Xml.Linq

Public Class SurveyImportTests
    ' MD, Inc, AZI and TVD in columns 1 to 4, as set on frmImportSurvey's spinners.
    Private ReadOnly Columns() As Integer = {1, 2, 3, 4, 0, 0, 0, 0, 0, 0}
    Private Const Survey As String = "1010 1.50 45.0 1009.9" & vbCrLf & "1040 2.00 50.0 1039.8" & vbCrLf & "1070 2.50 55.0 1069.7" & vbCrLf

    <Fact>
    Public Sub SurveyRowsBecomeLabelsAndFillTableTwoOfTheSavedWellFile()
        Dim Tracks As clsTrackObject = TestWell.Build(1000, 1100)
        ' A folder of its own: Mono's Save As dialog opens where the well file is and makes thumbnails
        ' of the pictures it lists there on a thread of its own.
        Dim Folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath, "SurveyImportTests")).FullName
        Dim WellFile As String = IO.Path.Combine(Folder, "SurveyImportTests.doc")
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Blanks", "WellFile.doc"), WellFile, True)

        Import(Tracks, WellFile)

        Assert.Equal({"1010.00MD 1.50Inc" & vbNewLine & "45.00AZI 1009.90TVD ", "1040.00MD 2.00Inc" & vbNewLine & "50.00AZI 1039.80TVD ", "1070.00MD 2.50Inc" & vbNewLine & "55.00AZI 1069.70TVD "}, Labels(Tracks))
        Dim Rows = XDocument.Load(WellFile).Descendants("table")(1).Descendants("tr").Select(Function(r) String.Join(" ", r.Elements.Select(Function(c) c.Value)).Trim).ToArray
        Assert.Equal({"1010 1.50 45.0 1009.9", "1040 2.00 50.0 1039.8", "1070 2.50 55.0 1069.7"}, Rows.Skip(2).Take(3).ToArray)
        IO.Directory.Delete(Folder, True)
    End Sub

    <Fact>
    Public Sub WithoutAWellFileSurveysStillBecomeLabelsOnceEach()
        Dim Tracks As clsTrackObject = TestWell.Build(1000, 1100)
        Import(Tracks, "")
        Import(Tracks, "")
        Assert.Equal(3, Labels(Tracks).Length)
    End Sub

    <Fact>
    Public Sub ASurveyRowWithAMissingReadingStillBecomesALabel()
        Dim Tracks As clsTrackObject = TestWell.Build(1000, 1100)
        Import(Tracks, "", Survey & "1090 n/a 60.0 1089.6" & vbCrLf)
        Assert.Equal("1090.00MD 60.00AZI 1089.60TVD ", Labels(Tracks).Last)
    End Sub

    Private Sub Import(ByVal Tracks As clsTrackObject, ByVal WellFile As String, Optional ByVal Rows As String = Survey)
        ' Every question the import asks (continue without a well file, save it, replace it) is
        ' answered Yes and Save As is left by its Save button, as a user would; Mono counts a file
        ' dialog closed any other way as cancelled. Only the topmost dialog is answered, and Save is
        ' pressed after the tick so the timer can answer the question whether to replace the file.
        Dim Answer As New Timer With {.Interval = 100}
        AddHandler Answer.Tick, Sub()
                                    Dim f As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(o) o.Modal)
                                    If f Is Nothing Then Return
                                    If f.Controls.OfType(Of ListView).Any Then f.BeginInvoke(New MethodInvoker(AddressOf f.AcceptButton.PerformClick)) Else f.DialogResult = DialogResult.Yes
                                End Sub
        Answer.Start()
        ImportSurvey(Tracks, DescriptionTrack(Tracks), Columns, Rows, " " & vbTab, New ProgressBar, WellFile)
        Answer.Dispose()
        PelleDex.My.MyProject.Forms.frmImportSurvey = Nothing
    End Sub

    Private Function DescriptionTrack(ByVal Tracks As clsTrackObject) As clsTrackItem
        Return Tracks.AllTrackItems.First(Function(t) t IsNot Nothing AndAlso t.Item("TrackID") = "Description")
    End Function

    Private Function Labels(ByVal Tracks As clsTrackObject) As String()
        Dim Items() As clsTextItem = CType(DescriptionTrack(Tracks).Item("objText"), clsTextObject).RenderToLabel(0, 99999)
        Return Items.OrderBy(Function(i) CDbl(i("Depth"))).Select(Function(i) CStr(i("Text"))).ToArray
    End Function
End Class
