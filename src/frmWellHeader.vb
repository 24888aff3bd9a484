''' <summary>
''' Edits the well header. Each input control's Tag is the header key printing and export read.
''' Typed values are kept in the form and written into the header only by OK.
''' </summary>
Public Class frmWellHeader
    Private m_Header As IControlLookUp
    ''' <summary>
    ''' Values the user changed, by header key, until OK writes them.
    ''' </summary>
    Private m_Edits As New Hashtable
    ''' <summary>
    ''' What each control showed when the values were put up, by header key (see ShownText).
    ''' </summary>
    Private m_Shown As New Hashtable
    ''' <summary>
    ''' The record number each selector's page shows.
    ''' </summary>
    Private m_Records As New Hashtable
    ''' <summary>
    ''' Cores, sidewall cores, DSTs, pressure points and wireline runs are numbered records: the
    ''' keys starting with a prefix end in the number chosen in its selector (txtCoreFrom1 ... 60).
    ''' </summary>
    Private m_RecordPrefixes() As String = {"txtCore", "txtSideWall", "txtDST", "txtPP", "txtRun"}

    Private ReadOnly Property RecordSelectors() As ComboBox()
        Get
            Return New ComboBox() {cmbCoreNo, cmbSideWallCoreNo, cmbDSTNo, cmbPressurePoint, cmbRunNo}
        End Get
    End Property

    ''' <summary>
    ''' Shows the header's values, each numbered record page at record 1.
    ''' </summary>
    Public WriteOnly Property EditHeaderClass() As IControlLookUp
        Set(ByVal value As IControlLookUp)
            m_Header = Nothing
            m_Edits.Clear()
            For Each Selector As ComboBox In RecordSelectors
                Selector.SelectedIndex = 0
                m_Records(Selector) = Selector.Text
            Next
            m_Header = value
            ShowValues(TabGPHeader)
        End Set
    End Property

    ''' <summary>
    ''' The header key of a control: "" for controls without one and for the record selectors.
    ''' </summary>
    Private Function HeaderKey(ByVal Item As Control) As String
        If Item.Tag Is Nothing Then Return ""
        Dim Tag As String = CStr(Item.Tag)
        Dim Selectors() As ComboBox = RecordSelectors
        If Array.IndexOf(Selectors, Item) >= 0 Then Return ""
        For i As Integer = 0 To m_RecordPrefixes.Length - 1
            If Tag.StartsWith(m_RecordPrefixes(i)) Then
                Return Tag.TrimEnd("0123456789".ToCharArray) & CStr(m_Records(Selectors(i)))
            End If
        Next
        Return Tag
    End Function

    ''' <summary>
    ''' A control's text; a DateTimePicker's Value, as its Text is "" under Mono until its page is shown.
    ''' </summary>
    Private Function ShownText(ByVal Item As Control) As String
        If TypeOf Item Is DateTimePicker Then Return CType(Item, DateTimePicker).Value.ToString
        Return Item.Text
    End Function

    Private Sub ShowValues(ByVal Parent As Control)
        Dim Key, Value As String
        Dim Day As Date
        For Each Item As Control In Parent.Controls
            ShowValues(Item)
            Key = HeaderKey(Item)
            If Key = "" Then Continue For
            Value = m_Header.Item(Key)
            If m_Edits.ContainsKey(Key) Then Value = CStr(m_Edits(Key))
            If TypeOf Item Is DateTimePicker Then
                ' A date the header lacks stays unset: it is written only if the user changes it.
                If Date.TryParse(Value, Day) Then CType(Item, DateTimePicker).Value = Day
            Else
                Item.Text = Value
            End If
            m_Shown(Key) = ShownText(Item)
        Next
    End Sub

    Private Sub KeepValues(ByVal Parent As Control)
        Dim Key As String
        For Each Item As Control In Parent.Controls
            KeepValues(Item)
            Key = HeaderKey(Item)
            If Key <> "" AndAlso ShownText(Item) <> CStr(m_Shown(Key)) Then m_Edits(Key) = Item.Text
        Next
    End Sub

    Private Sub RecordNo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCoreNo.SelectedIndexChanged, cmbSideWallCoreNo.SelectedIndexChanged, cmbDSTNo.SelectedIndexChanged, cmbPressurePoint.SelectedIndexChanged, cmbRunNo.SelectedIndexChanged
        If m_Header Is Nothing Then Return
        KeepValues(TabGPHeader)
        m_Records(sender) = CType(sender, ComboBox).Text
        ShowValues(TabGPHeader)
    End Sub

    ''' <summary>
    ''' Marks the depths on the page left that lie outside the log's depth range.
    ''' </summary>
    Private Sub TabGPHeader_Deselected(ByVal sender As Object, ByVal e As TabControlEventArgs) Handles TabGPHeader.Deselected
        Form1.CheckHeaderPage(m_Header, e.TabPage)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        KeepValues(TabGPHeader)
        For Each Edit As DictionaryEntry In m_Edits
            m_Header.Add(CStr(Edit.Key), CStr(Edit.Value))
        Next
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
