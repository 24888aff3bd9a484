''' <summary>
''' Validates depth entries on a tab page and tints each offending usrRegexControl with a light red
''' SignalError colour. A first pass resets every such control to white, collects the non-empty ones
''' by Tag and flags single depth fields outside MinDepth to MaxDepth. A second pass pairs each From
''' field with its To counterpart and checks both their bounds and their order.
''' </summary>
Module ModCheckHeaderPage
    Public Sub CheckHeaderPage(ByRef Header As IControlLookUp, ByRef Page As TabPage, ByVal MaxDepth As Double, ByVal MinDepth As Double)
        Dim strData As New Hashtable
        Dim entry As DictionaryEntry
        Dim fltDepth As Double
        Dim e As Drawing.Color = Drawing.Color.FromArgb(255, 128, 128)
        Dim strSearchA, strSearchB As String
        Dim objControl As Control
        Dim objDepth As usrRegexControl
        Dim objDepth2 As usrRegexControl
        Dim fltFrom As Double
        Dim fltTo As Double
        For Each objControl In Page.Controls
            If TypeOf (objControl) Is usrRegexControl Then
                objDepth = CType(objControl, usrRegexControl)
                objDepth.SignalError = Color.White
                If objDepth.Text.Trim = "" Then Continue For
                ' Tags must be unique among non-empty controls, since Hashtable.Add throws on a
                ' repeated key.
                strData.Add(objDepth.Tag, objDepth)
                fltDepth = Val(objDepth.Text)
                ' Only depth-like tags are range checked here; the others are still collected. Val
                ' reads only a leading number, so non-numeric text counts as 0.
                If Not (CheckForDepthRange(objDepth.Tag.ToString)) Then Continue For
                If (fltDepth < MinDepth Or fltDepth > MaxDepth) Then
                    objDepth.SignalError = e
                End If
            End If
        Next
        If strData.Count = 0 Then Exit Sub

        Dim myEnumerator As IDictionaryEnumerator = strData.GetEnumerator()
        While (myEnumerator.MoveNext)
            entry = CType(myEnumerator.Current, DictionaryEntry)
            strSearchA = entry.Key.ToString
            If InStr(strSearchA, "From") > 0 Then
                objDepth = CType(entry.Value, usrRegexControl)
                ' Pairs are matched by name, so a Tag of IntervalFrom looks up IntervalTo.
                strSearchB = entry.Key.ToString.Replace("From", "To")
                If strData.ContainsKey(strSearchB) Then
                    objDepth2 = CType(strData(strSearchB), usrRegexControl)
                    fltFrom = 0
                    fltTo = 0
                    'get numeric values
                    If IsNumeric(objDepth.Text) Then fltFrom = CDbl(objDepth.Text)
                    If IsNumeric(objDepth2.Text) Then fltTo = CDbl(objDepth2.Text)

                    ' In this pass a value of 0 means unset and is not flagged.
                    If fltFrom <> 0 And (fltFrom < 0 Or fltFrom < MinDepth Or fltFrom > MaxDepth) Then
                        objDepth.SignalError = e

                    End If
                    If fltTo <> 0 And (fltTo < 0 Or fltTo < MinDepth Or fltTo > MaxDepth) Then
                        objDepth2.SignalError = e

                    End If

                    'check Range
                    If fltFrom > fltTo And fltFrom > 0 And fltTo > 0 Then
                        ' A reversed interval, such as From 1200 and To 1100, marks both fields. A
                        ' pair where either side is 0 is skipped.
                        objDepth.SignalError = e
                        objDepth2.SignalError = e
                    End If
                End If
            End If

        End While
        strData.Clear()

    End Sub
    ''' <summary>
    ''' This is a substring test, so any tag containing one of these fragments anywhere counts as a
    ''' depth field.
    ''' </summary>
    Private Function CheckForDepthRange(ByVal arg As String) As Boolean
        If InStr(arg, "From") > 0 Then Return True
        If InStr(arg, "To") > 0 Then Return True
        If InStr(arg, "MD") > 0 Then Return True
        If InStr(arg, "TVD") > 0 Then Return True
        Return False
    End Function
End Module
