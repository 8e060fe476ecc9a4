''' <summary>
''' Asks how the grid is scaled for printing: as is, fitted to the page, or by a percent typed in
''' for the manual choice. PrintGrid sets ScalePercent and PrintScale before showing it and reads
''' them back afterwards; Saved is True only after OK.
''' </summary>
Public Class frmPrintOptions
    Public Saved As Boolean = False

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Property ScalePercent() As Single
        Get
            Return txtScale.Text
        End Get
        Set(ByVal Value As Single)
            txtScale.Text = Value
        End Set
    End Property

    Public Property PrintScale() As Enum_PrintScale
        Get
            If rbFit.Checked Then Return Enum_PrintScale.FitToPage
            If rbScale.Checked Then Return Enum_PrintScale.Manual
            Return Enum_PrintScale.Standard
        End Get
        Set(ByVal Value As Enum_PrintScale)
            Select Case Value
                Case Enum_PrintScale.FitToPage : rbFit.Checked = True
                Case Enum_PrintScale.Manual : rbScale.Checked = True
                Case Else : rbStandard.Checked = True
            End Select
        End Set
    End Property

    Private Sub rb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbFit.CheckedChanged, rbScale.CheckedChanged, rbStandard.CheckedChanged
        txtScale.Enabled = rbScale.Checked
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Saved = True
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Saved = False
        Me.Close()
    End Sub
End Class
