''' <summary>
''' Lets the user pick, add, rename or delete a player profile held by clsPlayers, and stores the
''' chosen player id and the remember setting for the next session. Callers must call InitForm
''' before showing the form: it loads the player array, finds the saved player and fills the combo
''' box. Combo items are added in the same order as m_playerArr, so a combo SelectedIndex is used
''' directly as an array index. Handlers that add or delete players reload the array and refill the
''' combo to keep that pairing. OK copies the choice into PlayerSelected and saves, while Cancel
''' closes without saving.
''' </summary>
Public Class frmLogin

#Region "Private Variables for module level"
    Private m_Players As clsPlayers
    ''' <summary>
    ''' Kept parallel to cboPlayers.Items: item n shows the name of element n.
    ''' </summary>
    Private m_playerArr() As clsPlayer
    Private m_PlayerSelected As clsPlayer
#End Region

    Public ReadOnly Property RememberMe() As Boolean
        Get
            Return chkRememberMe.Checked()
        End Get
    End Property

    Public Property PlayerSelected() As clsPlayer
        Get
            Return m_PlayerSelected
        End Get
        Set(ByVal Value As clsPlayer)
            m_PlayerSelected = Value
        End Set
    End Property

    Private Sub InitCombo()
        Dim p As clsPlayer

        cboPlayers.Items.Clear()
        If IsNothing(m_playerArr) Then
            Exit Sub
        End If

        For Each p In m_playerArr
            cboPlayers.Items.Add(p.PlayerName)
        Next

        ' Only a player with a non-negative id is preselected in the list.
        If Not IsNothing(m_PlayerSelected) AndAlso m_PlayerSelected.PlayerId > -1 Then
            cboPlayers.Text = m_PlayerSelected.PlayerName
        End If

    End Sub
    Public Sub InitForm()
        Dim p As clsPlayer

        m_Players = New clsPlayers
        m_playerArr = m_Players.LoadPlayers

        chkRememberMe.Checked = m_Players.RememberMe()

        ' A negative SavedID means no player was saved. With duplicate ids the last match wins,
        ' because the loop does not stop early.
        If m_Players.SavedID >= 0 Then
            For Each p In m_playerArr
                If p.PlayerId = m_Players.SavedID Then
                    m_PlayerSelected = p
                End If
            Next
        End If

        InitCombo()

    End Sub
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim p As clsPlayer
        Dim frm As New frmPlayer

        frm.ShowDialog()
        If frm.SaveIt Then
            p = New clsPlayer
            p.PlayerName = frm.PlayerName

            m_Players.AddPlayer(p, True)
            m_Players.SavePlayers()

            ' Reloaded after saving so the array lines up with the refilled combo.
            m_playerArr = m_Players.LoadPlayers

            InitCombo()
            cboPlayers.Text = p.PlayerName

            SaveGameSettings(p.PlayerId)


        End If
        frm.Dispose()

    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        
        If Me.cboPlayers.Text.Length = 0 Then
            MsgBox("Select a name from the list before you delete")
            Exit Sub
        End If

        ' Both No and Cancel leave the player list unchanged.
        If MsgBox("Are you sure you want to delete Player " & Me.cboPlayers.Text & ">", MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then
            m_Players.DeletePlayer(m_playerArr(cboPlayers.SelectedIndex))
            m_Players.SavePlayers()
            m_playerArr = m_Players.LoadPlayers()
            cboPlayers.Text = ""
            InitCombo()
        End If


    End Sub

    Private Sub cmdEdit_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles cmdEdit.Click
        Dim frm As frmPlayer
        If Me.cboPlayers.Text.Length = 0 Then
            MsgBox("Select a name from the list before you edit")
            Exit Sub
        End If

        frm = New frmPlayer
        frm.PlayerName = Me.cboPlayers.Text
        frm.ShowDialog()

        If frm.SaveIt Then

            ' Renames the array element in place and saves only that player, so the array is not
            ' reloaded here.
            m_playerArr(cboPlayers.SelectedIndex).PlayerName = frm.PlayerName
            m_playerArr(cboPlayers.SelectedIndex).UpdateOnePlayer()

            InitCombo()
            cboPlayers.Text = frm.PlayerName
        End If

        frm.Dispose()


    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        If cboPlayers.SelectedIndex < 0 Then
            MsgBox("You must select a player")
            Exit Sub
        End If

        m_PlayerSelected = m_playerArr(cboPlayers.SelectedIndex)
        ' Stored on clsPlayers so that SavePlayers writes the id and the remember flag together.
        m_Players.SavedID = m_PlayerSelected.PlayerId
        m_Players.RememberMe = chkRememberMe.Checked
        m_Players.SavePlayers()
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
End Class
