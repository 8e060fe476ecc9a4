Public Class frmSetNumber
    ''' <summary>
    ''' True only after OK is pressed; the caller checks it once the form has closed.
    ''' </summary>
    Public bSaved As Boolean = False

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public Sub InitForm()
        Dim nSym As Integer
        cboNums.Items.Clear()
        ' The loop bound is inclusive, so it adds NumSyms + 1 entries for indexes 0 through
        ' NumSyms, each text taken from GetSymbolText.
        For nSym = 0 To g_Symbols.NumSyms
            cboNums.Items.Add(GetSymbolText(nSym))

        Next

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        bSaved = True
        Me.Close()

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        bSaved = False
        Me.Close()

    End Sub
End Class
