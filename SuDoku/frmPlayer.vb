''' <summary>
''' Asks for a player's name. frmLogin sets PlayerName before showing it to edit a player and reads
''' it back afterwards; SaveIt is True only after OK.
''' </summary>
Public Class frmPlayer
    Public SaveIt As Boolean = False

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Property PlayerName() As String
        Get
            Return txtName.Text
        End Get
        Set(ByVal Value As String)
            txtName.Text = Value
        End Set
    End Property

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        SaveIt = True
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        SaveIt = False
        Me.Close()
    End Sub
End Class
