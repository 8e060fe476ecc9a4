Option Strict On
Public Class frmSelectSaveGame
    ''' <summary>
    ''' Relative path, so it resolves against the process's current directory; both FileName and
    ''' InitForm build on it.
    ''' </summary>
    Private Const sDir As String = SavedGameDir & "/Manual"
    ''' <summary>
    ''' Set True only once the Save or Load check passes and cleared by Cancel, so the caller reads
    ''' OK after the dialog closes to decide whether to act.
    ''' </summary>
    Private m_Save As Boolean
    ''' <summary>
    ''' Chosen in InitForm; picks the overwrite check or the existence check, and is reused when the
    ''' list is rebuilt after a delete.
    ''' </summary>
    Private m_SaveMode As Boolean

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

    ''' <summary>
    ''' Turns the typed name into a path, e.g. "game1" gives SavedGames/Manual/game1.sav; an empty
    ''' box gives an empty string, and the setter takes a bare name rather than a path.
    ''' </summary>
    Public Property FileName() As String
        Get
            If txtName.Text.Length > 0 Then
                Return sDir & "/" & txtName.Text & ".sav"

            End If
            Return ""
        End Get

        Set(ByVal Value As String)
            txtName.Text = Value
        End Set
    End Property

    Public ReadOnly Property OK() As Boolean
        Get
            Return m_Save
        End Get
    End Property

    ''' <summary>
    ''' Call before showing the dialog: sets the captions for the mode, creates the folder if it is
    ''' missing and refills the list with each file's name without its extension.
    ''' </summary>
    Public Sub InitForm(ByVal bSaveMode As Boolean)
        m_SaveMode = bSaveMode
        If m_SaveMode Then
            Me.Text = "Save Game"
            cmdSave.Text = "Save"
            lblFileName.Text = "Name for the saved game"
        Else
            Me.Text = "Load Game"
            cmdSave.Text = "Load"
            lblFileName.Text = "Name of game to load"

        End If
        lstSavedGames.Items.Clear()

        Try
            If Not System.IO.Directory.Exists(sDir) Then
                System.IO.Directory.CreateDirectory(sDir)
            End If
            Dim fileNames As String() = System.IO.Directory.GetFiles(sDir)
            If IsNothing(fileNames) Then Exit Sub
            Dim file As String

            For Each file In fileNames
                lstSavedGames.Items.Add(System.IO.Path.GetFileNameWithoutExtension(file))
            Next
        Catch ex As Exception
            MsgBox("Error getting file list " & ex.ToString)

        End Try


    End Sub

    ''' <summary>
    ''' Saving over an existing file needs a Yes, and loading needs the file to exist; this only
    ''' sets the flag and closes, reading or writing the file is left to the caller.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        If m_SaveMode Then
            If System.IO.File.Exists(FileName) Then
                If MsgBox("OK to overwrite file " & txtName.Text & "?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    Exit Sub

                End If

            End If
        Else    ''Load screen
            If Not System.IO.File.Exists(FileName) Then
                MsgBox(txtName.Text & " in not a saved file.")
                Exit Sub

            End If


        End If
        m_Save = True
        Close()

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        m_Save = False
        Close()

    End Sub

    Private Sub lstSavedGames_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSavedGames.SelectedIndexChanged
        ' Copies the clicked entry into the text box so FileName, and therefore Save, Load and
        ' Delete, act on it.
        txtName.Text = CType(lstSavedGames.SelectedItem, String)

    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        If System.IO.File.Exists(FileName) Then
            If MsgBox("Are you sure you want to delete the saved game " & txtName.Text & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                System.IO.File.Delete(FileName)
                ' Rebuilds the list in the same mode so the deleted entry disappears.
                InitForm(m_SaveMode)

            End If
        End If
    End Sub
End Class
