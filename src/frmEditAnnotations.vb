' A form for editing depth-interval annotations on numeric data curves. Setting Tracks fills the
' curve combo. Choosing a curve binds m_Annotations to that curve's own annotation collection,
' creating one if the curve has none, and then refills the list. Add checks the boxes and builds a
' new item from them. Update removes the loaded item and then runs the same Add path. Exit passes
' the tracks to m_Messages.UpdateTracks, and an Update event from m_Messages reloads the curves.
Option Explicit On

Public Class frmEditAnnotations

    Private m_Annotations As clsAnnotationObject
    Private SelectedAnnotation As clsAnnotationItem
    Private m_AllTracks As clsTrackObject
    Private WithEvents m_Messages As clsMessages
    ''' <summary>
    ''' Set by Exit so that the next Update event this form handles is skipped; the handler clears
    ''' it on that skip.
    ''' </summary>
    Private m_DoNotUpdate As Boolean

    Public WriteOnly Property Messages() As clsMessages
        Set(ByVal Value As clsMessages)
            m_Messages = Value
        End Set
    End Property

    Public WriteOnly Property Tracks() As clsTrackObject
        Set(ByVal Value As clsTrackObject)
            m_AllTracks = Value
            InitCurves()
        End Set
    End Property

    Private Sub InitCurves()
        Dim AllCurves() As clsDataCurve = m_AllTracks.AllDataCurves()
        Dim aCurve As clsDataCurve

        cmbCurveToAnnotate.Items.Clear()
        cmbCurveToAnnotate.DisplayMember = "DataName"
        For Each aCurve In AllCurves
            If Not aCurve Is Nothing Then
                ' Nothing entries in the array are skipped, and only numeric curves are offered
                ' for annotation.
                If aCurve.IsDataNumeric Then cmbCurveToAnnotate.Items.Add(aCurve)
            End If
        Next
        ' With no curves, m_Annotations is never bound, so the buttons that would use it are
        ' turned off.
        If cmbCurveToAnnotate.Items.Count = 0 Then
            btnAddAnnotation.Enabled = False
            btnDeleteAnnotation.Enabled = False
            btnUpdateAnnotation.Enabled = False
        Else
            ' Items.Clear leaves the index at -1, so this change raises
            ' cmbCurveToAnnotate_SelectedIndexChanged, which binds m_Annotations and turns the
            ' buttons back on.
            cmbCurveToAnnotate.SelectedIndex = 0
        End If
    End Sub

    Private Sub btnColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColor.Click
        Dim rRes As DialogResult = dlgAnnotationFillColor.ShowDialog()

        If rRes <> Windows.Forms.DialogResult.OK Then Exit Sub
        btnColor.BackColor = dlgAnnotationFillColor.Color
    End Sub

    Private Sub InitGui(ByVal AllAnnotations As clsAnnotationObject)
        Dim rCont As DictionaryEntry
        lstAllAnnotations.Items.Clear()
        lstAllAnnotations.DisplayMember = "ToString"
        ' The list is built from m_Annotations, not from the parameter; each dictionary value is
        ' cast to clsAnnotationItem.
        For Each rCont In m_Annotations.AllItems
            lstAllAnnotations.Items.Add(CType(rCont.Value, clsAnnotationItem))
        Next
    End Sub

    Private Sub btnAddAnnotation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddAnnotation.Click
        AddAnnotation()
    End Sub

    Private Sub RemoveAnnotation()
        If lstAllAnnotations.SelectedIndex < 0 Then Exit Sub
        Dim rAnnotationItem As clsAnnotationItem = CType(lstAllAnnotations.SelectedItem, clsAnnotationItem)
        m_Annotations.Remove(rAnnotationItem)
        ' Clearing the selection keeps Update from removing an item that is no longer in the
        ' collection.
        If rAnnotationItem Is SelectedAnnotation Then SelectedAnnotation = Nothing
        InitGui(m_Annotations)
    End Sub

    Private Sub AddAnnotation()
        Dim rStartDepth As Double
        Dim rEndDepth As Double
        Dim rValueHigh As Double
        Dim rValueLow As Double
        Dim rAnnotationType As Integer
        Dim rFillColor As Color
        Dim rHelp As Double
        Dim rAnnotationItem As clsAnnotationItem

        If Not ValidInput() Then Exit Sub

        rStartDepth = CDbl(txtStartDepth.Text)
        rEndDepth = CDbl(txtEndDepth.Text)
        ' The interval is stored with start no deeper than end; entering 1200 and 1150 gives start
        ' 1150 and end 1200.
        If rEndDepth < rStartDepth Then
            rHelp = rStartDepth
            rStartDepth = rEndDepth
            rEndDepth = rHelp
        End If
        rAnnotationType = cmbAnnotationType.SelectedIndex
        ' Type 0 keeps only the low value and type 1 only the high value; the other value is
        ' stored as 0. Type 2 keeps both. ValidInput has already rejected any other index.
        Select Case rAnnotationType
            Case 0
                rValueLow = CDbl(txtLowValue.Text)
                rValueHigh = 0
            Case 1
                rValueHigh = CDbl(txtHighValue.Text)
                rValueLow = 0
            Case 2
                rValueLow = CDbl(txtLowValue.Text)
                rValueHigh = CDbl(txtHighValue.Text)
        End Select
        rFillColor = btnColor.BackColor
        rAnnotationItem = New clsAnnotationItem
        With rAnnotationItem
            .StartDepth = rStartDepth
            .EndDepth = rEndDepth
            .ValueHigh = rValueHigh
            .ValueLow = rValueLow
            .AnnotationType = rAnnotationType
            .FillColor = rFillColor
        End With

        Try
            ' On the Update path the old item has already been removed when this runs. If Add
            ' throws, the exception goes to ErrorEvent and SelectedAnnotation stays Nothing.
            m_Annotations.Add(rAnnotationItem)
            InitGui(m_Annotations)
            ' The boxes now hold this item's values, so Update replaces it.
            SelectedAnnotation = rAnnotationItem
        Catch ex As Exception
            ErrorEvent(ex)
        End Try
    End Sub

    Private Sub btnDeleteAnnotation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteAnnotation.Click
        RemoveAnnotation()
    End Sub

    Private Sub lstAllAnnotations_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstAllAnnotations.MouseUp
        If lstAllAnnotations.SelectedIndex < 0 Then Exit Sub
        ' The boxes are loaded only when the mouse is released over the list, not on every
        ' selection change.
        SelectedAnnotation = CType(lstAllAnnotations.SelectedItem, clsAnnotationItem)
        UpdateBoxes()
    End Sub

    Private Function FormatBox(ByVal arg As Double) As String
        ' Rounds to one decimal place, so 1234.56 shows as "1234.6" and 0 shows as "0.0".
        Return Format(arg, "####0.0")
    End Function

    Private Sub UpdateBoxes()
        With SelectedAnnotation
            txtStartDepth.Text = FormatBox(.StartDepth)
            txtEndDepth.Text = FormatBox(.EndDepth)
            txtHighValue.Text = FormatBox(.ValueHigh)
            txtLowValue.Text = FormatBox(.ValueLow)
            btnColor.BackColor = .FillColor
            ' Setting the type raises cmbAnnotationType_SelectedIndexChanged after the boxes are
            ' filled. That handler puts "0" in the unused value box, which matches the 0 that
            ' AddAnnotation stores for that type.
            cmbAnnotationType.SelectedIndex = .AnnotationType
        End With
    End Sub

    Private Sub btnUpdateAnnotation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateAnnotation.Click
        If SelectedAnnotation Is Nothing Then Exit Sub
        ' Input is checked before Remove, so bad input leaves the collection unchanged.
        If Not ValidInput() Then Exit Sub
        ' Removes the annotation whose values were loaded into the boxes.
        m_Annotations.Remove(SelectedAnnotation)
        SelectedAnnotation = Nothing
        ' AddAnnotation reads the same boxes again and passes the same checks.
        AddAnnotation()
    End Sub

    ''' <summary>
    ''' Each box needed by the chosen type is checked, and a message is shown at the first one that
    ''' fails. Only type indexes 0 to 2 can pass.
    ''' </summary>
    Private Function ValidInput() As Boolean
        If Not IsNumeric(txtStartDepth.Text) Then
            MsgBox("Needs a numeric start depth")
            Return False
        End If

        If Not IsNumeric(txtEndDepth.Text) Then
            MsgBox("Needs a numeric end depth")
            Return False
        End If

        If cmbAnnotationType.SelectedIndex < 0 Then
            MsgBox("Please select an annotation type")
            Return False
        End If
        Select Case cmbAnnotationType.SelectedIndex
            Case 0
                If Not IsNumeric(txtLowValue.Text) Then
                    MsgBox("Low value needs numeric value")
                    Return False
                End If
            Case 1
                If Not IsNumeric(txtHighValue.Text) Then
                    MsgBox("High value needs numeric value")
                    Return False
                End If
            Case 2
                If Not IsNumeric(txtLowValue.Text) Then
                    MsgBox("Low value needs numeric value")
                    Return False
                End If
                If Not IsNumeric(txtHighValue.Text) Then
                    MsgBox("High value needs numeric value")
                    Return False
                End If
            Case Else
                Return False
        End Select
        Return True
    End Function


    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        ' The flag is set before UpdateTracks so this form skips the next Update event it handles.
        ' Setting m_Messages to Nothing then detaches its WithEvents handler.
        m_DoNotUpdate = True
        m_Messages.UpdateTracks(m_AllTracks)
        m_Messages = Nothing
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' UpdateTracks is not called here. Edits already went into the curves' own annotation
        ' collections through m_Annotations.
        m_Messages = Nothing
        Me.Close()
    End Sub

    Private Sub cmbAnnotationType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAnnotationType.SelectedIndexChanged
        Select Case cmbAnnotationType.SelectedIndex
            Case 0
                txtLowValue.Enabled = True
                txtHighValue.Enabled = False
                ' The disabled box shows 0 to match the value AddAnnotation stores for this type.
                txtHighValue.Text = "0"
            Case 1
                txtHighValue.Enabled = True
                txtLowValue.Enabled = False
                txtLowValue.Text = "0"
            Case 2
                txtLowValue.Enabled = True
                txtHighValue.Enabled = True
        End Select
    End Sub

    Private Sub cmbCurveToAnnotate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCurveToAnnotate.SelectedIndexChanged
        Dim aCurve As clsDataCurve
        Dim AllAnnotations As clsAnnotationObject
        btnAddAnnotation.Enabled = True
        btnDeleteAnnotation.Enabled = True
        btnUpdateAnnotation.Enabled = True

        aCurve = CType(cmbCurveToAnnotate.SelectedItem, clsDataCurve)
        AllAnnotations = aCurve.Annotations
        ' The new collection is attached to the curve itself, so items added through m_Annotations
        ' belong to the curve.
        If AllAnnotations Is Nothing Then aCurve.Annotations = New clsAnnotationObject

        m_Annotations = aCurve.Annotations
        SelectedAnnotation = Nothing
        InitGui(m_Annotations)
    End Sub

    Private Sub m_Messages_Update(ByVal Tracks As clsTrackObject) Handles m_Messages.Update
        ' Events that arrive after the form is disposed are ignored.
        If Me.IsDisposed Then Exit Sub
        If m_DoNotUpdate Then
            m_DoNotUpdate = False
            Exit Sub
        End If
        ' InitCurves rebinds m_Annotations to the first numeric curve. If there are none, it stays
        ' Nothing and the buttons are turned off.
        m_Annotations = Nothing
        m_AllTracks = Tracks
        InitCurves()
    End Sub

End Class
