''' <summary>
''' Exercises clsPlayers and clsPlayer through the players file. Each check loads a fresh
''' clsPlayers, so it sees only what SavePlayers or UpdateOnePlayer wrote. AddPlayer, shared with
''' StatsTests, adds one player and saves at once.
''' </summary>
Public Class PlayerTests
    Inherits ScratchFolder

    Friend Shared Function AddPlayer(ByVal players As clsPlayers, ByVal sName As String) As clsPlayer
        Dim p As New clsPlayer
        p.PlayerName = sName
        players.AddPlayer(p, True)
        players.SavePlayers()
        Return p
    End Function

    Private Shared Function FindPlayer(ByVal sName As String) As clsPlayer
        ' Returns Nothing when no saved player has the name; the rename check relies on this.
        Return New clsPlayers().LoadPlayers().FirstOrDefault(Function(p) p.PlayerName = sName)
    End Function

    <Fact>
    Public Sub PlayersAreAddedRenamedAndDeleted()
        Dim players As New clsPlayers
        players.LoadPlayers()
        Dim ann As clsPlayer = AddPlayer(players, "Ann")
        ' Reloading before the second add shows that ids continue from the saved players: Bob gets
        ' Ann's id plus one.
        players = New clsPlayers
        players.LoadPlayers()
        Dim bob As clsPlayer = AddPlayer(players, "Bob")
        Assert.Equal(ann.PlayerId + 1, bob.PlayerId)
        Assert.Equal("Default", FindPlayer("Bob").SavedGames(0).SaveName)
        ' A new player starts with one saved game named Default, stored as
        ' SavedGames/<name>.<id>.1.sav.
        Assert.Equal("SavedGames/Bob." & bob.PlayerId & ".1.sav", FindPlayer("Bob").SavedGames(0).FileName)

        bob.PlayerName = "Robert"
        ' The rename is written without SavePlayers, and the player keeps the same id.
        bob.UpdateOnePlayer()
        Assert.Null(FindPlayer("Bob"))
        Assert.Equal(bob.PlayerId, FindPlayer("Robert").PlayerId)

        players = New clsPlayers
        Dim loaded() As clsPlayer = players.LoadPlayers()
        players.DeletePlayer(loaded.First(Function(p) p.PlayerName = "Ann"))
        ' The deletion reaches the file only after SavePlayers.
        players.SavePlayers()
        Assert.Equal({"Robert"}, New clsPlayers().LoadPlayers().Select(Function(p) p.PlayerName))
    End Sub

    <Fact>
    Public Sub RememberedPlayerComesBackAfterReload()
        Dim players As New clsPlayers
        players.LoadPlayers()
        Dim ann As clsPlayer = AddPlayer(players, "Ann")
        players.SavedID = ann.PlayerId
        players.RememberMe = True
        players.SavePlayers()

        Dim reloaded As New clsPlayers
        reloaded.LoadPlayers()
        Assert.True(reloaded.RememberMe)
        Assert.Equal(ann.PlayerId, reloaded.SavedID)
    End Sub
End Class
