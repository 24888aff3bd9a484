''' <summary>
''' Lets the user pick one numeric curve as the TVD source and builds TVD values for all curves of
''' the tracks. Assigning AllTracks caches the track set's curves and fills the list. Creating the
''' log releases the text objects, refreshes Form1, pushes the tracks through the shared clsMessages
''' and closes the form. Update events from that updater reload the list unless this form raised
''' them itself.
''' </summary>
Public Class frmCreateTVDLog

    Private m_AllTracks As clsTrackObject
    Private m_AllCurves() As clsDataCurve
    Private m_TVDCurve As clsDataCurve

    Private WithEvents m_Updater As clsMessages

    Private m_DoNotUpdate As Boolean

    Public Property Updater() As clsMessages
        Get
            Return m_Updater
        End Get
        Set(ByVal value As clsMessages)
            m_Updater = value
        End Set
    End Property

    Public Property AllTracks() As clsTrackObject
        Get
            Return m_AllTracks
        End Get
        Set(ByVal value As clsTrackObject)
            m_AllTracks = value

            ' A Nothing value throws here. The form's controls must exist before this setter runs,
            ' because InitGui fills the list.
            m_AllCurves = m_AllTracks.AllDataCurves

            InitGui()
        End Set
    End Property



    Private Sub InitGui()
        Dim TempCurve As clsDataCurve

        lstAllNumericCurves.Items.Clear()
        ' Items are the curve objects themselves. The list shows their DataName property.
        lstAllNumericCurves.DisplayMember = "DataName"
        For Each TempCurve In m_AllCurves
            ' Empty slots and non-numeric curves are left out, so any selected item is a numeric
            ' clsDataCurve.
            If TempCurve IsNot Nothing Then
                If TempCurve.IsDataNumeric Then
                    lstAllNumericCurves.Items.Add(TempCurve)
                End If
            End If
        Next
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Updater = Nothing
        Me.Close()
    End Sub

    Private Sub btnCreateTVDLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateTVDLog.Click


        'the user selects the curve that has the TVD values
        'when this btn is clicked
        'fill in the other tvd curve values
        'by creating a new log using the size of the TVD log
        If lstAllNumericCurves.SelectedItem Is Nothing Then
            Exit Sub
        End If
        m_TVDCurve = DirectCast(lstAllNumericCurves.SelectedItem, clsDataCurve)


        ' Uses the step size of the track that owns the selected curve.
        CreateTVDLog(m_AllCurves, m_TVDCurve, m_TVDCurve.Track.StepSize)


        ClearAllTextInTrack()

        'use form1.updatescreen code to update the data
        Form1.UpdateScreen()


        ' Set before UpdateTracks, so that if this call raises Update back to this form, the
        ' handler skips that one event and resets the flag.
        m_DoNotUpdate = True
        m_Updater.UpdateTracks(m_AllTracks)

        ' Clearing the WithEvents field detaches the Update handler before the form closes. Cancel
        ' does the same.
        m_Updater = Nothing
        Me.Close()

    End Sub

    Private Sub m_Updater_Update(ByVal Tracks As clsTrackObject) Handles m_Updater.Update

        ' Events can still arrive through the shared updater after the form is gone.
        If Me.IsDisposed Then Exit Sub

        If m_DoNotUpdate Then
            m_DoNotUpdate = False
            Exit Sub
        End If
        Console.WriteLine("tvd update")
        m_AllTracks = Tracks
        m_AllCurves = m_AllTracks.AllDataCurves
        InitGui()
    End Sub

    Private Sub ClearAllTextInTrack()
        Dim tempTextObject As clsTextObject
        ' Reads through the AllTracks property, which returns the same m_AllTracks field.
        For Each Temp As clsTrackItem In AllTracks.AllTrackItems
            If Temp IsNot Nothing AndAlso Temp.CanAcceptText Then
                ' CType throws if the "objText" entry holds some other type.
                tempTextObject = CType(Temp.Item("objText"), clsTextObject)
                If tempTextObject IsNot Nothing Then
                    tempTextObject.ReleaseResources()
                End If
            End If
        Next
    End Sub
End Class
