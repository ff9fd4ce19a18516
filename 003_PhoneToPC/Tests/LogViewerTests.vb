Imports System.Windows.Forms
Imports MPCrashReporter

Public Class LogViewerTests

    <Fact>
    Public Sub EventLogWindowListsEachEventWithItsCaller()
        LogViewer.LogEvent(LogViewer.P2PSEVERITY.P2PSEVERITY_Error, "disk is full")
        LogViewer.LogEvent("plain note")
        Dim window As Form = LogViewer.SharedInstance
        Dim handle As IntPtr = window.Handle
        Dim lines As String() = window.Controls.OfType(Of ListBox)().Single().Items.Cast(Of String)().ToArray()
        ' Other tests log at the same time, so the two lines are looked up, not taken from the end.
        Dim full As Integer = Array.FindIndex(lines, Function(l) l.EndsWith(" 03 EventLogWindowListsEachEventWithItsCaller - disk is full"))
        Dim note As Integer = Array.FindIndex(lines, Function(l) l.EndsWith(" 00 EventLogWindowListsEachEventWithItsCaller - plain note"))
        Assert.InRange(full, 0, note - 1)
    End Sub

End Class
