' Builds a list of purchased tracks by scanning the device's /Purchases folder and reading each
' .plist there into a dictionary. Each track takes its artwork path, media path and persistent ID
' from the download-info dict, its metadata from top-level keys, and its byte size from the
' asset-info dict. Only tracks whose media file is present on the device are returned. Option
' Compare Text makes the = comparisons below, such as the extension check and key matching,
' case-insensitive. An exception while handling one plist is logged as a warning, and the scan
' moves on to the next file.
Option Compare Text
Imports MPCrashReporter.LogViewer
Imports System
Imports System.Collections.Generic
Imports System.IO

''' <summary>
''' Parses the data in the /Purchases folder of the iPod to get the relevant information for attaching art
''' to the media files located in the general iTunes Music folder.  We don't import the media into iTunes from
''' this directory, only the art.
''' </summary>
Public Class P2PPurchasesFolderParser
    ''' <summary>
    ''' A convenience function to get the value associated with the specified key from within a dict.
    ''' </summary>
    Private Shared Function valueForKeyInDict(ByVal key As String, ByRef dict As dict) As String
        ' A value of -1 means no key matched, so the function falls through to the empty-string
        ' result.
        Dim keyIndex As Integer = -1

        For i As Integer = 0 To dict.key.Length() - 1 Step 1


            ' The match ignores case because of Option Compare Text, and the first matching key
            ' wins; Items is assumed to line up with key index for index.
            If key = dict.key(i) Then
                keyIndex = i
                Exit For
            End If
        Next

        If keyIndex >= 0 Then
            Return dict.Items(keyIndex)
        Else
            ' A missing key gives an empty string rather than Nothing, which is why callers test
            ' the length.
            Return ""
        End If
    End Function

    ''' <summary>
    ''' The caller's target is overwritten only when the key exists, so absent plist keys leave the
    ''' track's existing value untouched.
    ''' </summary>
    Private Sub safelyAddValueToKey(ByVal key As String, ByRef target As Object, ByRef dictObj As Dictionary(Of String, Object))
        If dictObj.ContainsKey(key) Then
            Dim val As Object = dictObj(key)
            Try
                target = val
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub safelyAddValue(ByRef val As Object, ByRef target As Object)
        Try
            target = val
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Gets an array of P2P track objects, each of which represents an entry in the Purchases folder.
    ''' </summary>
    Public Function getPurchases(ByRef iDevice As PodObject) As List(Of PodMusicTrack)
        ' Returning an empty list when there is no phone connection lets callers iterate without a
        ' null check.
        Dim toReturn As New List(Of PodMusicTrack)

        If iDevice.iphoneObject Is Nothing Then
            Return toReturn
        End If

        If iDevice.iphoneObject.Exists("/Purchases") Then
            ' Entry names come back without the folder path, which is why "/Purchases/" is
            ' prepended when each one is read.
            Dim purchases() As String = iDevice.iphoneObject.GetContents("/Purchases", "com.apple.afc")
            For Each p As String In purchases
                Try
                    If Path.GetExtension(p) = ".plist" Then
                        Dim newDict As Dictionary(Of String, Object) = iPhoneImporter.readPlaylistToDictionary("/Purchases/" & p, iDevice)

                        Dim pTrack As New PodMusicTrack(iDevice, P2PDATABASETYPE.P2PDATABASETYPE_PurchasesFolder)
                        pTrack.inPurchasesFolder = True
                        If newDict.ContainsKey("com.apple.iTunesStore.downloadInfo") Then
                            Dim purchaseInfo As Object = newDict("com.apple.iTunesStore.downloadInfo")
                            Dim strVal As String

                            ' Artwork and media file names are stored relative to /Purchases, so
                            ' they are turned into device paths.
                            strVal = valueForKeyInDict("artworkAssetFilename", purchaseInfo)

                            If (strVal IsNot Nothing AndAlso strVal.Length > 0) Then
                                pTrack.artworkFilePath = "/Purchases/" & strVal
                            End If

                            strVal = valueForKeyInDict("mediaAssetFilename", purchaseInfo)
                            If (strVal IsNot Nothing AndAlso strVal.Length > 0) Then
                                pTrack.FileSource = "/Purchases/" & strVal
                            End If

                            ' The ID is parsed as unsigned and then reinterpreted bit for bit as
                            ' signed, so 18446744073709551615 becomes -1. A missing ID yields an
                            ' empty string, so Parse throws and the catch below skips the entry.
                            pTrack.TrackIDNum = System.BitConverter.ToInt64(System.BitConverter.GetBytes(UInt64.Parse(valueForKeyInDict("trackPersistentID", purchaseInfo))), 0)
                        End If

                        'check that the file exists (sometimes we get leftovers from iTunes - this is one way to differentiate those file from legitimate
                        'purchases.
                        If Not iDevice.iphoneObject.Exists(pTrack.FileSource) Then
                            ' Entries whose media file is missing from the device are dropped
                            ' before any metadata is copied.
                            Continue For
                        End If


                        ' Each plist key maps to one track member, and the raw plist object is
                        ' assigned as it stands.
                        safelyAddValueToKey("artistId", pTrack.artist_pid, newDict)
                        safelyAddValueToKey("artistName", pTrack.Artist, newDict)
                        safelyAddValueToKey("bitRate", pTrack.bitrate, newDict)
                        safelyAddValueToKey("composerId", pTrack.composer_pid, newDict)
                        safelyAddValueToKey("composerName", pTrack.Composer, newDict)
                        safelyAddValueToKey("discCount", pTrack.disc_count, newDict)
                        safelyAddValueToKey("discNumber", pTrack.disc_number, newDict)
                        safelyAddValueToKey("duration", pTrack.timeInMillis, newDict)
                        safelyAddValueToKey("fileExtension", pTrack.fileExtension, newDict)
                        safelyAddValueToKey("genre", pTrack.Genre, newDict)
                        safelyAddValueToKey("genreId", pTrack.genre_id, newDict)
                        safelyAddValueToKey("itemName", pTrack.Name, newDict)
                        safelyAddValueToKey("kind", pTrack.FileType, newDict)
                        safelyAddValueToKey("sampleRate", pTrack.sampleRate, newDict)
                        safelyAddValueToKey("trackCount", pTrack.TotalTracksInAlbum, newDict)
                        safelyAddValueToKey("trackNumber", pTrack.TrackNumberInAlbum, newDict)
                        safelyAddValueToKey("playlistId", pTrack.album_pid, newDict)
                        safelyAddValueToKey("playlistName", pTrack.Album, newDict)
                        safelyAddValueToKey("year", pTrack.Year, newDict)

                        Dim assetInfo As dict
                        If newDict.ContainsKey("asset-info") Then
                            assetInfo = newDict("asset-info")
                            ' The file size lives in the nested asset-info dict; a missing key
                            ' passes an empty string.
                            safelyAddValue(valueForKeyInDict("file-size", assetInfo), pTrack.byteSize)
                        End If

                        toReturn.Add(pTrack)

                    End If
                Catch ex As Exception
                    ' Logging and continuing means one malformed plist doesn't abort the whole
                    ' scan.
                    LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Warning, ex.ToString)
                    Continue For
                End Try
            Next
        End If

        ' Tracks come back in the order the folder listing returned them.
        Return toReturn
    End Function
End Class
