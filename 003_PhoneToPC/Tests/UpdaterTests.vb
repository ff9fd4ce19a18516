Public Class UpdaterTests

    <Fact>
    Public Sub OnlyANewerVersionCounts()
        Assert.True(MPUpdater.Updater.isNewer("1.2", "1.1.9.9"))
        Assert.True(MPUpdater.Updater.isNewer("10.0", "9.1.0.0"))
        Assert.False(MPUpdater.Updater.isNewer("1.1.0.0", "1.1.0.0"))
        Assert.False(MPUpdater.Updater.isNewer("1.0.9", "1.1.0.0"))
        Assert.False(MPUpdater.Updater.isNewer("not a version", "1.1.0.0"))
    End Sub

End Class
