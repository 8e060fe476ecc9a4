''' <summary>
''' Checks per-player statistics kept by grid size and difficulty. The statistics are saved with the
''' player, read back through a fresh LoadPlayers, and shown on frmMain after a login.
''' </summary>
Public Class StatsTests
    Inherits ScratchFolder

    <Fact>
    Public Sub SolvedGamesAreCountedSavedAndReset()
        Dim players As New clsPlayers
        players.LoadPlayers()
        Dim p As clsPlayer = PlayerTests.AddPlayer(players, "Ann")

        ' Three games at (9, 5) give a total of 3, a best of 60, and an average of (100 + 60 + 90)
        ' / 3 = 83.33, read back as 83. An unplayed (9, 4) gives 0 for both total and average.
        p.UpdateStats(9, 5, 100)
        p.UpdateStats(9, 5, 60)
        p.UpdateStats(9, 5, 90)
        p.UpdateStats(4, 1, 30)
        p.SaveMe()

        Dim stats As clsStats = New clsPlayers().LoadPlayers()(0).Stats
        Assert.Equal(3, stats.TotalGames(9, 5))
        Assert.Equal(60, stats.BestTime(9, 5))
        Assert.Equal(83, stats.AverageTime(9, 5))
        Assert.Equal(1, stats.TotalGames(4, 1))
        Assert.Equal(30, stats.BestTime(4, 1))
        Assert.Equal(0, stats.TotalGames(9, 4))
        Assert.Equal(0, stats.AverageTime(9, 4))

        ' The reset reaches the file only after SaveMe.
        p.Stats.ResetStats()
        p.SaveMe()
        Assert.Equal(0, New clsPlayers().LoadPlayers()(0).Stats.TotalGames(9, 5))
    End Sub

    <Fact>
    Public Sub LoginShowsTheNewPlayersStatistics()
        Dim players As New clsPlayers
        players.LoadPlayers()
        Dim ann As clsPlayer = PlayerTests.AddPlayer(players, "Ann")
        Dim rob As clsPlayer = PlayerTests.AddPlayer(players, "Rob")
        rob.UpdateStats(9, 5, 60)
        players.RememberMe = True
        Dim frm As frmMain = NewMainForm()
        ' Logs in as Ann and then as Rob with RememberMe set; the statistics box must move on to
        ' Rob's figures.
        For Each p As clsPlayer In {ann, rob}
            players.SavedID = p.PlayerId
            players.SavePlayers()
            frm.ProcessLogin(True)
        Next
        Assert.Equal("Statistics for Grid Size 9 Difficultity 5 for player Rob", frm.gbStats.Text)
        Assert.Equal("1", frm.txtTotalGames.Text)
        frm.Dispose()
    End Sub
End Class
