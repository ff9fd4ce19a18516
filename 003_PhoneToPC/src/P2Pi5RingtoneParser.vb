Option Compare Text
''' <summary>
''' Builds a track for each ringtone listed in the device's Ringtones.plist whose file is on the
''' device.
''' </summary>
Public Class P2Pi5RingtoneParser
    Private Const RINGTONES_PLIST_PATH As String = "/iTunes_Control/iTunes/Ringtones.plist"

    ''' <summary>
    ''' Keys and Items are parallel arrays. This returns the item at the first matching key,
    ''' compared case-insensitively under Option Compare Text, or "" when none matches.
    ''' </summary>
    Private Shared Function valueForKeyInDict(ByVal key As String, ByRef dict As dict) As String
        Dim indexInkey As Integer = -1
        For i As Integer = 0 To (dict.key.Length - 1)
            If (key = dict.key(i)) Then
                indexInkey = i
                Exit For
            End If
        Next
        If (indexInkey >= 0) Then
            Return dict.Items(indexInkey)
        Else
            Return ""
        End If
    End Function

    Public Shared Function getRingtones(ByRef iDevice As PodObject) As List(Of PodMusicTrack)
        Dim ringtoneList As New List(Of PodMusicTrack)
        Try
            If (iDevice.iphoneObject.Exists(RINGTONES_PLIST_PATH)) Then
                Dim iPhoneRingtones As Dictionary(Of String, Object) = iPhoneImporter.readPlaylistToDictionary(RINGTONES_PLIST_PATH, iDevice)
                ' Only the first top-level entry is read, because the Exit For at the end of the
                ' body stops after it.
                For Each entry As KeyValuePair(Of String, Object) In iPhoneRingtones 'go through the keys.. first key is the iPhone Ringtone Dict key
                    Dim thisDictionary As dict = DirectCast(entry.Value, dict)
                    If (Not thisDictionary.key Is Nothing) Then
                        'kewl, we got ourselves a real dictionary
                        For i As Integer = 0 To (thisDictionary.key.Length - 1)
                            Dim rTone As New PodMusicTrack(iDevice, P2PDATABASETYPE.P2PDATABASETYPE_RingtonesFolder)
                            Dim fileNameOnDevice As String = thisDictionary.key(i)
                            ' Each key is a file name in the Ringtones folder; listed files that
                            ' are not on the device are skipped.
                            rTone.FileSource = "/iTunes_Control/Ringtones/" & fileNameOnDevice
                            If (Not iDevice.iphoneObject.Exists(rTone.FileSource)) Then
                                Continue For
                            End If
                            'OK, we've got a file that exists.. now fill in the details from the xml:
                            Try
                                Dim itItem As dict = DirectCast(thisDictionary.Items(i), dict) 'the item for the key
                                rTone.Artist = valueForKeyInDict("Artist", itItem)
                                rTone.Album = valueForKeyInDict("Album", itItem)
                                rTone.FileType = valueForKeyInDict("Media Kind", itItem)
                                ' The PID is parsed unsigned and its bits reused as signed, so
                                ' 18446744073709551615 becomes -1.
                                rTone.TrackIDNum = BitConverter.ToInt64(BitConverter.GetBytes(UInt64.Parse(valueForKeyInDict("PID", itItem))), 0)
                                ' Any non-empty value counts as set.
                                rTone.isProtected = (Not (valueForKeyInDict("Protected Content", itItem) = ""))
                                rTone.isPurchased = (Not (valueForKeyInDict("Purchased", itItem) = ""))
                                rTone.timeInMillis = CLng(valueForKeyInDict("Total Time", itItem))
                                rTone.Name = valueForKeyInDict("Name", itItem)
                                rTone.Genre = valueForKeyInDict("Genre", itItem)
                                rTone.fileNameOnDevice = fileNameOnDevice
                                ringtoneList.Add(rTone)
                            Catch ex As Exception
                                ' An entry whose values do not parse, such as a missing PID or Total Time, is
                                ' skipped; the others are still read.
                            End Try
                        Next
                    End If
                    Exit For
                Next
            End If
        Catch e As Exception
            'do nothing..
        End Try
        ' Errors reading the plist or the device are swallowed, so the list may hold only the
        ' ringtones read before them.
        Return ringtoneList
    End Function
End Class
