' Shared helpers used across the application: web addresses with a campaign query string, the
' temporary folder, startup wiring of the iTunes COM interface and its library file, unique file
' names, size and duration formatting, and conversion of raw 16-bit pixels into a 32-bit bitmap.
' initiateGlobalVars creates the COM object, then finds the library XML path through it, then
' parses that file, so it must run before code that uses GlobalVars.iTApp or the parsed library.
' Option Compare Text makes string equality in this file case-insensitive.
Option Compare Text
Imports iTunesLib
Imports MPCrashReporter
Public Class Utilities
  Public Const REGISTRY_PATH As String = "HKEY_CURRENT_USER\Software\Selmelin\PodToPC\"

  ''' <summary>
  ''' Returns the store address with the campaign query appended, or a fixed address without that
  ''' query when the Japanese localization is enabled.
  ''' </summary>
  Public Shared ReadOnly Property URL_STORE()
    Get
      Dim ret = "http://www.selmelin.example/store2.php" & utmString()
      If JaJPLocalizer.IsJaJPEnabled Then
        ret = "http://www.zalrara.example/modules/shareware/view.php?lid=20111110-001&gid=10"
      End If
      Return ret
    End Get

  End Property


  Public Shared ReadOnly Property URL_SUPPORT_PAGE()
    Get
      Dim ret = "http://www.selmelin.example/podtopc/" & utmString()
      If JaJPLocalizer.IsJaJPEnabled Then
        ret = "http://www.zalrara.example/public/20111110-001/Help/UserGuide.html"
      End If
      Return ret
    End Get
  End Property

  ''' <summary>
  ''' Returns a p2p folder under the user's temp path, creating it on first use.
  ''' </summary>
  Public Shared Function getTempDirectory() As String
    Dim p2p_tempdir = IO.Path.Combine(IO.Path.GetTempPath, "p2p")
    If Not IO.Directory.Exists(p2p_tempdir) Then
      IO.Directory.CreateDirectory(p2p_tempdir)
    End If

    Return p2p_tempdir
  End Function

  Public Shared Sub initiateGlobalVars()
    SplashScreen1.SplashScreenTextUpdate(My.Resources.LocalizedResources.txtInitializingItunesInterface)
    initializeItunesInterface()
    Try
      findItunesLibXML()
    Catch ex As Exception
    End Try
    GlobalVars.itunesMusicLibraryXMLParsed = iTunesXMLreader.loadITunesMusicLibrary(findItunesLibXML())
    GlobalVars.globalSummaryTabHandler.updateHardDiskCapacityInfo()
  End Sub

  ''' <summary>
  ''' Loops until the COM object is created and shows the launch-failure dialog after each failed
  ''' attempt, so startup does not continue without it.
  ''' </summary>
  Private Shared Sub initializeItunesInterface()
    While GlobalVars.iTApp Is Nothing
      Try
        GlobalVars.iTApp = New iTunesAppClass()
        GlobalVars.iTApp.ForceToForegroundOnDialog = True
      Catch ex As Exception
        Call DLG_iTunesLaunchFailure.ShowDialog(P2PMainView.commonInstance)
      End Try
    End While

  End Sub

  ''' <summary>
  ''' Asks iTunes for the path only when the saved setting is empty and the COM object exists. The
  ''' result is kept in settings, so later calls return it without querying; with neither source
  ''' available, the empty setting is returned.
  ''' </summary>
  Public Shared Function findItunesLibXML() As String
    If My.Settings.iTunesMusicLibraryXMLpath = "" And Not GlobalVars.iTApp Is Nothing Then
      Try
        My.Settings.iTunesMusicLibraryXMLpath = GlobalVars.iTApp.LibraryXMLPath
        LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, "iTunes indicates that a library file exists at the following path: " & GlobalVars.iTApp.LibraryXMLPath)
      Catch ex As Exception
        LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Debug, "Failed to load iTunes Music Library.xml: " & ex.ToString)
      End Try
    End If

    Return My.Settings.iTunesMusicLibraryXMLpath
  End Function

  ''' <summary>
  ''' Appends (1), (2) and so on to the original base name until the path is free: with song.mp3 and
  ''' song(1).mp3 present, the result is song(2).mp3. Each candidate is built from the original
  ''' name, so suffixes do not pile up.
  ''' </summary>
  Public Shared Function incrementIfPathExists(ByVal thisTrackPath As String) As String
    Dim tries As Integer = 0
    Dim retVal As String = thisTrackPath
    While (IO.File.Exists(retVal))
      tries += 1
      retVal = IO.Path.Combine(IO.Directory.GetParent(thisTrackPath).FullName, IO.Path.GetFileNameWithoutExtension(thisTrackPath) & "(" & tries.ToString & ")" & IO.Path.GetExtension(thisTrackPath))
    End While

    Return retVal
  End Function

  Public Shared Function isItunesRunning() As Boolean
    ' Because of Option Compare Text, this process-name match is case-insensitive.
    For Each p As Process In Process.GetProcesses
      If p.ProcessName = "iTunes" Then
        Return True
      End If
    Next
    Return False
  End Function

  ''' <summary>
  ''' Divides by 1024 while the value exceeds 1024, stopping at GB: 1536 gives 1.5 KB, while exactly
  ''' 1024 stays 1024.0 B because the test is strict.
  ''' </summary>
  Public Shared Function convertBytesToReadable(ByVal sizeInBytes As Long) As String
    Dim returning As Double = sizeInBytes
    If returning > 1024 Then
      returning = returning / 1024    ' convert to kilobytes
    Else
      Return String.Format(returning.ToString("0.0") & " B")
    End If
    If returning > 1024 Then
      returning = returning / 1024    ' convert to megabytes
    Else
      Return String.Format(returning.ToString("0.0") & " KB")
    End If
    If returning > 1024 Then
      returning = returning / 1024    ' convert to gigabytes
      Return String.Format(returning.ToString("0.0") & " GB")
    Else
      Return String.Format(returning.ToString("0.0") & " MB")
    End If
  End Function

  ''' <summary>
  ''' Formats as m:ss under an hour and as h:mm:ss from 60 minutes up; subtracting Mod 1 truncates
  ''' each quotient. 65,000 ms gives 1:05, and 3,725,000 ms is 62 minutes, which gives 1:02:05.
  ''' </summary>
  Public Shared Function millisToTime(ByVal millis As Long) As String
    Dim returning As String = ""
    Dim hours As Integer = 0
    Dim minutes As Integer = (millis / 60000) - ((millis / 60000) Mod 1)
    If minutes > 59 Then
      hours = (minutes / 60) - ((minutes / 60) Mod 1)
      returning = hours & ":"
      minutes = minutes Mod 60
      If minutes < 10 Then
        returning &= "0" & minutes.ToString & ":"
      Else
        returning &= minutes.ToString & ":"
      End If
    End If

    ' Whole seconds within the current minute, with the leftover milliseconds dropped.
    Dim seconds As Double = ((millis Mod 60000) - ((millis Mod 60000) Mod 1000)) / 1000
    Dim secondsTxt As String
    If seconds < 10 Then
      secondsTxt = "0" & seconds
    Else
      secondsTxt = seconds
    End If
    If hours = 0 Then
      returning &= minutes & ":" & secondsTxt
    Else
      returning &= secondsTxt
    End If
    Return returning
  End Function

  ''' <summary>
  ''' Probes the COM connection by reading LibraryPlaylist; any exception, including one from a
  ''' missing iTApp, counts as closed. The dialog's error text is overwritten on every call and is
  ''' empty on success.
  ''' </summary>
  Public Shared Function ITunesCOMIsOpen() As Boolean
    Dim errmsg As String = ""
    Dim ret As Boolean = False
    Try
      Dim lp = GlobalVars.iTApp.LibraryPlaylist
      ret = True
    Catch ex As Exception
      errmsg = ex.ToString

    End Try
    DLG_ITunesCOMIsClosed.comErrMsg = errmsg
    Return ret
  End Function

  ''' <summary>
  ''' Query string appended to the web addresses, tagged with the running application's version.
  ''' </summary>
  Public Shared Function utmString() As String
    Return "?utm_source=Pod+to+PC&utm_medium=desktop+app&utm_campaign=Pod+to+PC+" + My.Application.Info.Version.ToString
  End Function

  ''' <summary>
  ''' A Format32bppArgb bitmap of 16-bit pixels (little-endian, laid out in rows of the stride that a
  ''' 16-bit bitmap has), since Mono cannot lock 16-bit bitmaps. Each 5-bit or 6-bit channel is widened
  ''' by repeating its top bits; the 1-bit alpha of Format16bppArgb1555 becomes 0 or 255. Pixels that
  ''' the data does not reach are 0, as in a new bitmap.
  ''' </summary>
  Public Shared Function bitmapFrom16bppPixels(ByVal pixels As Byte(), ByVal width As Integer, ByVal height As Integer, ByVal format As Imaging.PixelFormat) As Bitmap
    ' Source rows are padded to a multiple of 4 bytes: width 3 gives 6 bytes, rounded up to 8.
    Dim stride As Integer = (width * 2 + 3) And Not 3
    Dim argb(width * height - 1) As Integer
    For p As Integer = 0 To argb.Length - 1
      ' Byte offset of pixel p: its row times the stride, plus two bytes per column.
      Dim i As Integer = (p \ width) * stride + (p Mod width) * 2
      Dim v As Integer = If(i + 1 < pixels.Length, pixels(i) Or (CInt(pixels(i + 1)) << 8), 0)
      If format = Imaging.PixelFormat.Format16bppRgb565 Then
        ' In the 565 layout, red is the top 5 bits, green the middle 6 and blue the low 5. Green
        ' is placed in the high bits of its byte, and its top 2 bits are repeated below.
        argb(p) = &HFF000000 Or (widen5(v >> 11) << 16) Or ((((v >> 3) And &HFC) Or ((v >> 9) And 3)) << 8) Or widen5(v)
      Else
        ' The 555 layouts use bits 10 to 14, 5 to 9 and 0 to 4; only the 1555 format reads bit 15
        ' as alpha, and other formats are opaque.
        argb(p) = If(format = Imaging.PixelFormat.Format16bppArgb1555 AndAlso (v And &H8000) = 0, 0, &HFF000000) Or (widen5(v >> 10) << 16) Or (widen5(v >> 5) << 8) Or widen5(v)
      End If
    Next
    Dim bmp As New Bitmap(width, height, Imaging.PixelFormat.Format32bppArgb)
    Dim bmpData As Imaging.BitmapData = bmp.LockBits(New Rectangle(0, 0, width, height), Imaging.ImageLockMode.WriteOnly, Imaging.PixelFormat.Format32bppArgb)
    ' One contiguous copy is enough because a 32-bit row has no padding, so the locked stride is
    ' width times 4.
    Runtime.InteropServices.Marshal.Copy(argb, 0, bmpData.Scan0, argb.Length)
    bmp.UnlockBits(bmpData)
    Return bmp
  End Function

  ''' <summary>The low 5 bits of v as an 8-bit channel.</summary>
  Private Shared Function widen5(ByVal v As Integer) As Integer
    ' Shifts the 5 bits to the top of the byte and repeats their top 3 bits below: 31 gives 255,
    ' and 16 gives 132.
    Return ((v And 31) << 3) Or ((v And 31) >> 2)
  End Function

  ''' <summary>
  ''' A Nothing URL throws before anything is logged or started.
  ''' </summary>
  Public Shared Sub openWebpageURL(ByVal url As String)
    If url Is Nothing Then Throw New System.ApplicationException("can't open a null URL")
    Logviewer.LogEvent("Opening webpage: " & url)
    Try
      Process.Start(url)
      Logviewer.LogEvent("done.")
    Catch ex As Exception
      ' If the default handler fails, Internet Explorer is started from its standard path, and
      ' failing that the desktop's opener, xdg-open. The message shows the first exception.
      Try
        Process.Start("C:\Program Files\Internet Explorer\iexplore.exe", url)
      Catch ex2 As Exception
        Try
          Process.Start("xdg-open", url)
        Catch ex3 As Exception
          LogViewer.LogEvent("Failed to open page.  " & ex.ToString)
          MsgBox(My.Resources.LocalizedResources.txtFailedToOpenWebpage & "  " & ex.ToString)
        End Try
      End Try
    End Try

  End Sub
End Class
