Option Strict On
Option Explicit On 

''' <summary>
''' One row of the symbol picker: a radio button captioned with a symbol or "Blank", beside a
''' highlight button. Checking the radio button raises SetSym with the row's Index, and clicking the
''' button raises HighlightSym with its Symbol. The owning control sets both values and listens to
''' both events.
''' </summary>
Public Class ctlOneSymbol
    Public Event SetSym(ByVal Index As Integer)
    Public Event HighlightSym(ByVal Sym As Integer)

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private m_Symbol As Integer
    Private m_index As Integer
    Public Property ButtonText() As String
        Get
            Return cmdHighlight.Text
        End Get
        Set(ByVal Value As String)
            cmdHighlight.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Row position assigned by the owner, kept separate from Symbol. SetSym reports this value,
    ''' not the symbol, so the owner can look the row up directly.
    ''' </summary>
    Public Property Index() As Integer
        Get
            Index = m_index
        End Get
        Set(ByVal Value As Integer)
            m_index = Value
        End Set
    End Property

    Public Property Symbol() As Integer
        Get
            Symbol = m_Symbol

        End Get
        Set(ByVal Value As Integer)
            'sets
            If Value = BLANK Then
                ' The blank row shows a word instead of a symbol's text.
                rbSetItem.Text = "Blank"
            Else
                rbSetItem.Text = GetSymbolText(Value)
            End If

            m_Symbol = Value
        End Set
    End Property

    Public Property Checked() As Boolean
        Get
            Return rbSetItem.Checked
        End Get
        Set(ByVal Value As Boolean)
            rbSetItem.Checked = Value
        End Set
    End Property

    Private Sub rbSetItem_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSetItem.CheckedChanged
        ' Only a change to checked raises SetSym, so the owner unchecking this row does not echo
        ' back to it.
        If rbSetItem.Checked = True Then
            RaiseEvent SetSym(m_index)
        End If
    End Sub

    Private Sub cmdHighlight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHighlight.Click
        RaiseEvent HighlightSym(m_Symbol)
    End Sub
End Class
