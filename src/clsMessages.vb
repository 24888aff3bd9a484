''' <summary>
''' Passes a track collection to every Update handler when UpdateTracks runs.
''' </summary>
Public Class clsMessages 'Observed Object
    Public Event Update(ByVal Tracks As clsTrackObject)
    Public Sub UpdateTracks(ByVal Tracks As clsTrackObject)
        RaiseEvent Update(Tracks)
    End Sub
End Class
