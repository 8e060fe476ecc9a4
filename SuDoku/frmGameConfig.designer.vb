Partial Class frmGameConfig
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tpGeneral As System.Windows.Forms.TabPage
    Friend WithEvents chkInitialHelp As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoSave As System.Windows.Forms.CheckBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cmdReset As System.Windows.Forms.Button
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents chkStartOnFirstItem As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkShowPossibles As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboGridSize As System.Windows.Forms.ComboBox
    Friend WithEvents cboDifficultity As System.Windows.Forms.ComboBox
    Friend WithEvents chkHighlightRowCol As System.Windows.Forms.CheckBox
    Friend WithEvents tbColors As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents cmdNormal As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cmdActiveRowCol As System.Windows.Forms.Button
    Friend WithEvents cmdMouseOver As System.Windows.Forms.Button
    Friend WithEvents cmdActiveSq As System.Windows.Forms.Button
    Friend WithEvents cmdHighlightSym As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmdPossibleText As System.Windows.Forms.Button
    Friend WithEvents CmdUserText As System.Windows.Forms.Button
    Friend WithEvents cmdBaseText As System.Windows.Forms.Button
    Friend WithEvents cmdErrorText As System.Windows.Forms.Button
    Friend WithEvents cmdActiveGrid As System.Windows.Forms.Button
    Friend WithEvents CmdBigGrid As System.Windows.Forms.Button
    Friend WithEvents cmdSmallGrid As System.Windows.Forms.Button
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents txtScale As System.Windows.Forms.TextBox
    Friend WithEvents rbScale As System.Windows.Forms.RadioButton
    Friend WithEvents rbFit As System.Windows.Forms.RadioButton
    Friend WithEvents rbStandard As System.Windows.Forms.RadioButton
    Friend WithEvents tbSymbols As System.Windows.Forms.TabPage

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmGameConfig))
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.chkHighlightRowCol = New System.Windows.Forms.CheckBox
        Me.chkStartOnFirstItem = New System.Windows.Forms.CheckBox
        Me.chkAutoSave = New System.Windows.Forms.CheckBox
        Me.chkInitialHelp = New System.Windows.Forms.CheckBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tpGeneral = New System.Windows.Forms.TabPage
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.txtScale = New System.Windows.Forms.TextBox
        Me.rbScale = New System.Windows.Forms.RadioButton
        Me.rbFit = New System.Windows.Forms.RadioButton
        Me.rbStandard = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cboDifficultity = New System.Windows.Forms.ComboBox
        Me.cboGridSize = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkShowPossibles = New System.Windows.Forms.CheckBox
        Me.tbColors = New System.Windows.Forms.TabPage
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.cmdPossibleText = New System.Windows.Forms.Button
        Me.Label11 = New System.Windows.Forms.Label
        Me.CmdUserText = New System.Windows.Forms.Button
        Me.Label12 = New System.Windows.Forms.Label
        Me.cmdBaseText = New System.Windows.Forms.Button
        Me.Label13 = New System.Windows.Forms.Label
        Me.cmdErrorText = New System.Windows.Forms.Button
        Me.Label14 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.cmdActiveGrid = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.CmdBigGrid = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.cmdSmallGrid = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cmdHighlightSym = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.cmdActiveRowCol = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmdMouseOver = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmdActiveSq = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmdNormal = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.tbSymbols = New System.Windows.Forms.TabPage
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.cmdReset = New System.Windows.Forms.Button
        Me.cmdExit = New System.Windows.Forms.Button
        Me.cmdSave = New System.Windows.Forms.Button
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.GroupBox3.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tpGeneral.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tbColors.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkHighlightRowCol)
        Me.GroupBox3.Controls.Add(Me.chkStartOnFirstItem)
        Me.GroupBox3.Controls.Add(Me.chkAutoSave)
        Me.GroupBox3.Controls.Add(Me.chkInitialHelp)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(248, 120)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Game Playing Options"
        '
        'chkHighlightRowCol
        '
        Me.chkHighlightRowCol.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkHighlightRowCol.Location = New System.Drawing.Point(3, 88)
        Me.chkHighlightRowCol.Name = "chkHighlightRowCol"
        Me.chkHighlightRowCol.Size = New System.Drawing.Size(242, 24)
        Me.chkHighlightRowCol.TabIndex = 11
        Me.chkHighlightRowCol.Text = "Highlight Active Row and Column"
        '
        'chkStartOnFirstItem
        '
        Me.chkStartOnFirstItem.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkStartOnFirstItem.Location = New System.Drawing.Point(3, 64)
        Me.chkStartOnFirstItem.Name = "chkStartOnFirstItem"
        Me.chkStartOnFirstItem.Size = New System.Drawing.Size(242, 24)
        Me.chkStartOnFirstItem.TabIndex = 10
        Me.chkStartOnFirstItem.Text = "Start Time On First Item"
        '
        'chkAutoSave
        '
        Me.chkAutoSave.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkAutoSave.Location = New System.Drawing.Point(3, 40)
        Me.chkAutoSave.Name = "chkAutoSave"
        Me.chkAutoSave.Size = New System.Drawing.Size(242, 24)
        Me.chkAutoSave.TabIndex = 9
        Me.chkAutoSave.Text = "Auto Save"
        '
        'chkInitialHelp
        '
        Me.chkInitialHelp.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkInitialHelp.Location = New System.Drawing.Point(3, 16)
        Me.chkInitialHelp.Name = "chkInitialHelp"
        Me.chkInitialHelp.Size = New System.Drawing.Size(242, 24)
        Me.chkInitialHelp.TabIndex = 7
        Me.chkInitialHelp.Text = "Show Initial Help Screen When Starting"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tpGeneral)
        Me.TabControl1.Controls.Add(Me.tbColors)
        Me.TabControl1.Controls.Add(Me.tbSymbols)
        Me.TabControl1.Location = New System.Drawing.Point(8, 8)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(296, 408)
        Me.TabControl1.TabIndex = 0
        '
        'tpGeneral
        '
        Me.tpGeneral.Controls.Add(Me.GroupBox6)
        Me.tpGeneral.Controls.Add(Me.GroupBox1)
        Me.tpGeneral.Controls.Add(Me.GroupBox3)
        Me.tpGeneral.Location = New System.Drawing.Point(4, 22)
        Me.tpGeneral.Name = "tpGeneral"
        Me.tpGeneral.Size = New System.Drawing.Size(288, 382)
        Me.tpGeneral.TabIndex = 0
        Me.tpGeneral.Text = "General Options"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.txtScale)
        Me.GroupBox6.Controls.Add(Me.rbScale)
        Me.GroupBox6.Controls.Add(Me.rbFit)
        Me.GroupBox6.Controls.Add(Me.rbStandard)
        Me.GroupBox6.Location = New System.Drawing.Point(8, 248)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(248, 112)
        Me.GroupBox6.TabIndex = 2
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Default Print Options"
        '
        'txtScale
        '
        Me.txtScale.Location = New System.Drawing.Point(120, 80)
        Me.txtScale.Name = "txtScale"
        Me.txtScale.Size = New System.Drawing.Size(40, 20)
        Me.txtScale.TabIndex = 3
        Me.txtScale.Text = "100"
        '
        'rbScale
        '
        Me.rbScale.Location = New System.Drawing.Point(8, 80)
        Me.rbScale.Name = "rbScale"
        Me.rbScale.Size = New System.Drawing.Size(112, 24)
        Me.rbScale.TabIndex = 2
        Me.rbScale.Text = "Manual Scale  %"
        '
        'rbFit
        '
        Me.rbFit.Location = New System.Drawing.Point(8, 48)
        Me.rbFit.Name = "rbFit"
        Me.rbFit.TabIndex = 1
        Me.rbFit.Text = "Fit To Page"
        '
        'rbStandard
        '
        Me.rbStandard.Location = New System.Drawing.Point(8, 16)
        Me.rbStandard.Name = "rbStandard"
        Me.rbStandard.Size = New System.Drawing.Size(56, 24)
        Me.rbStandard.TabIndex = 0
        Me.rbStandard.Text = "As Is"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cboDifficultity)
        Me.GroupBox1.Controls.Add(Me.cboGridSize)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.chkShowPossibles)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 136)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(248, 112)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Default Options"
        '
        'cboDifficultity
        '
        Me.cboDifficultity.Location = New System.Drawing.Point(112, 75)
        Me.cboDifficultity.Name = "cboDifficultity"
        Me.cboDifficultity.Size = New System.Drawing.Size(121, 21)
        Me.cboDifficultity.TabIndex = 16
        Me.cboDifficultity.Text = "ComboBox2"
        '
        'cboGridSize
        '
        Me.cboGridSize.Location = New System.Drawing.Point(112, 48)
        Me.cboGridSize.Name = "cboGridSize"
        Me.cboGridSize.Size = New System.Drawing.Size(121, 21)
        Me.cboGridSize.TabIndex = 15
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 80)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Default Difficulty"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Default Grid Size"
        '
        'chkShowPossibles
        '
        Me.chkShowPossibles.Location = New System.Drawing.Point(3, 16)
        Me.chkShowPossibles.Name = "chkShowPossibles"
        Me.chkShowPossibles.Size = New System.Drawing.Size(242, 24)
        Me.chkShowPossibles.TabIndex = 12
        Me.chkShowPossibles.Text = "Default Show Possibilities"
        '
        'tbColors
        '
        Me.tbColors.Controls.Add(Me.GroupBox5)
        Me.tbColors.Controls.Add(Me.GroupBox4)
        Me.tbColors.Controls.Add(Me.GroupBox2)
        Me.tbColors.Location = New System.Drawing.Point(4, 22)
        Me.tbColors.Name = "tbColors"
        Me.tbColors.Size = New System.Drawing.Size(288, 382)
        Me.tbColors.TabIndex = 1
        Me.tbColors.Text = "Color Setup"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.cmdPossibleText)
        Me.GroupBox5.Controls.Add(Me.Label11)
        Me.GroupBox5.Controls.Add(Me.CmdUserText)
        Me.GroupBox5.Controls.Add(Me.Label12)
        Me.GroupBox5.Controls.Add(Me.cmdBaseText)
        Me.GroupBox5.Controls.Add(Me.Label13)
        Me.GroupBox5.Controls.Add(Me.cmdErrorText)
        Me.GroupBox5.Controls.Add(Me.Label14)
        Me.GroupBox5.Location = New System.Drawing.Point(16, 248)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(256, 120)
        Me.GroupBox5.TabIndex = 2
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Text Colors"
        '
        'cmdPossibleText
        '
        Me.cmdPossibleText.Location = New System.Drawing.Point(184, 88)
        Me.cmdPossibleText.Name = "cmdPossibleText"
        Me.cmdPossibleText.Size = New System.Drawing.Size(56, 23)
        Me.cmdPossibleText.TabIndex = 7
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 88)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(168, 23)
        Me.Label11.TabIndex = 6
        Me.Label11.Text = "Possibilities Text"
        '
        'CmdUserText
        '
        Me.CmdUserText.Location = New System.Drawing.Point(184, 64)
        Me.CmdUserText.Name = "CmdUserText"
        Me.CmdUserText.Size = New System.Drawing.Size(56, 23)
        Me.CmdUserText.TabIndex = 5
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(8, 64)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(168, 23)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "Player Entered Text"
        '
        'cmdBaseText
        '
        Me.cmdBaseText.Location = New System.Drawing.Point(184, 40)
        Me.cmdBaseText.Name = "cmdBaseText"
        Me.cmdBaseText.Size = New System.Drawing.Size(56, 23)
        Me.cmdBaseText.TabIndex = 3
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 40)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(168, 23)
        Me.Label13.TabIndex = 2
        Me.Label13.Text = "Base Puzzle Text"
        '
        'cmdErrorText
        '
        Me.cmdErrorText.Location = New System.Drawing.Point(184, 16)
        Me.cmdErrorText.Name = "cmdErrorText"
        Me.cmdErrorText.Size = New System.Drawing.Size(56, 23)
        Me.cmdErrorText.TabIndex = 1
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(8, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(168, 23)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Error Text"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.cmdActiveGrid)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.CmdBigGrid)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Controls.Add(Me.cmdSmallGrid)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Location = New System.Drawing.Point(16, 152)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(256, 96)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Line Colors"
        '
        'cmdActiveGrid
        '
        Me.cmdActiveGrid.Location = New System.Drawing.Point(184, 64)
        Me.cmdActiveGrid.Name = "cmdActiveGrid"
        Me.cmdActiveGrid.Size = New System.Drawing.Size(56, 23)
        Me.cmdActiveGrid.TabIndex = 5
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 64)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(168, 23)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "Active Square Border"
        '
        'CmdBigGrid
        '
        Me.CmdBigGrid.Location = New System.Drawing.Point(184, 40)
        Me.CmdBigGrid.Name = "CmdBigGrid"
        Me.CmdBigGrid.Size = New System.Drawing.Size(56, 23)
        Me.CmdBigGrid.TabIndex = 3
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 40)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(168, 23)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "Box Grid Lines (thick)"
        '
        'cmdSmallGrid
        '
        Me.cmdSmallGrid.Location = New System.Drawing.Point(184, 16)
        Me.cmdSmallGrid.Name = "cmdSmallGrid"
        Me.cmdSmallGrid.Size = New System.Drawing.Size(56, 23)
        Me.cmdSmallGrid.TabIndex = 1
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(168, 23)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Regular Grid Lines (Thin)"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmdHighlightSym)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.cmdActiveRowCol)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.cmdMouseOver)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.cmdActiveSq)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.cmdNormal)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Location = New System.Drawing.Point(16, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(256, 144)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Grid Background Colors"
        '
        'cmdHighlightSym
        '
        Me.cmdHighlightSym.Location = New System.Drawing.Point(184, 112)
        Me.cmdHighlightSym.Name = "cmdHighlightSym"
        Me.cmdHighlightSym.Size = New System.Drawing.Size(56, 23)
        Me.cmdHighlightSym.TabIndex = 9
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 112)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(168, 23)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Highlight Symbol Color"
        '
        'cmdActiveRowCol
        '
        Me.cmdActiveRowCol.Location = New System.Drawing.Point(184, 88)
        Me.cmdActiveRowCol.Name = "cmdActiveRowCol"
        Me.cmdActiveRowCol.Size = New System.Drawing.Size(56, 23)
        Me.cmdActiveRowCol.TabIndex = 7
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 88)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(168, 23)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Active Row/Column Color"
        '
        'cmdMouseOver
        '
        Me.cmdMouseOver.Location = New System.Drawing.Point(184, 64)
        Me.cmdMouseOver.Name = "cmdMouseOver"
        Me.cmdMouseOver.Size = New System.Drawing.Size(56, 23)
        Me.cmdMouseOver.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 64)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(168, 23)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Mouse Over Color"
        '
        'cmdActiveSq
        '
        Me.cmdActiveSq.Location = New System.Drawing.Point(184, 40)
        Me.cmdActiveSq.Name = "cmdActiveSq"
        Me.cmdActiveSq.Size = New System.Drawing.Size(56, 23)
        Me.cmdActiveSq.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 40)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(168, 23)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Active Square Color"
        '
        'cmdNormal
        '
        Me.cmdNormal.Location = New System.Drawing.Point(184, 16)
        Me.cmdNormal.Name = "cmdNormal"
        Me.cmdNormal.Size = New System.Drawing.Size(56, 23)
        Me.cmdNormal.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(168, 23)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Normal Square Color"
        '
        'tbSymbols
        '
        Me.tbSymbols.Location = New System.Drawing.Point(4, 22)
        Me.tbSymbols.Name = "tbSymbols"
        Me.tbSymbols.Size = New System.Drawing.Size(288, 382)
        Me.tbSymbols.TabIndex = 2
        Me.tbSymbols.Text = "Symbols"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Title = "Select Sound File"
        '
        'cmdReset
        '
        Me.cmdReset.Image = CType(resources.GetObject("cmdReset.Image"), System.Drawing.Image)
        Me.cmdReset.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdReset.Location = New System.Drawing.Point(24, 424)
        Me.cmdReset.Name = "cmdReset"
        Me.cmdReset.Size = New System.Drawing.Size(120, 24)
        Me.cmdReset.TabIndex = 4
        Me.cmdReset.Text = "Reset to Defaults"
        Me.cmdReset.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdExit
        '
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExit.Location = New System.Drawing.Point(224, 424)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(64, 24)
        Me.cmdExit.TabIndex = 6
        Me.cmdExit.Text = "Exit"
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdSave
        '
        Me.cmdSave.Image = CType(resources.GetObject("cmdSave.Image"), System.Drawing.Image)
        Me.cmdSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSave.Location = New System.Drawing.Point(152, 424)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(64, 24)
        Me.cmdSave.TabIndex = 5
        Me.cmdSave.Text = "Save"
        Me.cmdSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ColorDialog1
        '
        Me.ColorDialog1.AnyColor = True
        Me.ColorDialog1.FullOpen = True
        '
        'frmGameConfig
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(312, 454)
        Me.Controls.Add(Me.cmdReset)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmGameConfig"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Sapphire SuDoku Game Configuration"
        Me.GroupBox3.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.tpGeneral.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.tbColors.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
