Partial Public Class frmGameConfig

    Private m_playerID As Integer
    ''' <summary>
    ''' Holds 26 boxes, indexed 0 to 25: slot 0 is the Blank symbol and slots 1 to 25 are the
    ''' numbered symbols. LoadSymbols fills it, and both LoadConfigInfo and ResetToDefault index it,
    ''' so it must be filled before either of them runs.
    ''' </summary>
    Private m_txtsyms(g_MaxGridSize) As TextBox


    Public Property PlayerId() As Integer
        Get
            Return m_playerID
        End Get
        Set(ByVal Value As Integer)
            m_playerID = Value
        End Set
    End Property

    ''' <summary>
    ''' InitializeComponent has to run before DoLoadForm, because loading writes into the designer's
    ''' controls. The Save click is wired here with AddHandler rather than with a Handles clause.
    ''' </summary>
    Public Sub New(ByVal Player_id As Integer)
        MyBase.New()
        InitializeComponent()
        DoLoadForm(Player_id)
        AddHandler cmdSave.Click, AddressOf cmdSave_Click
    End Sub

    ''' <summary>
    ''' LoadSymbols must come before LoadConfigInfo, which writes the saved symbols into the text
    ''' boxes that LoadSymbols creates.
    ''' </summary>
    Private Sub DoLoadForm(ByVal Player_id As Integer)
        m_playerID = Player_id
        LoadSymbols()
        LoadConfigInfo()
    End Sub

    ''' <summary>
    ''' Lays the symbol slots out column by column, 15 to a column. The remainder picks the vertical
    ''' position and the quotient picks the horizontal column. For example, sNum 17 gives c = 2 and
    ''' r = 1, so X = 5 + 125 = 130 and y = 5 + 2 * 22 = 49. Slots 0 to 14 fill the first column and
    ''' 15 to 25 fill the second.
    ''' </summary>
    Private Sub GetXy(ByVal sNum As Integer, ByRef X As Integer, ByRef y As Integer)
        Dim c As Integer, r As Integer
        Dim numCols As Integer = 15
        Dim startx As Integer = 5, starty As Integer = 5
        Dim xstep As Integer = 125, ystep As Integer = 22

        c = sNum Mod numCols
        r = sNum \ numCols
        X = startx + r * xstep
        y = starty + c * ystep
    End Sub

    Private Sub LoadSymbols()
        Dim Lbl As Label, tb As TextBox
        Dim I As Integer

        'Add a label and a text box for the "Blank" Symbol
        Lbl = New Label
        Lbl.Name = "lblBlank"
        Lbl.Text = "Blank"
        ' Left and Top are properties passed ByRef, so VB copies the results back into them after
        ' the call returns.
        GetXy(0, Lbl.Left, Lbl.Top)
        Lbl.Top += 1
        Lbl.Width = 70
        Lbl.Height = 20
        tbSymbols.Controls.Add(Lbl)
        tb = New TextBox
        tb.Name = "txtBlank"

        GetXy(0, tb.Left, tb.Top)
        ' The box sits 75 pixels right of the label's start, which leaves a 5-pixel gap after the
        ' 70-pixel label.
        tb.Left += 75
        tb.Width = 25
        ' Each symbol is a single character.
        tb.MaxLength = 1
        tb.Height = 20
        tbSymbols.Controls.Add(tb)
        m_txtsyms(0) = tb
        For I = 1 To g_MaxGridSize
            Lbl = New Label
            Lbl.Name = "lvlSym" & I
            Lbl.Text = "Symbol " & I            ' label
            GetXy(I, Lbl.Left, Lbl.Top)
            Lbl.Top += 1
            Lbl.Width = 70
            Lbl.Height = 20
            tbSymbols.Controls.Add(Lbl)
            tb = New TextBox                        'Symbol
            tb.Name = "txtSym" & I
            GetXy(I, tb.Left, tb.Top)
            tb.Left += 75
            tb.Width = 25
            tb.MaxLength = 1
            tb.Height = 20
            tbSymbols.Controls.Add(tb)
            m_txtsyms(I) = tb
        Next
    End Sub

    ''' <summary>
    ''' Clearing first keeps the lists from doubling if this runs again. Grid sizes are the fixed
    ''' set 4, 6, 8, 9, 16 and 25, and difficulty runs from 1 to 10.
    ''' </summary>
    Private Sub LoadCombos()
        Dim x As Integer
        cboGridSize.Items.Clear()
        cboGridSize.Items.Add(4)
        cboGridSize.Items.Add(6)
        cboGridSize.Items.Add(8)
        cboGridSize.Items.Add(9)
        cboGridSize.Items.Add(16)
        cboGridSize.Items.Add(25)

        cboDifficultity.Items.Clear()
        For x = 1 To 10
            cboDifficultity.Items.Add(x)
        Next
    End Sub

    Private Sub LoadConfigInfo()
        Dim i As Integer
        LoadCombos()
        ' Settings are loaded for this player only when no settings object exists yet. An already
        ' loaded one is reused whatever its player.
        If IsNothing(g_Settings) Then LoadGameSettings(m_playerID)

        chkInitialHelp.Checked = g_Settings.ShowInitialHelp
        chkAutoSave.Checked = g_Settings.AutoSave
        chkHighlightRowCol.Checked = g_Settings.HighlightRowCol
        chkShowPossibles.Checked = g_Settings.ShowPossibles
        ' This is inverted: the box is ticked when StartTimeWhenCreated is False.
        chkStartOnFirstItem.Checked = Not g_Settings.StartTimeWhenCreated
        cboGridSize.Text = g_Settings.GridSize
        cboDifficultity.Text = g_Settings.Difficulty

        ' Any stored value other than FitToPage or Manual selects As Is. Setting Checked
        ' raises CheckedChanged, which updates whether txtScale is enabled.
        Select Case g_Settings.PrintScaleOption
            Case Enum_PrintScale.FitToPage : rbFit.Checked = True
            Case Enum_PrintScale.Manual : rbScale.Checked = True
            Case Else : rbStandard.Checked = True
        End Select
        txtScale.Text = g_Settings.PrintScalePct

        ' Each button's BackColor serves as the swatch for its colour, and DoAColor reads and
        ' changes that same property.
        With cmdNormal : .BackColor = g_Settings(Enum_ColorTypes.NormalBack) : End With
        With cmdMouseOver : .BackColor = g_Settings(Enum_ColorTypes.MouseOverBack) : End With
        With cmdActiveRowCol : .BackColor = g_Settings(Enum_ColorTypes.ActiveRowColBack) : End With
        With cmdActiveSq : .BackColor = g_Settings(Enum_ColorTypes.ActiveBack) : End With
        With cmdHighlightSym : .BackColor = g_Settings(Enum_ColorTypes.HighlightBack) : End With

        With cmdBaseText : .BackColor = g_Settings(Enum_ColorTypes.BaseSymFore) : End With
        With cmdErrorText : .BackColor = g_Settings(Enum_ColorTypes.ErrorSymFore) : End With
        With cmdPossibleText : .BackColor = g_Settings(Enum_ColorTypes.PossibleSymFore) : End With
        With CmdUserText : .BackColor = g_Settings(Enum_ColorTypes.UserSymFore) : End With

        With cmdActiveGrid : .BackColor = g_Settings(Enum_ColorTypes.ActiveBorder) : End With
        With CmdBigGrid : .BackColor = g_Settings(Enum_ColorTypes.BigGridLine) : End With
        With cmdSmallGrid : .BackColor = g_Settings(Enum_ColorTypes.SmallGridLine) : End With

        For i = 0 To g_MaxGridSize
            m_txtsyms(i).Text = g_Settings.Symbols(i)
        Next
    End Sub

    ''' <summary>
    ''' Only the tab currently shown is reset. On the General tab, the print scale choice and
    ''' txtScale keep their current values.
    ''' </summary>
    Private Sub ResetToDefault()
        Dim i As Integer
        Select Case TabControl1.SelectedIndex
            Case 0 'General
                chkInitialHelp.Checked = True
                chkAutoSave.Checked = True
                chkShowPossibles.Checked = True
                chkStartOnFirstItem.Checked = False
                chkHighlightRowCol.Checked = False
                cboGridSize.Text = 9
                cboDifficultity.Text = 5
            Case 1  ' Colors
                cmdNormal.BackColor = Color.White
                cmdMouseOver.BackColor = Color.LightGray
                cmdActiveRowCol.BackColor = Color.Beige
                cmdActiveSq.BackColor = Color.Cyan
                cmdHighlightSym.BackColor = Color.Aquamarine

                cmdBaseText.BackColor = Color.Black   '            Black
                cmdErrorText.BackColor = Color.Red         '          RED
                cmdPossibleText.BackColor = Color.Gray
                CmdUserText.BackColor = Color.SlateBlue         '          Blue

                cmdActiveGrid.BackColor = Color.DarkRed      '             DarkRed
                CmdBigGrid.BackColor = Color.Black        '               Black
                cmdSmallGrid.BackColor = Color.DarkGray       '                Dark Gray


            Case 2  ' Symbols
                For i = 0 To g_MaxGridSize
                    ' Indices 0 to 9 get the digits, so the Blank box gets "0". From index 10,
                    ' GetLetterStr receives i - 9: index 10 passes 1 and index 25 passes 16.
                    If i < 10 Then
                        m_txtsyms(i).Text = i
                    Else
                        m_txtsyms(i).Text = GetLetterStr(i - 9)
                    End If
                Next
        End Select
    End Sub

    ''' <summary>
    ''' The inverse of LoadConfigInfo: every control is written back into g_Settings, which is then
    ''' saved for this player before the dialog closes.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim i As Integer
        g_Settings.ShowInitialHelp = chkInitialHelp.Checked
        g_Settings.AutoSave = chkAutoSave.Checked
        g_Settings.HighlightRowCol = chkHighlightRowCol.Checked
        g_Settings.ShowPossibles = chkShowPossibles.Checked
        g_Settings.StartTimeWhenCreated = Not chkStartOnFirstItem.Checked
        g_Settings.GridSize = cboGridSize.Text
        g_Settings.Difficulty = cboDifficultity.Text

        If rbFit.Checked Then
            g_Settings.PrintScaleOption = Enum_PrintScale.FitToPage
        ElseIf rbScale.Checked Then
            g_Settings.PrintScaleOption = Enum_PrintScale.Manual
        Else
            g_Settings.PrintScaleOption = Enum_PrintScale.Standard
        End If
        g_Settings.PrintScalePct = txtScale.Text

        g_Settings(Enum_ColorTypes.NormalBack) = cmdNormal.BackColor
        g_Settings(Enum_ColorTypes.MouseOverBack) = cmdMouseOver.BackColor
        g_Settings(Enum_ColorTypes.ActiveRowColBack) = cmdActiveRowCol.BackColor
        g_Settings(Enum_ColorTypes.ActiveBack) = cmdActiveSq.BackColor
        g_Settings(Enum_ColorTypes.HighlightBack) = cmdHighlightSym.BackColor

        g_Settings(Enum_ColorTypes.BaseSymFore) = cmdBaseText.BackColor
        g_Settings(Enum_ColorTypes.ErrorSymFore) = cmdErrorText.BackColor
        g_Settings(Enum_ColorTypes.PossibleSymFore) = cmdPossibleText.BackColor
        g_Settings(Enum_ColorTypes.UserSymFore) = CmdUserText.BackColor

        g_Settings(Enum_ColorTypes.ActiveBorder) = cmdActiveGrid.BackColor
        g_Settings(Enum_ColorTypes.BigGridLine) = CmdBigGrid.BackColor
        g_Settings(Enum_ColorTypes.SmallGridLine) = cmdSmallGrid.BackColor

        For i = 0 To g_MaxGridSize
            g_Settings.Symbols(i) = m_txtsyms(i).Text
        Next
        SaveGameSettings(m_playerID)
        Close()
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Close()
    End Sub

    Private Sub cmdReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReset.Click
        ResetToDefault()
    End Sub

    ''' <summary>
    ''' The dialog opens on the button's current colour. Cancelling leaves the button unchanged, so
    ''' the stored choice only moves on OK.
    ''' </summary>
    Private Sub DoAColor(ByVal aBN As Button)

        ColorDialog1.Color = aBN.BackColor
        If ColorDialog1.ShowDialog() = DialogResult.OK Then
            aBN.BackColor = ColorDialog1.Color
        End If
    End Sub

    ''' <summary>
    ''' All three click handlers do the same thing. They are split only by colour group, and the
    ''' clicked button is the one whose colour is edited.
    ''' </summary>
    Private Sub cmdBackgroundClicks(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNormal.Click, cmdMouseOver.Click, cmdActiveRowCol.Click, cmdActiveSq.Click, cmdHighlightSym.Click
        DoAColor(CType(sender, Button))
    End Sub

    Private Sub cmdTextClicks(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBaseText.Click, cmdErrorText.Click, cmdPossibleText.Click, CmdUserText.Click
        DoAColor(CType(sender, Button))
    End Sub

    Private Sub cmdGridLinesClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdActiveGrid.Click, CmdBigGrid.Click, cmdSmallGrid.Click
        DoAColor(CType(sender, Button))
    End Sub

    ''' <summary>
    ''' The percentage box can only be edited when Manual Scale is chosen. Checking any radio button
    ''' unchecks its sibling, so this runs for each of the changes involved.
    ''' </summary>
    Private Sub DoEnables()
        txtScale.Enabled = rbScale.Checked
    End Sub

    Private Sub rb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbFit.CheckedChanged, rbScale.CheckedChanged, rbStandard.CheckedChanged
        DoEnables()
    End Sub
End Class
