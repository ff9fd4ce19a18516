Option Compare Text
Imports System.Collections.Generic
Imports System.Text
Imports System.IO

''' <summary>
''' Provides support for reading the information from the IPod Database. Once the information is gathered, an event is fired
''' to ensure that no blocking occurs. Read the provided properties to get information about the device, including play counts.
''' This object should be created for every device type.
''' </summary>
Public Class DBScanner
   ''' <summary>
   ''' The reader is shared by every parse helper and read strictly in sequence, so each helper must
   ''' consume exactly the bytes of its record; one byte too many or too few misaligns every field
   ''' after it.
   ''' </summary>
   Private iTunesDBfile As BinaryReader
   Private iTunesDBstr As String
   Dim temp1, temp2, temp3, temp4 As Byte
   Dim tempInt1 As Integer
   Dim fullString As String
   Dim tempListItem As ListViewItem
   Private tempIntStr, tempTextStr As String
   Dim charArray2(), charArray3() As Char
   Dim dbTempString As String
   Private itemList As ListViewGroup
   Private currentDBLine As String
   Private endOfDBfile As Boolean = False
   Private thisDevice As PodObject
   ''' <summary>
   ''' Occurs when the iTunesDB is finished being processed. Updates are available immediately.
   ''' </summary>
   ''' <remarks></remarks>
   Public Event iTunesDBParseComplete()

   ''' <summary>
   ''' Reads the section of the iTunesDB that is a sequence of bytes and converts it to a unicode string
   ''' </summary>
   ''' <param name="stringLength">Length (in bytes) of the string to read. Should come from the mhod.length field</param>
   ''' <returns></returns>
   ''' <remarks></remarks>
   Private Function readMHODstring(ByVal stringLength As Integer) As String
      ' Checked before any read, so a length running past the end throws without consuming part of
      ' the string.
      If stringLength > remainingBytes() Then Throw New EndOfStreamException()
      Dim currentString As String = ""
      ' Each character is one little-endian UTF-16 code unit, so a length of 10 bytes yields 5
      ' characters.
      For i = 0 To (stringLength / 2) - 1
         currentString &= ChrW(iTunesDBfile.ReadUInt16)
      Next
      Return currentString
   End Function

   Private Function remainingBytes() As Long
      Return iTunesDBfile.BaseStream.Length - iTunesDBfile.BaseStream.Position
   End Function

   Private Sub skipBytes(ByVal count As Long)
      ' A negative count, which a length minus the bytes already read gives when a header is
      ' shorter than expected, throws here as corrupt data.
      If count < 0 OrElse count > remainingBytes() Then Throw New EndOfStreamException()
      iTunesDBfile.ReadBytes(CInt(count))
   End Sub
   ''' <summary>
   ''' Converts a length in milliseconds to a time string
   ''' </summary>
   ''' <param name="millis">length in milliseconds</param>
   ''' <returns>time string</returns>
   ''' <remarks></remarks>
   Private Function millisToTime(ByVal millis As Long) As String
      Dim hours As Integer
      Dim timeString As String = ""
      hours = 0
      ' Mod binds tighter than subtraction, so this removes the fractional part of millis / 60000,
      ' leaving whole minutes.
      Dim minutes As Integer = CInt(millis / 60000 - millis / 60000 Mod 1)
      Dim seconds As Double
      Dim secondsString As String
      ' Hours appear only at 60 minutes or more, and only then are minutes padded to two digits.
      ' 3725000 ms gives "1:02:05", and 185000 ms gives "3:05".
      If minutes > 59 Then
         hours = CInt(minutes / 60 - minutes / 60 Mod 1)
         timeString = CStr(hours) & ":"
         minutes = minutes Mod 60
         If minutes < 10 Then
            timeString = timeString & "0" & minutes.ToString & ":"
         Else
            timeString = timeString & minutes.ToString & ":"
         End If
      End If
      ' Whole seconds within the current minute, with leftover milliseconds dropped, so 59999 ms
      ' gives 59.
      seconds = (millis Mod 60000 - millis Mod 60000 Mod 1000) / 1000
      If seconds < 10 Then
         secondsString = "0" & CStr(seconds)
      Else
         secondsString = CStr(seconds)
      End If
      If hours = 0 Then
         timeString = timeString & CStr(minutes) & ":" & secondsString
      Else
         timeString &= secondsString
      End If
      Return timeString
   End Function
   ''' <summary>
   ''' Finds all the tracks on the iPod
   ''' </summary>
   ''' <param name="totalSongCount"></param>
   ''' <remarks></remarks>
   Private Sub find_lib_mhits(ByVal totalSongCount As UInt32)
      'make array of tracks just like parsing the library file the other way
      If totalSongCount > remainingBytes() Then Throw New EndOfStreamException()
      ' Every track record takes more than one byte, so a count above the remaining byte count
      ' cannot be real. Checking it first keeps a corrupt count from sizing these arrays.
      Dim tempLibrary((totalSongCount) - 1) As PodMusicTrack
      Dim tempTrackIDdbIndex((totalSongCount) - 1) As Integer

      'loop for each music file
      For songNumInc As Long = 0 To totalSongCount - 1

         Dim newTrack As New PodMusicTrack(thisDevice, P2PDATABASETYPE.P2PDATABASETYPE_iTunesDB)

         '0x00 - 0x03
         Dim tempString As New String(iTunesDBfile.ReadChars(4))
         '0x04 - 0x07   len of header (should be  bytes)
         Dim LenOfHeader As UInt32 = iTunesDBfile.ReadUInt32
         '0x08 - 0x0b   len of this entry
         Dim LenOfEntry As UInt32 = iTunesDBfile.ReadUInt32
         '0x0c - 0x0f   num of mhod children
         Dim NumOfmhods As UInt32 = iTunesDBfile.ReadUInt32()
         '0x10 - 0x13   song index number (skips hidden songs)
         newTrack.TrackIDNum = iTunesDBfile.ReadUInt32
         'store the track IDS for better not in this array above
         tempTrackIDdbIndex(songNumInc) = newTrack.TrackIDNum
         '0x14 - 0x17   50 01 or 62 00 00 00 orig. file   (unknown element) - changed to 00 05 00 00 for music videos (iTunes 7.4 or later)
         Dim unknownElement As UInt32 = iTunesDBfile.ReadUInt32
         '0x18 - 0x1b   0x01 if dbid2 exists else 0 - changed after iTunes 7
         Dim dbid2Flag As UInt32 = iTunesDBfile.ReadUInt32
         '0x1c - 0x1e   ? always = 0 (3 bytes)
         iTunesDBfile.ReadBytes(3)
         '0x1f - 0x1f   star rating
         newTrack.Stars = iTunesDBfile.ReadByte
         '0x20 - 0x23   ? always =0
         iTunesDBfile.ReadBytes(4)
         '0x24 - 0x27   file size in bytes (uint 32)
         newTrack.byteSize = iTunesDBfile.ReadUInt32
         '0x28 - 0x2b   track length (millis)
         newTrack.timeInMillis = iTunesDBfile.ReadUInt32
         '0x2c - 0x2f   Track number on album
         newTrack.TrackNumberInAlbum = CInt(iTunesDBfile.ReadUInt32)
         '0x30 - 0x33   Total Track count in album
         newTrack.TotalTracksInAlbum = CInt(iTunesDBfile.ReadUInt32)
         '0x34 - 0x37   year created
         newTrack.Year = iTunesDBfile.ReadUInt32
         '0x38 - 0x3b   bitrate (kbps)
         newTrack.bitrate = CInt(iTunesDBfile.ReadUInt32)
         '? always =0 (20 bytes)
         iTunesDBfile.ReadBytes(20)
         'times played
         newTrack.playCount = iTunesDBfile.ReadUInt32
         'last played date and last modified date
         iTunesDBfile.ReadBytes(20)
         'added date
         Dim startDateTime1 As New DateTime(1904, 1, 1, 0, 0, 0, 0)
         ' Seconds after the base DateTime built above; 86400 gives the day after it.
         newTrack.dateAdded = startDateTime1.AddSeconds(iTunesDBfile.ReadUInt32)
         '0x6c - 0x6f   bookmark time
         iTunesDBfile.ReadBytes(4)
         '0x70 - 0x77   dbid, the ID by which the ArtworkDB refers to this track
         newTrack.dbid = iTunesDBfile.ReadInt64
         '? almost always =0 (but sometimes it is not)
         iTunesDBfile.ReadBytes(56)
         'flags
         Dim trackFlags As UInt32 = iTunesDBfile.ReadByte
         'always 1
         Dim alwaysOne As Byte = iTunesDBfile.ReadByte
         'whatever...? lots of different data changes here...
         iTunesDBfile.ReadBytes(30)
         'media type integer
         newTrack.mediaTypeInt = iTunesDBfile.ReadUInt32
         'seek stated length - 212 bytes to were we know what metadata fiels lay (this solves a problem of lack of info on
         '       what these fields do.
         '       This can be turned off though, but it would be back to the old parsing methods that required esoteric knowledge of the database
         skipBytes(LenOfHeader - 212)
         'now, for each MHOD
         For metadataIterator As Long = 0 To NumOfmhods - 1
            ' The fixed fields read above take 212 bytes (0x00 to 0xd3). That is why only
            ' LenOfHeader - 212 is skipped before this first mhod. A header shorter than that, or
            ' one running past the end, makes skipBytes throw.
            Dim metadataHeader As String = New String(iTunesDBfile.ReadChars(4))
            Dim metadataLenOfHeader As UInt32 = iTunesDBfile.ReadUInt32
            Dim metadataLenOfEntry As UInt32 = iTunesDBfile.ReadUInt32
            Dim metadataType As UInt32 = iTunesDBfile.ReadUInt32
            ' Types 1-6, 8 and 12 share one layout: 16 common bytes, 12 skipped, a 4-byte string
            ' length and 8 more skipped, so the UTF-16 text starts 40 bytes in. Type 0 also passes
            ' this test and is skipped by its string length in Case Else. Every other type is
            ' skipped whole.
            If metadataType < 7 Or metadataType = 8 Or metadataType = 12 Then
               iTunesDBfile.ReadBytes(12)
               Dim mhodStringLen As UInt32 = iTunesDBfile.ReadUInt32
               iTunesDBfile.ReadBytes(8)
               Select Case metadataType
                  'Description text
                  Case 1
                     newTrack.Name = readMHODstring(mhodStringLen)
                     'Location That this file can be found on the file system
                  Case 2
                     ' Colons in the stored path become backslashes, so ":a:b.mp3" becomes
                     ' "\a\b.mp3".
                     newTrack.FileSource = readMHODstring(mhodStringLen).Replace(":", "\")
                     'Album Name
                  Case 3
                     newTrack.Album = readMHODstring(mhodStringLen)
                     'Artist that made this track
                  Case 4
                     newTrack.Artist = readMHODstring(mhodStringLen)
                     'Genre of this track
                  Case 5
                     newTrack.Genre = readMHODstring(mhodStringLen)
                     'Type of file this is
                  Case 6
                     newTrack.FileType = readMHODstring(mhodStringLen)
                     If newTrack.FileType.Contains("Purchased") Then newTrack.isPurchased = True
                  Case 8
                     newTrack.Comment = readMHODstring(mhodStringLen)
                  Case 12
                     newTrack.Composer = readMHODstring(mhodStringLen)
                  Case Else
                     skipBytes(mhodStringLen)
               End Select
            Else
               ' The tag, both lengths and the type (16 bytes) are already read, so only the rest
               ' of the entry is skipped.
               skipBytes(metadataLenOfEntry - 16)
            End If
         Next
         'Mark purchased and drm songs (they can't be played by WMP)
         newTrack.isProtected = newTrack.FileType.Contains("Protected")
         tempLibrary(songNumInc) = newTrack
      Next

      'give ipod object a reference to the tempLibrary array.
      thisDevice.musicLib = tempLibrary
   End Sub

   ''' <summary>
   ''' Finds all the playlists on the iPod.
   ''' </summary>
   ''' <param name="totalPlaylists">the count of playlists provided by the mhsd chunk from which is was called</param>
   ''' <remarks>Contains specific logic to extract the relevant data out of mhod and mhlp sub-chunks of the mhlp chunk.</remarks>
   Private Sub find_playlists(ByVal totalPlaylists As UInt32)
      ' Same plausibility check as for tracks, done before the array is sized.
      If totalPlaylists > remainingBytes() Then Throw New EndOfStreamException()
      Dim tempLibraryPL((totalPlaylists) - 1) As PodPlaylist
      For playlistInc As Long = 0 To totalPlaylists - 1
         tempLibraryPL(playlistInc) = New PodPlaylist(thisDevice)

         '0x00 - 0x03   mhyp
         Dim tempString As New String(iTunesDBfile.ReadChars(4))
         '0x04 - 0x07   header length
         Dim lenOfHeader As UInt32 = iTunesDBfile.ReadUInt32
         '0x08 - 0x0b   total entry size
         Dim lenOfEntry As UInt32 = iTunesDBfile.ReadUInt32
         '0x0c - 0x0f   num of mhod children
         Dim numOfMhods As UInt32 = iTunesDBfile.ReadUInt32()
         '0x10 - 0x13   numer of mhip children
         Dim numOfMhips As UInt32 = iTunesDBfile.ReadUInt32()
         '0x14-0x14    is this the Master Library playlist "ipod library"?
         If iTunesDBfile.ReadByte = 1 Then tempLibraryPL(playlistInc).isMasterList = True
         '0x15 - header length (unknown rest of header goes here).  This advances
         '   the reader to the starting position of the child mhod and mhip objects.
         'skip the rest of the playlist header sections
         skipBytes(lenOfHeader - 21)
         ' Exactly this many mhip records are read below.
         tempLibraryPL(playlistInc).NumberOfTracks = numOfMhips
         'setup array for this amount of tracks
         If numOfMhips > remainingBytes() Then Throw New EndOfStreamException()
         tempLibraryPL(playlistInc).trackIDs = New Long(numOfMhips - 1) {}
         For i = 0 To numOfMhods - 1
            Dim metadataHeader As String = New String(iTunesDBfile.ReadChars(4))
            Dim metadataLenOfHeader As UInt32 = iTunesDBfile.ReadUInt32
            Dim metadataLenOfEntry As UInt32 = iTunesDBfile.ReadUInt32
            Dim metadataType As UInt32 = iTunesDBfile.ReadUInt32
            If metadataType = 1 Then
               'Name of playlist.
               iTunesDBfile.ReadBytes(24)
               ' After the 16 common bytes and 24 skipped ones, the name fills the rest of the
               ' entry, so its byte length is the entry length minus 40.
               tempLibraryPL(playlistInc).Name = readMHODstring(metadataLenOfEntry - 40)
            ElseIf metadataType = 50 Then
               'this is an auto-playlist, which a mhod part does not denote.
               tempLibraryPL(playlistInc).isAutoPlaylist = True
               ' Type 50 only flags the playlist as an auto-playlist; its body is skipped like any
               ' other mhod.
               skipBytes(metadataLenOfEntry - 16)
            Else
               skipBytes(metadataLenOfEntry - 16)
            End If
         Next
         'now we should be pointing at the start of the first mhip object in the playlist
         For playlistTracksInc As Long = 0 To numOfMhips - 1
            Dim metadataHeader As String = iTunesDBfile.ReadUInt32
            Dim metadataLenOfHeader As UInt32 = iTunesDBfile.ReadUInt32
            Dim metadataLenOfEntry As UInt32 = iTunesDBfile.ReadUInt32
            Dim metadataType As UInt32 = iTunesDBfile.ReadUInt32
            ' The 16 common bytes plus these 8 put the track ID at offset 24. With the ID read, 28
            ' bytes are consumed, which the skip after it subtracts.
            iTunesDBfile.ReadBytes(8)
            'this is the mhod that has the library number inside of it that identifies the library number
            '   of the track in this file
            'lets get busy...
            tempLibraryPL(playlistInc).trackIDs(playlistTracksInc) = iTunesDBfile.ReadUInt32 'library the tracks ID
            'lets skip the rest of it
            skipBytes(metadataLenOfEntry - 28)
         Next
         'store the device name from the master list if we are iterating through it
         If tempLibraryPL(playlistInc).isMasterList Then thisDevice.DeviceName = tempLibraryPL(playlistInc).Name
      Next
      'give ipod object a reference to the playlists in the DB
      thisDevice.playlists = tempLibraryPL
   End Sub

   ''' <summary>
   ''' Starts a thread to read the iTunesDB file and extracts all the information from the device. Most information is read from
   ''' the library and is then cross-linked to the playlists and artists in memory. This function is the main entry point.
   ''' </summary>
   ''' <param name="thisIPodObj">Pod object to read database from</param>
   ''' <remarks>Thread in this function executes parseITunesDBThreadStart()</remarks>
   Public Sub parseITunesDB(ByRef thisIPodObj As PodObject)
      ' The worker thread reads the device from this field. A second call before
      ' iTunesDBParseComplete fires would switch the device under the running parse.
      thisDevice = thisIPodObj
      Dim iTunesDBThread As New System.Threading.Thread(AddressOf parseITunesDBThreadStart)
      ' The worker creates Windows Forms objects and may show a message box, so it gets a
      ' single-threaded apartment like a UI thread.
      iTunesDBThread.SetApartmentState(Threading.ApartmentState.STA)
      iTunesDBThread.Name = "parseITunesDBThreadStart"
      ' Returns at once; the device's tracks and playlists are filled in only when
      ' iTunesDBParseComplete is raised.
      iTunesDBThread.Start()
   End Sub

   ''' <summary>
   ''' Function executing as thread to do general parsing of iTunesDB file and calling of PodObject library & playlist property parsing.
   ''' </summary>
   ''' <remarks>Allows the function to be used in an ASync manner</remarks>
   Private Sub parseITunesDBThreadStart()
      Dim dbFileStream As FileStream = Nothing
      Try
         Dim thisGuid As Guid = Guid.NewGuid()
         ' A new GUID is assigned on every parse, so the value changes each time the database is
         ' read.
         thisDevice.ipodGuid = thisGuid.ToString
         Dim iTunesDBstr As String
         If thisDevice.isIPhone = True Then
            iTunesDBstr = iPhoneImporter.loadTempFileFromDevice("/iTunes_Control/iTunes/iTunesDB", thisDevice.iphoneObject, 0, False)
         Else
            iTunesDBstr = IO.Path.Combine(thisDevice.driveInfo.RootDirectory.ToString, "iPod_Control\iTunes\iTunesDB")
         End If

         ' FileMode.Open throws if the database file is missing (on an iPhone the path is then
         ' Nothing); the catch below reports it as a parse error.
         dbFileStream = New FileStream(iTunesDBstr, FileMode.Open)
         ' The tags are four ASCII letters, each one byte in UTF-8, so ReadChars(4) consumes
         ' exactly four bytes; ReadUInt32 reads little-endian.
         iTunesDBfile = New BinaryReader(dbFileStream, System.Text.Encoding.UTF8)

         itemList = New ListViewGroup

         Dim tempString As New String(iTunesDBfile.ReadChars(4))
         Dim dbLenOfHeader As UInt32 = iTunesDBfile.ReadUInt32
         Dim dbFileLength As UInt32 = iTunesDBfile.ReadUInt32
         iTunesDBfile.ReadBytes(8)
         Dim numberOfsections As UInt32 = iTunesDBfile.ReadUInt32
         ' The fixed header fields read above take 24 bytes; the rest of the file header is
         ' skipped.
         skipBytes(dbLenOfHeader - 24)

         'read through each musicLib section.
         For sectionNumber As Long = 0 To numberOfsections - 1
            Dim sectionHeader As String = New String(iTunesDBfile.ReadChars(4))
            Dim sectionLenOfHeader As UInt32 = iTunesDBfile.ReadUInt32
            Dim sectionLenOfEntry As UInt32 = iTunesDBfile.ReadUInt32
            Dim sectionType As UInt32 = iTunesDBfile.ReadUInt32
            ' With the section's 16 common bytes read, skipping the rest of its header lands on
            ' the list header it contains.
            skipBytes(sectionLenOfHeader - 16)
            ' Type 1 holds the tracks and type 2 the playlists. Nothing seeks back to the section
            ' end, so each parser must leave the reader exactly there.
            Select Case sectionType
               Case 1
                  Dim trackListHeader As String = New String(iTunesDBfile.ReadChars(4))
                  Dim trackListLenOfHeader As UInt32 = iTunesDBfile.ReadUInt32
                  Dim sectionTrackCount As UInt32 = iTunesDBfile.ReadUInt32
                  'skip the header
                  skipBytes(trackListLenOfHeader - 12)
                  ' The second field of the list header is used as its length. After the 12 bytes
                  ' already read, the rest is skipped so the track parser starts at the first
                  ' track record.
                  find_lib_mhits(sectionTrackCount)
               Case 2
                  Dim playlistsection As String = New String(iTunesDBfile.ReadChars(4))
                  Dim playlistListLenOfHeader As UInt32 = iTunesDBfile.ReadUInt32
                  Dim sectionPlaylistCount As UInt32 = iTunesDBfile.ReadUInt32
                  'skip the header
                  skipBytes(playlistListLenOfHeader - 12)
                  ' Same layout as the track list header, leading into the first playlist record.
                  find_playlists(sectionPlaylistCount)
               Case Else
                  ' Only this section's header has been consumed, so skipping entry length minus
                  ' header length lands on the next section.
                  skipBytes(sectionLenOfEntry - sectionLenOfHeader)
            End Select
         Next
      Catch ex As Exception
         'change language since we are on another thread
         JaJPLocalizer.EnableSelectedLanguage()
         MsgBox(My.Resources.LocalizedResources.txtDBScannerErrorParsingMessage)
      Finally
         If dbFileStream IsNot Nothing Then dbFileStream.Close()
      End Try


      ' Raised on the worker thread, also after a parse error has been reported. Handlers must
      ' check what was filled in and marshal to the UI thread before touching controls.
      RaiseEvent iTunesDBParseComplete()
   End Sub
End Class
