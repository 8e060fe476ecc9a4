Option Strict On

Partial Class frmMain
      Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

        'Form overrides dispose to clean up the component list.
        ''' <summary>
        ''' Optimize and make sure that all objects are destroyed
        ''' </summary>
        ''' <param name="disposing"></param>
        ''' <remarks></remarks>
        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
            MyBase.Dispose(disposing)
        End Sub

        'Required by the Windows Form Designer
        Private components As System.ComponentModel.IContainer

        Friend WithEvents CtlGrid1 As SuDoku.ctlGrid
        Friend WithEvents txtSize As System.Windows.Forms.TextBox
        Friend WithEvents Label1 As System.Windows.Forms.Label
        Friend WithEvents cmdClear As System.Windows.Forms.Button
        Friend WithEvents cmdSolve As System.Windows.Forms.Button
        Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
        Friend WithEvents Label2 As System.Windows.Forms.Label
        Friend WithEvents txtDifficulity As System.Windows.Forms.TextBox
        Friend WithEvents cmdGenerate As System.Windows.Forms.Button
        Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
        Friend WithEvents cmdCheck As System.Windows.Forms.Button
        Friend WithEvents cmdReset As System.Windows.Forms.Button
        Friend WithEvents chkShowPossible As System.Windows.Forms.CheckBox
        Friend WithEvents cmdSet As System.Windows.Forms.Button
        Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
        Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
        Friend WithEvents mnuLoad As System.Windows.Forms.MenuItem
        Friend WithEvents mnuSave As System.Windows.Forms.MenuItem
        Friend WithEvents mnuPrint As System.Windows.Forms.MenuItem
        Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
        Friend WithEvents mnuHelpMain As System.Windows.Forms.MenuItem
        Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
        Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
        Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
        Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
        Friend WithEvents cmdUndo As System.Windows.Forms.Button
        Friend WithEvents mnuEdit As System.Windows.Forms.MenuItem
        Friend WithEvents mnuUndo As System.Windows.Forms.MenuItem
        Friend WithEvents Label3 As System.Windows.Forms.Label
        Friend WithEvents txtElapsedTime As System.Windows.Forms.TextBox
        Friend WithEvents cmdPause As System.Windows.Forms.Button
        Friend WithEvents Timer1 As System.Windows.Forms.Timer
        Friend WithEvents panGrid As System.Windows.Forms.Panel
        Friend WithEvents PanTime As System.Windows.Forms.Panel
        Friend WithEvents PanControl As System.Windows.Forms.Panel
        Friend WithEvents PanButtons As System.Windows.Forms.Panel
        Friend WithEvents CtlSymolTool1 As SuDoku.ctlSymolTool
        Friend WithEvents panctlGrid As System.Windows.Forms.Panel
        Friend WithEvents pbGrid As System.Windows.Forms.PictureBox
        Friend WithEvents mnuLogin As System.Windows.Forms.MenuItem
        Friend WithEvents mnuOptions As System.Windows.Forms.MenuItem
        Friend WithEvents mnuGameConfig As System.Windows.Forms.MenuItem
        Friend WithEvents Label4 As System.Windows.Forms.Label
        Friend WithEvents Label5 As System.Windows.Forms.Label
        Friend WithEvents Label6 As System.Windows.Forms.Label
        Friend WithEvents mnuCheckForUpdates As System.Windows.Forms.MenuItem
        Friend WithEvents Panel1 As System.Windows.Forms.Panel
        Friend WithEvents Panel2 As System.Windows.Forms.Panel
        Friend WithEvents cmdUnSetBase As System.Windows.Forms.Button
        Friend WithEvents cmdHint As System.Windows.Forms.Button
        Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
        Friend WithEvents mnuStats As System.Windows.Forms.MenuItem
        Friend WithEvents mnuViewStats As System.Windows.Forms.MenuItem
        Friend WithEvents mnuResetStats As System.Windows.Forms.MenuItem
        Friend WithEvents Label7 As System.Windows.Forms.Label
        Friend WithEvents txtBestTime As System.Windows.Forms.TextBox
        Friend WithEvents Label8 As System.Windows.Forms.Label
        Friend WithEvents txtAverageTime As System.Windows.Forms.TextBox
        Friend WithEvents gbStats As System.Windows.Forms.GroupBox
        Friend WithEvents txtTotalGames As System.Windows.Forms.TextBox
        Friend WithEvents Label9 As System.Windows.Forms.Label
        Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
        Friend WithEvents sbPanInfo As System.Windows.Forms.StatusBarPanel
        Friend WithEvents sbPanUser As System.Windows.Forms.StatusBarPanel
        'NOTE: The following procedure is required by the Windows Form Designer
        'It can be modified using the Windows Form Designer.  
        'Do not modify it using the code editor.
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container
            Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
            Me.cmdGenerate = New System.Windows.Forms.Button
            Me.CtlGrid1 = New SuDoku.ctlGrid
            Me.txtSize = New System.Windows.Forms.TextBox
            Me.Label1 = New System.Windows.Forms.Label
            Me.cmdClear = New System.Windows.Forms.Button
            Me.cmdSolve = New System.Windows.Forms.Button
            Me.GroupBox1 = New System.Windows.Forms.GroupBox
            Me.Label6 = New System.Windows.Forms.Label
            Me.Label5 = New System.Windows.Forms.Label
            Me.Label4 = New System.Windows.Forms.Label
            Me.TrackBar1 = New System.Windows.Forms.TrackBar
            Me.txtDifficulity = New System.Windows.Forms.TextBox
            Me.Label2 = New System.Windows.Forms.Label
            Me.cmdCheck = New System.Windows.Forms.Button
            Me.cmdReset = New System.Windows.Forms.Button
            Me.chkShowPossible = New System.Windows.Forms.CheckBox
            Me.cmdSet = New System.Windows.Forms.Button
            Me.MainMenu1 = New System.Windows.Forms.MainMenu
            Me.mnuFile = New System.Windows.Forms.MenuItem
            Me.mnuLogin = New System.Windows.Forms.MenuItem
            Me.mnuLoad = New System.Windows.Forms.MenuItem
            Me.mnuSave = New System.Windows.Forms.MenuItem
            Me.mnuPrint = New System.Windows.Forms.MenuItem
            Me.mnuExit = New System.Windows.Forms.MenuItem
            Me.mnuEdit = New System.Windows.Forms.MenuItem
            Me.mnuUndo = New System.Windows.Forms.MenuItem
            Me.mnuOptions = New System.Windows.Forms.MenuItem
            Me.mnuGameConfig = New System.Windows.Forms.MenuItem
            Me.mnuStats = New System.Windows.Forms.MenuItem
            Me.mnuViewStats = New System.Windows.Forms.MenuItem
            Me.mnuResetStats = New System.Windows.Forms.MenuItem
            Me.mnuHelpMain = New System.Windows.Forms.MenuItem
            Me.mnuHelp = New System.Windows.Forms.MenuItem
            Me.mnuCheckForUpdates = New System.Windows.Forms.MenuItem
            Me.mnuAbout = New System.Windows.Forms.MenuItem
            Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
            Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
            Me.cmdUndo = New System.Windows.Forms.Button
            Me.Label3 = New System.Windows.Forms.Label
            Me.txtElapsedTime = New System.Windows.Forms.TextBox
            Me.cmdPause = New System.Windows.Forms.Button
            Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
            Me.panGrid = New System.Windows.Forms.Panel
            Me.panctlGrid = New System.Windows.Forms.Panel
            Me.pbGrid = New System.Windows.Forms.PictureBox
            Me.CtlSymolTool1 = New SuDoku.ctlSymolTool
            Me.PanTime = New System.Windows.Forms.Panel
            Me.gbStats = New System.Windows.Forms.GroupBox
            Me.txtTotalGames = New System.Windows.Forms.TextBox
            Me.Label9 = New System.Windows.Forms.Label
            Me.txtAverageTime = New System.Windows.Forms.TextBox
            Me.Label8 = New System.Windows.Forms.Label
            Me.txtBestTime = New System.Windows.Forms.TextBox
            Me.Label7 = New System.Windows.Forms.Label
            Me.PanControl = New System.Windows.Forms.Panel
            Me.PanButtons = New System.Windows.Forms.Panel
            Me.cmdHint = New System.Windows.Forms.Button
            Me.cmdUnSetBase = New System.Windows.Forms.Button
            Me.Panel1 = New System.Windows.Forms.Panel
            Me.Panel2 = New System.Windows.Forms.Panel
            Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
            Me.StatusBar1 = New System.Windows.Forms.StatusBar
            Me.sbPanUser = New System.Windows.Forms.StatusBarPanel
            Me.sbPanInfo = New System.Windows.Forms.StatusBarPanel
            Me.GroupBox1.SuspendLayout()
            CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.panGrid.SuspendLayout()
            Me.panctlGrid.SuspendLayout()
            Me.PanTime.SuspendLayout()
            Me.gbStats.SuspendLayout()
            Me.PanControl.SuspendLayout()
            Me.PanButtons.SuspendLayout()
            CType(Me.sbPanUser, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.sbPanInfo, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'cmdGenerate
            '
            Me.cmdGenerate.Location = New System.Drawing.Point(84, 160)
            Me.cmdGenerate.Name = "cmdGenerate"
            Me.cmdGenerate.Size = New System.Drawing.Size(96, 23)
            Me.cmdGenerate.TabIndex = 8
            Me.cmdGenerate.Text = "Generate Puzzle"
            '
            'CtlGrid1
            '
            Me.CtlGrid1.ActiveCell = New System.Drawing.Point(0, 0)
            Me.CtlGrid1.ColGroup = 0
            Me.CtlGrid1.Cols = 0
            Me.CtlGrid1.ColSel = 0
            Me.CtlGrid1.Location = New System.Drawing.Point(32, 32)
            Me.CtlGrid1.Name = "CtlGrid1"
            Me.CtlGrid1.RowGroup = 0
            Me.CtlGrid1.Rows = 0
            Me.CtlGrid1.RowSel = 0
            Me.CtlGrid1.Size = New System.Drawing.Size(352, 256)
            Me.CtlGrid1.TabIndex = 0
            Me.CtlGrid1.UndoRunning = False
            '
            'txtSize
            '
            Me.txtSize.Location = New System.Drawing.Point(152, 16)
            Me.txtSize.Name = "txtSize"
            Me.txtSize.Size = New System.Drawing.Size(40, 20)
            Me.txtSize.TabIndex = 1
            Me.txtSize.Text = "9"
            '
            'Label1
            '
            Me.Label1.Location = New System.Drawing.Point(8, 16)
            Me.Label1.Name = "Label1"
            Me.Label1.Size = New System.Drawing.Size(120, 32)
            Me.Label1.TabIndex = 0
            Me.Label1.Text = "Grid Size (Rows 4,6,8,9,16 or 25)"
            '
            'cmdClear
            '
            Me.cmdClear.Image = CType(resources.GetObject("cmdClear.Image"), System.Drawing.Image)
            Me.cmdClear.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.cmdClear.Location = New System.Drawing.Point(44, 16)
            Me.cmdClear.Name = "cmdClear"
            Me.cmdClear.Size = New System.Drawing.Size(56, 23)
            Me.cmdClear.TabIndex = 0
            Me.cmdClear.Text = "Clear"
            Me.cmdClear.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'cmdSolve
            '
            Me.cmdSolve.Enabled = False
            Me.cmdSolve.Image = CType(resources.GetObject("cmdSolve.Image"), System.Drawing.Image)
            Me.cmdSolve.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.cmdSolve.Location = New System.Drawing.Point(164, 16)
            Me.cmdSolve.Name = "cmdSolve"
            Me.cmdSolve.Size = New System.Drawing.Size(64, 23)
            Me.cmdSolve.TabIndex = 2
            Me.cmdSolve.Text = "Solve"
            Me.cmdSolve.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'GroupBox1
            '
            Me.GroupBox1.Controls.Add(Me.Label6)
            Me.GroupBox1.Controls.Add(Me.Label5)
            Me.GroupBox1.Controls.Add(Me.Label4)
            Me.GroupBox1.Controls.Add(Me.TrackBar1)
            Me.GroupBox1.Controls.Add(Me.txtDifficulity)
            Me.GroupBox1.Controls.Add(Me.Label2)
            Me.GroupBox1.Controls.Add(Me.Label1)
            Me.GroupBox1.Controls.Add(Me.txtSize)
            Me.GroupBox1.Controls.Add(Me.cmdGenerate)
            Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
            Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
            Me.GroupBox1.Name = "GroupBox1"
            Me.GroupBox1.Size = New System.Drawing.Size(280, 192)
            Me.GroupBox1.TabIndex = 0
            Me.GroupBox1.TabStop = False
            Me.GroupBox1.Text = "Puzzle Information"
            '
            'Label6
            '
            Me.Label6.Location = New System.Drawing.Point(231, 88)
            Me.Label6.Name = "Label6"
            Me.Label6.Size = New System.Drawing.Size(24, 16)
            Me.Label6.TabIndex = 6
            Me.Label6.Text = "10"
            '
            'Label5
            '
            Me.Label5.Location = New System.Drawing.Point(112, 88)
            Me.Label5.Name = "Label5"
            Me.Label5.Size = New System.Drawing.Size(16, 16)
            Me.Label5.TabIndex = 5
            Me.Label5.Text = "5"
            '
            'Label4
            '
            Me.Label4.Location = New System.Drawing.Point(16, 88)
            Me.Label4.Name = "Label4"
            Me.Label4.Size = New System.Drawing.Size(16, 16)
            Me.Label4.TabIndex = 4
            Me.Label4.Text = "1"
            '
            'TrackBar1
            '
            Me.TrackBar1.LargeChange = 3
            Me.TrackBar1.Location = New System.Drawing.Point(8, 112)
            Me.TrackBar1.Minimum = 1
            Me.TrackBar1.Name = "TrackBar1"
            Me.TrackBar1.Size = New System.Drawing.Size(248, 45)
            Me.TrackBar1.TabIndex = 7
            Me.TrackBar1.TickStyle = System.Windows.Forms.TickStyle.TopLeft
            Me.TrackBar1.Value = 1
            '
            'txtDifficulity
            '
            Me.txtDifficulity.Location = New System.Drawing.Point(152, 56)
            Me.txtDifficulity.Name = "txtDifficulity"
            Me.txtDifficulity.ReadOnly = True
            Me.txtDifficulity.Size = New System.Drawing.Size(40, 20)
            Me.txtDifficulity.TabIndex = 3
            Me.txtDifficulity.Text = "1"
            '
            'Label2
            '
            Me.Label2.Location = New System.Drawing.Point(8, 48)
            Me.Label2.Name = "Label2"
            Me.Label2.Size = New System.Drawing.Size(120, 32)
            Me.Label2.TabIndex = 2
            Me.Label2.Text = "Difficulty (1 easy .. 10 most difficult)"
            '
            'cmdCheck
            '
            Me.cmdCheck.Enabled = False
            Me.cmdCheck.Image = CType(resources.GetObject("cmdCheck.Image"), System.Drawing.Image)
            Me.cmdCheck.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.cmdCheck.Location = New System.Drawing.Point(100, 16)
            Me.cmdCheck.Name = "cmdCheck"
            Me.cmdCheck.Size = New System.Drawing.Size(64, 23)
            Me.cmdCheck.TabIndex = 1
            Me.cmdCheck.Text = "Check"
            Me.cmdCheck.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'cmdReset
            '
            Me.cmdReset.Enabled = False
            Me.cmdReset.Image = CType(resources.GetObject("cmdReset.Image"), System.Drawing.Image)
            Me.cmdReset.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.cmdReset.Location = New System.Drawing.Point(228, 16)
            Me.cmdReset.Name = "cmdReset"
            Me.cmdReset.Size = New System.Drawing.Size(64, 23)
            Me.cmdReset.TabIndex = 3
            Me.cmdReset.Text = "Reset"
            Me.cmdReset.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'chkShowPossible
            '
            Me.chkShowPossible.Checked = True
            Me.chkShowPossible.CheckState = System.Windows.Forms.CheckState.Checked
            Me.chkShowPossible.Dock = System.Windows.Forms.DockStyle.Top
            Me.chkShowPossible.Location = New System.Drawing.Point(0, 192)
            Me.chkShowPossible.Name = "chkShowPossible"
            Me.chkShowPossible.Size = New System.Drawing.Size(280, 24)
            Me.chkShowPossible.TabIndex = 1
            Me.chkShowPossible.Text = "Auto Show Possibities (System Generated)"
            '
            'cmdSet
            '
            Me.cmdSet.Image = CType(resources.GetObject("cmdSet.Image"), System.Drawing.Image)
            Me.cmdSet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.cmdSet.Location = New System.Drawing.Point(138, 48)
            Me.cmdSet.Name = "cmdSet"
            Me.cmdSet.Size = New System.Drawing.Size(96, 23)
            Me.cmdSet.TabIndex = 6
            Me.cmdSet.Text = "Set As Base"
            Me.cmdSet.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'MainMenu1
            '
            Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuEdit, Me.mnuOptions, Me.mnuStats, Me.mnuHelpMain})
            '
            'mnuFile
            '
            Me.mnuFile.Index = 0
            Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuLogin, Me.mnuLoad, Me.mnuSave, Me.mnuPrint, Me.mnuExit})
            Me.mnuFile.Text = "File"
            '
            'mnuLogin
            '
            Me.mnuLogin.Index = 0
            Me.mnuLogin.Text = "Login"
            '
            'mnuLoad
            '
            Me.mnuLoad.Index = 1
            Me.mnuLoad.Text = "Load Saved Game"
            '
            'mnuSave
            '
            Me.mnuSave.Index = 2
            Me.mnuSave.Text = "Save Game"
            '
            'mnuPrint
            '
            Me.mnuPrint.Index = 3
            Me.mnuPrint.Text = "Print Grid"
            '
            'mnuExit
            '
            Me.mnuExit.Index = 4
            Me.mnuExit.Text = "Exit"
            '
            'mnuEdit
            '
            Me.mnuEdit.Index = 1
            Me.mnuEdit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuUndo})
            Me.mnuEdit.Text = "Edit"
            '
            'mnuUndo
            '
            Me.mnuUndo.Enabled = False
            Me.mnuUndo.Index = 0
            Me.mnuUndo.Text = "Undo"
            '
            'mnuOptions
            '
            Me.mnuOptions.Index = 2
            Me.mnuOptions.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuGameConfig})
            Me.mnuOptions.Text = "Options"
            '
            'mnuGameConfig
            '
            Me.mnuGameConfig.Index = 0
            Me.mnuGameConfig.Text = "Game Configuration"
            '
            'mnuStats
            '
            Me.mnuStats.Index = 3
            Me.mnuStats.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuViewStats, Me.mnuResetStats})
            Me.mnuStats.Text = "Statistics"
            '
            'mnuViewStats
            '
            Me.mnuViewStats.Index = 0
            Me.mnuViewStats.Text = "View Statistics"
            '
            'mnuResetStats
            '
            Me.mnuResetStats.Index = 1
            Me.mnuResetStats.Text = "Reset Statistics"
            '
            'mnuHelpMain
            '
            Me.mnuHelpMain.Index = 4
            Me.mnuHelpMain.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuHelp, Me.mnuCheckForUpdates, Me.mnuAbout})
            Me.mnuHelpMain.Text = "Help"
            '
            'mnuHelp
            '
            Me.mnuHelp.Index = 0
            Me.mnuHelp.Text = "Help"
            '
            'mnuCheckForUpdates
            '
            Me.mnuCheckForUpdates.Index = 1
            Me.mnuCheckForUpdates.Text = "Check For Updates"
            '
            'mnuAbout
            '
            Me.mnuAbout.Index = 2
            Me.mnuAbout.Text = "About Brimeria Su Doku"
            '
            'cmdUndo
            '
            Me.cmdUndo.Enabled = False
            Me.cmdUndo.Image = CType(resources.GetObject("cmdUndo.Image"), System.Drawing.Image)
            Me.cmdUndo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.cmdUndo.Location = New System.Drawing.Point(292, 16)
            Me.cmdUndo.Name = "cmdUndo"
            Me.cmdUndo.Size = New System.Drawing.Size(64, 23)
            Me.cmdUndo.TabIndex = 4
            Me.cmdUndo.Text = "Undo"
            Me.cmdUndo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'Label3
            '
            Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label3.Location = New System.Drawing.Point(8, 8)
            Me.Label3.Name = "Label3"
            Me.Label3.Size = New System.Drawing.Size(152, 24)
            Me.Label3.TabIndex = 0
            Me.Label3.Text = "Elapsed Time"
            '
            'txtElapsedTime
            '
            Me.txtElapsedTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.txtElapsedTime.Location = New System.Drawing.Point(160, 8)
            Me.txtElapsedTime.Name = "txtElapsedTime"
            Me.txtElapsedTime.ReadOnly = True
            Me.txtElapsedTime.Size = New System.Drawing.Size(176, 31)
            Me.txtElapsedTime.TabIndex = 1
            Me.txtElapsedTime.Text = ""
            '
            'cmdPause
            '
            Me.cmdPause.Enabled = False
            Me.cmdPause.Image = CType(resources.GetObject("cmdPause.Image"), System.Drawing.Image)
            Me.cmdPause.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.cmdPause.Location = New System.Drawing.Point(344, 16)
            Me.cmdPause.Name = "cmdPause"
            Me.cmdPause.Size = New System.Drawing.Size(80, 23)
            Me.cmdPause.TabIndex = 2
            Me.cmdPause.Text = "Pause"
            Me.cmdPause.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'Timer1
            '
            '
            'panGrid
            '
            Me.panGrid.AutoScroll = True
            Me.panGrid.Controls.Add(Me.panctlGrid)
            Me.panGrid.Dock = System.Windows.Forms.DockStyle.Fill
            Me.panGrid.Location = New System.Drawing.Point(296, 104)
            Me.panGrid.Name = "panGrid"
            Me.panGrid.Size = New System.Drawing.Size(456, 411)
            Me.panGrid.TabIndex = 22
            '
            'panctlGrid
            '
            Me.panctlGrid.Controls.Add(Me.CtlGrid1)
            Me.panctlGrid.Controls.Add(Me.pbGrid)
            Me.panctlGrid.Location = New System.Drawing.Point(0, 0)
            Me.panctlGrid.Name = "panctlGrid"
            Me.panctlGrid.Size = New System.Drawing.Size(400, 400)
            Me.panctlGrid.TabIndex = 5
            '
            'pbGrid
            '
            Me.pbGrid.Dock = System.Windows.Forms.DockStyle.Fill
            Me.pbGrid.Image = CType(resources.GetObject("pbGrid.Image"), System.Drawing.Image)
            Me.pbGrid.Location = New System.Drawing.Point(0, 0)
            Me.pbGrid.Name = "pbGrid"
            Me.pbGrid.Size = New System.Drawing.Size(400, 400)
            Me.pbGrid.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
            Me.pbGrid.TabIndex = 5
            Me.pbGrid.TabStop = False
            '
            'CtlSymolTool1
            '
            Me.CtlSymolTool1.AutoScroll = True
            Me.CtlSymolTool1.CurrentSymbol = 0
            Me.CtlSymolTool1.Dock = System.Windows.Forms.DockStyle.Fill
            Me.CtlSymolTool1.Location = New System.Drawing.Point(0, 216)
            Me.CtlSymolTool1.Name = "CtlSymolTool1"
            Me.CtlSymolTool1.Size = New System.Drawing.Size(280, 387)
            Me.CtlSymolTool1.TabIndex = 2
            '
            'PanTime
            '
            Me.PanTime.Controls.Add(Me.gbStats)
            Me.PanTime.Controls.Add(Me.Label3)
            Me.PanTime.Controls.Add(Me.txtElapsedTime)
            Me.PanTime.Controls.Add(Me.cmdPause)
            Me.PanTime.Dock = System.Windows.Forms.DockStyle.Top
            Me.PanTime.Location = New System.Drawing.Point(296, 0)
            Me.PanTime.Name = "PanTime"
            Me.PanTime.Size = New System.Drawing.Size(456, 104)
            Me.PanTime.TabIndex = 2
            '
            'gbStats
            '
            Me.gbStats.Controls.Add(Me.txtTotalGames)
            Me.gbStats.Controls.Add(Me.Label9)
            Me.gbStats.Controls.Add(Me.txtAverageTime)
            Me.gbStats.Controls.Add(Me.Label8)
            Me.gbStats.Controls.Add(Me.txtBestTime)
            Me.gbStats.Controls.Add(Me.Label7)
            Me.gbStats.Location = New System.Drawing.Point(8, 40)
            Me.gbStats.Name = "gbStats"
            Me.gbStats.Size = New System.Drawing.Size(432, 56)
            Me.gbStats.TabIndex = 7
            Me.gbStats.TabStop = False
            Me.gbStats.Text = "Statsistics"
            '
            'txtTotalGames
            '
            Me.txtTotalGames.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.txtTotalGames.Location = New System.Drawing.Point(360, 24)
            Me.txtTotalGames.Name = "txtTotalGames"
            Me.txtTotalGames.ReadOnly = True
            Me.txtTotalGames.Size = New System.Drawing.Size(56, 20)
            Me.txtTotalGames.TabIndex = 8
            Me.txtTotalGames.Text = ""
            '
            'Label9
            '
            Me.Label9.Location = New System.Drawing.Point(304, 24)
            Me.Label9.Name = "Label9"
            Me.Label9.Size = New System.Drawing.Size(48, 23)
            Me.Label9.TabIndex = 7
            Me.Label9.Text = "Games"
            '
            'txtAverageTime
            '
            Me.txtAverageTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.txtAverageTime.Location = New System.Drawing.Point(208, 24)
            Me.txtAverageTime.Name = "txtAverageTime"
            Me.txtAverageTime.ReadOnly = True
            Me.txtAverageTime.Size = New System.Drawing.Size(64, 20)
            Me.txtAverageTime.TabIndex = 6
            Me.txtAverageTime.Text = ""
            '
            'Label8
            '
            Me.Label8.Location = New System.Drawing.Point(152, 24)
            Me.Label8.Name = "Label8"
            Me.Label8.Size = New System.Drawing.Size(48, 23)
            Me.Label8.TabIndex = 5
            Me.Label8.Text = "Average"
            '
            'txtBestTime
            '
            Me.txtBestTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.txtBestTime.Location = New System.Drawing.Point(48, 24)
            Me.txtBestTime.Name = "txtBestTime"
            Me.txtBestTime.ReadOnly = True
            Me.txtBestTime.Size = New System.Drawing.Size(72, 20)
            Me.txtBestTime.TabIndex = 4
            Me.txtBestTime.Text = ""
            '
            'Label7
            '
            Me.Label7.Location = New System.Drawing.Point(8, 24)
            Me.Label7.Name = "Label7"
            Me.Label7.Size = New System.Drawing.Size(32, 23)
            Me.Label7.TabIndex = 3
            Me.Label7.Text = "Best"
            '
            'PanControl
            '
            Me.PanControl.Controls.Add(Me.CtlSymolTool1)
            Me.PanControl.Controls.Add(Me.chkShowPossible)
            Me.PanControl.Controls.Add(Me.GroupBox1)
            Me.PanControl.Dock = System.Windows.Forms.DockStyle.Left
            Me.PanControl.Location = New System.Drawing.Point(8, 0)
            Me.PanControl.Name = "PanControl"
            Me.PanControl.Size = New System.Drawing.Size(280, 603)
            Me.PanControl.TabIndex = 24
            '
            'PanButtons
            '
            Me.PanButtons.Controls.Add(Me.cmdHint)
            Me.PanButtons.Controls.Add(Me.cmdUnSetBase)
            Me.PanButtons.Controls.Add(Me.cmdCheck)
            Me.PanButtons.Controls.Add(Me.cmdReset)
            Me.PanButtons.Controls.Add(Me.cmdUndo)
            Me.PanButtons.Controls.Add(Me.cmdSolve)
            Me.PanButtons.Controls.Add(Me.cmdClear)
            Me.PanButtons.Controls.Add(Me.cmdSet)
            Me.PanButtons.Dock = System.Windows.Forms.DockStyle.Bottom
            Me.PanButtons.Location = New System.Drawing.Point(296, 515)
            Me.PanButtons.Name = "PanButtons"
            Me.PanButtons.Size = New System.Drawing.Size(456, 88)
            Me.PanButtons.TabIndex = 3
            '
            'cmdHint
            '
            Me.cmdHint.Image = CType(resources.GetObject("cmdHint.Image"), System.Drawing.Image)
            Me.cmdHint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.cmdHint.Location = New System.Drawing.Point(356, 16)
            Me.cmdHint.Name = "cmdHint"
            Me.cmdHint.Size = New System.Drawing.Size(56, 23)
            Me.cmdHint.TabIndex = 5
            Me.cmdHint.Text = "Hint"
            Me.cmdHint.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'cmdUnSetBase
            '
            Me.cmdUnSetBase.Image = CType(resources.GetObject("cmdUnSetBase.Image"), System.Drawing.Image)
            Me.cmdUnSetBase.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.cmdUnSetBase.Location = New System.Drawing.Point(234, 48)
            Me.cmdUnSetBase.Name = "cmdUnSetBase"
            Me.cmdUnSetBase.Size = New System.Drawing.Size(85, 23)
            Me.cmdUnSetBase.TabIndex = 7
            Me.cmdUnSetBase.Text = "Unset Base"
            Me.cmdUnSetBase.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'Panel1
            '
            Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
            Me.Panel1.Location = New System.Drawing.Point(0, 0)
            Me.Panel1.Name = "Panel1"
            Me.Panel1.Size = New System.Drawing.Size(8, 603)
            Me.Panel1.TabIndex = 0
            '
            'Panel2
            '
            Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
            Me.Panel2.Location = New System.Drawing.Point(288, 0)
            Me.Panel2.Name = "Panel2"
            Me.Panel2.Size = New System.Drawing.Size(8, 603)
            Me.Panel2.TabIndex = 1
            '
            'StatusBar1
            '
            Me.StatusBar1.Location = New System.Drawing.Point(0, 603)
            Me.StatusBar1.Name = "StatusBar1"
            Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.sbPanUser, Me.sbPanInfo})
            Me.StatusBar1.ShowPanels = True
            Me.StatusBar1.Size = New System.Drawing.Size(752, 22)
            Me.StatusBar1.TabIndex = 25
            Me.StatusBar1.Text = "StatusBar1"
            '
            'sbPanUser
            '
            Me.sbPanUser.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
            Me.sbPanUser.Width = 10
            '
            'sbPanInfo
            '
            Me.sbPanInfo.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
            Me.sbPanInfo.Text = "Hold down the 'Ctrl' key and press a numer to set or remove possibilities"
            Me.sbPanInfo.Width = 726
            '
            'frmMain
            '
            Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
            Me.ClientSize = New System.Drawing.Size(752, 625)
            Me.Controls.Add(Me.panGrid)
            Me.Controls.Add(Me.PanButtons)
            Me.Controls.Add(Me.PanTime)
            Me.Controls.Add(Me.Panel2)
            Me.Controls.Add(Me.PanControl)
            Me.Controls.Add(Me.Panel1)
            Me.Controls.Add(Me.StatusBar1)
            Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
            Me.Menu = Me.MainMenu1
            Me.Name = "frmMain"
            Me.Text = "Brimeria Su Doku"
            Me.GroupBox1.ResumeLayout(False)
            CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
            Me.panGrid.ResumeLayout(False)
            Me.panctlGrid.ResumeLayout(False)
            Me.PanTime.ResumeLayout(False)
            Me.gbStats.ResumeLayout(False)
            Me.PanControl.ResumeLayout(False)
            Me.PanButtons.ResumeLayout(False)
            CType(Me.sbPanUser, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.sbPanInfo, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)

        End Sub

#End Region

End Class
