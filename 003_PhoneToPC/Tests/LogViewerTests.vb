Imports System.Windows.Forms
Imports MPCrashReporter

Public Class LogViewerTests

    <Fact>
    Public Sub EventLogWindowListsEachEventWithItsCaller()
        LogViewer.LogEvent(LogLevel.ERROR_LOG, "disk is full")
        LogViewer.LogEvent("plain note")
        Dim window As Form = LogViewer.SharedInstance
        Dim handle As IntPtr = window.Handle
        Dim lines As String() = window.Controls.OfType(Of ListBox)().Single().Items.Cast(Of String)().ToArray()
        Assert.EndsWith(" 03 EventLogWindowListsEachEventWithItsCaller - disk is full", lines(lines.Length - 2))
        Assert.EndsWith(" 00 EventLogWindowListsEachEventWithItsCaller - plain note", lines(lines.Length - 1))
    End Sub

End Class
