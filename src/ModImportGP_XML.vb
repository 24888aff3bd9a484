' Imports a well description saved as XML into the program's header, data curves and text tracks.
' ReadGPXML loads the file into a DataSet and sends the header, lithology and depth tables
' straight to their targets. It records the remaining numeric curve groups and text tables in two
' module-level lookup lists. The shared frmXMLCrossReferences dialog is then shown twice, first
' for numeric curves and then for text tracks, so the user can pair each table with a destination
' that ParseNUMBERS or ImportText fills. Code arrays turn the numeric IDs of the lithology table
' into short text codes and are refilled on every import.
Option Explicit On
Option Strict On
Imports System.Data
Module ModImportGP_XML
    ''' <summary>
    ''' Pairs one XML table root name with the name of the curve or track chosen to receive it. Both
    ''' fields start empty, and the import loops after each dialog skip any pair where either one is
    ''' still empty.
    ''' </summary>
    Public Class ClsDataCrossReference
        ''' <summary>
        ''' Destination name, matched exactly against clsDataCurve.DataName for numeric tables and
        ''' against clsTrackItem.Name for text tables.
        ''' </summary>
        Public m_DataCurveName As String
        ''' <summary>
        ''' For numeric groups this is the base name without suffixes, e.g. "phi" for phi_DATA; for
        ''' text tables it is the full table name such as "LITHOTEXT_DATA".
        ''' </summary>
        Public m_TableRootName As String
        Public Sub New()
            m_DataCurveName = ""
            m_TableRootName = ""
        End Sub
        ''' <summary>
        ''' The dialog's list shows this text because DisplayMember is set to "ToString"; before a
        ''' match is chosen it reads e.g. "phi Goes into " with nothing after it.
        ''' </summary>
        Public ReadOnly Property ToString() As String
            Get
                Return (m_TableRootName & " Goes into " & m_DataCurveName)
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Code tables indexed by the numeric IDs in the lithology table; a bound of 60 gives 61 slots,
    ''' 0 to 60. InitCodes fills only some slots, and the unfilled ones stay Nothing.
    ''' </summary>
    Dim LookupLitho(60) As String
    Dim LookupAccessories(130) As String
    Dim LookupOilStain(10) As String
    Dim LookupPorosityTypes(15) As String
    Dim LookupRoundness(10) As String
    Dim LookupSorting(5) As String

    ''' <summary>
    ''' ReadGPXML fills these lists and the two dialog methods show and apply them. They are cleared
    ''' at the start of each import so entries from an earlier file do not carry over.
    ''' </summary>
    Dim NumericCurvesLookup As New System.Collections.ObjectModel.Collection(Of ClsDataCrossReference)
    Dim TextCurvesLookup As New System.Collections.ObjectModel.Collection(Of ClsDataCrossReference)

    ''' <summary>
    ''' Entry point. The header table goes to Header, WELL_DATA to the first curve holding
    ''' clsLithoData and DEPTH_DATA to the first curve holding clsDepthData, with no user choice.
    ''' During the table loop, numeric groups and text tables are only recorded; they are imported
    ''' afterwards through the dialogs, numeric curves first. Any exception from reading or parsing
    ''' goes to ErrorEvent and ends the import at that point, and tables already applied stay
    ''' applied.
    ''' </summary>
    Public Sub ReadGPXML(ByVal Filename As String, ByRef DataCurves() As clsDataCurve, ByRef Tracks() As clsTrackItem, ByRef Header As IControlLookUp)
        Dim myDataSet As New DataSet
        ' Clearing happens before the file is read, so a file that fails to load leaves both lists
        ' empty.
        NumericCurvesLookup.Clear()
        TextCurvesLookup.Clear()
        ' Refilled on every call, before any WELL_DATA row is translated.
        InitCodes()
        Try
            ' XmlReadMode.Auto infers the schema from the file, so table and column names come
            ' from the XML element names; the Valid... functions check for the expected columns
            ' before any table is parsed.
            myDataSet.ReadXml(Filename, XmlReadMode.Auto)
            'Table 0 is GP_Header_Data
            'Table 1 is WELL_DATA (lithology goes here)
            'Table 2 is DEPTH_DATA
            'Table 3 is SS_VFS_DATA (SS_VFS is the file name)
            'Table 4 is SS_VFS_ATTR_DATA attributes(another)
            'Table 5 is phi_DATA (All curve data tables follow this model)
            For Each Table As DataTable In myDataSet.Tables
                Dim TableName As String = Table.TableName
                If TableName = "GP_Header_Data" Then
                    ' Header fields are added as found, with no dialog, before any curve is
                    ' touched.
                    ParseHeader(Header, Table)
                ElseIf TableName = "WELL_DATA" Then
                    ' Lithology goes only into a curve whose NullData is a clsLithoData; when
                    ' DataCurves has none, the table is skipped without notice.
                    Dim LithoCurve As clsDataCurve = FindDataCurve(Of clsLithoData)(DataCurves)
                    If (Not LithoCurve Is Nothing) Then
                        Console.WriteLine("Parsing Lithology")
                        ParseWELL_DATA(LithoCurve, Table)
                    End If
                ElseIf TableName = "DEPTH_DATA" Then
                    ' Depth data likewise needs a curve whose NullData is a clsDepthData.
                    Dim DepthCurve As clsDataCurve = FindDataCurve(Of clsDepthData)(DataCurves)
                    If (Not DepthCurve Is Nothing) Then
                        Console.WriteLine("Parsing depth")
                        ParseDEPTH_DATA(DepthCurve, Table)
                    End If
                ElseIf (TableName = "LITHOTEXT_DATA") Or (TableName = "ENGTEXT_DATA") Or (TableName = "EXTRATEXT_DATA") Then
                    'Each of these text tables will have a corresponding track, with at least a "data" name of each of these tables. 
                    Dim temp As New ClsDataCrossReference
                    ' Only the root name is set here; the track name comes from the text dialog.
                    temp.m_TableRootName = Table.TableName
                    TextCurvesLookup.Add(temp)
                Else
                    ' A table counts as the root of a numeric curve only when all three suffixed
                    ' tables exist. For tables "phi", "phi_DATA", "phi_ATTR_DATA" and
                    ' "phi_SCALE_DATA", only "phi" qualifies; "phi_DATA" fails because
                    ' "phi_DATA_DATA" is absent, and so on. Tables that fit neither branch are
                    ' ignored.
                    Dim BaseName As String = TableName
                    If (myDataSet.Tables.Contains(BaseName & "_ATTR_DATA") And myDataSet.Tables.Contains(BaseName & "_SCALE_DATA") And myDataSet.Tables.Contains(BaseName & "_DATA")) Then
                        Dim temp As New ClsDataCrossReference
                        temp.m_TableRootName = BaseName
                        NumericCurvesLookup.Add(temp)
                    End If
                End If
            Next
            ' Both dialogs reuse one form, and each method clears and refills the form's lists
            ' before showing it, so the two calls do not mix entries.
            SelectCurvesToImport(myDataSet, DataCurves)
            ImportTextIntoTracks(myDataSet, Tracks)
        Catch ex As Exception
            ErrorEvent(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Lists the text tables found in the file against the tracks that accept text and shows the
    ''' dialog modally. On OK, each paired table is imported into the first track whose Name
    ''' matches; any other dialog result imports nothing.
    ''' </summary>
    Private Sub ImportTextIntoTracks(ByRef ds As DataSet, ByRef Tracks() As clsTrackItem)
        ' Show followed by Visible = False creates the form and then hides it. ShowDialog cannot
        ' open a form that is already visible, so the hide must come before it.
        frmXMLCrossReferences.Show()
        frmXMLCrossReferences.Visible = False
        frmXMLCrossReferences.lstDataMatch.Items.Clear()
        frmXMLCrossReferences.cmbMatchWith.Items.Clear()

        ' Makes the list display the text of the ClsDataCrossReference ToString property.
        frmXMLCrossReferences.lstDataMatch.DisplayMember = "ToString"
        For Each item As ClsDataCrossReference In TextCurvesLookup
            frmXMLCrossReferences.lstDataMatch.Items.Add(item)
        Next item
        For Each Track As clsTrackItem In Tracks
            ' Null slots in the Tracks array are skipped, and only tracks reporting CanAcceptText
            ' are offered as targets.
            If (Not Track Is Nothing) AndAlso Track.CanAcceptText Then
                frmXMLCrossReferences.cmbMatchWith.Items.Add(Track.Name)
            End If
        Next
        ' Blocks until the user closes the dialog; the pairings are read back only afterwards.
        Dim DialogRes As System.Windows.Forms.DialogResult = frmXMLCrossReferences.ShowDialog
        If (DialogRes = DialogResult.OK) Then
            For Each Item As Object In frmXMLCrossReferences.lstDataMatch.Items
                ' The list holds the same ClsDataCrossReference objects that were added from
                ' TextCurvesLookup, so names set while the dialog was open are read back here.
                Dim DataCrossRef As ClsDataCrossReference = DirectCast(Item, ClsDataCrossReference)
                If (DataCrossRef.m_DataCurveName <> "") And (DataCrossRef.m_TableRootName <> "") Then
                    For Each ThisTrack As clsTrackItem In Tracks
                        If (Not ThisTrack Is Nothing) Then
                            ' With duplicate track names, only the first matching track receives
                            ' the text, because of the Exit For below.
                            If (ThisTrack.Name = DataCrossRef.m_DataCurveName) Then
                                ' Only the three known text table names are imported; any other
                                ' root name still ends the track search without importing.
                                Select Case DataCrossRef.m_TableRootName
                                    Case "LITHOTEXT_DATA", "ENGTEXT_DATA", "EXTRATEXT_DATA"
                                        Console.WriteLine("Track=" & ThisTrack.Name & " From Table=" & DataCrossRef.m_TableRootName)
                                        ' The table is looked up again by name in the DataSet,
                                        ' because the lookup entry holds only names.
                                        Dim TableData As DataTable = ds.Tables.Item(DataCrossRef.m_TableRootName)
                                        ImportText(ThisTrack, TableData)
                                End Select
                                Exit For
                            End If
                        End If
                    Next ThisTrack
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Same flow as ImportTextIntoTracks for numeric groups. Roots from NumericCurvesLookup are
    ''' paired with curves whose IsDataNumeric is true, and on OK each pair goes to ParseNUMBERS for
    ''' the first curve with that DataName.
    ''' </summary>
    Private Sub SelectCurvesToImport(ByRef ds As DataSet, ByRef DataCurves() As clsDataCurve)
        frmXMLCrossReferences.Show()
        frmXMLCrossReferences.Visible = False
        frmXMLCrossReferences.lstDataMatch.Items.Clear()
        frmXMLCrossReferences.cmbMatchWith.Items.Clear()

        frmXMLCrossReferences.lstDataMatch.DisplayMember = "ToString"
        For Each item As ClsDataCrossReference In NumericCurvesLookup
            frmXMLCrossReferences.lstDataMatch.Items.Add(item)
        Next item
        For Each DataCurve As clsDataCurve In DataCurves
            If (Not DataCurve Is Nothing) AndAlso DataCurve.IsDataNumeric Then
                frmXMLCrossReferences.cmbMatchWith.Items.Add(DataCurve.DataName)
            End If
        Next
        ' Any result other than OK leaves every numeric curve untouched.
        Dim DialogRes As System.Windows.Forms.DialogResult = frmXMLCrossReferences.ShowDialog
        If (DialogRes = DialogResult.OK) Then
            For Each Item As Object In frmXMLCrossReferences.lstDataMatch.Items
                Dim DataCrossRef As ClsDataCrossReference = DirectCast(Item, ClsDataCrossReference)
                If (DataCrossRef.m_DataCurveName <> "") And (DataCrossRef.m_TableRootName <> "") Then
                    For Each ThisDataCurve As clsDataCurve In DataCurves
                        If (Not ThisDataCurve Is Nothing) Then
                            ' With duplicate DataNames, only the first curve is filled, because of
                            ' the Exit For below.
                            If (ThisDataCurve.DataName = DataCrossRef.m_DataCurveName) Then
                                Console.WriteLine("Data=" & ThisDataCurve.DataName & " From Table=" & DataCrossRef.m_TableRootName)
                                Dim RootName As String = DataCrossRef.m_TableRootName
                                ' The three tables are fetched by suffix from the root name; for
                                ' root "phi" these are phi_DATA, phi_ATTR_DATA and phi_SCALE_DATA,
                                ' which ReadGPXML already found in the DataSet.
                                Dim Datatable As DataTable = ds.Tables.Item(DataCrossRef.m_TableRootName & "_DATA")
                                Dim AttrTable As DataTable = ds.Tables.Item(DataCrossRef.m_TableRootName & "_ATTR_DATA")
                                Dim ScaleTable As DataTable = ds.Tables.Item(DataCrossRef.m_TableRootName & "_SCALE_DATA")
                                ParseNUMBERS(RootName, ThisDataCurve, Datatable, AttrTable, ScaleTable)
                                Exit For
                            End If
                        End If
                    Next ThisDataCurve
                End If
            Next
        End If

    End Sub
    ''' <summary>
    ''' Writes per-depth status fields into the depth curve. Each row gives a depth, a field name
    ''' and a value. Rows at depths the curve does not contain, and fields other than RSTAT, LSTAT
    ''' and FRM, are ignored. If any of the three columns is missing, the whole table is skipped.
    ''' </summary>
    Private Sub ParseDEPTH_DATA(ByRef DepthCurve As clsDataCurve, ByRef DepthTable As DataTable)
        ' Count minus one is the last row index, so an empty table gives -1 and the loop never
        ' runs.
        Dim NumRows As Integer = DepthTable.Rows.Count - 1
        Dim row As Integer = 0
        If (ValidDepthData(DepthTable)) Then
            While (row <= NumRows)
                Dim DRow As DataRow = DepthTable.Rows.Item(row)
                row += 1
                ' Unparsable depths come back as -999.25 and are imported only if the curve
                ' happens to contain that depth.
                Dim Depth As Double = ParseDepth(DRow("DEPTH_DEPTH").ToString)
                If DepthCurve.ContainsDepth(Depth) Then
                    Dim ThisDepthItem As clsDepthData = DirectCast(DepthCurve(Depth), clsDepthData)
                    ' Field names are trimmed but matched case-sensitively, so "rstat" is ignored.
                    Dim attribute As String = DRow("DEPTH_FIELD").ToString.Trim
                    Dim Value As String = DRow("DEPTH_VALUE").ToString.Trim
                    Select Case attribute
                        Case "RSTAT"
                            ThisDepthItem("Depth_RS") = Value
                        Case "LSTAT"
                            ThisDepthItem("Depth_LS") = Value
                        Case "FRM"
                            ' The value gets an "FRM" prefix, so " 12 " becomes "FRM12".
                            ThisDepthItem("Depth_FRM") = "FRM" & Value.Trim
                    End Select
                End If
            End While
        End If
    End Sub
    ''' <summary>
    ''' Checks only that the columns exist, not what they contain.
    ''' </summary>
    Private Function ValidDepthData(ByVal DepthDat As DataTable) As Boolean
        With DepthDat.Columns
            If Not .Contains("DEPTH_FIELD") Then
                Return False
            End If
            If Not .Contains("DEPTH_VALUE") Then
                Return False
            End If
            If Not .Contains("DEPTH_DEPTH") Then
                Return False
            End If
        End With
        Return True
    End Function
    ''' <summary>
    ''' Translates each lithology row into fields of the clsLithoData item at that depth. ID columns
    ''' become integers through ParseField and are then looked up in the code tables. Grain size and
    ''' percent porosity are stored as bytes, and the Sneider index is copied as trimmed text. For
    ''' example, Up_lith_ID "3" stores "Sandstone" in ULitho and RND_ID "2" stores "Subangular" in
    ''' Round.
    ''' </summary>
    Private Sub ParseWELL_DATA(ByRef WellCurve As clsDataCurve, ByRef WellTable As DataTable)
        Dim NumRows As Integer = WellTable.Rows.Count - 1
        Dim row As Integer = 0
        If (ValidWellData(WellTable)) Then
            While (row <= NumRows)
                Dim DRow As DataRow = WellTable.Rows.Item(row)
                row += 1
                ' Rows whose depth the curve lacks are skipped, so only depths already on the
                ' curve receive lithology.
                Dim Depth As Double = ParseDepth(DRow.Item("Depth").ToString)
                If WellCurve.ContainsDepth(Depth) Then
                    Dim ThisDepthItem As clsLithoData = DirectCast(WellCurve(Depth), clsLithoData)
                    With ThisDepthItem
                        ' An ID inside an array's bounds but in an unfilled slot stores Nothing.
                        ' An ID above the bound, such as 61 for LookupLitho, throws
                        ' IndexOutOfRangeException and ends the import in ReadGPXML's handler.
                        .Item("ULitho") = LookupLitho(ParseField(DRow("Up_lith_ID").ToString))
                        .Item("LLitho") = LookupLitho(ParseField(DRow("Lo_lith_ID").ToString))

                        .Item("Uac1") = LookupAccessories(ParseField(DRow("Up_Ac1").ToString))
                        .Item("Uac2") = LookupAccessories(ParseField(DRow("Up_Ac2").ToString))
                        .Item("Uac3") = LookupAccessories(ParseField(DRow("Up_Ac3").ToString))
                        .Item("Lac1") = LookupAccessories(ParseField(DRow("Lo_Ac1").ToString))
                        .Item("Lac2") = LookupAccessories(ParseField(DRow("Lo_Ac2").ToString))
                        .Item("Lac3") = LookupAccessories(ParseField(DRow("Lo_Ac3").ToString))

                        ' Stored as text without translation, unlike the ID columns.
                        .Item("Sneider") = DRow("Sn_Index").ToString.Trim

                        ' CByte accepts 0 to 255, and a larger number throws OverflowException.
                        ' Blank or non-numeric text becomes 0 through ParseField.
                        .Item("Ugrnsz") = CByte(ParseField(DRow("Up_Grn_Sz").ToString))
                        .Item("Lgrnsz") = CByte(ParseField(DRow("Lo_Grn_Sz").ToString))

                        .Item("UPerPor") = CByte(ParseField(DRow("Up_Prcnt_Por").ToString))
                        .Item("LPerPor") = CByte(ParseField(DRow("Lo_Prcnt_Por").ToString))

                        ' Each remaining code has its own table; for example OS_ID "4" stores
                        ' "live" and SRT_ID "1" stores "Well".
                        .Item("OS") = LookupOilStain(ParseField(DRow("OS_ID").ToString))
                        .Item("POR") = LookupPorosityTypes(ParseField(DRow("Por_Type_ID").ToString))
                        .Item("Round") = LookupRoundness(ParseField(DRow("RND_ID").ToString))
                        .Item("Sort") = LookupSorting(ParseField(DRow("SRT_ID").ToString))
                    End With
                End If
            End While
        End If
    End Sub
    ''' <summary>
    ''' All eighteen columns read by ParseWELL_DATA must exist; if any one is missing, the whole
    ''' table is skipped.
    ''' </summary>
    Private Function ValidWellData(ByVal Well As DataTable) As Boolean
        With Well.Columns
            If Not .Contains("Depth") Then
                Return False
            End If
            If Not .Contains("Up_lith_ID") Then
                Return False
            End If
            If Not .Contains("Lo_lith_ID") Then
                Return False
            End If
            If Not .Contains("Up_Ac1") Then
                Return False
            End If
            If Not .Contains("Up_Ac2") Then
                Return False
            End If
            If Not .Contains("Up_Ac3") Then
                Return False
            End If
            If Not .Contains("Lo_Ac1") Then
                Return False
            End If
            If Not .Contains("Lo_Ac2") Then
                Return False
            End If
            If Not .Contains("Lo_Ac3") Then
                Return False
            End If
            If Not .Contains("Sn_Index") Then
                Return False
            End If
            If Not .Contains("Up_Grn_Sz") Then
                Return False
            End If
            If Not .Contains("Lo_Grn_Sz") Then
                Return False
            End If
            If Not .Contains("Up_Prcnt_Por") Then
                Return False
            End If
            If Not .Contains("Lo_Prcnt_Por") Then
                Return False
            End If
            If Not .Contains("OS_ID") Then
                Return False
            End If
            If Not .Contains("Por_Type_ID") Then
                Return False
            End If
            If Not .Contains("RND_ID") Then
                Return False
            End If
            If Not .Contains("SRT_ID") Then
                Return False
            End If
            'Other fields, like GrainType, can be calculated, from the above information, so they can be ignored here. 
        End With
        Return True
    End Function
    ''' <summary>
    ''' Turns an ID field into an Integer. Empty or non-numeric text gives 0, which maps to "" in
    ''' every code table. Decimal text is rounded by CInt with halves going to the even number, so
    ''' "3.7" gives 4 and "2.5" gives 2.
    ''' </summary>
    Private Function ParseField(ByVal arg As String) As Integer
        ' In Visual Basic, comparing a String to Nothing with = is also true for an empty string,
        ' so "" takes this branch.
        If arg = Nothing Then
            Return 0
        Else
            If (IsNumeric(arg)) Then
                Return CInt(CDbl(arg))
            Else
                Return 0
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns -999.25 for empty or non-numeric text, so callers get no parse exception for a bad
    ''' depth; the value is then passed to ContainsDepth like any other depth.
    ''' </summary>
    Private Function ParseDepth(ByVal arg As String) As Double
        If arg = Nothing Then
            Return -999.25
        Else
            If (IsNumeric(arg)) Then
                Return Double.Parse(arg)
            Else
                Return -999.25
            End If
        End If
    End Function
    ''' <summary>
    ''' Same rules as ParseDepth; used for curve values, scale limits, font sizes and intervals.
    ''' </summary>
    Private Function ParseValue(ByVal arg As String) As Double
        If arg = Nothing Then
            Return -999.25
        Else
            If (IsNumeric(arg)) Then
                Return Double.Parse(arg)
            Else
                Return -999.25
            End If
        End If
    End Function
    ''' <summary>
    ''' Copies each non-blank field name and its value, both trimmed, into Header in row order. Rows
    ''' with a blank field name are dropped, while blank values are still added.
    ''' </summary>
    Private Sub ParseHeader(ByRef Header As IControlLookUp, ByRef hdrData As DataTable)
        Dim NumRows As Integer = hdrData.Rows.Count - 1
        Dim row As Integer = 0
        If (ValidHeader(hdrData)) Then
            While row <= NumRows
                Dim DRow As DataRow = hdrData.Rows.Item(row)
                row += 1
                Dim Field As String = DRow("GP_Header_Field").ToString
                Dim Value As String = DRow("GP_Header_Value").ToString
                If (Field.Trim <> "") Then
                    Header.Add(Field.Trim, Value.Trim)
                End If
            End While
        End If
    End Sub
    Private Function ValidHeader(ByVal Header As DataTable) As Boolean
        With Header.Columns
            If Not .Contains("GP_Header_Field") Then
                Return False
            End If
            If Not .Contains("GP_Header_Value") Then
                Return False
            End If
        End With
        Return True
    End Function
    ''' <summary>
    ''' Fills one numeric curve from its three tables. Values from the data table are written at
    ''' each depth the curve contains, the scale table replaces the curve's scale list, and the
    ''' attribute table sets display attributes by name. Scales and attributes are processed only
    ''' when the data table is present, and each table is skipped if its expected columns are
    ''' missing.
    ''' </summary>
    Private Sub ParseNUMBERS(ByVal RootName As String, ByRef NumberedCurve As clsDataCurve, ByRef Data As DataTable, ByRef AttributeTable As DataTable, ByRef ScaleTable As DataTable)
        Dim row As Integer = 0
        Dim NumRows As Integer = 0
        Dim Depth As Double
        Dim StartD As Double
        Dim EndD As Double
        Dim ScaleLow As Double
        Dim ScaleHigh As Double
        Dim Attrib As String
        If (Not Data Is Nothing) Then
            row = 0
            ' Each table restarts row and NumRows, because the three loops share these variables.
            NumRows = Data.Rows.Count - 1
            If ValidNumbers(Data, RootName) Then
                While (row <= NumRows)
                    Dim DRow As DataRow = Data.Rows.Item(row)
                    row += 1
                    Depth = ParseDepth(DRow.Item(RootName & "_DEPTH").ToString)
                    Dim Value As Double = ParseValue(DRow.Item(RootName & "_VALUE").ToString)
                    If NumberedCurve.ContainsDepth(Depth) Then
                        ' Later rows at the same depth overwrite earlier ones, and unparsable
                        ' values are stored as -999.25.
                        NumberedCurve.Item(Depth) = Value
                    End If
                End While
            End If


            If (Not ScaleTable Is Nothing) Then
                NumRows = ScaleTable.Rows.Count - 1
                row = 0
                ' Existing scales are cleared whenever the table has rows, before its columns are
                ' checked, so a table with rows but the wrong columns leaves the curve with no
                ' scales.
                If ScaleTable.Rows.Count > 0 Then
                    NumberedCurve.Scales.Clear()
                End If
                If ValidScales(ScaleTable, RootName) Then
                    While (row <= NumRows)
                        Dim DRow As DataRow = ScaleTable.Rows.Item(row)
                        row += 1
                        ' Each row becomes one scale item covering StartD to EndD; for example, a
                        ' row of 1000, 1200, 0 and 30 maps depths 1000 to 1200 onto the range 0 to
                        ' 30.
                        StartD = ParseDepth(DRow.Item(RootName & "_STARTDEPTH").ToString)
                        EndD = ParseDepth(DRow.Item(RootName & "_ENDDEPTH").ToString)
                        ScaleLow = ParseValue(DRow.Item(RootName & "_SCALELOW").ToString)
                        ScaleHigh = ParseValue(DRow.Item(RootName & "_SCALEHIGH").ToString)
                        Dim temp As New clsScaleItem
                        temp.FromDepth = StartD
                        temp.ToDepth = EndD
                        temp.ScaleLow = ScaleLow
                        temp.ScaleHigh = ScaleHigh
                        NumberedCurve.Scales.Add("1", temp)
                    End While
                End If
            End If
            ' Attributes are applied after values and scales, so they can change how the freshly
            ' loaded data is displayed.
            If (Not AttributeTable Is Nothing) Then
                NumRows = AttributeTable.Rows.Count - 1
                row = 0

                If ValidAttributes(AttributeTable, RootName) Then
                    While (row <= NumRows)
                        Dim DRow As DataRow = AttributeTable.Rows.Item(row)
                        row += 1
                        ' Attribute names are matched case-sensitively, and names not listed below
                        ' are ignored.
                        Attrib = DRow.Item(RootName & "_ATTR_FIELD").ToString.Trim
                        Dim Value As String = DRow.Item(RootName & "_ATTR_VALUE").ToString.Trim
                        Select Case Attrib
                            Case "Color"
                                ' The color arrives as a number; SetColor describes how its bytes
                                ' map to red, green and blue.
                                NumberedCurve.CurveAttributes.Item(Attrib) = SetColor(Value)
                            Case "Label", "Unit"
                                NumberedCurve.CurveAttributes(Attrib) = Value
                            Case "PlotFreq"
                                ' Codes "0" to "3" choose the frequency; anything else, including
                                ' blank, falls back to EveryInch.
                                Select Case Value
                                    Case "0"
                                        NumberedCurve.CurveAttributes.Item(Attrib) = AnnotationFrequency.EveryInch
                                    Case "1"
                                        NumberedCurve.CurveAttributes.Item(Attrib) = AnnotationFrequency.EveryNInches
                                    Case "2"
                                        NumberedCurve.CurveAttributes.Item(Attrib) = AnnotationFrequency.Every5Inches
                                    Case "3"
                                        NumberedCurve.CurveAttributes.Item(Attrib) = AnnotationFrequency.Every10Inches
                                    Case Else
                                        NumberedCurve.CurveAttributes.Item(Attrib) = AnnotationFrequency.EveryInch
                                End Select
                            Case "HatchStyle", "LineStyle", "LineWidth", "PlotWhich"
                                ' Val reads the leading number and ignores the rest, so "2px"
                                ' stores 2 and blank stores 0, as a Double.
                                NumberedCurve.CurveAttributes.Item(Attrib) = Val(Value.Trim())
                            Case "PlotType"
                                ' Compared after UCase, so "true" counts. Only "FALSE" gives Line,
                                ' and any other text gives Hatch.
                                Select Case UCase(Value)
                                    Case "TRUE"
                                        NumberedCurve.CurveAttributes.Item(Attrib) = DataPlotType.Hatch
                                    Case "FALSE"
                                        NumberedCurve.CurveAttributes.Item(Attrib) = DataPlotType.Line
                                    Case Else
                                        NumberedCurve.CurveAttributes.Item(Attrib) = DataPlotType.Hatch
                                End Select
                            Case "PlotAnnotation", "PlotThisCurve", "Scaling", "Wrap"
                                Select Case UCase(Value)
                                    ' "1" and "-1" also count as true, and anything unrecognised
                                    ' becomes False.
                                    Case "TRUE", "1", "-1"
                                        NumberedCurve.CurveAttributes.Item(Attrib) = True
                                    Case "FALSE", "0"
                                        NumberedCurve.CurveAttributes.Item(Attrib) = False
                                    Case Else
                                        NumberedCurve.CurveAttributes.Item(Attrib) = False
                                End Select
                        End Select
                    End While
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Column names are built from the root name; root "phi" needs phi_ATTR_FIELD and
    ''' phi_ATTR_VALUE.
    ''' </summary>
    Private Function ValidAttributes(ByVal Attrib As DataTable, ByVal Root As String) As Boolean
        With Attrib.Columns
            If Not .Contains(Root & "_ATTR_FIELD") Then
                Return False
            End If
            If Not .Contains(Root & "_ATTR_VALUE") Then
                Return False
            End If
        End With
        Return True
    End Function
    ''' <summary>
    ''' All four scale columns must exist, e.g. phi_STARTDEPTH, phi_ENDDEPTH, phi_SCALELOW and
    ''' phi_SCALEHIGH for root "phi".
    ''' </summary>
    Private Function ValidScales(ByVal Scales As DataTable, ByVal Root As String) As Boolean
        With Scales.Columns
            If Not .Contains(Root & "_STARTDEPTH") Then
                Return False
            End If
            If Not .Contains(Root & "_ENDDEPTH") Then
                Return False
            End If
            If Not .Contains(Root & "_SCALELOW") Then
                Return False
            End If
            If Not .Contains(Root & "_SCALEHIGH") Then
                Return False
            End If
        End With
        Return True
    End Function
    ''' <summary>
    ''' Needs root_DEPTH and root_VALUE. Without them no values are imported, but scales and
    ''' attributes still are.
    ''' </summary>
    Private Function ValidNumbers(ByVal Data As DataTable, ByVal Root As String) As Boolean
        With Data.Columns
            If Not .Contains(Root & "_DEPTH") Then
                Return False
            End If
            If Not .Contains(Root & "_VALUE") Then
                Return False
            End If
        End With
        Return True
    End Function
    ''' <summary>
    ''' Returns the first non-null curve whose NullData is of type T, or Nothing when none matches,
    ''' so a curve's kind is decided by its NullData object rather than by its name.
    ''' </summary>
    Private Function FindDataCurve(Of T)(ByRef Curves() As clsDataCurve) As clsDataCurve
        For Each dc As clsDataCurve In Curves
            If (Not dc Is Nothing) Then
                If TypeOf dc.NullData Is T Then
                    Return dc
                End If
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Fills all six code tables. Each call writes the same entries, so repeated imports leave them
    ''' unchanged.
    ''' </summary>
    Private Sub InitCodes()
        InitSorting()
        InitRoundness()
        InitPorosityTypes()
        InitOilStain()
        InitAccessories()
        InitRockTypes()
    End Sub
    ''' <summary>
    ''' Index 0 is "" in every table, and that is also what ParseField's fallback of 0 selects;
    ''' indexes 4 and 5 here stay Nothing.
    ''' </summary>
    Private Sub InitSorting()
        LookupSorting(0) = ""
        LookupSorting(1) = "Well" 'Items for RS
        LookupSorting(2) = "Moderate"
        LookupSorting(3) = "Poor"
    End Sub
    Private Sub InitRoundness()
        LookupRoundness(0) = ""
        LookupRoundness(1) = "Angular"
        LookupRoundness(2) = "Subangular"
        LookupRoundness(3) = "Rounded"
        LookupRoundness(4) = "Subrounded"
    End Sub
    Private Sub InitPorosityTypes()
        LookupPorosityTypes(0) = ""
        LookupPorosityTypes(1) = "x"
        LookupPorosityTypes(2) = "io" '"Inferred Open"
        LookupPorosityTypes(3) = "v" '"Vuggy"
        LookupPorosityTypes(4) = "p" '"Primary"
        LookupPorosityTypes(5) = "m" '"Moldic"
        LookupPorosityTypes(6) = "o" '"Intercrystalline"
        LookupPorosityTypes(7) = "f" '"Fracture"
        LookupPorosityTypes(8) = "e" '"Estimate"
        LookupPorosityTypes(9) = "fn" '"Finding"
    End Sub
    Private Sub InitOilStain()
        LookupOilStain(0) = ""
        LookupOilStain(1) = "dead" '"Dead"
        LookupOilStain(2) = "ques" '"Questionable"
        LookupOilStain(3) = "spot" '"Spotty"
        LookupOilStain(4) = "live" '"Live"
    End Sub
    ''' <summary>
    ''' IDs are grouped with gaps: 0–36, 51–59, 61–64 and 101–127 are filled, and others such as 40
    ''' or 100 return Nothing.
    ''' </summary>
    Private Sub InitAccessories()
        LookupAccessories(0) = ""
        LookupAccessories(1) = "anhy" '"Anhydrite"
        LookupAccessories(2) = "argillite" '"Argillite"
        LookupAccessories(3) = "arg" '"Argillaceous"
        LookupAccessories(4) = "bent" '"Bentonite"
        LookupAccessories(5) = "CemBitSub" '"Cement - Bituminous Subbitumen"
        LookupAccessories(6) = "brecc" '"Breccia"
        LookupAccessories(7) = "calc" '"Calcite"
        LookupAccessories(8) = "carb" '"Carbonaceous"
        LookupAccessories(9) = "chertDK" '"Dark Chert"
        LookupAccessories(10) = "chertLT" '"Light Chert"
        LookupAccessories(11) = "chertTP" '"Translucent Pink Chert"
        LookupAccessories(12) = "dol" '"Dolomite"
        LookupAccessories(13) = "feld" '"Felspathic"
        LookupAccessories(14) = "ferrpell" '"Ferroan Pellets"
        LookupAccessories(15) = "ferr" '"Ferruginous"
        LookupAccessories(16) = "glau" '"Glauconite"
        LookupAccessories(17) = "gypsum" '"Gypsum"
        LookupAccessories(18) = "hvymin" '"Heavy Minerals"
        LookupAccessories(19) = "kao" '"Kaolin"
        LookupAccessories(20) = "minxl" '"Minute Crystals"
        LookupAccessories(21) = "nodules" '"Nodules"
        LookupAccessories(22) = "phos" '"Phosphatic"
        LookupAccessories(23) = "pyr" '"Pyrite"
        LookupAccessories(24) = "salt" '"Salt"
        LookupAccessories(25) = "sdygrns" '"Sandy Grains"
        LookupAccessories(26) = "sdy" '"Sandy"
        LookupAccessories(27) = "shllam" '"Shell Lamina"
        LookupAccessories(28) = "sil" '"Siliceous"
        LookupAccessories(29) = "slty" '"Silty"
        LookupAccessories(30) = "tuff" '"Tuffaceous"
        LookupAccessories(31) = "pbls" '"Pelloids"
        LookupAccessories(32) = "coal" '"Coal"
        LookupAccessories(33) = "sid" '"Siderite"
        LookupAccessories(34) = "mica" '"Mica"
        LookupAccessories(35) = "chttrpdk" '"Dark Translucent Pink Chert"
        LookupAccessories(36) = "qtz" '"Quartz Overgrowth"
        LookupAccessories(51) = "anhys" '"Anhydritic Streaks"
        LookupAccessories(52) = "dols" '"Dolomitic Streaks"
        LookupAccessories(53) = "gyps" '"Gypsum Streaks"
        LookupAccessories(54) = "lss" '"Limestone Streaks"
        LookupAccessories(55) = "cmrls" '"Calcareous Marlstone"
        LookupAccessories(56) = "dmrls" '"Dolomitic Marlstone"
        LookupAccessories(57) = "slts" '"Siltstone Streaks"
        LookupAccessories(58) = "sdys" '"Sandy Streaks"
        LookupAccessories(59) = "sids" '"Siderite Streaks"
        LookupAccessories(61) = "earthy" '"Earthy"
        LookupAccessories(62) = "chalky" '"Chalky"
        LookupAccessories(63) = "lithograph." '"Lithographic"
        LookupAccessories(64) = "crypto" '"Crystalline"
        LookupAccessories(101) = "amph" '"Amphipora Fragments"
        LookupAccessories(102) = "belm" '"Belemnite Fragments"
        LookupAccessories(103) = "biocl" '"Bioclastic"
        LookupAccessories(104) = "brac" '"Brachiopod Fragments"
        LookupAccessories(105) = "bryoz" '"Bryozoan Fragments"
        LookupAccessories(106) = "coral" '"Coral Fragments"
        LookupAccessories(107) = "crin" '"Crinoid Fragments"
        LookupAccessories(108) = "echin" '"Echinoderm Fragments"
        LookupAccessories(109) = "fsrem" '"Fossil Molds And Imprints"
        LookupAccessories(110) = "pellets" '"Fecal Pellets"
        LookupAccessories(111) = "fos" '"Fossiliferous"
        LookupAccessories(112) = "gast" '"Gastropod Fragments"
        LookupAccessories(113) = "intcl" '"Intraclastic"
        LookupAccessories(114) = "ool" '"Oolitic"
        LookupAccessories(115) = "ootoid" '"Ootoids"
        LookupAccessories(116) = "ostr" '"Ostracod Fragments"
        LookupAccessories(117) = "plcy" '"Plicatulid Fragments"
        LookupAccessories(118) = "pel" '"Pelletoidal"
        LookupAccessories(119) = "pis" '"Pisoidal"
        LookupAccessories(120) = "plrem" '"Plant Remains"
        LookupAccessories(121) = "scaph" '"Scaphopod Fragments"
        LookupAccessories(122) = "skelet" '"Skeletal"
        LookupAccessories(123) = "strom" '"Stromatoporoid Fragments"
        LookupAccessories(124) = "ceph" '"Cephalopod Fragments"
        LookupAccessories(125) = "n.desc" '"Not Described"
        LookupAccessories(126) = "lamin" '"Laminated"
        LookupAccessories(127) = "plspores" '"Pollen Spores"
    End Sub
    ''' <summary>
    ''' Several IDs share a name, e.g. 34, 37 and 44 all give "NoSample", and 49 to 60 are left
    ''' unfilled.
    ''' </summary>
    Private Sub InitRockTypes()
        LookupLitho(0) = ""
        LookupLitho(1) = "Breccia"
        LookupLitho(2) = "Conglomerate"
        LookupLitho(3) = "Sandstone"
        LookupLitho(4) = "Siltstone"
        LookupLitho(5) = "ShaleMedium"
        LookupLitho(6) = "ShaleBlack"
        LookupLitho(7) = "ShaleLight"
        LookupLitho(8) = "ShaleDark"
        LookupLitho(9) = "ShaleColored"
        LookupLitho(10) = "ClaystoneGrey"
        LookupLitho(11) = "ClaystoneColored"
        LookupLitho(12) = "Bentonite"
        LookupLitho(13) = "ChertLight"
        LookupLitho(14) = "ChertDark"
        LookupLitho(15) = "MarlstoneCalcareous"
        LookupLitho(16) = "MarlstoneDolomitic"
        LookupLitho(17) = "LimestoneMud."
        LookupLitho(18) = "LimestoneGrain."
        LookupLitho(19) = "DolomitePrimary"
        LookupLitho(20) = "DolomiteSecondary"
        LookupLitho(21) = "Siderite"
        LookupLitho(22) = "AnhydritePrimary"
        LookupLitho(23) = "AnhydriteSecondary"
        LookupLitho(24) = "Gypsum"
        LookupLitho(25) = "Salt"
        LookupLitho(26) = "Coal"
        LookupLitho(27) = "CoalIbd."
        LookupLitho(28) = "IgneousBasic"
        LookupLitho(29) = "IgneousAcidic"
        LookupLitho(30) = "Tuff"
        LookupLitho(31) = "WeldedTuff"
        LookupLitho(32) = "Metamorphic"
        LookupLitho(33) = "Karst"
        LookupLitho(34) = "NoSample"
        LookupLitho(35) = "NotInterpretable"
        LookupLitho(36) = "Questionable"
        LookupLitho(37) = "NoSample"
        LookupLitho(38) = "Unconformity"
        LookupLitho(39) = "ShaleColored"
        LookupLitho(40) = "ShaleBrown"
        LookupLitho(41) = "ClaystoneColored"
        LookupLitho(42) = "ClaystoneBrown"
        LookupLitho(43) = "ShaleRed"
        LookupLitho(44) = "NoSample"
        LookupLitho(45) = "Sylvite"
        LookupLitho(46) = "Carnallite"
        LookupLitho(47) = "Halite"
        LookupLitho(48) = "Salt"
    End Sub
    ''' <summary>
    ''' Rebuilds one track's text object from a text table. Each row with a depth strictly between 0
    ''' and 9999 becomes a clsTextItem carrying its text, font, color, justification, position and a
    ''' size measured with an off-screen Label. Rows whose text is blank are measured but not added.
    ''' Optional columns are detected once, and each missing one falls back to a default.
    ''' </summary>
    Private Sub ImportText(ByRef LithoTrack As clsTrackItem, ByRef LithoTextData As DataTable)
        Dim row As Integer = 0
        Dim BoldExists As Boolean
        Dim ItalicsExists As Boolean
        Dim underlineExists As Boolean
        Dim StartIntervalExists As Boolean
        Dim EndIntervalExists As Boolean
        Dim DepthExists As Boolean
        Dim FontSizeExists As Boolean
        Dim JustifyExists As Boolean
        Dim TextExists As Boolean
        Dim ColorExists As Boolean
        Dim Interval As String
        Dim Justification As String
        Dim FreeBoldFont As Boolean
        Dim FreeItalicfont As Boolean
        Dim FreeUnderlineFont As Boolean
        Dim Depth As Double
        ' The track width scaled by 96 sets the label's size limits below; a width of 2 gives 192.
        Dim Left As Double = CDbl(LithoTrack.Item("Width"))
        Dim FontSize As Double
        Dim StartInterval As Double
        Dim EndInterval As Double
        Dim TransformedWidth As Integer
        Dim MaxHeight As Integer
        Dim MinHeight As Integer
        Dim MinWidth As Integer
        Dim TextLabel As New Label
        Dim LabelFont As Font = Nothing
        Dim TotalFontStyle As FontStyle = FontStyle.Regular
        Dim Text As String
        Dim ThisTextItem As clsTextItem
        Dim RawTextObject As clsTextObject
        Dim NumRows As Integer
        ' An existing text object is emptied and reused, so earlier text in the track is replaced;
        ' otherwise a new one is stored in the track.
        If (LithoTrack.Item("objText") IsNot Nothing) Then
            RawTextObject = DirectCast(LithoTrack("objText"), clsTextObject)
            RawTextObject.ClearText()
        Else
            RawTextObject = New clsTextObject
            LithoTrack.Item("objText") = RawTextObject
        End If
        ' With a fixed width, the label is exactly Width×96 wide, so 2 gives 192 for both maximum
        ' and minimum. Otherwise the maximum is 80% and the minimum 25%, so 2 gives a maximum of
        ' 154 (153.6 rounded) and a minimum of 48.
        If (LithoTrack.FixedTextBoxWidth) Then
            TransformedWidth = CInt(Left * 96)
            MaxHeight = 240
            MinWidth = CInt(Left * 96)
            MinHeight = 24
        Else
            TransformedWidth = CInt(Left * 96 * 0.8)
            MaxHeight = 240
            MinWidth = CInt(Left * 96 * 0.25)
            MinHeight = 24
        End If
        TextLabel.BorderStyle = BorderStyle.FixedSingle
        ' AutoSize with MaximumSize lets the label wrap its text within the width limits while its
        ' height grows, up to 240.
        TextLabel.AutoSize = True
        TextLabel.MaximumSize = New Size(TransformedWidth, MaxHeight)
        TextLabel.MinimumSize = New Size(MinWidth, MinHeight)
        NumRows = LithoTextData.Rows.Count - 1
        row = 0

        ' Column presence is checked once per table rather than once per row.
        BoldExists = LithoTextData.Columns.Contains("BOLD")
        ItalicsExists = LithoTextData.Columns.Contains("ITALIC")
        underlineExists = LithoTextData.Columns.Contains("UNDERLINE")
        StartIntervalExists = LithoTextData.Columns.Contains("STARTINTERVAL")
        EndIntervalExists = LithoTextData.Columns.Contains("ENDINTERVAL")
        DepthExists = LithoTextData.Columns.Contains("DEPTH")
        FontSizeExists = LithoTextData.Columns.Contains("FONTSIZE")
        JustifyExists = LithoTextData.Columns.Contains("JUSTIFY")
        TextExists = LithoTextData.Columns.Contains("TEXT")
        ColorExists = LithoTextData.Columns.Contains("COLOR")
        ' Rows are processed in table order, and each accepted row adds one item to the text
        ' object.
        While (row <= NumRows)
            Dim DRow As DataRow = LithoTextData.Rows.Item(row)
            row += 1
            If DepthExists Then
                Depth = ParseDepth(DRow.Item("DEPTH").ToString)
            Else
                ' Without a DEPTH column every row gets -9999 and fails the range test below.
                Depth = -9999
            End If
            If (Depth > 0 And Depth < 9999 And TextExists) Then
                If FontSizeExists Then
                    FontSize = ParseValue(DRow.Item("FONTSIZE").ToString)
                    ' Sizes snap to a few steps: 7 gives 8, 8 gives 10, 11 gives 12 and 14 gives
                    ' 14. Values between the ranges, such as 7.3 or 9, and anything outside them
                    ' give 10.
                    Select Case (FontSize)
                        Case 6.5 To 7.1
                            FontSize = 8
                        Case 7.5 To 8.5
                            FontSize = 10
                        Case 10 To 12
                            FontSize = 12
                        Case 13 To 15
                            FontSize = 14
                        Case Else
                            FontSize = 10
                    End Select
                Else
                    FontSize = 10
                End If
                If (LithoTrack.FixedTextBoxWidth) Then
                    If StartIntervalExists Then
                        StartInterval = ParseValue(DRow.Item("STARTINTERVAL").ToString)
                    Else
                        StartInterval = -9999
                    End If
                    If EndIntervalExists Then
                        EndInterval = ParseValue(DRow.Item("ENDINTERVAL").ToString)
                    Else
                        EndInterval = -9999
                    End If
                    ' An interval prefix appears when either end is positive; 1200 and 1210 give
                    ' "[1200.0-1210.0]". A missing end shows as -9999.0.
                    If (StartInterval > 0 Or EndInterval > 0) Then
                        Interval = "[" & Format(StartInterval, "####0.0") & "-" & Format(EndInterval, "####0.0") & "]"
                    Else
                        Interval = ""
                    End If
                    ' Fixed-width tracks always left-justify and ignore the JUSTIFY column.
                    Justification = "LEFT"
                Else
                    If JustifyExists Then
                        Justification = DRow.Item("JUSTIFY").ToString
                    Else
                        Justification = "LEFT"
                    End If
                    Interval = ""
                End If
                ' Style and flags are reset for each row so that one row's bold or italic does not
                ' carry into the next.
                TotalFontStyle = FontStyle.Regular
                FreeBoldFont = False
                FreeItalicfont = False
                FreeUnderlineFont = False
                If BoldExists Then
                    SetFontStyle(DRow.Item("BOLD"), FontStyle.Bold, FreeBoldFont, TotalFontStyle)
                End If
                If ItalicsExists Then
                    SetFontStyle(DRow.Item("ITALIC"), FontStyle.Italic, FreeItalicfont, TotalFontStyle)
                End If
                If (underlineExists) Then
                    SetFontStyle(DRow.Item("UNDERLINE"), FontStyle.Underline, FreeUnderlineFont, TotalFontStyle)
                End If
                If TextExists Then
                    ' The two-character sequence backslash-n in the stored text becomes a line
                    ' break.
                    Text = DRow.Item("TEXT").ToString.Replace("\n", vbCrLf)
                Else
                    Text = ""
                End If
                If TotalFontStyle = FontStyle.Regular Then
                    TextLabel.Font = New Font("Arial", CSng(FontSize), FontStyle.Regular)
                Else
                    TextLabel.Font = New Font("Arial", CSng(FontSize), TotalFontStyle)
                End If
                ' The previous label font is disposed only after the new one is assigned, so the
                ' label never holds a disposed font; LabelFont always refers to the font currently
                ' on the label.
                If LabelFont IsNot Nothing Then LabelFont.Dispose()
                LabelFont = TextLabel.Font
                ' The label text starts with a space even when there is no interval, and the
                ' measurement includes it, while the stored Text below does not.
                TextLabel.Text = Interval & " " & Text
                ' Update and Refresh run before the size is read.
                TextLabel.Update()
                TextLabel.Refresh()
                If LithoTrack.FixedTextBoxWidth Then
                    ' Width is set before WrappedTextHeight is called, because that function
                    ' measures at the label's current client width.
                    TextLabel.Width = TransformedWidth
                Else
                    TextLabel.Width = TextLabel.PreferredWidth
                End If
                ' The measured height, clamped between 24 and 240 by the label's size limits,
                ' becomes the item's stored Height.
                TextLabel.Height = WrappedTextHeight(TextLabel)
                ThisTextItem = New clsTextItem
                ThisTextItem.Item("Bold") = FreeBoldFont
                ThisTextItem.Item("Italic") = FreeItalicfont
                ThisTextItem.Item("Underline") = FreeUnderlineFont

                ThisTextItem.Item("Color") = Color.Black
                If ColorExists Then
                    ' A COLOR value replaces the black default through SetColor, and a blank or
                    ' non-numeric value gives black again.
                    ThisTextItem.Item("Color") = SetColor(DRow.Item("COLOR"))
                End If
                ThisTextItem.Item("Depth") = Depth
                If TotalFontStyle <> FontStyle.Regular Then
                    ' The stored item gets its own new Font, separate from the label's font, which
                    ' is disposed later.
                    ThisTextItem.Item("Font") = New Font("Arial", CSng(FontSize), TotalFontStyle)
                Else
                    ThisTextItem.Item("Font") = New Font("Arial", CSng(FontSize), FontStyle.Regular)
                End If
                ThisTextItem.Item("Height") = TextLabel.Height
                ThisTextItem.Item("Width") = TextLabel.Width
                ThisTextItem.Item("Interval") = Interval
                ' Only the exact text "RIGHT" gives right alignment; any other text, including
                ' lower case, gives left.
                Select Case Justification
                    Case "LEFT"
                        ThisTextItem.Item("Justify") = HorizontalAlignment.Left
                    Case "RIGHT"
                        ThisTextItem.Item("Justify") = HorizontalAlignment.Right
                    Case Else
                        ThisTextItem.Item("Justify") = HorizontalAlignment.Left
                End Select
                If (LithoTrack.FixedTextBoxWidth) Then
                    ThisTextItem.Item("Left") = 0
                Else
                    ' Text in a non-fixed track starts one tenth of the track width from the left.
                    ThisTextItem.Item("Left") = 0.1 * Left
                End If

                ThisTextItem.Item("Text") = Text

                ' Blank rows are dropped here, after being measured.
                If (Text.Trim <> "") Then
                    RawTextObject.Add(ThisTextItem)
                End If
            End If
        End While
        ' Only the label and its last font are disposed; each item keeps its own font.
        TextLabel.Dispose()
        If LabelFont IsNot Nothing Then LabelFont.Dispose()
    End Sub
    ''' <summary>
    ''' Sets Value to whether the field reads "TRUE", in any letter case and with surrounding spaces
    ''' ignored. When it does, SetStyle is ORed into TotalStyle, so Bold followed by Italic gives
    ''' Bold Or Italic. A DBNull field reads as empty and gives False.
    ''' </summary>
    Private Sub SetFontStyle(ByVal Field As Object, ByVal SetStyle As FontStyle, ByRef Value As Boolean, ByRef TotalStyle As FontStyle)
        If Field Is Nothing Then
            Value = False
        Else
            Value = (Field.ToString.ToUpper.Trim = "TRUE")
            If Value Then
                If TotalStyle = FontStyle.Regular Then
                    TotalStyle = SetStyle
                Else
                    TotalStyle = TotalStyle Or SetStyle
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Converts a number into a Color, taking the lowest byte as red, the next as green and the
    ''' third as blue; the fourth byte is ignored and alpha is 255. For example, 255 gives pure red
    ''' and 16711680 (&amp;HFF0000) gives pure blue. Null or non-numeric input gives black.
    ''' </summary>
    Private Function SetColor(ByVal arg As Object) As Color
        If (arg Is Nothing) Then
            Return Color.Black
        Else
            If Not IsNumeric(arg.ToString) Then
                Return Color.Black
            End If
        End If
        ' Only whole-number text parses here; decimal text such as "1.5" passes IsNumeric but
        ' makes Integer.Parse throw.
        Dim temp As Integer = Integer.Parse(arg.ToString)
        Dim R As Integer
        Dim G As Integer
        Dim B As Integer
        B = temp And &HFF
        G = temp \ &H100 And &HFF
        R = temp \ &H10000 And &HFF
        Return Color.FromArgb(B, G, R)
    End Function

    ' The label's text wrapped at its width, border included (Mono's PreferredHeight does not
    ' wrap); Height clamps it to the label's minimum and maximum size.
    Public Function WrappedTextHeight(ByVal Box As Label) As Integer
        ' Callers must set the label's Font, Text and Width first, since wrapping uses its current
        ' client width; ImportText does all three just before calling.
        Return TextRenderer.MeasureText(Box.Text, Box.Font, New Size(Box.ClientSize.Width, 0), TextFormatFlags.WordBreak).Height + Box.Height - Box.ClientSize.Height
    End Function
End Module
