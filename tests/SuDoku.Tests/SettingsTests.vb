''' <summary>
''' Checks clsGameSettings persistence through the global g_Settings with LoadGameSettings and
''' SaveGameSettings. Settings saved under -1 are the root. Settings saved under a player number are
''' kept apart and do not change the root. A missing file or an unsaved player gives built-in
''' defaults. The last test changes frmGameConfig's controls and presses Save.
''' </summary>
Public Class SettingsTests
    Inherits ScratchFolder

    <Fact>
    Public Sub RootAndPlayerSettingsAreReadBackAsWritten()
        LoadGameSettings(-1)
        g_Settings.GridSize = 16
        g_Settings.AutoSave = False
        g_Settings.PrintScaleOption = Enum_PrintScale.Manual
        g_Settings.PrintScalePct = 50
        g_Settings(Enum_ColorTypes.NormalBack) = Color.Pink
        g_Settings.Symbols(3) = "X"
        SaveGameSettings(-1)

        ' The same g_Settings is changed further and saved for player 4. The root must not pick
        ' these changes up, so it keeps HighlightRowCol False, BigGridLine Black and Symbols(25)
        ' P.
        g_Settings.GridSize = 4
        g_Settings.HighlightRowCol = True
        g_Settings(Enum_ColorTypes.BigGridLine) = Color.Blue
        g_Settings.Symbols(25) = "Z"
        SaveGameSettings(4)

        Dim root As New clsGameSettings
        root.FromXML(-1)
        Assert.Equal(16, root.GridSize)
        Assert.False(root.AutoSave)
        Assert.False(root.HighlightRowCol)
        Assert.Equal(Enum_PrintScale.Manual, root.PrintScaleOption)
        Assert.Equal(50.0F, root.PrintScalePct)
        ' Colours are compared by ToArgb, because Color.Equals also compares whether a colour is
        ' named, and a colour read back need not carry the name.
        Assert.Equal(Color.Pink.ToArgb, root(Enum_ColorTypes.NormalBack).ToArgb)
        Assert.Equal(Color.Black.ToArgb, root(Enum_ColorTypes.BigGridLine).ToArgb)
        Assert.Equal("X", root.Symbols(3))
        Assert.Equal("P", root.Symbols(25))

        Dim player As New clsGameSettings
        player.FromXML(4)
        Assert.Equal(4, player.GridSize)
        Assert.True(player.HighlightRowCol)
        Assert.Equal(Color.Blue.ToArgb, player(Enum_ColorTypes.BigGridLine).ToArgb)
        ' The player's NormalBack is Pink because g_Settings still held the root's Pink when it
        ' was saved for player 4.
        Assert.Equal(Color.Pink.ToArgb, player(Enum_ColorTypes.NormalBack).ToArgb)
        Assert.Equal("Z", player.Symbols(25))
    End Sub

    <Fact>
    Public Sub MissingFileOrPlayerGivesTheDefaults()
        ' Runs once with no Config.Xml and once with a root saved with GridSize 25. Player 7 was
        ' never saved, so both runs must give the defaults, including 9 and not 25.
        For Each bWithFile As Boolean In {False, True}
            If bWithFile Then
                LoadGameSettings(-1)
                g_Settings.GridSize = 25
                SaveGameSettings(-1)
            End If
            Dim s As New clsGameSettings
            s.FromXML(7)
            Assert.True(s.AutoSave And s.ShowInitialHelp And s.ShowPossibles And s.StartTimeWhenCreated)
            Assert.False(s.HighlightRowCol)
            Assert.Equal(9, s.GridSize)
            Assert.Equal(5, s.Difficulty)
            Assert.Equal(Enum_PrintScale.Standard, s.PrintScaleOption)
            Assert.Equal(100.0F, s.PrintScalePct)
            Assert.Equal(Color.White.ToArgb, s(Enum_ColorTypes.NormalBack).ToArgb)
            Assert.Equal(Color.SlateBlue.ToArgb, s(Enum_ColorTypes.UserSymFore).ToArgb)
            Assert.Equal(Color.DarkGray.ToArgb, s(Enum_ColorTypes.SmallGridLine).ToArgb)
            ' Default symbols run 0 to 9 and then letters from A, so index 10 is A and index 25 is
            ' P.
            Assert.Equal("0", s.Symbols(0))
            Assert.Equal("9", s.Symbols(9))
            Assert.Equal("A", s.Symbols(10))
            Assert.Equal("P", s.Symbols(25))
        Next
    End Sub

    <Fact>
    Public Sub GameConfigurationSavedIsLoadedAgain()
        LoadGameSettings(5)
        Dim frm As New frmGameConfig(5)
        frm.Show()
        frm.cmdNormal.BackColor = Color.Pink
        frm.tbSymbols.Controls("txtSym1").Text = "Q"
        frm.rbFit.Checked = True
        frm.chkStartOnFirstItem.Checked = True
        frm.cboGridSize.Text = "16"
        frm.cmdSave.PerformClick()
        Assert.False(frm.Visible)
        frm.Dispose()

        ' g_Settings is cleared, so the values checked next come from LoadGameSettings(5).
        g_Settings = Nothing
        LoadGameSettings(5)
        Assert.Equal(Color.Pink.ToArgb, g_Settings(Enum_ColorTypes.NormalBack).ToArgb)
        Assert.Equal("Q", g_Settings.Symbols(1))
        Assert.Equal(Enum_PrintScale.FitToPage, g_Settings.PrintScaleOption)
        ' Checking chkStartOnFirstItem is expected to turn StartTimeWhenCreated off.
        Assert.False(g_Settings.StartTimeWhenCreated)
        Assert.Equal(16, g_Settings.GridSize)
    End Sub
End Class
