Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

''' <summary>
''' File > New from a shipped template, through Form1's own menu item. The dialogs it opens are
''' answered from a timer, one step per dialog, as a user would answer them.
''' </summary>
Public Class NewWellTests
    Private ReadOnly Batch As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Templates", "Batch.TGP")
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "NewWellTests")
    Private Messages As New List(Of String)

    ''' <summary>
    ''' Clicks File > New on Frm. Each step is applied to the next dialog that comes up: the New
    ''' dialog gets its fields filled and OK pressed (Nothing: Cancel), any other dialog (a message
    ''' box) is closed and its type kept in Messages.
    ''' </summary>
    Private Sub FileNew(ByVal Frm As Form1, ByVal ParamArray Steps As String()())
        Dim Done As Integer = 0
        Dim Pending As Boolean = False
        Dim Ticks As Integer = 0
        Dim Ticker As New Timer With {.Interval = 50}
        AddHandler Ticker.Tick, Sub()
                                    ' A dialog left disabled cannot be answered; after 10 s all
                                    ' are closed so that the test fails instead of hanging.
                                    Ticks += 1
                                    If Ticks > 200 Then
                                        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                            If f IsNot Frm Then f.Close()
                                        Next
                                    End If
                                    Dim Top As Form = Nothing
                                    For Each f As Form In Application.OpenForms
                                        If f IsNot Frm AndAlso f.Visible AndAlso f.Enabled Then Top = f
                                    Next
                                    If Top Is Nothing OrElse Pending OrElse Done >= Steps.Length Then Exit Sub
                                    Dim Answer As String() = Steps(Done)
                                    Done += 1
                                    Pending = True
                                    ' Answered after this tick returns: a message box opened by OK
                                    ' is closed by a later tick, which a running tick would hold up.
                                    Top.BeginInvoke(New MethodInvoker(Sub() Reply(Top, Answer, Pending)))
                                End Sub
        Ticker.Start()
        Frm.NewToolStripMenuItem.PerformClick()
        Ticker.Dispose()
        Assert.Equal(Steps.Length, Done)
    End Sub

    Private Sub Reply(ByVal Dialog As Form, ByVal Answer As String(), ByRef Pending As Boolean)
        Pending = False
        If TypeOf Dialog Is frmGetTemplate Then
            Dim Dlg As frmGetTemplate = CType(Dialog, frmGetTemplate)
            If Answer Is Nothing Then
                Dlg.btnCancel.PerformClick()
            Else
                Dlg.txtTemplate.Text = Answer(0)
                Dlg.txtProjectFile.Text = Answer(1)
                Dlg.txtStartDepth.Text = Answer(2)
                Dlg.txtEndDepth.Text = Answer(3)
                Dlg.txtStepSize.Text = "1"
                Dlg.btnOK.PerformClick()
            End If
        Else
            Messages.Add(Dialog.GetType.Name)
            Dialog.Close()
        End If
    End Sub

    Private Function NewForm() As Form1
        Directory.CreateDirectory(Folder)
        For Each f As String In Directory.GetFiles(Folder)
            File.Delete(f)
        Next
        Dim Frm As New Form1
        Frm.Show()
        Return Frm
    End Function

    Private Sub CloseForm(ByVal Frm As Form1)
        Frm.Dispose()
        PelleDex.My.MyProject.Forms.frmGetTemplate = Nothing
    End Sub

    <Fact>
    Public Sub NewFromShippedTemplateWritesAndShowsTheProject()
        Dim Frm As Form1 = NewForm()
        Dim Project As String = Path.Combine(Folder, "Well1.bin")

        FileNew(Frm, {Batch, Project, "1000", "1200"})

        ' On screen: the new file's name and a depth range of 1000 to 1200 at step 1.
        Assert.Equal(Project, Frm.Text)
        Assert.Equal(1000, Frm.VScrollBar1.Minimum)
        Assert.Equal(1200, Frm.VScrollBar1.Maximum)
        ' The dialog closed without leaving the main form disabled.
        Assert.True(Frm.Enabled)
        CloseForm(Frm)

        ' On disk, read back the way Open reads a .bin.
        Dim Formatter As New BinaryFormatter With {.Binder = New clsGPFileChecker}
        Dim Loaded As clsWellProject
        Using s As New FileStream(Project, FileMode.Open)
            Loaded = CType(Formatter.Deserialize(s), clsWellProject)
        End Using
        Dim Header As IControlLookUp = CType(Loaded.Item("objHeader"), IControlLookUp)
        Assert.Equal({"240", "1", "meter", "mm"}, {Header.Item("hdrWellScale"), Header.Item("hdrWellStepSize"), Header.Item("hdrUnit"), Header.Item("hdrSubUnit")})
        Dim Tracks As clsTrackObject = CType(Loaded.Item("objTrack"), clsTrackObject)
        Dim Names As New List(Of String)
        For Each t As clsTrackItem In Tracks.AllTrackItems
            If t IsNot Nothing Then Names.Add(t.Name)
        Next
        Assert.Contains("TGAS", Names)
        Assert.Contains("DESCRIPTIONS", Names)
        Dim Top, Bottom As Double
        TestWell.Curve(Tracks, "ROP").FindDepthLimits(Bottom, Top)
        Assert.Equal({1000.0, 1200.0}, {Top, Bottom})
    End Sub

    <Fact>
    Public Sub RefusedRangeAndCancelLeaveTheLogAsItWas()
        Dim Frm As Form1 = NewForm()
        Dim Project As String = Path.Combine(Folder, "Well1.bin")
        Dim Other As String = Path.Combine(Folder, "Well2.bin")
        FileNew(Frm, {Batch, Project, "1000", "1200"})

        ' End depth above the start: refused with a message, then Cancel.
        FileNew(Frm, {Batch, Other, "1200", "1000"}, Nothing, Nothing)

        Assert.Single(Messages)
        Assert.False(File.Exists(Other))
        Assert.Equal(Project, Frm.Text)
        Assert.Equal({1000, 1200}, {Frm.VScrollBar1.Minimum, Frm.VScrollBar1.Maximum})
        Assert.True(Frm.Enabled)
        CloseForm(Frm)
    End Sub
End Class
