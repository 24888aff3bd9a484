Imports PelleDex.FormationWizard

Public Class FormationTests
    <Fact>
    Public Sub TypedFormationsAreMatchedAgainstFrmsTxt()
        ' ReadFormationsFile has to run before any match, because FindFormationMatch2 needs the
        ' loaded list; its answer is read back from the wizard form's result label, since nothing
        ' is returned.
        ReadFormationsFile()
        Dim Answers As New List(Of String)
        For Each Typed As String In {"CRDM", "Cardum", "Belly River", "xyz"}
            FindFormationMatch2(Typed)
            Answers.Add(PelleDex.My.MyProject.Forms.frmFormationWizard.lblResult.Text)
        Next
        ' Setting the default form instance to Nothing discards the wizard these calls filled, so
        ' the next use starts from a new form.
        PelleDex.My.MyProject.Forms.frmFormationWizard = Nothing
        ' An unknown name matches no character of any formation, so the shortest name is offered.
        Assert.Equal({"Solution=Cardium Formation",
                      "Suggested solution=Cardium Formation abbrev=CRDM",
                      "Suggested solution=Belly River Group abbrev=BLRV",
                      "Suggested solution=Mannville Group abbrev=MNVL"}, Answers.ToArray)
    End Sub

    <Fact>
    Public Sub AFormationNameWithAPlusSignGivesAValidSearchPattern()
        Dim Formation As New ClsGeologFormationRecord
        ' Record.Exception returns Nothing only when the property setter finishes without
        ' throwing.
        Assert.Null(Record.Exception(Sub() Formation.FormationLongHand = "Upper + Lower Mannville"))
    End Sub
End Class
