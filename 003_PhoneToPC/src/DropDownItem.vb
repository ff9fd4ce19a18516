''' <summary>
''' Combo box entry that shows a device's name and holds the device in Tag.
''' </summary>
Public Class DropDownItem

    Public Tag As PodObject
    Public Sub New(ByRef thisDevice As PodObject)
        Tag = thisDevice
    End Sub

    Public Overrides Function ToString() As String
        Return Tag.DeviceName
    End Function
End Class
