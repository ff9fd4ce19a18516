Imports System.Data.SQLite

Partial Public Class iOS5PhotoDBParser
   ''' <summary>
   ''' Reads every photo of the generic asset table
   ''' </summary>
   ''' <param name="photoDBPath">path to the disk copy of the database file</param>
   ''' <param name="iDevice">device the photos are on</param>
   ''' <returns>photo info objects keyed by Z_PK, the key Z_6ASSETS.Z_11ASSETS refers to</returns>
   ''' <remarks>The file is ZDIRECTORY/ZFILENAME from the device root; ZDATECREATED counts seconds from 2001.</remarks>
   Private Function readGenericAssetTable(ByVal photoDBPath As String, ByRef iDevice As PodObject) As Dictionary(Of Long, i5PhotoInfo)
      Dim sqlConnect As SQLiteConnection = Nothing
      Dim reader As SQLiteDataReader = loadSQLiteReader(photoDBPath, "ZGENERICASSET", sqlConnect)
      Dim foundAssets As New Dictionary(Of Long, i5PhotoInfo)
      While reader.Read
         Dim thisPhoto As New i5PhotoInfo
         thisPhoto.id = polishSQLLong(reader("Z_PK"))
         thisPhoto.title = convSqlToStr(reader("ZTITLE"))
         thisPhoto.pathOnDevice = "/" & convSqlToStr(reader("ZDIRECTORY")) & "/" & convSqlToStr(reader("ZFILENAME"))
         thisPhoto.dateCreated = polishSQLDate(reader.GetDouble(reader.GetOrdinal("ZDATECREATED")))
         thisPhoto.thumbIndex = polishSQLInt(reader("ZTHUMBNAILINDEX"))
         thisPhoto.iDevice = iDevice
         foundAssets.Add(thisPhoto.id, thisPhoto)
      End While
      reader.Close()
      sqlConnect.Close()
      Return foundAssets
   End Function
End Class
