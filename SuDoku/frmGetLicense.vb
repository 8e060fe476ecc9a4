Public Class frmGetLicense
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    ''' <summary>
    ''' Passed unchanged to ReVerifyProductID, so callers must set AppId before the user presses
    ''' Verify License.
    ''' </summary>
    Private m_sAppId As String
    Private m_Verified As Boolean
    ''' <summary>
    ''' Closing with the window's close box runs none of the button handlers, so Canceled stays True
    ''' and Verified stays False.
    ''' </summary>
    Private m_Canceled As Boolean = True  ' forces canceled until we verify one

    Public ReadOnly Property Verified() As Boolean
        Get
            Return m_Verified
        End Get
    End Property

    ''' <summary>
    ''' Read after the dialog closes; Verify, Demo and Cancel each set both flags before closing,
    ''' and demo mode is Verified False with Canceled False.
    ''' </summary>
    Public ReadOnly Property Canceled() As Boolean
        Get
            Return m_Canceled
        End Get
    End Property

    Public Property AppId() As String
        Get
            Return m_sAppId
        End Get
        Set(ByVal Value As String)
            m_sAppId = Value
        End Set
    End Property

    Private Sub cmdEnterLicense_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEnterLicense.Click
        Dim id As clsProductId
        Dim key As String

        ' Cleared first so that a rejected key always leaves Verified False.
        m_Verified = False

        ' The parts are joined with no separator; five full boxes give 25 characters, and partly
        ' filled boxes give a shorter key that is still sent to the check.
        key = txtKey1.Text & txtKey2.Text & txtKey3.Text & txtKey4.Text & txtKey5.Text

        id = New clsProductId

        If id.ReVerifyProductID(m_sAppId, key) Then
            g_LicenseKey = key
            ' A failure to store the key is only reported; the key still counts as verified for
            ' this run through g_LicenseKey.
            If Not (SetLicenseKey(key)) Then
                MsgBox("Unable to set the License key in the registry, you may not have rights on this machine to do so.  You will have to enter the license key every time or log in as an administrator on this machine")
            End If
            m_Verified = True
            m_Canceled = False
            Me.Close()
        Else
            MsgBox("That is not a valid license key")
        End If
    End Sub

    Private Sub cmdDemo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDemo.Click
        m_Verified = False
        m_Canceled = False
        g_DemoMode = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the address with the shell's default handler; the dialog stays open and no flags
    ''' change.
    ''' </summary>
    Private Sub cmdPurchaseLicense_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPurchaseLicense.Click
        Dim sEnum As String

        sEnum = "http://www.puzzlesoft.example"

        System.Diagnostics.Process.Start(sEnum)
    End Sub

    ''' <summary>
    ''' Every box has MaxLength 5, so typing the fifth character in txtKey2 moves focus to txtKey3,
    ''' and filling txtKey5 moves it to Verify License, the next stop in tab order.
    ''' </summary>
    Private Sub TextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtKey1.TextChanged, txtKey2.TextChanged, txtKey3.TextChanged, txtKey4.TextChanged, txtKey5.TextChanged
        Dim txtBx As TextBox

        txtBx = sender
        If txtBx.TextLength = txtBx.MaxLength Then
            Me.SelectNextControl(Me.ActiveControl, True, True, True, False)
        End If
    End Sub

    ''' <summary>
    ''' Accepts digits and letters except I, O, S and Z in either case, so "s" gives False and "5"
    ''' gives True.
    ''' </summary>
    Private Function ValidLicenseChar(ByVal lkChar As Char) As Boolean
        If lkChar >= "A" And lkChar <= "Z" Then  ' should be upper case
            Select Case lkChar
                Case "I"c, "O"c, "S"c, "Z"c
                    Return False
                Case Else
                    Return True
            End Select
        ElseIf lkChar >= "a" And lkChar <= "z" Then  ' should be lower case
            Select Case lkChar
                Case "i"c, "o"c, "s"c, "z"c
                    Return False
                Case Else
                    Return True
            End Select
        ElseIf lkChar >= "0" And lkChar <= "9" Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub Text_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKey1.KeyPress, txtKey2.KeyPress, txtKey3.KeyPress, txtKey4.KeyPress, txtKey5.KeyPress
        ' Lets Backspace and other control keys through so the user can still edit a box.
        If Char.IsControl(e.KeyChar) = True Then ' don't filter control characters
            e.Handled = False
        ElseIf ValidLicenseChar(e.KeyChar) = False Then
            e.Handled = True  ' don't send the key press
        Else
            e.Handled = False
        End If
    End Sub

    ''' <summary>
    ''' Sets the same flags the close box leaves, and calls Close so the form shuts whether or not
    ''' it was shown modally.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        m_Canceled = True
        m_Verified = False
        Me.Close()
    End Sub
End Class
