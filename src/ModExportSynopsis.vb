''' <summary>
''' Builds a well synopsis from header values that HDR looks up by control name, and saves it as a
''' formatted RTF file. ExportSynopsis writes each section into a StringBuilder as a label padded to
''' 24 columns followed by its value. Repeating data such as hole sizes, casing, mud, cores, DSTs,
''' wireline runs and personnel is read from numbered fields in fixed-count loops, and only rows
''' that qualify are printed. Each heading written is also recorded in the array s. The text is then
''' loaded into an offscreen RichTextBox set to Courier New, the recorded headings are bolded, and
''' the file is saved under RootDir\ExportData and also to DestDir when one is given.
''' </summary>
Module ModExportSynopsis
    Public Sub ExportSynopsis(ByVal RootDir As String, ByVal HDR As IControlLookUp, ByVal Project As String, ByVal DestDir As String)
        ' Holds the heading texts to bold. Only slots 0 to 26 are read by the bolding loop, and
        ' slots never assigned stay Nothing, so that loop skips them.
        Dim s(100) As String
        Dim LongString As String
        Dim SpaceString As String
        Dim KDString As String
        Dim holediam As String
        Dim casingdiam As String
        Dim fromrange As String
        Dim torange As String
        Dim HasValue As Boolean
        Dim i As Integer
        Dim packtype As String
        Dim formation As String
        Dim corecut As String
        Dim corefrom As String
        Dim coreto As String
        Dim corerec As String
        Dim corecom As String
        Dim cortype As String
        Dim dsttype As String
        Dim dstflow As String
        Dim dstrec As String
        Dim dstfrom As String
        Dim dstto As String
        Dim dstform As String
        Dim dstcom As String
        Dim runcom As String
        Dim runfrom As String
        Dim runto As String
        Dim rungs As String
        Dim runnum As String
        Dim mudtype As String
        Dim mudfrom As String
        Dim mudto As String
        Dim personnel As String
        Dim supfrom As String
        Dim supto As String
        Dim summ As New System.Text.StringBuilder
        Dim SynFile As String
        Dim SynFile2 As String
        Dim inter As String
        Dim interc As String
        Dim intercc As String
        ' Never shown on screen. It only applies fonts to the finished text and writes it out as
        ' RTF, and it is disposed at the end.
        Dim rtb As New Windows.Forms.RichTextBox
        Dim default_size As Integer = 12
        Dim default_font As String = "Courier New"
        Dim range1, range2 As String
        Dim unit, uhole As String

        ' The comparison ignores case. Any value other than METER, including a blank one, selects
        ' feet and inches for every depth and diameter suffix below.
        If HDR.Item("hdrUnit").ToUpper = "METER" Then
            unit = "m"
            uhole = "mm"
        Else
            unit = "ft"
            uhole = "inch"
        End If

        SpaceString = "  "
        ' The ExportData folder is created if it is missing, so the save to SynFile further down
        ' has a directory to write into.
        If My.Computer.FileSystem.DirectoryExists(RootDir & "\ExportData") = False Then My.Computer.FileSystem.CreateDirectory(RootDir & "\ExportData")
        SynFile = RootDir & "\ExportData\" & Project & "_Synopsis.rtf"
        ' A blank DestDir makes both save targets the same path. Otherwise a trailing backslash is
        ' added before joining, so DestDir "C:\Out" with Project "W1" gives
        ' "C:\Out\W1_Synopsis.rtf".
        If DestDir.Trim = "" Then
            SynFile2 = SynFile
        Else
            If DestDir.EndsWith("\") = False Then
                DestDir = DestDir & "\"
            End If
            SynFile2 = DestDir & Project & "_Synopsis.rtf"
        End If

        summ.AppendLine("                            SYNOPSIS")
        summ.AppendLine(SpaceString)
        summ.AppendLine(SpaceString)

        summ.AppendLine("OPERATOR                " & HDR.Item("txtCompany"))
        s(0) = "OPERATOR"
        summ.AppendLine(SpaceString)
        summ.AppendLine("WELLNAME                " & HDR.Item("txtWellName"))
        s(1) = "WELLNAME"
        summ.AppendLine(SpaceString)
        summ.AppendLine("UWI                     " & HDR.Item("txtUWI"))
        s(2) = "UWI"
        summ.AppendLine(SpaceString)
        range1 = ModGPNarrowHeader.WellLocation(HDR)
        summ.AppendLine("LOCATION                " & range1)
        s(3) = "LOCATION"
        summ.AppendLine(SpaceString)

        summ.AppendLine("SURF. CO-ORDINATES      " & HDR.Item("txtWC1"))
        s(4) = "SURF. CO-ORDINATES"
        ' The second coordinate line is written only when it has content, and it is indented 24
        ' spaces to line up under the first value.
        If HDR.Item("txtWC2").Trim <> "" Then summ.AppendLine("                        " & HDR.Item("txtWC2"))
        summ.AppendLine(SpaceString)
        summ.AppendLine("FIELD                   " & HDR.Item("txtField"))
        s(5) = "FIELD"
        summ.AppendLine(SpaceString)
        range1 = "PROVINCE                "
        s(6) = range1
        summ.AppendLine(range1 & HDR.Item("txtProvince"))
        summ.AppendLine(SpaceString)
        summ.Append("AFE NUMBER              ")
        s(7) = "AFE NUMBER"
        summ.AppendLine(HDR.Item("txtAFE"))
        summ.AppendLine(SpaceString)
        summ.AppendLine("LICENCE NUMBER          " & HDR.Item("txtLicense"))
        s(8) = "LICENCE NUMBER"
        summ.AppendLine(SpaceString)

        ' AppendLine ends the K.B. line here. Any G.L. or R.T. values therefore begin the
        ' following line, which the vbCrLf below closes. If both are blank, that following line is
        ' empty.
        summ.AppendLine("ELEVATIONS              K.B. " & HDR.Item("txtKB") & unit & "  ")
        s(9) = "ELEVATIONS"
        If HDR.Item("txtGL").Trim <> "" Then
            summ.Append("G.L. " & HDR.Item("txtGL") & unit & "  ")
        End If
        If HDR.Item("txtRT").Trim <> "" Then
            summ.Append("R.T. " & HDR.Item("txtRT") & unit)
        End If
        summ.Append(vbCrLf)
        summ.AppendLine(SpaceString)
        summ.AppendLine("SPUD DATE               " & HDR.Item("dtpSpudDate1") & " " & HDR.Item("dtpSpudTime1"))
        s(10) = "SPUD DATE"
        summ.AppendLine(SpaceString)
        summ.AppendLine("T.D. DATE               " & HDR.Item("dtpTDDate1") & " " & HDR.Item("dtpTDTime1"))
        s(11) = "T.D. DATE"
        summ.AppendLine(SpaceString)

        summ.AppendLine("CONTRACTOR              ")
        s(12) = "CONTRACTOR"
        summ.AppendLine(SpaceString)

        'Holes Size
        HasValue = True
        ' HasValue stays True until a row is printed. The first qualifying row gets the section
        ' label and later rows get 24 spaces, so values stay in one column in the monospaced font.
        ' A blank spacer line follows only if at least one row was printed.
        For i = 1 To 8
            holediam = HDR.Item("txtHoleSize" & i.ToString.Trim)
            fromrange = HDR.Item("txtHoleSizeFrom" & i.ToString.Trim)
            torange = HDR.Item("txtHoleSizeTo" & i.ToString.Trim)
            ' A row whose size is blank or not numeric is skipped, but the loop keeps going. With
            ' rows 1 and 3 filled and row 2 empty, two lines are printed, and only the first
            ' carries the label.
            If IsNumeric(holediam) Then
                If HasValue = True Then
                    summ.Append("HOLE SIZE               ")
                Else
                    summ.Append("                        ")
                End If
                HasValue = False
                ' For example, in metric with size 222, from 0 and to 600, this line reads "From:
                ' 0m to 600m MD 222mm".
                range1 = "From: " & fromrange & unit & " to " & torange & unit & " MD " & holediam & uhole
                summ.AppendLine(range1)
            End If
        Next
        If HasValue = False Then summ.AppendLine(SpaceString)
        summ.AppendLine("COLLARS                 ")
        s(14) = "COLLARS"
        summ.AppendLine(SpaceString)

        HasValue = True
        For i = 1 To 8
            casingdiam = HDR.Item("txtCasingSize" & i.ToString.Trim)
            fromrange = HDR.Item("txtCasingFrom" & i.ToString.Trim)
            torange = HDR.Item("txtCasingTo" & i.ToString.Trim)
            ' Casing rows follow the same rule as hole sizes: a numeric diameter is required, and
            ' blank slots in between are skipped.
            If IsNumeric(casingdiam) Then
                If HasValue = True Then
                    summ.Append("CASING                  ")
                Else
                    summ.Append("                        ")
                End If
                HasValue = False
                range1 = "From: " & fromrange & unit & " to " & torange & unit & " MD " & casingdiam & uhole
                summ.AppendLine(range1)
            End If
        Next
        If HasValue = False Then summ.AppendLine(SpaceString)

        summ.Append("MUD COMPANY             ")
        s(16) = "MUD COMPANY"
        summ.AppendLine(HDR.Item("txtMudCompany"))
        summ.AppendLine(SpaceString)

        HasValue = True
        For i = 1 To 3
            mudtype = HDR.Item("txtMudType" & i.ToString.Trim)
            ' The unit is added before the check below, so a row with a type but a blank depth
            ' still prints "From m to m" in metric.
            mudfrom = HDR.Item("txtMudFrom" & i.ToString.Trim) & unit
            mudto = HDR.Item("txtMudTo" & i.ToString.Trim) & unit
            ' A mud row is included whenever its type is not blank, whatever its depths hold.
            If mudtype.Trim <> "" Then
                If HasValue = True Then
                    summ.Append("MUD TYPE                ")
                Else
                    summ.Append("                        ")
                End If
                HasValue = False
                summ.AppendLine(mudtype & " From " & mudfrom & " to " & mudto)
            End If
        Next
        s(17) = "MUD TYPE"
        If HasValue = False Then summ.AppendLine(SpaceString)

        summ.AppendLine("CORE COMPANY            ")
        summ.AppendLine(SpaceString)

        s(18) = "CORE COMPANY"
        HasValue = True
        For i = 1 To 20

            cortype = HDR.Item("txtCoreType" & i.ToString.Trim)
            formation = HDR.Item("txtCoreFormation" & i.ToString.Trim)
            corefrom = HDR.Item("txtCoreFrom" & i.ToString.Trim)
            coreto = HDR.Item("txtCoreTo" & i.ToString.Trim)
            corecut = HDR.Item("txtCoreCut" & i.ToString.Trim)
            corerec = HDR.Item("txtCoreRecovered" & i.ToString.Trim)
            corecom = HDR.Item("txtCoreComments" & i.ToString.Trim)

            ' Unlike the other sections, core rows stop at the first blank formation. If core 2
            ' has no formation, cores 3 to 20 are not printed even if they hold data.
            If formation.Trim = "" Then Exit For
            If HasValue = True Then
                summ.Append("CORE RECORD             ")
                s(19) = "CORE RECORD"
                HasValue = False
            Else
                summ.Append("                        ")
            End If
            ' Each core takes three lines. The type goes after the label or indent, then the
            ' numbered formation interval, then cut and recovered lengths, all aligned at column
            ' 24.
            summ.AppendLine("Core type: " & cortype)
            summ.AppendLine("                        " & i.ToString.Trim & ") " & formation & "  From  " & corefrom & " " & unit & "  to " & coreto & " " & unit)
            summ.AppendLine("                        Cut " & corecut & " " & unit & "  Recovered " & corerec & " " & unit)
        Next
        If HasValue = False Then summ.AppendLine(SpaceString)

        HasValue = True

        For i = 1 To 10
            dstfrom = HDR.Item("txtDSTFrom" & i.ToString.Trim)
            dstto = HDR.Item("txtDSTTo" & i.ToString.Trim)
            dstcom = HDR.Item("txtDSTCompany" & i.ToString.Trim)
            dsttype = HDR.Item("txtDSTType" & i.ToString.Trim)
            dstform = HDR.Item("txtDSTFormation" & i.ToString.Trim)
            dstflow = HDR.Item("txtDSTFlow" & i.ToString.Trim)
            dstrec = HDR.Item("txtDSTRecovery" & i.ToString.Trim)
            ' The first DST with a numeric start depth prints the company line, a spacer and the
            ' DST RECORD label once. Every printed test then gets three indented lines: type with
            ' formation and interval, flow, and recovery.
            If IsNumeric(dstfrom.Trim) Then
                If HasValue = True Then
                    HasValue = False
                    summ.AppendLine("DST COMPANY             " & HDR.Item("txtDSTCompany"))
                    s(20) = "DST COMPANY"
                    summ.AppendLine(SpaceString)
                    summ.AppendLine("DST RECORD              ")
                    s(21) = "DST RECORD"
                End If
                summ.Append("                        Type: " & dsttype)
                summ.AppendLine("  Formation: " & dstform & "  From: " & dstfrom & " " & unit & "  to: " & dstto & " " & unit)
                summ.AppendLine("                        Flow: " & dstflow)
                summ.AppendLine("                        Recovery:  " & dstrec)
            End If
        Next
        If HasValue = False Then summ.AppendLine(SpaceString)

        HasValue = True
        For i = 1 To 20
            runcom = HDR.Item("txtRunCompany" & i.ToString.Trim)
            runfrom = HDR.Item("txtRunFrom" & i.ToString.Trim)
            runto = HDR.Item("txtRunTo" & i.ToString.Trim)
            rungs = HDR.Item("txtRunLogSuite" & i.ToString.Trim)
            runnum = HDR.Item("txtRunComment" & i.ToString.Trim)
            ' A run is included only when its log suite is filled in. The run number shown is the
            ' slot index, so a blank slot 2 followed by a filled slot 3 prints "Run 3".
            If rungs.Trim <> "" Then
                If HasValue = True Then
                    HasValue = False
                    summ.Append("WIRELINE RECORD         ")
                    s(22) = "WIRELINE RECORD"
                Else
                    summ.Append("                        ")
                End If
                summ.AppendLine("Company: " & runcom & "  Run " & i.ToString.Trim)
                summ.AppendLine("                        Interval:  From " & runfrom & " " & unit & " to " & runto & " " & unit)
                summ.AppendLine("                        Log Suite: " & rungs)
            End If
        Next
        If HasValue = False Then summ.AppendLine(SpaceString)

        summ.AppendLine("DRILLING SUPERVISION    ")
        s(23) = "DRILLING SUPERVISION"
        summ.AppendLine(SpaceString)
        HasValue = True
        ' The DRILLING SUPERVISION label above is printed with no value. The listed people appear
        ' under the GEOLOGICAL SUPERVISION label, which is written before the first non-blank
        ' name, each followed by an interval that already carries the unit suffix.
        For i = 1 To 4
            personnel = HDR.Item("txtPersonnel" & i.ToString.Trim)
            supfrom = HDR.Item("txtPersonnelFrom" & i.ToString.Trim) & unit
            supto = HDR.Item("txtPersonnelTo" & i.ToString.Trim) & unit
            If personnel.Trim <> "" Then
                If HasValue = True Then
                    HasValue = False
                    summ.Append("GEOLOGICAL SUPERVISION  ")
                    s(24) = "GEOLOGICAL SUPERVISION"
                Else
                    summ.Append("                        ")
                End If
                summ.Append(personnel & "  ")
                summ.AppendLine(supfrom & " to " & supto)
            End If
        Next
        If HasValue = False Then summ.AppendLine(SpaceString)
        ' The total depth comes from the hdrWellEnd header value with the unit added, and it
        ' closes the text.
        summ.AppendLine("TOTAL DEPTH             " & HDR.Item("hdrWellEnd") & unit)
        s(25) = "TOTAL DEPTH"
        s(26) = "SYNOPSIS"
        ' Setting Text replaces any content and formatting. The whole text is then set to the
        ' regular monospaced font, so the later bold pass changes only the heading selections.
        rtb.Text = summ.ToString
        rtb.SelectAll()
        rtb.Font = New System.Drawing.Font(default_font, default_size, System.Drawing.FontStyle.Regular)
        rtb.DeselectAll()
        ' The loop walks slots 0 to 26 in index order. Unused slots such as 13 and 15 fail the
        ' Nothing check and are passed over.
        For i = 0 To 26
            If Not s(i) Is Nothing Then
                If s(i) <> "" Then
                    ' The first match from the start of the text is selected, so each heading's
                    ' first appearance is bolded. "SYNOPSIS" therefore hits the title line, and
                    ' the PROVINCE entry also bolds its trailing padding. Mono's Find returns the
                    ' match without selecting it, so it is selected here. A heading that is not in
                    ' the text (MUD TYPE with no mud rows) selects nothing, as Find does.
                    Dim Found As Integer = rtb.Find(s(i))
                    If Found >= 0 Then rtb.Select(Found, s(i).Length)
                    ' Each heading gets a bold font of the same family and size, so only its
                    ' weight differs from the surrounding text.
                    Using boldFont As New System.Drawing.Font(default_font, default_size, System.Drawing.FontStyle.Bold)
                        rtb.SelectionFont = boldFont
                    End Using
                    rtb.DeselectAll()
                End If
            End If
        Next
        ' When DestDir was blank, both saves target one path, and the second overwrites the first
        ' with the same content.
        rtb.SaveFile(SynFile2, Windows.Forms.RichTextBoxStreamType.RichText)
        rtb.SaveFile(SynFile, Windows.Forms.RichTextBoxStreamType.RichText)
        ' The font set on the control is taken before the control is disposed, and is then
        ' disposed separately.
        Dim usedFont As System.Drawing.Font = rtb.Font
        rtb.Dispose()
        usedFont.Dispose()


    End Sub
End Module
