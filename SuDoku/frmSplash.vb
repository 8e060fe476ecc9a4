''' <summary>
''' Borderless, centred form that shows only a stretched picture.
''' </summary>
Public Class frmSplash

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

End Class
