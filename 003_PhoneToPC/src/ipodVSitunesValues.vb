''' <summary>
''' Counts and sizes of music and video items, split by whether iTunes already has them; all start
''' at zero.
''' </summary>
Public Class ipodVSitunesValues

    Public musicAlreadyInItunes As Integer = 0
    Public musicAlreadyInItunesSize As Integer = 0
    Public videoAlreadyInItunes As Integer = 0
    Public videoAlreadyInItunesSize As Integer = 0
    Public musicNotInItunes As Integer = 0
    Public musicNotInItunesSize As Integer = 0
    Public videoNotInItunes As Integer = 0
    Public videoNotInItunesSize As Integer = 0

End Class
