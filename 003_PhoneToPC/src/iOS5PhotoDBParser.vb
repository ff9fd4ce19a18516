Option Compare Text
Imports System.IO
Imports System.Data.OleDb
Imports System.Runtime.InteropServices.Marshal
Imports System.Drawing.Imaging
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Data.SQLite
Imports MPCrashReporter
Imports MPCrashReporter.LogViewer

''' <summary>
''' This class handles the parsing of the Photos.sqlite database that stores photo album data
''' for the iOS5 era devices. The photos.sqlite database is a storage database with everything
''' related to the picture definition. Images are stored in the .ithmb picture databases.
''' </summary>
''' <remarks>Many functions included</remarks>
Partial Public Class iOS5PhotoDBParser
   Const i5PHOTO_DB_PATH As String = "/PhotoData/Photos.sqlite"
   ''' <summary>
   ''' These are SQLite's shared-memory and write-ahead-log companions. SQLite looks for them beside
   ''' the database under the same base name, which is why they are copied to tempdbpath plus the
   ''' same suffix.
   ''' </summary>
   Const i5PHOTO_DB_PATH_shm As String = "/PhotoData/Photos.sqlite-shm"
   Const i5PHOTO_DB_PATH_wal As String = "/PhotoData/Photos.sqlite-wal"

   ''' <summary>
   ''' Checks for the existence of the photos.sqlite database on a device
   ''' </summary>
   ''' <param name="iDevice">Pod object to check</param>
   ''' <returns>false if not found, true if found</returns>
   ''' <remarks></remarks>
   Public Shared Function containsIOS5PhotoDB(ByRef iDevice As PodObject)
      ' Only devices using the SQLite media library are checked; any other type returns False
      ' without querying the device.
      If iDevice.MediaDatabaseType = P2PDATABASETYPE.P2PDATABASETYPE_MediaLibrarySqlite Then
         Return iDevice.iphoneObject.Exists(i5PHOTO_DB_PATH)
      End If
      Return False
   End Function
   ''' <summary>
   ''' Copies photo ID db to the disk to be loaded into memory
   ''' </summary>
   ''' <param name="iDevice">PhoneToPC Pod object to operate on</param>
   ''' <returns>temp path to the files</returns>
   ''' <remarks></remarks>
   Private Function loadLocalCopyOfI5PhotoDB(ByRef iDevice As PodObject) As String
      Dim tempdir As String = Utilities.getTempDirectory()
      Dim tempdbpath As String = IO.Path.Combine(tempdir, "Photos.sqlite")

      iDevice.iphoneObject.CopyFromDeviceToComputer(i5PHOTO_DB_PATH, tempdbpath, "com.apple.afc")
      ' Committed changes not yet checkpointed live in the -wal file, so without it the local copy
      ' can lack recent rows.
      If iDevice.iphoneObject.Exists(i5PHOTO_DB_PATH_shm) Then
         iDevice.iphoneObject.CopyFromDeviceToComputer(i5PHOTO_DB_PATH_shm, tempdbpath & "-shm", "com.apple.afc")
      End If
      If iDevice.iphoneObject.Exists(i5PHOTO_DB_PATH_wal) Then
         iDevice.iphoneObject.CopyFromDeviceToComputer(i5PHOTO_DB_PATH_wal, tempdbpath & "-wal", "com.apple.afc")
      End If

      If IO.File.Exists(tempdbpath) Then
         Return tempdbpath
      End If
      ' Nothing tells parseI5DB that no local copy exists, and parsing is skipped.
      Return Nothing
   End Function
   ''' <summary>
   ''' Loads a SQLite reader object the database and the table specified based on the file path to the local saved copy (not on the phone itself.)
   ''' </summary>
   ''' <param name="filePath">path to the disk copy of the database file</param>
   ''' <param name="tableName">table name to read from the database</param>
   ''' <param name="sqlConnect">returns the connection object so it can be closed after the reader object is fully consumed/used.</param>
   ''' <returns>returns a sqlite reader object</returns>
   ''' <exception cref="Exception">Throws an exception when filepath or tableName are nothing</exception>
   ''' <remarks></remarks>
   Public Shared Function loadSQLiteReader(ByVal filePath As String, ByVal tableName As String, ByRef sqlConnect As SQLiteConnection) As SQLiteDataReader
      If filePath Is Nothing Then Throw New Exception("SQL file path cannot be nothing.")
      If tableName Is Nothing Then Throw New Exception("SQL tablename cannot be nothing.")
      'load all photo objects from the .sqlite DB
      sqlConnect = New SQLiteConnection
      ' The connection goes back through sqlConnect; the caller owns it, and it must stay open
      ' while the reader is used.
      sqlConnect.ConnectionString = "Data Source=" & filePath & ";"
      sqlConnect.Open()
      Dim sqlcommand As SQLiteCommand = sqlConnect.CreateCommand
      ' Embedded double quotes are doubled so the name stays one quoted SQL identifier: a"b
      ' becomes "a""b".
      sqlcommand.CommandText = "SELECT * FROM """ & tableName.Replace("""", """""") & """"
      Dim reader As SQLiteDataReader = sqlcommand.ExecuteReader
      sqlcommand.Dispose()

      Return reader
   End Function
   ''' <summary>
   ''' Reads in in all the generic albums and sets up the photo array based on them
   ''' </summary>
   ''' <param name="photoDBPath">path to the disk copy of the database file</param>
   ''' <returns>List of PhoneToPC I5 photo album objects</returns>
   ''' <remarks></remarks>
   Private Function readGenericAlbumTable(ByVal photoDBPath As String) As Dictionary(Of Long, i5PhotoAlbum)
      Dim sqlConnect As SQLiteConnection = Nothing
      Dim reader As SQLiteDataReader = loadSQLiteReader(photoDBPath, "ZGENERICALBUM", sqlConnect)
      Dim foundAlbums As New Dictionary(Of Long, i5PhotoAlbum)

      'iterate through the rows collecting information. Let's also assign an arraylist to hold the
      'photo objects. Once done, we can use the joins to place the assets into their correct
      'playlist arraylist that is now held by the i5PhotoAlbum object.
      Try
         While reader.Read
            Dim thisAlbum As New i5PhotoAlbum
            thisAlbum.id = polishSQLLong(reader("Z_PK"))
            thisAlbum.Z_ENT = polishSQLInt(reader("Z_ENT"))
            thisAlbum.ZKIND = polishSQLInt(reader("ZKIND"))
            thisAlbum.title = convSqlToStr(reader("ZTITLE"))
            'make a sensible name for the DCIM folder.
            If thisAlbum.ZKIND = 1000 Then thisAlbum.title = "DCIM"
            thisAlbum.ZKEYASSET = polishSQLInt(reader("ZKEYASSET"))
            thisAlbum.Z11_KEYASSET = polishSQLInt(reader("Z11_KEYASSET"))
            ' Add throws on a repeated Z_PK, which ends the parse through parseI5DB's catch.
            foundAlbums.Add(thisAlbum.id, thisAlbum)
         End While
      Finally
         reader.Close()
         sqlConnect.Close()
      End Try
      Return foundAlbums
   End Function
   ''' <summary>
   ''' Reads in the confusingly-named association table that joins photos to albums
   ''' </summary>
   ''' <param name="photos">List of photos to add to the array list of each album</param>
   ''' <param name="albums">List of albums that will increment/contains the reference to the passed photo</param>
   ''' <param name="photoDBPath">path to the disk copy of the database file</param>
   ''' <remarks></remarks>
   Private Sub addAssetsToAlbums(ByRef photos As Dictionary(Of Long, i5PhotoInfo), ByRef albums As Dictionary(Of Long, i5PhotoAlbum), ByVal photoDBPath As String)
      Dim sqlConnect As SQLiteConnection = Nothing
      Dim reader As SQLiteDataReader = loadSQLiteReader(photoDBPath, "Z_6ASSETS", sqlConnect)

      While reader.Read
         Try
            'these Z_6ALBUMS are the same as the album id field in the Generic Album table
            'the 11 Assest is the same as Z_PK in the Generic Asset table
            Dim thisZ_6ALBUMS, id_11assets As Long
            ' A null or unreadable id reads as 0, and the check below passes that row over.
            thisZ_6ALBUMS = polishSQLLong(reader("Z_6ALBUMS"))
            id_11assets = polishSQLLong(reader("Z_11ASSETS"))
            'add the photo to the album
            If thisZ_6ALBUMS > 0 And id_11assets > 0 Then
               ' A key absent from either dictionary throws KeyNotFoundException. The catch logs
               ' it per row, so one bad row does not stop the rest.
               albums(thisZ_6ALBUMS).photos.Add(photos(id_11assets))
            End If
         Catch ex As Exception
            LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Error, ex.ToString)
         End Try
      End While
      reader.Close()
      sqlConnect.Close()
   End Sub
   ''' <summary>
   ''' Loads the photo thumbnails into an image list that the phone can use to display the thumbnails in views
   ''' </summary>
   ''' <param name="iDevice">Reference to PhoneToPC Pod object to operate on</param>
   ''' <param name="photos">List of photo info objects to read in thumbnail reference points from the photo objects</param>
   ''' <remarks></remarks>
   Private Sub loadThumbnails(ByRef iDevice As PodObject, ByRef photos As Dictionary(Of Long, i5PhotoInfo))
      ' Without this thumbnail file, the image list is left as it was.
      If iDevice.iphoneObject.Exists("/PhotoData/Thumbnails/120x120.ithmb") Then
         'load the stream into memory to be read using the binarystream enumerator for speed
         Dim thumbnailFileSize As UInt64 = iDevice.iphoneObject.FileSize("/PhotoData/Thumbnails/120x120.ithmb")
         ' The size is read first so exactly the whole file is copied into memory in one call.
         Dim thumbByteArray() As Byte = iDevice.iphoneObject.copyBytesFromDevice("/PhotoData/Thumbnails/120x120.ithmb", 0, thumbnailFileSize)
         Dim reader As New System.IO.MemoryStream(thumbByteArray)
         Dim thumbs As New Dictionary(Of Integer, System.Drawing.Bitmap)
         ' Each thumbnail record is 28828 bytes: 120 x 120 pixels at 2 bytes each is 28800 bytes
         ' of pixels, followed by 28 bytes that are not copied.
         Dim arraySize As Integer = 28828
         'above array size and what to read.
         'the 16 bit format means there are two bytes per color. http://itunes.apple.com/au/app/thumbsdb/id452569794?mt=12
         'which means there are 120 * 120 = 14400 colors per image, 28800 bytes for the x & y
         'the final values are 28 off the original 28828 width
         Dim thumbBuffer(arraySize - 1) As Byte 'this specifies the arraysize to be == 28828 values
         Dim curCharPointer As Integer = 0, i As Integer = 0
         ' because of the header we have to do this and then read it into the bmp in portions.
         While reader.Read(thumbBuffer, 0, arraySize) > 0
            'lets try to make a bmp out of this.
            'copy over the pixel information to the bmp
            Dim tempBmp As Bitmap = bitmapFrom16bppPixels(thumbBuffer, 120, 120, PixelFormat.Format16bppRgb555)
            ' Keys count up from 0 in file order, so the n-th record becomes the image keyed "n".
            thumbs.Add(i, tempBmp)
            curCharPointer += 28 + arraySize
            i += 1
         End While
         reader.Close()
         Dim thumbIList As New ImageList
         thumbIList.ImageSize = New Size(120, 120)
         ' ImageSize and ColorDepth are set before adding images, since changing either later
         ' discards the images already in the list.
         thumbIList.ColorDepth = ColorDepth.Depth32Bit
         For Each kvp As KeyValuePair(Of Integer, Bitmap) In thumbs
            thumbIList.Images.Add(kvp.Key.ToString, kvp.Value)
         Next

         iDevice.i5ThumbnailImgList = thumbIList
      End If

   End Sub

   ''' <summary>
   ''' Reads the Z_PRIMARYKEY table to get the "primary keys" for the PK column that denote what the entity type the key matches to
   ''' Allows decoding of the various map values seen in the tables. 
   ''' </summary>
   ''' <param name="albums">list of photo albums to assign to the</param>
   ''' <param name="photoDBPath">path to the disk copy of the database file</param>
   ''' <remarks></remarks>
   Private Sub getAlbumPrimaryKeyNames(ByRef albums As Dictionary(Of Long, i5PhotoAlbum), ByVal photoDBPath As String)
      Dim sqlConnect As SQLiteConnection = Nothing
      Dim reader As SQLiteDataReader = loadSQLiteReader(photoDBPath, "Z_PRIMARYKEY", sqlConnect)

      Dim primKeyNames As New Dictionary(Of Integer, String)
      Dim name As String, z_ent As Long
      While reader.Read
         'First let's pick up the Z_PK name reference and store the results.
         'map the PK table references this It works in layers, so we need to map Z_ENT to an object to operate off the Z_PK tables
         name = convSqlToStr(reader("Z_NAME"))
         z_ent = polishSQLInt(reader("Z_ENT"))
         ' Add throws on a repeated Z_ENT.
         primKeyNames.Add(z_ent, name)
      End While
      reader.Close()
      sqlConnect.Close()

      'append the computed entity type to the name of the album
      For Each thisAlbum As i5PhotoAlbum In albums.Values
         ' A title "DCIM" whose Z_ENT maps to name N becomes "DCIM (N)". Each call appends again,
         ' so this runs once per album set. A Z_ENT missing from the table throws, and parseI5DB
         ' then returns False.
         thisAlbum.title &= " (" & primKeyNames(thisAlbum.Z_ENT) & ")"
      Next
   End Sub

   ''' <summary>
   ''' Parses the photos and albums and fills in the device object instance with photo album and thumbnail information.
   ''' </summary>
   ''' <param name="iDevice">PhoneToPC object to operate on</param>
   ''' <returns>True if parsing is successful, false if otherwise</returns>
   ''' <remarks></remarks>
   Public Function parseI5DB(ByRef iDevice As PodObject) As Boolean
      Try
         If containsIOS5PhotoDB(iDevice) Then
            'copy database to local disk and parse it into memory, also load the thumbs into bmp format
            Dim photoDBPath As String = loadLocalCopyOfI5PhotoDB(iDevice)
            If photoDBPath IsNot Nothing Then
               ' Assets are read first because addAssetsToAlbums looks photos up by Z_PK in this
               ' dictionary.
               Dim assets As Dictionary(Of Long, i5PhotoInfo) = readGenericAssetTable(photoDBPath, iDevice)
               Dim albums As Dictionary(Of Long, i5PhotoAlbum) = readGenericAlbumTable(photoDBPath)
               'decode the names of the album based on the name types
               getAlbumPrimaryKeyNames(albums, photoDBPath)
               loadThumbnails(iDevice, assets)
               'add the assets to the albums, and the albums we are going to use
               addAssetsToAlbums(assets, albums, photoDBPath)
               ' Set only after every step succeeds; any exception leaves i5PhotoAlbums unchanged
               ' and returns False.
               iDevice.i5PhotoAlbums = New List(Of i5PhotoAlbum)(albums.Values)
               Return True
            End If
         End If
      Catch ex As Exception
         LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Critical, ex.ToString)
      End Try
      Return False
   End Function
#Region "SQL data polishers"
   ''' <summary>
   ''' Prevents nulls
   ''' </summary>
   ''' <param name="thisObj"></param>
   ''' <returns></returns>
   ''' <remarks></remarks>
   Public Shared Function convSqlToStr(ByRef thisObj As Object) As String
      'converts sql object to string, if nothing, return empty string
      If thisObj Is Nothing Then
         Return ""
      ElseIf thisObj Is DBNull.Value Then
         ' Nothing and DBNull both give "", so callers cannot tell a missing value from an empty
         ' one.
         Return ""
      Else
         Try
            Return thisObj.ToString
         Catch ex As Exception
            Return ""
         End Try
      End If
   End Function
   ''' <summary>
   ''' Protects against inconsistently typed SQL and sets bad values to zero
   ''' </summary>
   ''' <param name="thisInt">reference the SQL object type.</param>
   ''' <returns>integer value or zero</returns>
   ''' <remarks></remarks>
   Public Shared Function polishSQLInt(ByRef thisInt As Object) As Integer
      If thisInt Is Nothing Then
         Return 0
      ElseIf thisInt Is DBNull.Value Then
         Return 0
      Else
         Try
            ' CType applies Visual Basic conversion, so a numeric string converts. A value beyond
            ' Integer range or a non-numeric string throws and yields 0.
            Return CType(thisInt, Integer)
         Catch ex As Exception
            Return 0
         End Try
      End If
   End Function
   ''' <summary>
   ''' Protects against inconsistently typed SQL and sets bad values to zero for long ints
   ''' </summary>
   ''' <param name="thisInt">reference the SQL object type.</param>
   ''' <returns>64 bit integer value or zero</returns>
   ''' <remarks></remarks>
   Public Shared Function polishSQLLong(ByRef thisInt As Object) As Long
      If thisInt Is Nothing Then
         Return 0
      ElseIf thisInt Is DBNull.Value Then
         Return 0
      Else
         Try
            ' Same rules at 64 bits, so row ids beyond Integer range survive here.
            Return CType(thisInt, Long)
         Catch ex As Exception
            Return 0
         End Try
      End If
   End Function
   Public Shared Function polishSQLDate(ByRef thisStr As Object) As DateTime
      ' Only DBNull is tested; Nothing converts to 0 seconds and so returns the base date itself.
      If thisStr Is DBNull.Value Then
         Return DateTime.MinValue
      Else
         Try
            Dim startDateTime1 As New DateTime(2001, 1, 1, 0, 0, 0, 0)
            ' Seconds after the base date built above, so 60 gives one minute past it. A failed
            ' conversion or an out-of-range result returns DateTime.MinValue.
            Return startDateTime1.AddSeconds(CType(thisStr, Double))
         Catch ex As Exception
            Return DateTime.MinValue
         End Try

      End If
   End Function
#End Region

End Class
''' <summary>
''' Class used to store a Apple Track dictionary type for the iTunes to PC process
''' </summary>
''' <remarks></remarks>
Public Class iTunesDictInfo
   '3rd party developers often need to supply the artist in the name field to allow that name to be displayed (track name+artist = string)
   Public nameAndArtist As String = ""
   'primary ID associated with this entry in the dictionary
   Public trackID As Integer = 0
   'track's location on the PC
   Public PClocation As String = ""
End Class
