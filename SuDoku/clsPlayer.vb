''' <summary>
''' Describes one saved-game entry as stored in the player file; SaveID is held as text, so the
''' numeric save number is converted to a string when assigned.
''' </summary>
Public Class clsSavedGame
    Public FileName As String
    Public Version As String
    Public SaveName As String
    Public SaveID As String
End Class

Public Class clsPlayer
    Private m_Name As String
    Private m_PlayerID As Integer
    Private m_NextSaveNumber As Integer
    Private m_SavedGames() As clsSavedGame
    Private m_Deleted As Boolean
    ''' <summary>
    ''' Created together with the player, so Stats is never Nothing; SaveMe hands this same object
    ''' to the loaded copy it writes out.
    ''' </summary>
    Private m_Stats As New clsStats

    Public Property Deleted() As Boolean
        Get
            Return m_Deleted
        End Get
        Set(ByVal Value As Boolean)
            m_Deleted = Value
        End Set
    End Property

    Public Property PlayerName() As String
        Get
            Return m_Name
        End Get
        Set(ByVal Value As String)
            m_Name = Value
        End Set
    End Property

    Public Property PlayerId() As Integer
        Get
            Return m_PlayerID
        End Get
        Set(ByVal Value As Integer)
            m_PlayerID = Value
        End Set
    End Property

    Public Property SavedGames() As clsSavedGame()
        Get
            Return m_SavedGames
        End Get
        Set(ByVal Value As clsSavedGame())
            m_SavedGames = Value
        End Set
    End Property

    Public Property NextSaveNum() As Integer
        Get
            Return m_NextSaveNumber
        End Get
        Set(ByVal Value As Integer)
            m_NextSaveNumber = Value
        End Set
    End Property

    Public ReadOnly Property Stats() As clsStats
        Get
            Return m_Stats
        End Get
    End Property

    ''' <summary>
    ''' Builds a relative path from the name, the id and the current save number, then advances the
    ''' number so each call yields a new name; for player "Ann" with id 3 and number 5 it returns
    ''' SavedGames/Ann.3.5.sav and leaves the number at 6.
    ''' </summary>
    Public Function GetNextSaveFileName() As String
        Dim Res As String

        Res = SavedGameDir & "/" & m_Name & "." & m_PlayerID & "." & m_NextSaveNumber & ".sav"
        m_NextSaveNumber += 1

        Return Res
    End Function

    ''' <summary>
    ''' Reloads the whole player file into a separate list, replaces every entry whose id matches
    ''' this player with this object, and writes the file back; SavePlayers reports a failed write,
    ''' other failures only reach debug output.
    ''' </summary>
    Public Sub UpdateOnePlayer()
        Try
            Dim pl As New clsPlayers
            pl.LoadPlayers()
            pl.UpdatePlayer(Me)
            pl.SavePlayers()
        Catch ex As Exception
            Debug.WriteLine("Error Updating One Player " & ex.ToString)
        End Try
    End Sub

    Public Sub SaveAGame(ByVal sName As String)
        Dim n As Integer
        ' Handles both a missing array and an empty one (UBound -1), so the new entry always lands
        ' at index n.
        If IsNothing(m_SavedGames) Then
            ReDim m_SavedGames(0)
            n = 0
        Else
            n = UBound(m_SavedGames) + 1
            If n = 0 Then
                ReDim m_SavedGames(0)
            Else
                ReDim Preserve m_SavedGames(n)
            End If

        End If
        m_SavedGames(n) = New clsSavedGame
        m_SavedGames(n).SaveName = sName
        ' Read before GetNextSaveFileName advances the counter, so SaveID matches the number
        ' inside the file name.
        m_SavedGames(n).SaveID = Me.m_NextSaveNumber
        m_SavedGames(n).FileName = Me.GetNextSaveFileName
        m_SavedGames(n).Version = Application.ProductVersion
        UpdateOnePlayer()
    End Sub

    Public Sub UpdateStats(ByVal GameSize As Integer, ByVal Level As Integer, ByVal TotalTime As Integer)
        m_Stats.UpdateStats(GameSize, Level, TotalTime)
    End Sub

    ''' <summary>
    ''' Unlike UpdateOnePlayer, copies only the statistics onto the matching entry of a freshly
    ''' loaded list, leaving that entry's name and saved games as the file had them.
    ''' </summary>
    Public Sub SaveMe()
        Try
            Dim pl As New clsPlayers
            pl.LoadPlayers()
            For Each p As clsPlayer In pl.Players
                If p.PlayerId = Me.PlayerId Then
                    p.m_Stats = m_Stats
                End If
            Next
            pl.SavePlayers()
        Catch ex As Exception
            Debug.WriteLine("Error Saving single Player")
        End Try
    End Sub

End Class
