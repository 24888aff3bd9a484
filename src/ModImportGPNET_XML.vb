''' <summary>
''' Imports a GPNET XML file into existing curves, tracks and header. The file is read into a
''' DataSet, and the inferred tables are sorted by name into header, lithology, depth,
''' numeric-record and text-record groups. The user first picks a depth range and whether to clear
''' existing text and scales. Both choices are kept in module fields that the later parsers read, so
''' ReadGPNETXML must run before any of them. Lithology and depth tables are parsed straight into
''' the first curve of matching type. Numeric and text tables are only listed as cross references,
''' and are imported after the user pairs them with curves or tracks in a matching dialog.
''' </summary>
Module ModImportGPNet_XML

    ''' <summary>
    ''' Cross references for numeric tables, one per root name that has _ATTR_DATA, _SCALE_DATA and
    ''' _RECORD companions; filled by ReadGPNETXML and shown by SelectCurvesToImport.
    ''' </summary>
    Private NumericCurvesLookup As New Collections.ObjectModel.Collection(Of ModImportGP_XML.ClsDataCrossReference)
    ''' <summary>
    ''' Cross references for tables whose name ends in _TEXTRECORD, each holding the full table
    ''' name; shown by ImportTextIntoTracks.
    ''' </summary>
    Private TextCurvesLookup As New Collections.ObjectModel.Collection(Of ModImportGP_XML.ClsDataCrossReference)


    'This will be set by user when importing.
    Private ImportStartDepth As String = ""
    ''' <summary>
    ''' Both bounds are kept as text because GetTableDepthRange pastes them straight into a
    ''' DataTable.Select filter expression.
    ''' </summary>
    Private ImportEndDepth As String = ""

    'If True then the current text in the current track will be cleared

    Private ClearData As Boolean = False

    ''' <summary>
    ''' Populates the header information and data array
    ''' </summary>
    ''' <param name="Filename">The name and path of the XML file</param>
    ''' <param name="DataCurves">The data array to load into</param>
    ''' <param name="Tracks"></param>
    ''' <param name="Header">The header dictionary to populate</param>
    ''' <remarks></remarks>
    Public Sub ReadGPNETXML(ByVal Filename As String, ByRef DataCurves() As clsDataCurve, ByRef Tracks() As clsTrackItem, ByRef Header As IControlLookUp)

        Dim crossLink As ModImportGP_XML.ClsDataCrossReference
        Dim depthCurve As clsDataCurve

        'Get the data
        Dim ds As New DataSet

        ' The lookups live at module level, so without these calls the entries from an earlier
        ' import would be offered again in the matching dialogs.
        NumericCurvesLookup.Clear() 'must reset it because it is modular wide
        TextCurvesLookup.Clear()

        'First ask user what depths they want
        frmEnterDepthRange.ShowDialog()

        ' Cancelling the depth dialog, or giving equal start and stop depths, ends the import
        ' before the file is read, leaving curves, tracks and header untouched.
        If frmEnterDepthRange.PressedOK = False Then Exit Sub
        ImportStartDepth = frmEnterDepthRange.StartDepth.ToString
        ImportEndDepth = frmEnterDepthRange.StopDepth.ToString
        If ImportStartDepth = ImportEndDepth Then Exit Sub

        Dim PLitho As clsDataCurve

        'Possibly clearing
        Dim clearingans As MsgBoxResult = MsgBox("Do you want to clear text and scales?", MsgBoxStyle.YesNoCancel)

        ' Cancel on the clearing question also stops the import; No keeps existing text and
        ' scales, and new items are added to them.
        If clearingans = vbCancel Then Exit Sub
        If clearingans = vbYes Then
            ClearData = True
        Else
            ClearData = False
        End If

        Try

            ' XmlReadMode.Auto infers a schema, so each repeated element becomes a table named
            ' after it; the Select Case below depends on those inferred names. A read failure
            ' jumps to the Catch and nothing is imported.
            ds.ReadXml(Filename, XmlReadMode.Auto)

            For Each table As DataTable In ds.Tables
                System.Console.WriteLine("Tablename=" & table.TableName)
                Select Case table.TableName
                    ' The header is imported only after a second Yes/No prompt, asked once for
                    ' each header table found.
                    Case "GPNET_Header_Data"
                        'header information
                        Dim ans As MsgBoxResult = MsgBox("Do you want to import the header?", MsgBoxStyle.YesNo)
                        If ans = MsgBoxResult.Yes Then
                            ParseHeader(Header, table)
                        End If
                    Case "LITHORECORD"
                        ' Lithology rows go to the first curve whose NullData is a clsLithoData;
                        ' when no such curve exists the table is skipped without a message.
                        depthCurve = FindDataCurve(Of clsLithoData)(DataCurves)
                        PLitho = Nothing
                        If depthCurve IsNot Nothing Then
                            'parse directly
                            Console.WriteLine("Parsing Lithology")
                            ParseWELL_DATA(depthCurve, PLitho, table)
                        End If
                    Case "DEPTH_DATA"
                        'parse DEPTH_DATA
                        depthCurve = FindDataCurve(Of clsDepthData)(DataCurves)
                        If depthCurve IsNot Nothing Then
                            'parse directly
                            Console.WriteLine("Parsing depth")
                            ParseDEPTH_DATA(depthCurve, table)
                        End If

                    Case Else
                        ' A table counts as a numeric curve only when all three companion tables
                        ' exist. For example, a table "X" with "X_ATTR_DATA", "X_SCALE_DATA" and
                        ' "X_RECORD" yields a link with root "X". The companion tables themselves
                        ' fall through both tests, since none has its own trio and none ends in
                        ' _TEXTRECORD.
                        Dim TableRootName As String = table.TableName
                        If ds.Tables.Contains(TableRootName & "_ATTR_DATA") And ds.Tables.Contains(TableRootName & "_SCALE_DATA") And ds.Tables.Contains(TableRootName & "_RECORD") Then
                            crossLink = New ModImportGP_XML.ClsDataCrossReference
                            crossLink.m_TableRootName = TableRootName
                            NumericCurvesLookup.Add(crossLink)
                        ElseIf table.TableName.EndsWith("_TEXTRECORD") Then
                            Console.WriteLine("text")
                            crossLink = New ModImportGP_XML.ClsDataCrossReference
                            crossLink.m_TableRootName = table.TableName
                            TextCurvesLookup.Add(crossLink)
                        End If

                End Select
            Next

            ' Numeric curves are matched and imported before text, each in its own modal pass of
            ' the same cross-reference form.
            SelectCurvesToImport(ds, DataCurves)
            ImportTextIntoTracks(ds, Tracks)

        Catch ex As Exception
            ' ErrorEvent receives any exception from reading or parsing; values already written to
            ' curves or tracks before the failure stay in place.
            ErrorEvent(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Parses the header table info into the header data
    ''' </summary>
    ''' <param name="Header">The header information to clear and refill</param>
    ''' <param name="HeaderData">The information used to refill the header</param>
    ''' <remarks></remarks>
    Private Sub ParseHeader(ByRef Header As IControlLookUp, ByRef HeaderData As DataTable)
        Dim n As Integer
        Dim jmax As Integer
        Dim aRow As DataRow
        Dim sHdrField As String
        Dim sHdrValue As String
        jmax = HeaderData.Rows.Count - 1
        n = 0  'index

        ' A table lacking either header column leaves Header untouched.
        If ValidHeader(HeaderData) = False Then Exit Sub

        'header is correct
        Do While n <= jmax
            aRow = HeaderData.Rows(n)
            n += 1
            sHdrField = aRow("GPNET_Header_Field").ToString
            sHdrValue = aRow("GPNET_Header_Value").ToString
            ' Rows with a blank field name are skipped, and both the field and the value are
            ' trimmed before Header.Add.
            If sHdrField.Trim <> "" Then
                Header.Add(sHdrField.Trim, sHdrValue.Trim)
            End If
        Loop

    End Sub

    ''' <summary>
    ''' Does the ds contain the right information?
    ''' </summary>
    ''' <param name="Header"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ValidHeader(ByVal Header As DataTable) As Boolean
        ' Only column presence is checked; an empty table passes and simply adds nothing.
        Dim Dat As DataColumnCollection = Header.Columns

        If Dat.Contains("GPNET_Header_Field") = False Then Return False
        If Dat.Contains("GPNET_Header_Value") = False Then Return False

        Dat = Nothing
        Return True
    End Function

    ''' <summary>
    ''' Uses the dataset to determine what depths to import
    ''' </summary>
    ''' <param name="dt"></param>
    ''' <param name="Field"></param>
    ''' <param name="InclusiveTheEnd"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetTableDepthRange(ByVal dt As Data.DataTable, ByVal Field As String, ByVal InclusiveTheEnd As Boolean) As Data.DataRow()
        ' Each cell is converted to Single inside the filter, so a Field column that was inferred
        ' as text still compares as a number.
        Dim depthq As String = "Convert(" & Field & ",'System.Single')"
        Dim query As String

        If InclusiveTheEnd Then
            ' Example: Field "Depth" with bounds 100 and 200 and an exclusive end gives
            ' Convert(Depth,'System.Single')>=100 AND Convert(Depth,'System.Single')<200. The
            ' inclusive form is used only by numeric records, and it also keeps depth 200.
            query = depthq & ">=" & ImportStartDepth & " AND " & depthq & "<=" & ImportEndDepth
        Else
            query = depthq & ">=" & ImportStartDepth & " AND " & depthq & "<" & ImportEndDepth
        End If

        ' DataTable.Select returns an empty array when no row matches, so UBound gives -1 and the
        ' callers' loops run zero times.
        Return dt.Select(query)

    End Function

    ''' <summary>
    ''' Offers every text table for matching against tracks that accept text, then imports each
    ''' confirmed pair into the first track with that name.
    ''' </summary>
    Private Sub ImportTextIntoTracks(ByRef ds As DataSet, ByRef Tracks() As clsTrackItem)

        ' The form's list and combo box are cleared first because SelectCurvesToImport fills the
        ' same controls just before this.
        frmXMLCrossReferences.Show()
        frmXMLCrossReferences.Visible = False
        frmXMLCrossReferences.lstDataMatch.Items.Clear()
        frmXMLCrossReferences.cmbMatchWith.Items.Clear()
        frmXMLCrossReferences.lstDataMatch.DisplayMember = "ToString"

        For Each lnk As ModImportGP_XML.ClsDataCrossReference In TextCurvesLookup
            frmXMLCrossReferences.lstDataMatch.Items.Add(lnk)
        Next

        For Each track As clsTrackItem In Tracks
            If track Is Nothing Then Continue For
            If track.CanAcceptText Then
                ' Tracks are offered by Name, and that name is what the confirmed match is looked
                ' up by afterwards.
                frmXMLCrossReferences.cmbMatchWith.Items.Add(track.Name)
            End If
        Next

        Dim ans As DialogResult = frmXMLCrossReferences.ShowDialog

        ' Only OK imports anything; links left without a chosen track, or without a table name,
        ' are skipped.
        If ans = DialogResult.OK Then
            For Each crosslink As Object In frmXMLCrossReferences.lstDataMatch.Items
                Dim lnk As ModImportGP_XML.ClsDataCrossReference = CType(crosslink, ModImportGP_XML.ClsDataCrossReference)
                If (lnk.m_DataCurveName = "") Then Continue For
                If (lnk.m_TableRootName = "") Then Continue For
                For Each track As clsTrackItem In Tracks
                    If track Is Nothing Then Continue For
                    ' The first track with a matching name takes the text; later tracks with the
                    ' same name get none.
                    If track.Name = lnk.m_DataCurveName Then
                        If lnk.m_TableRootName.EndsWith("_TEXTRECORD") = False Then Exit For
                        Console.WriteLine("Track=" & track.Name & " From Table=" & lnk.m_TableRootName)
                        ImportText(track, ds.Tables(lnk.m_TableRootName))
                        Exit For
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Turns the rows of a _TEXTRECORD table that fall in the chosen depth range into text items on
    ''' the track's text object, sizing each item by laying its text out in a hidden Label.
    ''' </summary>
    Private Sub ImportText(ByRef LithoTrack As clsTrackItem, ByRef LithoTextData As DataTable)
        Dim TrackWidth As Double = LithoTrack.Item("Width")
        Dim bBold As Boolean
        Dim bUnderline As Boolean
        Dim bItalic As Boolean
        Dim n As Integer
        Dim bHasItalic As Boolean
        Dim bHasBold As Boolean
        Dim bHasUnderline As Boolean
        Dim bHasInterval As Boolean
        Dim bHasDepth As Boolean
        Dim bHasFontsize As Boolean
        Dim bHasJustify As Boolean
        Dim bHasText As Boolean
        Dim bHasColor As Boolean
        Dim sJust As String

        Dim intervaldepthtext As String
        Dim TextBoxWidthCM As Integer
        Dim TextBoxHeightCM As Integer
        Dim MinTextBoxWidthCM As Integer
        Dim MinTextBoxHeightCM As Integer
        Dim aRow As DataRow
        Dim thisDepth As Double
        Dim Fontsize As Double
        Dim aLabelText As String
        Dim aTextItem As clsTextItem
        Dim aTextObject As clsTextObject
        Dim jmax As Integer
        Dim expander As New Label
        Dim ExpanderFont As Font = Nothing
        Dim TotalStyle As FontStyle = FontStyle.Regular
        Dim TableDepthRange() As DataRow = Nothing

        n = 0
        ' An existing text object is reused and emptied only when the user chose to clear; a track
        ' without one gets a new object before any row is read.
        If LithoTrack.Item("objText") IsNot Nothing Then
            aTextObject = LithoTrack.Item("objText")
            If ClearData = True Then
                aTextObject.ClearText()
            End If
        Else
            aTextObject = New clsTextObject
            LithoTrack.Item("objText") = aTextObject
        End If


        ' Example: TrackWidth 1.5 gives 144 for both width bounds on a fixed-width track. A
        ' free-width track gets a maximum of 115 (115.2 rounded on assignment to Integer) and a
        ' minimum of 36. Heights stay between 24 and 240 in both cases.
        If LithoTrack.FixedTextBoxWidth Then
            TextBoxWidthCM = TrackWidth * 96
            TextBoxHeightCM = 240
            MinTextBoxWidthCM = TrackWidth * 96
            MinTextBoxHeightCM = 24
        Else
            ' normally text is 0.8" wide, at least 0.25"
            TextBoxWidthCM = TrackWidth * 96 * 0.8 ' 0.8"
            TextBoxHeightCM = 240
            MinTextBoxWidthCM = TrackWidth * 96 * 0.25 ' 0.25"
            MinTextBoxHeightCM = 24
        End If


        ' This label is never shown. It is only used to measure text. MaximumSize bounds the
        ' PreferredWidth set below and the wrapped height WrappedTextHeight gives.
        expander.BorderStyle = BorderStyle.FixedSingle

        expander.AutoSize = True
        expander.MaximumSize = New Size(TextBoxWidthCM, TextBoxHeightCM)
        expander.MinimumSize = New Size(MinTextBoxWidthCM, MinTextBoxHeightCM)


        ' do we find anything in this depth range
        TableDepthRange = GetTableDepthRange(LithoTextData, "Depth", False)


        ' The end depth is exclusive here, so a text row exactly at the stop depth is left out.
        If TableDepthRange Is Nothing Then Exit Sub
        jmax = UBound(TableDepthRange)
        n = 0

        'all true if they exist
        bHasBold = LithoTextData.Columns.Contains("Bold")
        ' Column presence is checked once per table; a missing column gives each row the default:
        ' regular style, size 10, LEFT justify, black, no interval.
        bHasItalic = LithoTextData.Columns.Contains("Italic")
        bHasUnderline = LithoTextData.Columns.Contains("Underline")
        bHasInterval = LithoTextData.Columns.Contains("Interval")
        bHasDepth = LithoTextData.Columns.Contains("Depth")
        bHasFontsize = LithoTextData.Columns.Contains("FONTSIZE")
        bHasJustify = LithoTextData.Columns.Contains("Justify")
        bHasText = LithoTextData.Columns.Contains("Text")
        bHasColor = LithoTextData.Columns.Contains("Color")

        Do While n <= jmax

            aRow = TableDepthRange(n)
            n += 1

            ' Depth is read again from the row; text that ParseDepth cannot read comes back as
            ' -999.25.
            If bHasDepth = True Then
                thisDepth = ParseDepth(aRow("Depth").ToString)
            Else
                thisDepth = -9999 'don't write this text
            End If

            ' Only depths strictly between 0 and 9999 are written, so the -999.25 and -9999
            ' markers both drop the row, and a table without a Text column adds nothing.
            If thisDepth > 0 And thisDepth < 9999 And bHasText Then
                'text and depth exist

                If bHasFontsize Then
                    ' A FONTSIZE that is not numeric becomes -999.25. A size that is not positive
                    ' falls back to the same 10 used when the column is missing.
                    Fontsize = ParseValue(aRow("FONTSIZE").ToString)
                    If Fontsize <= 0 Then Fontsize = 10
                Else
                    Fontsize = 10
                End If

                ' Fixed-width tracks show the Interval text in front of the label and are always
                ' left justified; free-width tracks use the Justify column and no interval.
                If LithoTrack.FixedTextBoxWidth Then
                    If bHasInterval Then
                        intervaldepthtext = aRow("Interval").ToString
                    Else
                        intervaldepthtext = ""
                    End If
                    sJust = "LEFT"

                Else
                    If bHasJustify Then
                        sJust = aRow("Justify").ToString
                    Else
                        sJust = "LEFT"
                    End If
                    intervaldepthtext = ""

                End If

                ' Style flags are reset for each row so that one row's bold or italic does not
                ' carry into the next.
                TotalStyle = FontStyle.Regular
                bBold = False
                bItalic = False
                bUnderline = False
                If bHasBold Then
                    SetFontStyle(aRow("Bold"), FontStyle.Bold, bBold, TotalStyle)
                End If

                If bHasItalic Then
                    SetFontStyle(aRow("Italic"), FontStyle.Italic, bItalic, TotalStyle)
                End If

                If bHasUnderline Then
                    SetFontStyle(aRow("Underline"), FontStyle.Underline, bUnderline, TotalStyle)
                End If


                If bHasText Then
                    ' The literal two-character sequences \n and \t in the stored text become a
                    ' line break and a tab.
                    aLabelText = aRow("Text").ToString.Replace("\n", vbCrLf).Replace("\t", vbTab)
                Else
                    aLabelText = ""
                End If


                If TotalStyle = FontStyle.Regular Then
                    expander.Font = New Font("Arial", CSng(Fontsize), FontStyle.Regular)
                Else
                    expander.Font = New Font("Arial", CSng(Fontsize), TotalStyle)
                End If
                ' The previous row's font is disposed only after the label holds the new one, and
                ' the last font is disposed after the loop.
                If ExpanderFont IsNot Nothing Then ExpanderFont.Dispose()
                ExpanderFont = expander.Font

                ' Interval and text are joined by a space even when the interval is empty; the
                ' joined string is what gets measured, while the item stores only the text.
                expander.Text = intervaldepthtext & " " & aLabelText
                expander.Update()
                expander.Refresh()

                If LithoTrack.FixedTextBoxWidth Then
                    expander.Width = TextBoxWidthCM
                Else
                    ' With AutoSize on, the MaximumSize and MinimumSize set above keep
                    ' PreferredWidth within the two width bounds.
                    expander.Width = expander.PreferredWidth
                End If

                expander.Height = WrappedTextHeight(expander)

                aTextItem = New clsTextItem
                aTextItem("Bold") = bBold
                aTextItem("Italic") = bItalic
                aTextItem("Underline") = bUnderline
                aTextItem("Color") = Color.Black
                If bHasColor = True Then
                    ' Color holds a packed ARGB integer; a value CInt cannot convert throws, and
                    ' the whole import ends in ReadGPNETXML's Catch.
                    aTextItem("Color") = System.Drawing.Color.FromArgb(CInt(aRow("Color")))
                End If
                aTextItem("Depth") = thisDepth
                If TotalStyle <> FontStyle.Regular Then
                    ' The item gets its own Font instance, separate from the measuring font that
                    ' is disposed later.
                    aTextItem("Font") = New Font("Arial", CSng(Fontsize), TotalStyle)
                Else
                    aTextItem("Font") = New Font("Arial", CSng(Fontsize), FontStyle.Regular)
                End If

                aTextItem("Height") = expander.Height
                aTextItem("Width") = expander.Width
                aTextItem("Interval") = intervaldepthtext
                ' Justify matches case-sensitively: only "RIGHT" right-aligns, and anything else,
                ' including "right" or "CENTER", becomes left.
                Select Case sJust
                    Case "LEFT"
                        aTextItem("Justify") = HorizontalAlignment.Left
                    Case "RIGHT"
                        aTextItem("Justify") = HorizontalAlignment.Right
                    Case Else
                        aTextItem("Justify") = HorizontalAlignment.Left

                End Select

                If LithoTrack.FixedTextBoxWidth Then
                    aTextItem("Left") = 0
                Else
                    ' Free-width tracks read a Left column for every row. A table without that
                    ' column gives 0.
                    If LithoTextData.Columns.Contains("Left") Then
                        ' Left is stored as the row's text, not converted to a number.
                        aTextItem("Left") = aRow("Left").ToString
                    Else
                        aTextItem("Left") = 0
                    End If
                End If


                aTextItem("Text") = aLabelText

                ' Items whose text is blank after trimming are built but not added.
                If aLabelText.Trim <> "" Then

                    aTextObject.Add(aTextItem)

                End If

            End If

        Loop
        expander.Dispose()
        If ExpanderFont IsNot Nothing Then ExpanderFont.Dispose()

    End Sub

    ''' <summary>
    ''' Sets Value from a Bold, Italic or Underline cell and, when it is true, merges SetStyle into
    ''' TotalStyle. A cell counts as true only when its trimmed text is TRUE in any case, so "1" or
    ''' "yes" leave the style off; a DBNull cell turns into empty text and also gives False.
    ''' </summary>
    Private Sub SetFontStyle(ByVal Field As Object, ByVal SetStyle As FontStyle, ByRef Value As Boolean, ByRef TotalStyle As FontStyle)

        If Field Is Nothing Then
            Value = False
            Exit Sub
        End If

        Value = Field.ToString.ToUpper.Trim = "TRUE"
        If Value = False Then Exit Sub
        ' Example: Bold and Italic both true give Bold Or Italic, with the Regular branch taking
        ' the first style added.
        If TotalStyle = FontStyle.Regular Then
            TotalStyle = SetStyle
        Else
            TotalStyle = TotalStyle Or SetStyle
        End If

    End Sub

    ''' <summary>
    ''' Same matching flow as ImportTextIntoTracks, but over the numeric tables and the curves whose
    ''' IsDataNumeric is true, listed by DataName.
    ''' </summary>
    Private Sub SelectCurvesToImport(ByRef ds As DataSet, ByRef DataCurves() As clsDataCurve)

        frmXMLCrossReferences.Show()
        frmXMLCrossReferences.Visible = False
        frmXMLCrossReferences.lstDataMatch.Items.Clear()
        frmXMLCrossReferences.cmbMatchWith.Items.Clear()
        frmXMLCrossReferences.lstDataMatch.DisplayMember = "ToString"

        For Each lnk As ModImportGP_XML.ClsDataCrossReference In NumericCurvesLookup
            frmXMLCrossReferences.lstDataMatch.Items.Add(lnk)
        Next

        For Each Curve As clsDataCurve In DataCurves
            If Curve Is Nothing Then Continue For
            If Curve.IsDataNumeric Then
                frmXMLCrossReferences.cmbMatchWith.Items.Add(Curve.DataName)
            End If
        Next

        Dim ans As DialogResult = frmXMLCrossReferences.ShowDialog

        If ans = DialogResult.OK Then
            For Each crosslink As Object In frmXMLCrossReferences.lstDataMatch.Items
                Dim lnk As ModImportGP_XML.ClsDataCrossReference = CType(crosslink, ModImportGP_XML.ClsDataCrossReference)
                If (lnk.m_DataCurveName = "") Then Continue For
                If (lnk.m_TableRootName = "") Then Continue For
                For Each Curve As clsDataCurve In DataCurves
                    If Curve Is Nothing Then Continue For
                    ' The first curve with that DataName is filled; its three tables are fetched
                    ' by root name plus suffix, which ReadGPNETXML already confirmed exist.
                    If Curve.DataName = lnk.m_DataCurveName Then
                        Console.WriteLine("Data=" & Curve.DataName & " From Table=" & lnk.m_TableRootName)

                        Dim tableRootName As String = lnk.m_TableRootName

                        ParseNUMBERS(tableRootName, Curve, ds.Tables(lnk.m_TableRootName & "_RECORD"), ds.Tables(lnk.m_TableRootName & "_ATTR_DATA"), ds.Tables(lnk.m_TableRootName & "_SCALE_DATA"))
                        Exit For
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Fills one curve from its record table, then clears or extends its scales and sets its
    ''' attributes; scales and attributes are read only when the record table is present.
    ''' </summary>
    Private Sub ParseNUMBERS(ByVal RootName As String, ByRef NumberedCurve As clsDataCurve, ByRef Data As DataTable, ByRef AttributeTable As DataTable, ByRef ScaleTable As DataTable)


        Dim aRow As DataRow
        Dim thisDepth As Double
        Dim EndDepth As Double
        Dim n As Integer = 0 'index
        Dim jmax As Integer
        Dim TableDepthRange() As DataRow = Nothing

        Dim sAttrField As String
        Dim sAttrValue As String

        jmax = 0 'safety

        If Data IsNot Nothing Then
            n = 0
            jmax = Data.Rows.Count - 1
            If ValidNumbers(Data, RootName) = True Then
                ' Records use an inclusive end depth, unlike the text, depth and lithology rows,
                ' so a value at the stop depth is imported.
                TableDepthRange = GetTableDepthRange(Data, RootName & "_DEPTH", True)
                If TableDepthRange IsNot Nothing Then
                    jmax = UBound(TableDepthRange)
                    n = 0 'index
                    Do While n <= jmax
                        aRow = TableDepthRange(n)
                        n += 1

                        thisDepth = ParseDepth(aRow(RootName & "_DEPTH").ToString)
                        Dim Value As Double = ParseValue(aRow(RootName & "_VALUE").ToString)
                        ' A depth the curve does not already hold is ignored; a non-numeric value
                        ' arrives as -999.25 and is stored as is.
                        If NumberedCurve.ContainsDepth(thisDepth) Then NumberedCurve(thisDepth) = Value
                    Loop
                End If
            End If

            If ScaleTable IsNot Nothing Then
                jmax = ScaleTable.Rows.Count - 1
                n = 0
                ' Clearing happens whenever the table has rows and the user chose to clear, before
                ' the column check, so a scale table with wrong columns still empties the curve's
                ' scales.
                If ScaleTable.Rows.Count > 0 Then If ClearData = True Then NumberedCurve.Scales.Clear()
                ' Scale rows are not limited to the import depth range; every row is added.
                If ValidScales(ScaleTable, RootName) = True Then
                    Do While n <= jmax
                        aRow = ScaleTable.Rows(n)
                        n += 1
                        Dim startDepth As Double
                        Dim ScaleLow As Double
                        Dim Scalehigh As Double
                        Dim aScale As clsScaleItem

                        startDepth = ParseDepth(aRow(RootName & "_STARTDEPTH").ToString)
                        EndDepth = ParseDepth(aRow(RootName & "_ENDDEPTH").ToString)
                        ScaleLow = ParseValue(aRow(RootName & "_SCALELOW").ToString)
                        Scalehigh = ParseValue(aRow(RootName & "_SCALEHIGH").ToString)

                        aScale = New clsScaleItem
                        aScale.FromDepth = startDepth
                        aScale.ToDepth = EndDepth
                        aScale.ScaleLow = ScaleLow
                        aScale.ScaleHigh = Scalehigh
                        ' Every scale is added with the same key argument "1".
                        NumberedCurve.Scales.Add("1", aScale)

                    Loop
                End If
            End If

            If AttributeTable IsNot Nothing Then
                jmax = AttributeTable.Rows.Count - 1
                n = 0
                If ValidAttributes(AttributeTable, RootName) = True Then
                    Do While n <= jmax
                        aRow = AttributeTable.Rows(n)
                        n += 1
                        sAttrField = aRow(RootName & "_ATTR_FIELD").ToString.Trim
                        sAttrValue = aRow(RootName & "_ATTR_VALUE").ToString.Trim
                        ' Field names match case-sensitively and unknown fields are ignored; a
                        ' Color value must convert to an integer ARGB value or CInt throws.
                        Select Case sAttrField
                            Case "Color"
                                NumberedCurve.CurveAttributes.Item(sAttrField) = Color.FromArgb(CInt(sAttrValue))
                            Case "Label", "Unit"
                                NumberedCurve.CurveAttributes.Item(sAttrField) = sAttrValue

                            Case "PlotFreq"
                                ' Only the exact texts 1, 2, 5 and 10 are kept; anything else,
                                ' such as "3" or "5.0", becomes 1.
                                Select Case sAttrValue
                                    Case "1"
                                        NumberedCurve.CurveAttributes.Item(sAttrField) = 1
                                    Case "2"
                                        NumberedCurve.CurveAttributes.Item(sAttrField) = 2
                                    Case "5"
                                        NumberedCurve.CurveAttributes.Item(sAttrField) = 5
                                    Case "10"
                                        NumberedCurve.CurveAttributes.Item(sAttrField) = 10
                                    Case Else
                                        NumberedCurve.CurveAttributes.Item(sAttrField) = 1 'failsafe
                                End Select

                            Case "HatchStyle", "LineStyle", "LineWidth", "PlotWhich"

                                ' Val reads the leading number and stops at the first character it
                                ' cannot use, so "2pt" gives 2 and "abc" gives 0.
                                NumberedCurve.CurveAttributes.Item(sAttrField) = Val(sAttrValue.Trim)

                            Case "PlotType"
                                ' PlotType maps TRUE to 1 and FALSE to 2, and the GPNETXML export
                                ' writes the number itself. Any other value becomes 1.
                                Select Case UCase(sAttrValue)
                                    Case "TRUE", "1"
                                        NumberedCurve.CurveAttributes.Item(sAttrField) = 1
                                    Case "FALSE", "2"
                                        NumberedCurve.CurveAttributes.Item(sAttrField) = 2
                                    Case Else
                                        NumberedCurve.CurveAttributes.Item(sAttrField) = 1 'failsafe
                                End Select

                            Case "PlotAnnotation", "PlotThisCurve", "Scaling", "Wrap"

                                ' Upper-casing lets "true" and "False" through, -1 is accepted as
                                ' True as well, and any other text becomes False.
                                Select Case UCase(sAttrValue)
                                    Case "TRUE", "1", "-1"
                                        NumberedCurve.CurveAttributes.Item(sAttrField) = True
                                    Case "FALSE", "0"
                                        NumberedCurve.CurveAttributes.Item(sAttrField) = False
                                    Case Else
                                        NumberedCurve.CurveAttributes.Item(sAttrField) = False 'failsafe
                                End Select
                        End Select
                    Loop

                End If

            End If

        End If
    End Sub

    ''' <summary>
    ''' Reads a long-format table in which each row sets one named field at one depth, so a depth
    ''' with three fields takes three rows.
    ''' </summary>
    Private Sub ParseDEPTH_DATA(ByRef DepthCurve As clsDataCurve, ByRef DepthTable As DataTable)
        Dim n As Integer = 0 'index
        Dim jmax As Integer
        Dim thisDepth As Double
        Dim aDepthHolder As clsDepthData
        Dim sField As String
        Dim Value As String
        Dim TableDepthRange() As DataRow = Nothing
        Dim aRow As DataRow


        jmax = DepthTable.Rows.Count - 1
        n = 0

        TableDepthRange = Nothing

        If ValidDepthData(DepthTable) = False Then Exit Sub
        ' The end depth is exclusive, as for text and lithology rows.
        TableDepthRange = GetTableDepthRange(DepthTable, "DEPTH_DEPTH", False)
        If TableDepthRange Is Nothing Then Exit Sub
        jmax = UBound(TableDepthRange)


        Do While n <= jmax
            aRow = TableDepthRange(n)
            n += 1
            thisDepth = ParseDepth(aRow("DEPTH_DEPTH").ToString)
            ' Rows at depths missing from the curve are dropped; field names other than Depth_RS,
            ' Depth_LS and Depth_FRM are ignored, and values are stored as trimmed text.
            If DepthCurve.ContainsDepth(thisDepth) Then
                aDepthHolder = DepthCurve.Item(thisDepth)
                sField = aRow("DEPTH_FIELD").ToString.Trim
                Value = aRow("DEPTH_VALUE").ToString.Trim

                Select Case sField
                    Case "Depth_RS"
                        aDepthHolder!Depth_RS = Value
                    Case "Depth_LS"
                        aDepthHolder!Depth_LS = Value
                    Case "Depth_FRM"
                        aDepthHolder!Depth_FRM = Value.Trim

                End Select
            End If

        Loop

    End Sub

    ''' <summary>
    ''' Parse the Historic lithology data into curves.
    ''' </summary>
    ''' <param name="WellCurve">The curve to input. </param>
    ''' <param name="PLitho"></param>
    ''' <param name="WellTable">The data to retrieve</param>
    ''' <remarks></remarks>
    Private Sub ParseWELL_DATA(ByRef WellCurve As clsDataCurve, ByRef PLitho As clsDataCurve, ByRef WellTable As DataTable)

        Dim n As Integer = 0 'index

        Dim jmax As Integer = WellTable.Rows.Count - 1
        Dim Lithofound As Boolean = False
        Dim negDepth As Boolean = False
        Dim ismarker As Boolean = False
        Dim truismarker As Boolean = False

        Dim TableDepthRange() As DataRow = Nothing

        ' All eighteen columns must exist or the whole table is skipped.
        If ValidWellData(WellTable) = False Then Exit Sub

        TableDepthRange = GetTableDepthRange(WellTable, "DEPTH", False)
        If TableDepthRange Is Nothing Then Exit Sub

        n = 0
        jmax = UBound(TableDepthRange)

        Dim aLithoHolder As clsLithoData
        Dim aRow As DataRow
        Dim thisDepth As Double

        Do While n <= jmax
            aRow = TableDepthRange(n)
            n += 1

            thisDepth = ParseDepth(aRow("DEPTH").ToString)

            ' Only depths already present on the curve are written, and each matching row
            ' overwrites every lithology field at that depth.
            If WellCurve.ContainsDepth(thisDepth) Then
                aLithoHolder = WellCurve.Item(thisDepth)

                ' The four grain size and porosity fields go through ParseField then CByte, so
                ' text gives 0, while a number outside 0 to 255 makes CByte throw and ends the
                ' import in ReadGPNETXML's Catch.
                With aLithoHolder

                    !ULitho = aRow("ULitho").ToString
                    !LLitho = aRow("LLitho").ToString
                    !Uac1 = aRow("Uac1").ToString
                    !Uac2 = aRow("Uac2").ToString
                    !Uac3 = aRow("Uac3").ToString
                    !Lac1 = aRow("Lac1").ToString
                    !Lac2 = aRow("Lac2").ToString
                    !Lac3 = aRow("Lac3").ToString
                    !Sneider = aRow("Sneider").ToString.Trim
                    !Ugrnsz = CByte(ParseField(aRow("Ugrnsz").ToString))
                    !Lgrnsz = CByte(ParseField(aRow("Lgrnsz").ToString))
                    !UPerPor = CByte(ParseField(aRow("UPerPor").ToString))
                    !LPerPor = CByte(ParseField(aRow("LPerPor").ToString))
                    !OS = aRow("OS").ToString
                    !POR = aRow("POR").ToString
                    !Round = aRow("Round").ToString
                    !Sort = aRow("Sort").ToString

                End With

            End If

        Loop

    End Sub

    Private Function ParseField(ByVal arg As String) As Integer

        ' A null or empty argument returns 0.
        If arg = Nothing Then Return 0
        ' IsNumeric accepts text like "2.5", which is read as a Double and rounded to a whole
        ' number.
        If IsNumeric(arg) Then
            ' Example: "2.5" gives 2 and "3.5" gives 4, since CInt rounds halves to the even
            ' number.
            Return CInt(CDbl(arg))
        Else

            Return 0

        End If

    End Function

    ''' <summary>
    ''' Returns -999.25 for null, empty or non-numeric text; ImportText's 0 to 9999 test then drops
    ''' such rows.
    ''' </summary>
    Private Function ParseDepth(ByVal arg As String) As Double
        If arg = Nothing Then Return -999.25
        If IsNumeric(arg) Then
            Return Double.Parse(arg)
        End If
        Return -999.25
    End Function

    ''' <summary>
    ''' Same rule as ParseDepth; here -999.25 is passed on as the value, so it can end up stored in
    ''' curves or tested as a font size.
    ''' </summary>
    Private Function ParseValue(ByVal arg As String) As Double
        If arg = Nothing Then Return -999.25
        If IsNumeric(arg) Then
            Return Double.Parse(arg)
        End If
        Return -999.25
    End Function

    ''' <summary>
    ''' Does this table contain the correct data columns?
    ''' </summary>
    ''' <param name="Well">The table to check</param>
    ''' <returns>True if all the columns exist in the table, false if not.</returns>
    ''' <remarks></remarks>
    Private Function ValidWellData(ByVal Well As DataTable) As Boolean
        Dim Dat As DataColumnCollection = Well.Columns

        If Dat.Contains("DEPTH") = False Then Return False
        If Dat.Contains("ULitho") = False Then Return False
        If Dat.Contains("LLitho") = False Then Return False
        If Dat.Contains("Uac1") = False Then Return False
        If Dat.Contains("Uac2") = False Then Return False
        If Dat.Contains("Uac3") = False Then Return False
        If Dat.Contains("Lac1") = False Then Return False
        If Dat.Contains("Lac2") = False Then Return False
        If Dat.Contains("Lac3") = False Then Return False
        If Dat.Contains("Sneider") = False Then Return False
        If Dat.Contains("Ugrnsz") = False Then Return False
        If Dat.Contains("Lgrnsz") = False Then Return False
        If Dat.Contains("UPerPor") = False Then Return False
        If Dat.Contains("LPerPor") = False Then Return False
        If Dat.Contains("OS") = False Then Return False
        If Dat.Contains("POR") = False Then Return False
        If Dat.Contains("Round") = False Then Return False
        If Dat.Contains("Sort") = False Then Return False

        Dat = Nothing
        Return True


    End Function

    ''' <summary>
    ''' Are this column headings found in the table?
    ''' </summary>
    ''' <param name="DepthDat"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ValidDepthData(ByVal DepthDat As DataTable) As Boolean
        ' A DEPTH_DATA table needs all three columns or ParseDEPTH_DATA reads nothing.
        Dim Datas As DataColumnCollection = DepthDat.Columns

        If Datas.Contains("DEPTH_FIELD") = False Then Return False
        If Datas.Contains("DEPTH_VALUE") = False Then Return False
        If Datas.Contains("DEPTH_DEPTH") = False Then Return False

        Datas = Nothing
        Return True
    End Function

    ''' <summary>
    ''' Column names are built from the root; for example root X needs X_ATTR_FIELD and
    ''' X_ATTR_VALUE.
    ''' </summary>
    Private Function ValidAttributes(ByVal Attrib As DataTable, ByVal Root As String) As Boolean
        Dim datas As DataColumnCollection = Attrib.Columns

        If datas.Contains(Root & "_ATTR_FIELD") = False Then Return False
        If datas.Contains(Root & "_ATTR_VALUE") = False Then Return False


        datas = Nothing
        Return True
    End Function

    ''' <summary>
    ''' Root X needs X_STARTDEPTH, X_ENDDEPTH, X_SCALELOW and X_SCALEHIGH.
    ''' </summary>
    Private Function ValidScales(ByVal Scales As DataTable, ByVal Root As String) As Boolean

        Dim datas As DataColumnCollection = Scales.Columns

        If datas.Contains(Root & "_STARTDEPTH") = False Then Return False
        If datas.Contains(Root & "_ENDDEPTH") = False Then Return False
        If datas.Contains(Root & "_SCALELOW") = False Then Return False
        If datas.Contains(Root & "_SCALEHIGH") = False Then Return False

        datas = Nothing
        Return True

    End Function

    ''' <summary>
    ''' Root X needs X_DEPTH and X_VALUE; X_DEPTH is also the column GetTableDepthRange filters on.
    ''' </summary>
    Private Function ValidNumbers(ByVal Data As DataTable, ByVal Root As String) As Boolean
        Dim Datas As DataColumnCollection = Data.Columns

        If Datas.Contains(Root & "_DEPTH") = False Then Return False
        If Datas.Contains(Root & "_VALUE") = False Then Return False

        Datas = Nothing
        Return True
    End Function

    ''' <summary>
    ''' Picks the curve by the runtime type of its NullData, so callers ask for clsLithoData or
    ''' clsDepthData and get the first such curve; Nothing entries are skipped, and no match returns
    ''' Nothing.
    ''' </summary>
    Private Function FindDataCurve(Of T)(ByRef Curves() As clsDataCurve) As clsDataCurve

        For Each Curve As clsDataCurve In Curves
            If Curve Is Nothing Then Continue For
            If TypeOf (Curve.NullData) Is T Then
                Return Curve
            End If

        Next

        Return Nothing

    End Function


End Module
