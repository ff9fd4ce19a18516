''' <summary>
''' Picks a device's master playlist, and falls back to its first playlist when none is flagged.
''' </summary>
Public Class ShowPlaylists

    Public Shared Function getMasterList(ByRef thisDevice As PodObject) As PodPlaylist
        For Each tempPlaylist As PodPlaylist In thisDevice.playlists
            If tempPlaylist.isMasterList Then
                Return tempPlaylist
            End If
        Next

        'make something up
        Return thisDevice.playlists(0)

    End Function
End Class
