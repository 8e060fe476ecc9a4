''' <summary>
''' Holds the full player list plus file-level settings; LoadPlayers and SavePlayers move all of it
''' to and from Players.Xml in the startup folder in a single pass.
''' </summary>
Public Class clsPlayers
    Private m_Players() As clsPlayer
    ''' <summary>
    ''' Next id handed out by AddPlayer; read from and written to the NextNum attribute, defaulting
    ''' to 1 when absent.
    ''' </summary>
    Private m_NextID As Integer = 1
    Private m_RememberMe As Boolean
    Private m_SavedID As Integer

    Public Property RememberMe() As Boolean
        Get
            Return m_RememberMe
        End Get
        Set(ByVal Value As Boolean)
            m_RememberMe = Value
        End Set
    End Property

    Public Property SavedID() As Integer
        Get
            Return m_SavedID
        End Get
        Set(ByVal Value As Integer)
            m_SavedID = Value
        End Set
    End Property

    Public ReadOnly Property Players() As clsPlayer()
        Get
            Return m_Players
        End Get
    End Property

    ''' <summary>
    ''' Appends a player to the list; with AssignID it first gives the player the next id, resets
    ''' its save counter to 1 and creates a "Default" saved-game entry, and that SaveAGame call
    ''' already rewrites the player file before the player is in this list.
    ''' </summary>
    Public Sub AddPlayer(ByVal Player As clsPlayer, Optional ByVal AssignID As Boolean = True)
        Dim n As Integer
        If AssignID Then
            Player.PlayerId = m_NextID
            m_NextID += 1
            Player.NextSaveNum = 1
            Player.SaveAGame("Default")
        End If
        ' n is the index of the last used slot and the player goes to n + 1: it is -1 for a
        ' missing or empty array, which is then sized to one slot, otherwise the old upper bound
        ' after the array grows by one.
        If IsNothing(m_Players) Then
            ReDim m_Players(0)
            n = -1
        Else
            n = UBound(m_Players)
            If n < 0 Then
                ReDim m_Players(0)
            Else
                ReDim Preserve m_Players(n + 1)
            End If
        End If
        m_Players(n + 1) = Player
    End Sub

    ''' <summary>
    ''' Replaces by id rather than by position, so every entry with that id is swapped for the given
    ''' object; an id not in the list changes nothing.
    ''' </summary>
    Public Sub UpdatePlayer(ByVal Player As clsPlayer)
        For i As Integer = 0 To UBound(m_Players)
            If m_Players(i).PlayerId = Player.PlayerId Then
                m_Players(i) = Player
            End If
        Next
    End Sub

    ''' <summary>
    ''' Only flags the player; the entry stays in the list and is left out the next time SavePlayers
    ''' writes the file.
    ''' </summary>
    Public Sub DeletePlayer(ByVal Player As clsPlayer)
        If IsNothing(Player) Then Exit Sub
        Player.Deleted = True
    End Sub

    ''' <summary>
    ''' Rebuilds the list from Players.Xml and returns it; root attributes and per-player values
    ''' fall back to defaults when absent, and any exception is only written to debug output.
    ''' </summary>
    Public Function LoadPlayers() As clsPlayer()
        ' Starts from an empty array so every early return below hands back an empty list rather
        ' than Nothing.
        ReDim m_Players(-1)
        Try
            Dim doc As New Xml.XmlDocument
            ' With no resolver, loading does not fetch external resources referenced by the file.
            doc.XmlResolver = Nothing
            Dim sFileName As String = Application.StartupPath & "/" & PlayerFile
            If Not IO.File.Exists(sFileName) Then
                Debug.WriteLine("No Player File " & sFileName)
                Return m_Players
            End If
            doc.Load(sFileName)
            Dim mainnode As Xml.XmlElement = doc.SelectSingleNode("/PlayerSettings")
            If IsNothing(mainnode) Then
                Debug.WriteLine("No PlayerSettings Node")
                Return m_Players
            End If
            If mainnode.HasAttribute("RememberMe") Then
                ' CBool accepts the True/False text that SavePlayers writes; other text throws and
                ' ends loading through the catch.
                m_RememberMe = CBool(mainnode.Attributes("RememberMe").Value)
            Else : m_RememberMe = False
            End If
            If mainnode.HasAttribute("SavedID") Then
                m_SavedID = CInt(mainnode.Attributes("SavedID").Value)
            Else : m_SavedID = 0
            End If
            If mainnode.HasAttribute("NextNum") Then
                m_NextID = CInt(mainnode.Attributes("NextNum").Value)
            Else : m_NextID = 1
            End If
            Dim nd As Xml.XmlElement = doc.SelectSingleNode("/PlayerSettings/Players")
            ' A missing Players element leaves the list empty but keeps the root settings already
            ' read above.
            If IsNothing(nd) Then
                Debug.WriteLine("No Players Node")
                Return m_Players
            End If
            Dim nodes As Xml.XmlNodeList = doc.SelectNodes("/PlayerSettings/Players/Player")
            If IsNothing(nodes) Then
                Debug.WriteLine("No Player Nodes")
                Return m_Players
            End If
            ' Sized to the number of Player elements, so n walks from 0 to Count - 1 as each one
            ' is read.
            ReDim m_Players(nodes.Count - 1)
            Dim n As Integer
            Dim p As clsPlayer
            n = 0
            For Each nEl As Xml.XmlElement In nodes
                p = New clsPlayer
                If nEl.HasAttribute("NextSaveNum") Then
                    p.NextSaveNum = CInt(nEl.Attributes("NextSaveNum").Value)
                Else : p.NextSaveNum = 1
                End If
                If nEl.HasAttribute("PlayerId") Then
                    p.PlayerId = CInt(nEl.Attributes("PlayerId").Value)
                Else : p.PlayerId = 1
                End If
                If nEl.HasAttribute("PlayerName") Then
                    p.PlayerName = nEl.Attributes("PlayerName").Value
                Else : p.PlayerName = "1"
                End If
                ' Each player starts with an empty saved-game array, replaced only when a
                ' SavedGames element exists.
                Dim g(-1) As clsSavedGame
                p.SavedGames = g
                Dim nSavedGames As Xml.XmlElement = nEl.SelectSingleNode("SavedGames")
                If Not IsNothing(nSavedGames) Then
                    Dim nsg As Xml.XmlNodeList = nEl.SelectNodes("SavedGames/SavedGame")
                    If Not IsNothing(nsg) Then
                        ReDim g(nsg.Count - 1)
                        p.SavedGames = g
                        Dim nGame As Xml.XmlElement
                        Dim ng As Integer
                        Dim sg As clsSavedGame
                        ng = 0
                        For Each nGame In nsg
                            sg = New clsSavedGame
                            If nGame.HasAttribute("FileName") Then
                                sg.FileName = nGame.Attributes("FileName").Value
                            Else : sg.FileName = ""
                            End If
                            ' A missing SaveID becomes -1, stored as text like the other fields.
                            If nGame.HasAttribute("SaveID") Then
                                sg.SaveID = nGame.Attributes("SaveID").Value
                            Else : sg.SaveID = -1
                            End If
                            If nGame.HasAttribute("SaveName") Then
                                sg.SaveName = nGame.Attributes("SaveName").Value
                            Else : sg.SaveName = ""
                            End If
                            If nGame.HasAttribute("Version") Then
                                sg.Version = nGame.Attributes("Version").Value
                            Else : sg.Version = ""
                            End If

                            p.SavedGames(ng) = sg
                            ng += 1
                        Next
                    End If

                End If
                Dim nStats As Xml.XmlElement = nEl.SelectSingleNode("GameStatistics")

                ' The whole GameStatistics element, wrapper included, is passed to FromXML, while
                ' SavePlayers writes the ToXML text inside that wrapper.
                If Not IsNothing(nStats) Then p.Stats.FromXML(nStats.OuterXml)

                m_Players(n) = p
                n += 1
            Next
            Return m_Players
        Catch ex As Exception
            Debug.WriteLine("Error Loading Players file " & ex.ToString)
        End Try
        Return m_Players
    End Function

    ''' <summary>
    ''' Rebuilds the entire document from memory and overwrites Players.Xml, so anything changed in
    ''' the file since LoadPlayers is lost; numbers and Booleans become attribute text on
    ''' assignment.
    ''' </summary>
    Public Sub SavePlayers()
        Try
            Dim doc As New Xml.XmlDocument
            Dim sFileName As String = Application.StartupPath & "/" & PlayerFile
            Dim node, nGames, ng As Xml.XmlElement
            Dim atr As Xml.XmlAttribute
            Dim main As Xml.XmlElement
            Dim nodes As Xml.XmlElement
            main = doc.CreateElement("PlayerSettings")
            atr = doc.CreateAttribute("NextNum")
            atr.Value = m_NextID
            main.Attributes.Append(atr)
            atr = doc.CreateAttribute("RememberMe")
            atr.Value = m_RememberMe
            main.Attributes.Append(atr)
            atr = doc.CreateAttribute("SavedID")
            atr.Value = m_SavedID
            main.Attributes.Append(atr)
            nodes = doc.CreateElement("Players")
            If Not IsNothing(m_Players) Then
                For Each p As clsPlayer In m_Players
                    ' Deleted players are simply not written, which is how DeletePlayer takes
                    ' effect.
                    If Not p.Deleted Then
                        node = doc.CreateElement("Player")
                        atr = doc.CreateAttribute("NextSaveNum")
                        atr.Value = p.NextSaveNum
                        node.Attributes.Append(atr)
                        atr = doc.CreateAttribute("PlayerId")
                        atr.Value = p.PlayerId
                        node.Attributes.Append(atr)
                        atr = doc.CreateAttribute("PlayerName")
                        atr.Value = p.PlayerName
                        node.Attributes.Append(atr)
                        ' A SavedGames element is written even when the player has no games, so
                        ' loading always finds one.
                        nGames = doc.CreateElement("SavedGames")
                        If Not IsNothing(p.SavedGames) Then
                            For Each sg As clsSavedGame In p.SavedGames
                                ng = doc.CreateElement("SavedGame")
                                atr = doc.CreateAttribute("FileName")
                                atr.Value = sg.FileName
                                ng.Attributes.Append(atr)
                                atr = doc.CreateAttribute("SaveID")
                                atr.Value = sg.SaveID
                                ng.Attributes.Append(atr)
                                atr = doc.CreateAttribute("SaveName")
                                atr.Value = sg.SaveName
                                ng.Attributes.Append(atr)
                                atr = doc.CreateAttribute("Version")
                                atr.Value = sg.Version
                                ng.Attributes.Append(atr)
                                nGames.AppendChild(ng)
                            Next

                        End If
                        node.AppendChild(nGames)
                        Dim sx As Xml.XmlElement
                        sx = doc.CreateElement("GameStatistics")
                        sx.InnerXml = p.Stats.ToXML
                        node.AppendChild(sx)
                        nodes.AppendChild(node)
                    End If
                Next
            End If
            main.AppendChild(nodes)
            doc.AppendChild(main)
            doc.Save(sFileName)

        Catch ex As Exception
            ' A save failure is reported to the user, as the saved-game file's own save does.
            MsgBox("Error Saving Players file " & ex.ToString)
        End Try
    End Sub
    
End Class
