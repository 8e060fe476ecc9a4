Option Strict On
Option Explicit On 
''' <summary>
''' Builds a vertical list of ctlOneSymbol rows below a fixed blank row and makes them act as one
''' radio group. InitCtl must run before any other member touches m_Symbols. It creates one row per
''' symbol, wires each row's events to SetSym and HighlightSym, and sizes the group box. A checked
''' row flows through SetSym, which unchecks the others and raises SetSymbol with the chosen symbol.
''' Highlight clicks are passed on as DoHighlight.
''' </summary>
Public Class ctlSymolTool
    ''' <summary>
    ''' Symbol rows in order, so m_Symbols(i) holds symbol i + 1. The blank row is not in this
    ''' array.
    ''' </summary>
    Private m_Symbols() As ctlOneSymbol

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        CtlOneSymbolBlank.Symbol = BLANK

    End Sub

    Private m_NumSyms As Integer
    Private m_CurSym As Integer
    Public Event DoHighlight(ByVal sym As Integer)
    Public Event SetSymbol(ByVal sym As Integer)

    Property CurrentSymbol() As Integer
        Get
            Return m_CurSym
        End Get
        Set(ByVal Value As Integer)
            Dim i As Integer
            m_CurSym = Value
            ' Checking a row raises its CheckedChanged, which runs SetSym and raises SetSymbol, so
            ' setting this property notifies listeners too. A value that matches no row is stored
            ' in m_CurSym but checks nothing.
            If Value = BLANK Then
                CtlOneSymbolBlank.Checked = True
            Else
                For i = 0 To m_Symbols.Length - 1
                    If m_Symbols(i).Symbol = Value Then
                        m_Symbols(i).rbSetItem.Checked = True
                    End If
                Next
            End If

        End Set
    End Property

    Private Sub AddAControl(ByVal Sym As Integer)
        Dim NewControl As ctlOneSymbol
        NewControl = New ctlOneSymbol
        NewControl.Symbol = Sym
        NewControl.Left = CtlOneSymbolBlank.Left
        ' Index is the array slot, so SetSym can map it straight back into m_Symbols.
        NewControl.Index = Sym - 1
        ' Rows stack below the blank row at one row height each. With the blank row at Top 16 and
        ' Height 24, symbol 1 lands at 40 and symbol 3 at 16 + 24 + 48 = 88.
        NewControl.Top = CtlOneSymbolBlank.Top + CtlOneSymbolBlank.Height + (NewControl.Height * (Sym - 1))
        NewControl.Name = "ctlOneSymbol" & Sym
        AddHandler NewControl.SetSym, AddressOf SetSym
        AddHandler NewControl.HighlightSym, AddressOf HighlightSym
        GroupBox1.Controls.Add(NewControl)
        m_Symbols(Sym - 1) = NewControl
    End Sub
    Sub CleanupControls()
        Dim i As Integer
        For i = 1 To m_NumSyms
            ' Uses the previous m_NumSyms, so this must run before InitCtl overwrites the count.
            ' On the first call the count is zero and nothing is removed.
            GroupBox1.Controls.Remove(m_Symbols(i - 1))
            m_Symbols(i - 1).Dispose()
        Next
    End Sub
    Sub InitCtl(ByVal NumSyms As Integer)
        Dim i As Integer
        Dim e As Exception

        Try
            CleanupControls()

            m_NumSyms = NumSyms

            ReDim m_Symbols(NumSyms - 1)
            ' Removed first, so a second InitCtl leaves the blank row with one handler of each.
            RemoveHandler CtlOneSymbolBlank.SetSym, AddressOf SetSym
            RemoveHandler CtlOneSymbolBlank.HighlightSym, AddressOf HighlightSym
            AddHandler CtlOneSymbolBlank.SetSym, AddressOf SetSym
            AddHandler CtlOneSymbolBlank.HighlightSym, AddressOf HighlightSym
            ' -1 marks the blank row for SetSym.
            CtlOneSymbolBlank.Index = -1

            For i = 1 To NumSyms
                AddAControl(i)
            Next
            ' Height comes from the last row. With nine symbols that row sits at Top 232, giving a
            ' group box of 232 + 24 + 5 = 261 and a control height of 266.
            GroupBox1.Height = m_Symbols(NumSyms - 1).Top + m_Symbols(NumSyms - 1).Height + 5
            Me.Height = GroupBox1.Height + 5
        Catch e
            ' Errors are only written to debug output, and the control is left as far as it got.
            Debug.WriteLine("Error Initializing control " & e.ToString)
        End Try
    End Sub
    Private Sub SetSym(ByVal Index As Integer)
        Dim i As Integer
        ' Each radio button sits in its own ctlOneSymbol, so Windows Forms does not uncheck the
        ' others automatically. This loop does it, skipping the row that was just checked.
        For i = 1 To m_NumSyms
            If Index <> i - 1 Then
                m_Symbols(i - 1).Checked = False
            End If
        Next
        ' Index -1 is the blank row; any other value is the slot of the chosen symbol, whose
        ' Symbol is sent.
        If Index > -1 Then
            CtlOneSymbolBlank.Checked = False
            RaiseEvent SetSymbol(m_Symbols(Index).Symbol)
        Else
            'blank
            RaiseEvent SetSymbol(BLANK)
        End If
    End Sub
    Private Sub HighlightSym(ByVal Sym As Integer)
        RaiseEvent DoHighlight(Sym)
    End Sub
    Public Sub SetButtonText(ByVal sym As Integer, ByVal sText As String)
        Dim i As Integer

        ' Zero or below addresses the blank row. Otherwise every row whose Symbol matches is
        ' updated, and no match changes nothing.
        If sym <= 0 Then
            CtlOneSymbolBlank.ButtonText = sText
        Else
            For i = 0 To m_Symbols.Length - 1
                If m_Symbols(i).Symbol = sym Then
                    m_Symbols(i).ButtonText = sText
                End If
            Next
        End If
    End Sub
    Public Sub SetSymEnable(ByVal sym As Integer, ByVal bEnable As Boolean)
        Dim i As Integer
        ' Uses the same addressing as SetButtonText. Disabling a row disables both its radio
        ' button and its highlight button.
        If sym <= 0 Then
            CtlOneSymbolBlank.Enabled = bEnable
        Else
            For i = 0 To m_Symbols.Length - 1
                If m_Symbols(i).Symbol = sym Then
                    m_Symbols(i).Enabled = bEnable
                End If
            Next
        End If
    End Sub

End Class
