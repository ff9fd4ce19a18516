''' <summary>
''' Holds an album's title and artist as two plain public string fields.
''' </summary>
Public Class PodAlbum
    Public Title As String
    Public Artist As String
End Class
