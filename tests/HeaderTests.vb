''' <summary>
''' Edit > Header: frmWellHeader shows the header by its controls' Tags and writes it back on OK.
''' </summary>
Public Class HeaderTests
    Private Function OpenEditor(ByVal Header As IControlLookUp) As frmWellHeader
        ' The form is shown before EditHeaderClass is set, and callers read its controls at once,
        ' so assigning the header is what fills them.
        Dim frm As New frmWellHeader
        frm.Show()
        frm.EditHeaderClass = Header
        Return frm
    End Function

    <Fact>
    Public Sub HeaderRoundTripsThroughTheFormAndCancelKeepsIt()
        Dim Header As IControlLookUp = New clsGPXHeader
        ' Keys are the controls' Tags; a date is kept as its long date string, which must parse
        ' back into the picker.
        Header.Add("txtWellName", "Old Well 1-1")
        Header.Add("txtTDMD1", "1500")
        Header.Add("cmbWellType", "Oil")
        Header.Add("dtpSpudDate1", New Date(2020, 5, 17).ToLongDateString)
        Dim frm As frmWellHeader = OpenEditor(Header)
        frm.txtWellname.Text = "Typed"
        ' Cancel has to close and dispose the form and leave the header as it was, even though a
        ' field was changed.
        frm.btnCancel.PerformClick()
        Assert.Equal("Old Well 1-1", Header.Item("txtWellName"))
        Assert.True(frm.IsDisposed)

        frm = OpenEditor(Header)
        Assert.Equal("Old Well 1-1", frm.txtWellname.Text)
        Assert.Equal("1500", frm.UsrRegexControl21.Text)
        Assert.Equal("Oil", frm.cmbWellType.Text)
        Assert.Equal(New Date(2020, 5, 17), frm.DateTimePicker1.Value.Date)

        frm.txtWellname.Text = "New Well 7-22"
        frm.txtLicense.Text = "L-4242"
        frm.UsrRegexControl25.Text = "1010"
        frm.UsrRegexControl31.Text = "1090"
        frm.cmbWellType.Text = "Gas"
        ' Selecting TabPage6 before OK gives the looked-at-but-untouched case that the empty
        ' picker asserts below check.
        frm.TabGPHeader.SelectedTab = frm.TabPage6
        frm.btnOK.PerformClick()

        ' The keys printing and LAS export read.
        Assert.Equal("New Well 7-22", Header.Item("txtWellName"))
        Assert.Equal("L-4242", Header.Item("txtLicense"))
        Assert.Equal("1010", Header.Item("txtDataFrom1"))
        Assert.Equal("1090", Header.Item("txtDataTo1"))
        Assert.Equal("Gas", Header.Item("cmbWellType"))
        ' TDMD1 was never edited in this session, so OK writes back the value the form loaded.
        Assert.Equal("1500", Header.Item("txtTDMD1"))
        Assert.Equal(New Date(2020, 5, 17).ToLongDateString, Header.Item("dtpSpudDate1"))
        ' Pickers the user looked at but left alone do not put today into empty fields.
        Assert.Equal("", Header.Item("dtpSpudTime1"))
        Assert.Equal("", Header.Item("dtpTDDate1"))
        Assert.Equal("", Header.Item("dtpTDTime1"))
        Assert.True(frm.IsDisposed)
    End Sub

    <Fact>
    Public Sub NumberedRecordsAreKeptUnderTheSelectedNumber()
        Dim Header As IControlLookUp = New clsGPXHeader
        Header.Add("txtCoreFormation2", "Leduc")
        Dim frm As frmWellHeader = OpenEditor(Header)
        frm.txtCoreFormation.Text = "Nisku"
        frm.UsrRegexControl9.Text = "1020"
        frm.txtRunCompany.Text = "Wireline Co"
        ' cmbCoreNo chooses which numbered core record the core fields show: index 0 is record 1
        ' and index 1 is record 2. Changing it stores the fields under the old number and loads
        ' the new one, so Nisku and 1020 become record 1, index 1 shows Leduc with an empty From,
        ' and the 1050 typed there becomes record 2.
        frm.cmbCoreNo.SelectedIndex = 1
        Assert.Equal("Leduc", frm.txtCoreFormation.Text)
        Assert.Equal("", frm.UsrRegexControl9.Text)
        frm.UsrRegexControl9.Text = "1050"
        frm.cmbCoreNo.SelectedIndex = 0
        Assert.Equal("Nisku", frm.txtCoreFormation.Text)
        frm.btnOK.PerformClick()

        Assert.Equal("Nisku", Header.Item("txtCoreFormation1"))
        Assert.Equal("1020", Header.Item("txtCoreFrom1"))
        Assert.Equal("Leduc", Header.Item("txtCoreFormation2"))
        Assert.Equal("1050", Header.Item("txtCoreFrom2"))
        ' Printing reads the wireline company per run, as txtRunCompany1 ... 20.
        Assert.Equal("Wireline Co", Header.Item("txtRunCompany1"))
    End Sub

    <Fact>
    Public Sub NumberFieldDeletesForwardAndTypesOverASelection()
        Dim frm As frmWellHeader = OpenEditor(New clsGPXHeader)
        ' Reflection reaches usrRegexControl's non-public txtNumber box and the protected
        ' TextBox.WndProc, so keys go through the box's own message handling as real typing does.
        Dim Flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Dim Box As TextBox = CType(GetType(usrRegexControl).GetProperty("txtNumber", Flags).GetValue(frm.UsrRegexControl21), TextBox)
        ' A key as the window system delivers it: &H100 key down, &H102 the typed character.
        Dim Send As Action(Of Integer, Integer) = Sub(Msg, Param) GetType(TextBox).GetMethod("WndProc", Flags).Invoke(Box, {Message.Create(Box.Handle, Msg, New IntPtr(Param), IntPtr.Zero)})
        frm.UsrRegexControl21.Text = "1500"
        ' The caret sits after the first digit of 1500; Delete removes the character ahead of it,
        ' giving 100.
        Box.Select(1, 0)
        Send(&H100, Keys.Delete)
        Assert.Equal("100", Box.Text)
        ' With the middle 0 of 100 selected, Delete removes just the selection, giving 10.
        Box.Select(1, 1)
        Send(&H100, Keys.Delete)
        Assert.Equal("10", Box.Text)
        frm.UsrRegexControl21.Text = "0"
        ' The whole 0 is selected, so the typed 7 replaces it instead of being added beside it.
        Box.Select(0, 1)
        Send(&H102, AscW("7"c))
        Assert.Equal("7", Box.Text)
        frm.btnCancel.PerformClick()
    End Sub
End Class
