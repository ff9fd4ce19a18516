Option Compare Text
Imports MPCrashReporter

Public Class PhotoDBParser

#Region "Class Properties"
	Dim photoDB_ByteStream As System.IO.BinaryReader
	Dim tempPodImageData As PodImageData
	Dim tempSubData As PodSubImageData
	Dim thisDevice As PodObject
	Public databaseItems As ParsedPhotoDatabase
#End Region

#Region "Private Methods"
	'This procedure sets the image sizes for the current iOS device based on the values read.
	Private Sub setImageSizes(ByRef thisDevice As PodObject)
		If thisDevice.photoDB.imageData Is Nothing Then Exit Sub
		If thisDevice.photoDB.imageData.Length = 0 Then Exit Sub
		'get first image item
		Dim thisImage As PodImageData = thisDevice.photoDB.imageData(0)
		' The format object is created before the Nothing check, so an image list whose first slot
		' is empty still leaves a default format on the device.
		thisDevice.photoDB.imageFormat = New PodDeviceImageFormat
		If thisImage Is Nothing Then Exit Sub
		Dim largestImage As PodSubImageData = thisImage.largestSubDataImg
		Dim smallestImage As PodSubImageData = thisImage.smallestSubDataImg

		With thisDevice.photoDB.imageFormat
			.largeCorrelationID = largestImage.correlationID
			.largepixelFormat = largestImage.pixelFormatForCorrelationID()
			.fullResAvailable = largestImage.isFullResolutionType
			.smallCorrelationID = smallestImage.correlationID
			.smallPixelFormat = smallestImage.pixelFormatForCorrelationID
			.fileNameAvailable = thisImage.containsFileName
			If .fileNameAvailable = True Then .fileNameCorrID = thisImage.correlationIDOfFileName
		End With

	End Sub

	'This procedure reads/parses the MHFD (main photo database file) header and returns
	'the number of child elements contained by this main photo database element
	Private Function readMHFD() As Integer
		'check to see if io file is a zero byte file.  If it is, exit.
		If photoDB_ByteStream.BaseStream.Length = 0 Then
			' An empty file yields zero children. The empty ParsedPhotoDatabase is still assigned
			' to the device.
			Return 0
		End If

		Dim mhfdIbyte As String
		' The 4-character tag is read but not compared. Parsing relies only on the declared
		' lengths and counts.
		mhfdIbyte = New String(photoDB_ByteStream.ReadChars(4))
		' CInt throws OverflowException for a UInt32 value above Integer.MaxValue. That ends the
		' parse through the caller's Catch.
		Dim mhfdHeaderLength As Integer = CInt(photoDB_ByteStream.ReadUInt32)
		Dim unknown As Integer = CInt(photoDB_ByteStream.ReadUInt32)
		Dim unknown2 As Integer = CInt(photoDB_ByteStream.ReadUInt32)
		Dim unknown4 As Integer = CInt(photoDB_ByteStream.ReadUInt32)
		Dim numberChildren As Integer = CInt(photoDB_ByteStream.ReadUInt32)
		Dim unknown5 As Integer = CInt(photoDB_ByteStream.ReadUInt32)
		Dim unknown6 As Integer = CInt(photoDB_ByteStream.ReadUInt32)

		' The eight fields above take 32 bytes. For example, a header length of 132 skips 100
		' bytes.
		skipBytes(mhfdHeaderLength - 32)
		Return checkedCount(numberChildren)
	End Function

	'Ensures that an element count or data length read from the photo database
	'is not negative and does not exceed the data remaining in the file.
	Private Function checkedCount(ByVal count As Integer) As Integer
		' Each element takes at least one byte. A count larger than the bytes left cannot be
		' valid. For example, 10 bytes left and a count of 11 throws.
		Dim remaining As Long = photoDB_ByteStream.BaseStream.Length - photoDB_ByteStream.BaseStream.Position
		If count < 0 OrElse count > remaining Then Throw New System.IO.InvalidDataException("Unexpected value in Photo database.  Element count or length exceeds the remaining data.")
		Return count
	End Function

	'Skips the given number of bytes, reading no further than the end of the file.
	Private Sub skipBytes(ByVal count As Long)
		' A declared header shorter than the fields already read gives a negative count here, and
		' the parse is aborted.
		If count < 0 Then Throw New ArgumentOutOfRangeException("count")
		Dim remaining As Long = photoDB_ByteStream.BaseStream.Length - photoDB_ByteStream.BaseStream.Position
		' Clamping to the bytes left means a header length that runs past the end of the file
		' stops at the end instead of throwing.
		photoDB_ByteStream.ReadBytes(CInt(Math.Min(count, remaining)))
	End Sub

	'This procudure reads/parses the MHSD (data set) header and returns 
	'the type of data set which will follow.
	Private Function readMHSD() As Integer
		Dim mhsdIbyte As String = New String(photoDB_ByteStream.ReadChars(4))
		Dim mhsdHeaderLength As Integer = CInt(photoDB_ByteStream.ReadUInt32)
		Dim unknown As Integer = CInt(photoDB_ByteStream.ReadUInt32)
		Dim typeOfDataset As Integer = CInt(photoDB_ByteStream.ReadUInt32)
		' Tag, header length, one unknown and the type take 16 bytes.
		skipBytes(mhsdHeaderLength - 16)
		Return typeOfDataset
	End Function

	'This procedure reads/parses the MHLI (main image list) header and returns
	'a list of all top level images.  These top level images contain all image data 
	'contained by the photo database file you are reading from.
	Private Function readMHLI() As PodImageData()
		Dim mhliIbyte As String = New String(photoDB_ByteStream.ReadChars(4))
		Dim mhliHeaderLength As Integer = CInt(photoDB_ByteStream.ReadUInt32)
		Dim imageCount As Integer = checkedCount(CInt(photoDB_ByteStream.ReadUInt32))

		' Tag, header length and count take 12 bytes.
		skipBytes(mhliHeaderLength - 12)

		' The bound in a VB array declaration is the upper index, so this holds imageCount + 1
		' slots. The loop fills 0 to imageCount - 1 and the last slot stays Nothing. With
		' imageCount = 0 the array is one Nothing element.
		Dim listOfPodImages(imageCount) As PodImageData
		For i As Integer = 0 To imageCount - 1
			listOfPodImages(i) = readMHII()
		Next
		Return listOfPodImages
	End Function

	'This proc reads/parses the MHII (individual image) header and returns a structure containing the data
	'regarding this particular image.  The structure that is returned also contains an array which represents
	'objects with the header type of MHNI (representing an individual image in the database).
	Private Function readMHII() As PodImageData
		Dim thisImage As PodImageData = New PodImageData(thisDevice)
		Dim mhiiIbyte As String = New String(photoDB_ByteStream.ReadChars(4))
		Dim mhiiHeaderLength As UInt32 = photoDB_ByteStream.ReadUInt32
		Dim unknownInt32 As UInt32 = photoDB_ByteStream.ReadUInt32
		Dim numImageSubData As Integer = checkedCount(CInt(photoDB_ByteStream.ReadUInt32))
		thisImage.idNum = photoDB_ByteStream.ReadUInt32
		Dim unknown9002Flag As UInt64 = photoDB_ByteStream.ReadUInt64
		Dim unknownInt32_2 As UInt32 = photoDB_ByteStream.ReadUInt32
		thisImage.rating = photoDB_ByteStream.ReadUInt32
		Dim unknownInt32_3 As UInt32 = photoDB_ByteStream.ReadUInt32
		' Dates are stored as unsigned seconds since 1 Jan 1904. For example, 86400 gives 2 Jan
		' 1904.
		thisImage.originalDate = New Date(1904, 1, 1, 0, 0, 0, 0).AddSeconds(photoDB_ByteStream.ReadUInt32)
		thisImage.digitizedDate = New Date(1904, 1, 1, 0, 0, 0, 0).AddSeconds(photoDB_ByteStream.ReadUInt32)
		thisImage.sizeOfOriginal = photoDB_ByteStream.ReadUInt32
		' The fields read above take 52 bytes (4-char tag, six UInt32, one UInt64, five UInt32).
		' The rest of the declared header is skipped.
		skipBytes(mhiiHeaderLength - 52)

		'Now iterate through the child elemments of MHII
		Dim childSubDatas As New ArrayList
		Dim subItem As PodSubImageData
		Dim thisObject As PhotoDbMhodData
		For i As Integer = 0 To numImageSubData - 1
			thisObject = readMHOD() 'this will either be an MHOD or an MHNI
			' A type 6 MHOD returns Nothing and is dropped, so subDatas can be shorter than
			' numImageSubData.
			If thisObject Is Nothing = False Then
				subItem = thisObject.podSubImgData
				' A string MHOD under an MHII is wrapped as a PodSubImageData. subDatas therefore
				' mixes thumbnail entries and name entries.
				If thisObject.mhodTypeIsStringData = True Then
					subItem = New PodSubImageData(thisObject.strVal)
				End If
				childSubDatas.Add(subItem) 'this will be an MHNI object
			End If
		Next

		'return the data
		thisImage.subDatas = CType(childSubDatas.ToArray(GetType(PodSubImageData)), PodSubImageData())

		Return thisImage
	End Function

	'This procedure reads/parses the MHOD header for the album name subtype
	Private Function readAlbumNameMHOD() As String
		Dim mhodIbyte As String = New String(photoDB_ByteStream.ReadChars(4))
		Dim mhodHeaderLength As UInt32 = photoDB_ByteStream.ReadUInt32
		Dim thisObjectLength As UInt32 = photoDB_ByteStream.ReadUInt32
		Dim type As Integer = photoDB_ByteStream.ReadUInt16
		Dim padding1 As Byte = photoDB_ByteStream.ReadByte
		Dim lengthOfData As Byte = photoDB_ByteStream.ReadByte
		' Tag, two lengths, type and two bytes take 16 bytes. The string length and two unknowns
		' follow the header.
		skipBytes(mhodHeaderLength - 16)
		Dim StringLength As Integer = CInt(photoDB_ByteStream.ReadUInt32) 'integer 32, 1 length
		Dim unknown As Integer = CInt(photoDB_ByteStream.ReadUInt32)
		Dim unknown2 As Integer = CInt(photoDB_ByteStream.ReadUInt32)
		Dim albumName As String = readUTF8MHODstring(StringLength)

		photoDB_ByteStream.ReadBytes(lengthOfData)
		Return albumName
	End Function

	'This proc reads/parses the MHOD (data object) header and
	'returns an object representing what type of MHOD (data object) it represents
	Private Function readMHOD() As PhotoDbMhodData
		Dim currentMHODthumb As PodSubImageData
		Dim thisObject As PhotoDbMhodData = Nothing
		Dim mhodIbyte As String = New String(photoDB_ByteStream.ReadChars(4))
		Dim mhodHeaderLength As UInt32 = photoDB_ByteStream.ReadUInt32
		Dim mhodHeaderLength2 As UInt32 = photoDB_ByteStream.ReadUInt32
		Dim mhodType As Integer = photoDB_ByteStream.ReadUInt16
		Dim padding1 As Byte = photoDB_ByteStream.ReadByte
		Dim lengthOfData As Byte = photoDB_ByteStream.ReadByte
		' The fixed part read so far is 16 bytes. The type-specific body follows.
		skipBytes(CInt(mhodHeaderLength - 16))
		Dim positionType As Integer
		Dim StringLength As Integer
		Dim unknown As Integer
		Dim unknown2 As Integer

		Select Case mhodType
			Case 2, 5
				currentMHODthumb = readMHNI()
				thisObject = New PhotoDbMhodData(currentMHODthumb)
				' lengthOfData is a single byte, so at most 255 trailing bytes follow the child
				' object.
				photoDB_ByteStream.ReadBytes(lengthOfData)
			' Type 1 strings are UTF-8. Every other type except 2, 5 and 6 is read as UTF-16 by
			' readMHODstring.
			Case 1
				StringLength = CInt(photoDB_ByteStream.ReadUInt32) 'integer 32, 1 length
				positionType = CInt(photoDB_ByteStream.ReadUInt32)
				unknown = CInt(photoDB_ByteStream.ReadUInt32)
				Dim mhodString As String = readUTF8MHODstring(StringLength)
				thisObject = New PhotoDbMhodData(mhodString)
				photoDB_ByteStream.ReadBytes(lengthOfData)
			Case 6
				' Type 6 carries no data used here. The rest of the object (total length minus
				' header length) is skipped and Nothing is returned.
				skipBytes(CInt(mhodHeaderLength2 - mhodHeaderLength))
			Case Else
				StringLength = CInt(photoDB_ByteStream.ReadUInt32) 'integer 32, 1 length
				positionType = CInt(photoDB_ByteStream.ReadUInt32)
				unknown2 = CInt(photoDB_ByteStream.ReadUInt32)
				Dim mhodString As String = readMHODstring(StringLength)
				thisObject = New PhotoDbMhodData(mhodString)
				photoDB_ByteStream.ReadBytes(lengthOfData)
		End Select

		Return thisObject

	End Function

	'This proc reads/parse the MHNI (list of image thumbs) header
	Private Function readMHNI() As PodSubImageData
		Dim thisSubImg As New PodSubImageData
		Dim mhniIbyte As String = New String(photoDB_ByteStream.ReadChars(4))
		Dim mhniHeaderLength As UInt32 = photoDB_ByteStream.ReadUInt32
		Dim mhniHeaderLength2 As UInt32 = photoDB_ByteStream.ReadUInt32
		Dim mhniHeaderLength1 As UInt32 = photoDB_ByteStream.ReadUInt32
		thisSubImg.correlationID = CInt(photoDB_ByteStream.ReadUInt32)
		thisSubImg.iThumbOffset = CInt(photoDB_ByteStream.ReadUInt32)
		thisSubImg.imageSize = CInt(photoDB_ByteStream.ReadUInt32)
		thisSubImg.verticalPadding = photoDB_ByteStream.ReadUInt16
		thisSubImg.horizontalPadding = photoDB_ByteStream.ReadUInt16
		thisSubImg.imageHeight = photoDB_ByteStream.ReadUInt16
		thisSubImg.imageWidth = photoDB_ByteStream.ReadUInt16
		Dim padding1 As UInt32 = photoDB_ByteStream.ReadUInt32
		thisSubImg.imageSize2 = CInt(photoDB_ByteStream.ReadUInt32)
		' The fields above take 44 bytes (four UInt32 lengths and IDs, two more UInt32, four
		' UInt16, two UInt32).
		skipBytes(CInt(mhniHeaderLength - 44))

		Dim mhodData As PhotoDbMhodData = readMHOD()
		' An MHNI must be followed by a string MHOD holding its file reference. Any other type
		' throws, and the whole parse stops in the caller's Catch.
		If mhodData.mhodTypeIsStringData Then thisSubImg.dataString = mhodData.strVal Else Throw New ApplicationException("Unexpected value in Photo database.  MHNI encountered unexpected MHOD type.")

		Return thisSubImg
	End Function

	'Returns a string of Unicode characters for strings that 
	'refer to file names from a photo database 2.0 file.
	Private Function readMHODstring(ByVal stringLength As Integer) As String
		' The length is checked before reading, so a bogus length throws InvalidDataException
		' instead of returning a short array.
		Dim stringBytes() As Byte = photoDB_ByteStream.ReadBytes(checkedCount(stringLength))
		Dim stringUnicode As String = System.Text.Encoding.Unicode.GetString(stringBytes, 0, stringLength)
		Dim stringutf8 As String = System.Text.Encoding.UTF8.GetString(stringBytes, 0, stringLength)
		Return stringUnicode
	End Function

	'Returns a string of Unicode characters for strings that 
	'refer to names from a photo database 2.0 file.
	Private Function readUTF8MHODstring(ByVal stringLength As Integer) As String
		Dim stringBytes() As Byte = photoDB_ByteStream.ReadBytes(checkedCount(stringLength))
		Return System.Text.Encoding.UTF8.GetString(stringBytes, 0, stringLength)
	End Function

	'This function reads/parses the MHLA (list of image albums) header form a photo database file
	Private Function readMHLA() As List(Of PodImageAlbum)
		Dim mhlaIbyte As String = New String(photoDB_ByteStream.ReadChars(4))
		Dim mhlaHeaderLength As Integer = CInt(photoDB_ByteStream.ReadUInt32)
		Dim mhlaNumAlbums As Integer = checkedCount(CInt(photoDB_ByteStream.ReadUInt32))
		Dim listOfAlbums As New List(Of PodImageAlbum)
		skipBytes(mhlaHeaderLength - 12)

		'process the child elements of MHLA
		For i As Integer = 0 To mhlaNumAlbums - 1
			listOfAlbums.Add(readMHBA)
		Next

		Return listOfAlbums
	End Function

	'reads album items from a photo database
	Private Function readMHBA() As PodImageAlbum
		Dim thisAlbum As New PodImageAlbum
		Dim numberMHODchildren As Integer
		Dim numberImageTracks As Integer
		Dim padding1 As Integer
		Dim podAlbumName As String
		Dim mhbaIbyte As String = New String(photoDB_ByteStream.ReadChars(4))
		Dim mhbaHeaderLength As Integer = CInt(photoDB_ByteStream.ReadUInt32)
		Dim unknown As Integer = CInt(photoDB_ByteStream.ReadUInt32)
		Dim numberChildMHODs As Integer = checkedCount(CInt(photoDB_ByteStream.ReadUInt32))
		numberImageTracks = checkedCount(CInt(photoDB_ByteStream.ReadUInt32))
		' One slot per image ID, 0 to numberImageTracks - 1, all filled below.
		ReDim thisAlbum.trackIDs(numberImageTracks - 1)
		Dim unknown1 As Integer = CInt(photoDB_ByteStream.ReadUInt32)
		Dim unknown2 As Integer = CInt(photoDB_ByteStream.ReadUInt32)
		Dim unknown3 As Integer = photoDB_ByteStream.ReadUInt16
		numberMHODchildren = photoDB_ByteStream.ReadByte
		padding1 = photoDB_ByteStream.ReadByte
		' The fields above take 32 bytes, including the UInt16 and the two single bytes.
		skipBytes(mhbaHeaderLength - 32)

		'now read all the child elements of MHBA
		For i As Integer = 0 To numberChildMHODs - 1
			podAlbumName = readAlbumNameMHOD()
			If podAlbumName Is Nothing = False Then
				thisAlbum.albumName = podAlbumName
			End If
		Next

		'add number of images to the album name
		thisAlbum.albumName &= String.Format(My.Resources.LocalizedResources.txtArtworkAlbumNameNumImages, numberImageTracks)


		'now get a list of all the image ids stored in this album (MHIA data)
		For i As Integer = 0 To numberImageTracks - 1
			thisAlbum.trackIDs(i) = readMHIA()
		Next

		Return thisAlbum
	End Function

	'Read/parse an MHIA item
	Private Function readMHIA() As Integer
		Dim mhiaIbyte As String = New String(photoDB_ByteStream.ReadChars(4))
		Dim mhiaHeaderLength As Integer = CInt(photoDB_ByteStream.ReadUInt32)
		Dim unknown As Integer = CInt(photoDB_ByteStream.ReadUInt32)
		Dim unknown2 As Integer = CInt(photoDB_ByteStream.ReadUInt32)
		Dim imageID As Integer = CInt(photoDB_ByteStream.ReadUInt32)
		' Tag, header length, two unknowns and the image ID take 20 bytes.
		skipBytes(mhiaHeaderLength - 20)
		Return imageID
	End Function

	'This function reads/parses the MHLF (list of files) header in a photo database file.
	'Each entry in this dataset represents a file that will be referred to in the database
	'file.  These file objects are represented by MHIF objects.
	Private Function readMHLF() As PhotoDatabaseFileType()
		Dim mhlfIbyte As String = New String(photoDB_ByteStream.ReadChars(4))
		Dim mhlfHeaderLength As Integer = CInt(photoDB_ByteStream.ReadUInt32)
		Dim numberFileRefs As Integer = checkedCount(CInt(photoDB_ByteStream.ReadUInt32))
		skipBytes(mhlfHeaderLength - 12)

		'iterate over child elements.  Each element is expected to be an MHIF (list of files/file references)
		Dim listOfFiles As New ArrayList
		For i As Integer = 1 To numberFileRefs Step 1
			listOfFiles.Add(readMHIF)
		Next

		'Return the list of MHIF file items as and array of PhotoDatabaseFileType objects
		Return CType(listOfFiles.ToArray(GetType(PhotoDatabaseFileType)), PhotoDatabaseFileType())
	End Function

	Private Function readMHIF() As PhotoDatabaseFileType
		Dim photofile As New PhotoDatabaseFileType
		Dim mhifIbyte As String = New String(photoDB_ByteStream.ReadChars(4))
		Dim mhifHeaderLength As Integer = CInt(photoDB_ByteStream.ReadUInt32)
		Dim unknownPadding As Integer = CInt(photoDB_ByteStream.ReadUInt32)
		Dim unknownPadding2 As Integer = CInt(photoDB_ByteStream.ReadUInt32)
		photofile.correlationID = photoDB_ByteStream.ReadUInt32
		photofile.imageSize = photoDB_ByteStream.ReadUInt32
		' Tag, header length, two padding fields, correlation ID and size take 24 bytes.
		skipBytes(mhifHeaderLength - 24)
		Return photofile
	End Function
#End Region

#Region "Public Methods"
	'This exposed parse and load method starts the parsing procedures
	'listed in the private methods area above on a separate thread
	Public Sub parseAndLoadPhotoDB(ByRef thisDeviceObj As PodObject)
		' When the database is skipped, parseComplete is raised at once on the calling thread.
		' Otherwise it is raised from the worker thread, and handlers touching forms must marshal
		' to the UI thread.
		If My.Settings.skipPhotoDatabase = False Then
			Me.thisDevice = thisDeviceObj
			Dim thwPhotoDBThread As New System.Threading.Thread(AddressOf parsePhotoDBThread)
			' The apartment state can only be set before Start.
			thwPhotoDBThread.SetApartmentState(Threading.ApartmentState.STA)
			thwPhotoDBThread.Name = "parsePhotoDBThread"
			thwPhotoDBThread.Start()
		Else
			RaiseEvent parseComplete()
		End If
	End Sub

	'This procedure parses the original photo database if you specify a valid file path in the parameter passed to the method
	Public Sub parseOriginalPhotosDatabase(ByVal photoDBPath As String)
		If photoDBPath Is Nothing Then Exit Sub
		Dim photoDBfilestream As System.IO.FileStream = Nothing
		Try
			databaseItems = New ParsedPhotoDatabase

			'Extract and parse various chunks of data from Photo Database file
			'parse the main header for photo DB file
			photoDBfilestream = New System.IO.FileStream(photoDBPath, IO.FileMode.Open)
			photoDB_ByteStream = New System.IO.BinaryReader(photoDBfilestream, System.Text.Encoding.UTF8)

			Dim childElements As Integer = readMHFD()


			'For each child element (actually all child elements) of the mhfd you will have
			'more teir-2 structures.  Read them as child elements and set properties as appropriate
			Dim mhsdType As Integer
			For i As Integer = 1 To childElements Step 1
				'iterate the child elements here
				mhsdType = readMHSD()
				' Only dataset types 1, 2 and 3 are read into databaseItems.
				If mhsdType = 1 Then
					databaseItems.imageData = readMHLI() 'read the set of images (MHLI type)
				ElseIf mhsdType = 2 Then
					databaseItems.albums = readMHLA() 'read the albums (MHLA type)
				ElseIf mhsdType = 3 Then
					databaseItems.fileItems = readMHLF() 'read the list of files referenced by the database as pointers (MHLF type)
				End If
			Next

			' photoDB must be assigned before setImageSizes, which reads the formats from
			' thisDevice.photoDB.
			thisDevice.photoDB = databaseItems
			setImageSizes(thisDevice)

		Catch ex As Exception
			' Failures are only logged. databaseItems keeps whatever was parsed, but the device is
			' not updated unless the parse completed.
			LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Info, ex.ToString)
		Finally
			If photoDBfilestream IsNot Nothing Then photoDBfilestream.Close()
		End Try
	End Sub

	'This is the threaded parsing procedure.  Within this thread
	'we find the Photo Database file and parse it by calling
	'the routine above as appropriate.
	Public Sub parsePhotoDBThread()
		LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Info, "***Started Photo DB Parse******")
		'locate the photo database on the device
		If iOS5PhotoDBParser.containsIOS5PhotoDB(thisDevice) Then
			Dim i5Parser As New iOS5PhotoDBParser
			i5Parser.parseI5DB(thisDevice)
		Else
			Try
				Dim photoDBPath As String
				If thisDevice.isIPhone Then
					photoDBPath = iPhoneImporter.loadTempFileFromDevice("Photos/Photo Database", thisDevice.iphoneObject, 0, False)
				Else
					photoDBPath = IO.Path.Combine(thisDevice.driveInfo.RootDirectory.ToString, "Photos\Photo Database")
				End If
				If photoDBPath Is Nothing = False Then
					If System.IO.File.Exists(photoDBPath) Then
						parseOriginalPhotosDatabase(photoDBPath)
					End If
				End If
			Catch ex As Exception
				LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Info, "Error parsing photo DB: " & ex.ToString)
			End Try
			LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Info, "***Finished Photo DB Parse******")
		End If

		' This is raised after success and after logged failures alike, so listeners cannot tell
		' from it whether data was loaded.
		RaiseEvent parseComplete()
	End Sub
#End Region

#Region "Class Events"
	Public Event parseComplete()
#End Region

End Class
