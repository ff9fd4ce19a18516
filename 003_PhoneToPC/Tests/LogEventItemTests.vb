Imports System.Runtime.CompilerServices
Imports System.Text.RegularExpressions
Imports MPCrashReporter

Public Class LogEventItemTests

    ''' <summary>
    ''' NoInlining keeps this helper as a frame of its own, so the stack depth that ToString
    ''' measures for it cannot change with JIT inlining.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Shared Function LogEvent(level As Integer, message As String) As LogEventItem
        Return New LogEventItem(level, message)
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Shared Function callAtDepth(depth As Integer) As LogEventItem
        If depth > 0 Then Return callAtDepth(depth - 1)
        Return LogEvent(3, "deep")
    End Function

    ' The depth that ToString marks: ">[n]" for full blocks of 30, then one ">" more than the rest.
    Private Shared Function markedDepth(text As String) As Integer
        ' For example, ">[30]" followed by twelve ">" gives 30 + 12 - 1 = 41. When the bracket
        ' group is absent, no full block was marked.
        Dim m As Match = Regex.Match(text, "^\d\d:\d\d:\d\d\.\d{3} (?:>\[(\d+)\])?(>+) ")
        Assert.True(m.Success, text)
        Return If(m.Groups(1).Success, CInt(m.Groups(1).Value), 0) + m.Groups(2).Length - 1
    End Function

    <Fact>
    Public Sub ItemNamesItsCallerAndMarksDepthInBlocksOfThirty()
        Dim shallow As String = LogEvent(2, "hello").ToString()
        Assert.EndsWith(" 02 ItemNamesItsCallerAndMarksDepthInBlocksOfThirty - hello", shallow)

        Dim deep As String = callAtDepth(40).ToString()
        Assert.EndsWith(" 03 callAtDepth - deep", deep)
        ' Only the difference is asserted, because the absolute depth includes whatever frames the
        ' test runner adds above the test.
        Assert.Equal(41, markedDepth(deep) - markedDepth(shallow))
        Assert.Contains(">[", deep)
    End Sub

    <Fact>
    Public Sub ItemWithoutMessageIsRefused()
        Assert.ThrowsAny(Of Exception)(Function() New LogEventItem(1, Nothing))
    End Sub

End Class
