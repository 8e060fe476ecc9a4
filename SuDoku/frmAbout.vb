Option Strict On
Option Explicit On 


''' <summary>
''' About box that fills in the version and licence lines each time it is activated and opens the
''' two web addresses when their links are clicked.
''' </summary>
Public Class frmAbout

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Activated runs every time the form regains focus, so the labels show the current g_DemoMode
    ''' and g_LicenseKey rather than their values at construction.
    ''' </summary>
    Private Sub frmAbout_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        lblVersion.Text = "Version " & Windows.Forms.Application.ProductVersion()
        If g_DemoMode = True Then
            lblLicense.Text = "Demo Version"
        Else
            lblLicense.Text = "License : " & g_LicenseKey
        End If
    End Sub

    Private Sub lblWebAddress_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblWebAddress.LinkClicked
        ' Process.Start hands the string to the shell, which opens it with the default browser.
        Process.Start("www.puzzlegames.example")
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Process.Start("www.softwaremaker.example")
    End Sub
End Class
