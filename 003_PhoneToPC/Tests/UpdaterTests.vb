''' <summary>
''' Tests the web-page opener and the version comparison behind the update check. The first test
''' writes a shell script into a temporary folder, points the BROWSER environment variable at it,
''' and expects the URL given to Utilities.openWebpageURL to reach the script whole. The second test
''' passes version pairs to Updater.isNewer.
''' </summary>
Public Class UpdaterTests

    <Fact>
    Public Sub AWebPageGoesToTheProgramThatBrowserNames()
        Dim folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        Dim browser As String = Path.Combine(folder, "browser"), opened As String = Path.Combine(folder, "opened")
        ' The script writes its first argument into the file "opened". Quoting "$1" keeps the
        ' URL's "?" and "&" as part of one argument.
        File.WriteAllText(browser, "#!/bin/sh" & vbLf & "echo ""$1"" > '" & opened & "'" & vbLf)
        Diagnostics.Process.Start("chmod", "+x " & browser).WaitForExit()
        Environment.SetEnvironmentVariable("BROWSER", browser)
        ' On a thread of its own, so that a failure's modal message fails the test instead of stopping the run.
        Dim opening As New Threading.Thread(Sub() Utilities.openWebpageURL("http://example.test/podtopc/?a=1&b=2")) With {.IsBackground = True}
        opening.Start()
        Assert.True(opening.Join(10000), "The web page could not be opened")
        Dim waited As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
        ' The script runs apart from the test, so the test waits up to 10 seconds for the file to
        ' be written.
        Do Until File.Exists(opened) AndAlso File.ReadAllText(opened) <> "" OrElse waited.ElapsedMilliseconds > 10000
            Threading.Thread.Sleep(50)
        Loop
        ' echo adds a line feed after the URL, so the expected text ends with vbLf.
        Assert.Equal("http://example.test/podtopc/?a=1&b=2" & vbLf, File.ReadAllText(opened))
    End Sub

    <Fact>
    Public Sub OnlyANewerVersionCounts()
        Assert.True(MPUpdater.Updater.isNewer("1.2", "1.1.9.9"))
        ' The parts are compared as numbers, not as text, so major version 10 is above 9.
        Assert.True(MPUpdater.Updater.isNewer("10.0", "9.1.0.0"))
        ' Equal versions give False because isNewer needs a strictly greater version.
        Assert.False(MPUpdater.Updater.isNewer("1.1.0.0", "1.1.0.0"))
        Assert.False(MPUpdater.Updater.isNewer("1.0.9", "1.1.0.0"))
        Assert.False(MPUpdater.Updater.isNewer("not a version", "1.1.0.0"))
    End Sub

End Class
