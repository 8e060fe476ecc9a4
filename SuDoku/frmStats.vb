Public Class frmStats

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Sums games and time over all of a player's entries; a missing stats object, a missing list
    ''' or zero total games all give "No Games Played".
    ''' </summary>
    Private Function GetPlayerTotals(ByVal stats As clsStats) As String
        GetPlayerTotals = ""
        If IsNothing(stats) Then
            GetPlayerTotals = "No Games Played"
            Exit Function

        End If

        If IsNothing(stats.Stats) Then
            GetPlayerTotals = "No Games Played"
            Exit Function

        End If
        Dim totGames As Integer = 0
        Dim totTime As Integer = 0
        Dim bestTime As Integer = 0
        Dim aStat As clsOneStat

        For Each aStat In stats.Stats
            totGames += aStat.TotalGames
            totTime += aStat.TotalTime
            ' Zero counts as unset, so the first value is taken and then any smaller one; for best
            ' times 120 then 90 the result is 90. An entry with no best time (0) is passed over.
            If aStat.BestTime > 0 And (aStat.BestTime < bestTime Or bestTime = 0) Then
                bestTime = aStat.BestTime

            End If


        Next
        If totGames = 0 Then
            GetPlayerTotals = "No Games Played"
            Exit Function

        End If

        GetPlayerTotals = "Total Games = " & totGames
        GetPlayerTotals &= ", Best Time = " & TimeString(bestTime)
        ' Total time over total games, rounded by CInt: 250 over 3 is 83.33, giving 83.
        GetPlayerTotals &= ", Average Time = " & TimeString(CInt(totTime / totGames))

    End Function

    ''' <summary>
    ''' Builds the line for one grid size and level; the average is computed only when games were
    ''' played, and zero is shown otherwise so nothing is divided by zero.
    ''' </summary>
    Private Function GetStatsString(ByVal aStat As clsOneStat) As String
        GetStatsString = ""
        GetStatsString = "Grid Size = " & aStat.Size
        GetStatsString &= ", Difficultity = " & aStat.Level
        GetStatsString &= ", Total Games = " & aStat.TotalGames
        GetStatsString &= ", Best Time = " & TimeString(CInt(aStat.BestTime))

        If aStat.TotalGames > 0 Then
            GetStatsString &= ", Average Time = " & TimeString(CInt(aStat.TotalTime / aStat.TotalGames))
        Else
            GetStatsString &= ", Average Time = " & TimeString(0)

        End If

    End Function


    ''' <summary>
    ''' Loads every player, adds a root node with their totals and a child node per entry, and
    ''' expands only the player whose ID matches DefPlayerID; nodes are appended, so a second call
    ''' repeats them.
    ''' </summary>
    Public Sub InitStats(ByVal DefPlayerID As Integer)
        Dim players As New clsPlayers
        Dim pnode As TreeNode
        Dim node As TreeNode

        players.LoadPlayers()
        For Each aPlayer As clsPlayer In players.Players
            pnode = TreeView1.Nodes.Add("Stats for player : " & aPlayer.PlayerName & " - " & GetPlayerTotals(aPlayer.Stats))

            For Each aStat As clsOneStat In aPlayer.Stats.Stats
                node = New TreeNode(GetStatsString(aStat))
                pnode.Nodes.Add(node)

            Next
            If aPlayer.PlayerId = DefPlayerID Then

                pnode.ExpandAll()

            End If

        Next

    End Sub


    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Close()

    End Sub
End Class
