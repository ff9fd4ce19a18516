' Wraps one video for a preview list: either a file in a device's DCIM folder or a library track.
' Each member branches on which constructor built the item. Track items hand work to the track
' object. DCIM items use the path directly, or go through iphoneObject when the device's isIPhone
' flag is set. The size text and the temporary local copy are worked out once and kept in fields,
' so calling getLocalFilePath before copyFileToPath lets the copy reuse that temp file.
Option Compare Text
Option Strict On
Option Infer Off
Imports System.IO


Public Class P2PVideoPreviewItem
    Enum P2PVideoPreviewItemType
        DCIM_TYPE
        TRACK_TYPE
    End Enum
    ''' <summary>
    ''' Only one of _pmt and _dcimPath is set, depending on the constructor; _type is what every
    ''' member checks to pick the one to read.
    ''' </summary>
    Private _type As P2PVideoPreviewItemType
    Private _pmt As PodMusicTrack
    Private _dcimPath As String
    Private _device As PodObject
    Private _index As Integer
    ''' <summary>
    ''' Nothing means the size text hasn't been computed yet; once set, later changes to the file
    ''' size are not picked up.
    ''' </summary>
    Private _cachedFileLength As String
    ''' <summary>
    ''' Filled only for DCIM items on an iPhone device, the first time getLocalFilePath runs.
    ''' </summary>
    Private _tempPreviewPath As String

    Public Sub New(ByVal dcimPath As String, ByRef podDevice As PodObject)
        _type = P2PVideoPreviewItemType.DCIM_TYPE
        _dcimPath = dcimPath
        _device = podDevice
    End Sub
    Public Sub New(ByRef pmt As PodMusicTrack)
        _type = P2PVideoPreviewItemType.TRACK_TYPE
        _pmt = pmt
        ' Taking the device from the track means both kinds of item have a _device to read.
        _device = pmt.parentDevice
    End Sub

    ''' <summary>
    ''' Stored as an Integer but exposed as a String, so the setter's CInt throws on non-numeric
    ''' text.
    ''' </summary>
    Public Property Index() As String
        Get
            Return CStr(_index)
        End Get
        Set(ByVal value As String)
            _index = CInt(value)
        End Set
    End Property
    Public ReadOnly Property Name() As String
        Get
            If _type = P2PVideoPreviewItemType.DCIM_TYPE Then
                Return Path.GetFileName(_dcimPath)
            Else
                Return _pmt.Name
            End If
        End Get
    End Property
    Public ReadOnly Property Artist() As String
        Get
            If _type = P2PVideoPreviewItemType.DCIM_TYPE Then
                Return "DCIM " & My.Resources.LocalizedResources.txtPreviewPanelRecordedOnDevice
            Else
                Return _pmt.Artist
            End If
        End Get
    End Property
    Public ReadOnly Property Time() As String
        Get
            If _type = P2PVideoPreviewItemType.DCIM_TYPE Then
                ' DCIM items carry no duration, so the time column is left blank.
                Return ""
            Else
                Return _pmt.Time
            End If
        End Get
    End Property
    Public ReadOnly Property Length() As String
        Get
            If _cachedFileLength Is Nothing Then
                Dim byteLength As ULong
                If _type = P2PVideoPreviewItemType.DCIM_TYPE Then
                    If _device.isIPhone Then
                        byteLength = _device.iphoneObject.FileSize(_dcimPath)
                    Else
                        Dim fi As New FileInfo(_dcimPath)
                        byteLength = CULng(fi.Length)
                    End If
                Else
                    byteLength = _pmt.byteSize
                End If
                ' Dividing by 1048576 turns bytes into megabytes as a Double. For example, 5767168
                ' bytes gives 5.5, shown as "5.5 MB".
                _cachedFileLength = (byteLength / 1048576).ToString("#,##0.0 MB")
            End If
            Return _cachedFileLength
        End Get
    End Property
    Public ReadOnly Property Extension() As String
        Get
            If _type = P2PVideoPreviewItemType.DCIM_TYPE Then
                Return Path.GetExtension(_dcimPath)
            Else
                Return Path.GetExtension(_pmt.FileSource)
            End If
        End Get
    End Property

    Public Function getLocalFilePath() As String
        If _type = P2PVideoPreviewItemType.DCIM_TYPE Then
            If _device.isIPhone Then
                If _tempPreviewPath Is Nothing Then
                    ' The temp copy is made once and then reused by later calls and by
                    ' copyFileToPath.
                    _tempPreviewPath = iPhoneImporter.loadTempFileFromDevice(_dcimPath, _device.iphoneObject, 200, False)
                End If
                Return _tempPreviewPath
            Else
                Return _dcimPath
            End If
        Else
            Return _pmt.getLocalFilePath
        End If
    End Function

    Public Sub copyFileToPath(ByVal targetPath As String)
        If _type = P2PVideoPreviewItemType.DCIM_TYPE Then
            If _device.isIPhone Then
                ' With no temp copy yet, the file is read straight from the device into
                ' targetPath.
                If _tempPreviewPath Is Nothing Then
                    _device.iphoneObject.CopyFromDeviceToComputer(_dcimPath, targetPath, "com.apple.afc")
                Else
                    ' Passing True lets an existing file at targetPath be overwritten.
                    File.Copy(_tempPreviewPath, targetPath, True)
                End If
            Else
                File.Copy(_dcimPath, targetPath, True)
            End If
        Else
            _pmt.copyFileToPath(targetPath)
        End If

    End Sub
    Public ReadOnly Property PMT() As PodMusicTrack
        Get
            Return _pmt
        End Get
    End Property
    Public ReadOnly Property Type() As P2PVideoPreviewItemType
        Get
            Return _type
        End Get
    End Property
End Class
