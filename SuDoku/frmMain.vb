' Runs the main window of a Sudoku game: it builds puzzles, takes the player's entries through the
' grid control, shows candidate numbers, checks, solves and hints, times play, and saves, loads
' and prints games. Four clsGrid fields share the game state: m_grid is the live puzzle,
' m_CompletedGrid the solution, m_StartGrid the opening position used by Reset, and m_WorkingGrid
' scratch space for creation and checking. Each user edit raises CtlGrid1.ItemChanged, which
' redraws candidates, copies the display back into m_grid and tests for a finished puzzle. Bulk
' writes to the control are wrapped in m_InCreate so those handlers skip them. Elapsed time is
' m_TimeSoFar plus the seconds since m_StartTime, and pausing, solving and loading fold or reset
' these two values.
Option Strict On

Imports System.IO
Imports System.Timers

Public Class frmMain

    Private Declare Auto Function BitBlt Lib "gdi32.dll" (ByVal hdcDest As IntPtr, _
        ByVal nXDest As Integer, ByVal nYDest As Integer, ByVal nWidth As Integer, _
        ByVal nHeight As Integer, ByVal hdcSrc As IntPtr, ByVal nXSrc As Integer, _
        ByVal nYSrc As Integer, ByVal dwRop As Integer) As Boolean

    Const SRCCOPY As Integer = &HCC0020
    ''' <summary>
    ''' Image captured by PrintGrid and drawn by the PrintPage handler, so it must be set before
    ''' PrintDocument1.Print runs.
    ''' </summary>
    Private m_PrintBitmap As Bitmap
    ''' <summary>
    ''' Live puzzle; cells given at the start carry NumType Base, player cells NumType User.
    ''' </summary>
    Private m_grid As clsGrid
    ''' <summary>
    ''' Full solution used by Check, Hint and the shortcut at the top of SolvePuzzle; Nothing until
    ''' a puzzle is created, cleared or loaded.
    ''' </summary>
    Private m_CompletedGrid As clsGrid
    Private m_WorkingGrid As clsGrid
    ''' <summary>
    ''' Snapshot of the starting position, restored by cmdReset_Click and by cmdSet_Click and
    ''' LoadGame after they solve m_grid in place.
    ''' </summary>
    Private m_StartGrid As clsGrid
    Private m_ShowPossibles As Boolean = True
    ''' <summary>
    ''' While True, DoPossibles, ShowPossibles and CtlGrid1_ItemChanged return at once, so writes to
    ''' the control during setup neither redraw candidates nor start the timer.
    ''' </summary>
    Private m_InCreate As Boolean = False
    ''' <summary>
    ''' Seconds banked before the current run; the running total is this plus the seconds since
    ''' m_StartTime.
    ''' </summary>
    Private m_TimeSoFar As Integer
    Private m_StartTime As Date
    Private m_Paused As Boolean = False
    ''' <summary>
    ''' Symbol currently highlighted in the grid; 0 means none, and SetHLButtonText ignores values
    ''' below 1.
    ''' </summary>
    Private m_highlightedSym As Integer = 0
    ''' <summary>
    ''' Side length of the grid, which is also the symbol count; used to size fresh grids in
    ''' DoPossibles, DoHint and SaveGame.
    ''' </summary>
    Private m_CreateGridSize As Integer = 0
    Private m_DefaultPlayer As clsPlayer
    ''' <summary>
    ''' Set when closing for an update, so SaveDefaultGame does not ask whether to save.
    ''' </summary>
    Private m_GoingToUpdate As Boolean = False
    Private m_TraceTime As Date
    ''' <summary>
    ''' One-shot startup timer: started at the end of frmMain_Load and stopped on its first Elapsed,
    ''' which shows the startup help.
    ''' </summary>
    Private WithEvents m_StartupTimer As New Timers.Timer(100)
    ''' <summary>
    ''' Re-entry guard for m_StartupTimer_Elapsed while the help call is running.
    ''' </summary>
    Private m_InStartupTimer As Boolean
    ''' <summary>
    ''' True while the player types in their own base puzzle after Clear or UnSetBase; during this
    ''' mode an edit does not start the clock.
    ''' </summary>
    Private m_SettingBase As Boolean
    Private m_SplashScreen As frmSplash
    ''' <summary>
    ''' Difficulty 1 to 10 used to build the current puzzle, or 0 for a cleared grid; it also picks
    ''' the statistics bucket.
    ''' </summary>
    Private m_DifficultityUsed As Integer = 0

    ''' <summary>
    ''' Initialize Form
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()

        ' The splash screen is shown before InitializeComponent and closed at the end of
        ' frmMain_Load.
        m_SplashScreen = New frmSplash
        m_SplashScreen.Show()

        Dim i As Integer
        ' No message loop runs yet, so 20 passes of a 20 ms sleep plus DoEvents, about 400 ms, let
        ' the splash paint.
        For i = 1 To 20
            Threading.Thread.Sleep(20)
            Application.DoEvents()
        Next
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Populate possiblities on the grid
    ''' </summary>
    ''' <remarks>The grid data will be copied to a new grid and possiblities calculated.  This 
    ''' new grid is then used to show possiblitines on entire grid.  
    ''' </remarks>
    Private Sub DoPossibles()
        Try
            Dim i As Integer
            Dim r As Integer
            Dim c As Integer
            Dim row As Integer
            Dim col As Integer

            ' Skipped during bulk setup; CreatePuzzle calls this again once m_InCreate is False.
            If m_InCreate Then Return
            Dim aGrid As New clsGrid
            ' A fresh grid of the current size is built only to have the right shape, since
            ' GetFromDisplay then overwrites Num, Assigned, NumType and bError in every cell.
            aGrid.GenerateGrid(m_CreateGridSize, m_DifficultityUsed, True)
            ' Errors are reset here because the loop below only ever sets CellError True, from the
            ' bError flags VerifyGrid computes.
            CtlGrid1.ResetErrors()
            GetFromDisplay(aGrid)
            aGrid.VerifyGrid(False, True)

            'Get possobiliteis for all items
            For r = 0 To aGrid.Rows - 1
                For c = 0 To aGrid.Cols - 1
                    If Not aGrid.Items(r, c).Assigned Then
                        For i = 0 To aGrid.Rows - 1
                            ' Every slot 1 to Rows of an empty cell is written with the show flag
                            ' False, so candidates from the last redraw vanish before the refill
                            ' below.
                            CtlGrid1.SetPossibleNums(r, c, i + 1, i + 1, False)
                        Next
                    End If
                    ' Candidates are computed only in auto mode; otherwise the cell's own notes in
                    ' CellProps are shown instead.
                    If m_ShowPossibles Then aGrid.GetCurrentPossibilities(r, c)
                Next
            Next

            If m_ShowPossibles Then
            End If

            For row = 0 To aGrid.Rows - 1
                For col = 0 To aGrid.Cols - 1
                    ' i is the display slot, starting at 1; candidates {2, 5, 7} fill slots 1, 2
                    ' and 3 with the values 2, 5 and 7.
                    i = 1
                    If m_ShowPossibles Then
                        If Not IsNothing(aGrid.Items(row, col).Possibilities) Then
                            Dim ai() As Integer = aGrid.Items(row, col).Possibilities
                            Dim p As Integer
                            For Each p In ai
                                CtlGrid1.SetPossibleNums(row, col, i, p, True)
                                i = i + 1
                            Next
                        End If
                    Else
                        If Not IsNothing(aGrid.Items(row, col).CellProps) Then
                            If Not IsNothing(aGrid.Items(row, col).CellProps.MyPossibilities) Then
                                Dim ai() As Integer = aGrid.Items(row, col).CellProps.MyPossibilities
                                Dim p As Integer
                                For Each p In ai
                                    CtlGrid1.SetPossibleNums(row, col, i, p, True)
                                    i = i + 1
                                Next
                            End If
                        End If
                    End If
                    If aGrid.Items(row, col).bError Then CtlGrid1.CellError(row, col) = True
                Next
            Next
        Catch ex As Exception
            ' Errors go only to debug output so a failed redraw does not interrupt the edit that
            ' raised it.
            Debug.WriteLine("Error in DoPossibles " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Display the possibilities for a grid
    ''' </summary>
    ''' <param name="aGrid"></param>
    ''' <remarks></remarks>
    Private Sub ShowPossibles(ByVal aGrid As clsGrid)
        ' Draws the candidates already held in aGrid without recomputing them or reading the
        ' display; the step-by-step solver uses it to show each step.
        Try
            Dim i As Integer
            Dim r As Integer
            Dim c As Integer
            Dim row As Integer
            Dim col As Integer

            If m_InCreate Then Return
            'Get possobiliteis for all items
            For r = 0 To aGrid.Rows - 1
                For c = 0 To aGrid.Cols - 1
                    If Not aGrid.Items(r, c).Assigned Then
                        For i = 0 To aGrid.Rows - 1
                            ' Each slot of an empty cell is cleared with value 0 and the show flag
                            ' False before the refill.
                            CtlGrid1.SetPossibleNums(r, c, i + 1, 0, False)
                        Next
                    End If
                Next
            Next


            For row = 0 To aGrid.Rows - 1
                For col = 0 To aGrid.Cols - 1
                    i = 1
                    If m_ShowPossibles Then
                        If Not IsNothing(aGrid.Items(row, col).Possibilities) Then
                            Dim ai() As Integer = aGrid.Items(row, col).Possibilities
                            Dim p As Integer
                            For Each p In ai
                                CtlGrid1.SetPossibleNums(row, col, i, p, True)
                                i = i + 1
                            Next
                        End If
                    Else
                        If Not IsNothing(aGrid.Items(row, col).CellProps) Then
                            If Not IsNothing(aGrid.Items(row, col).CellProps.MyPossibilities) Then
                                Dim ai() As Integer = aGrid.Items(row, col).CellProps.MyPossibilities
                                Dim p As Integer
                                For Each p In ai
                                    CtlGrid1.SetPossibleNums(row, col, i, p, True)
                                    i = i + 1
                                Next
                            End If
                        End If
                    End If
                    If aGrid.Items(row, col).bError Then CtlGrid1.CellError(row, col) = True
                Next
            Next
        Catch ex As Exception
            Debug.WriteLine("Error in ShowPossibles " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Verify that the grid size is acceptible
    ''' </summary>
    ''' <param name="sSize">The grid size selected.  The row or col size should be one of 4,6,8,9,16 and 25</param>
    ''' <returns>Returns a True or False to indicate that the size is acceptible</returns>
    ''' <remarks></remarks>
    Private Function CheckSize(ByVal sSize As String) As Boolean
        Dim iSize As Integer

        ' Non-numeric text maps to 0, which falls to Case Else; numeric sizes outside the list,
        ' such as 12, are rejected the same way.
        If IsNumeric(sSize) Then
            iSize = CType(sSize, Integer)
        Else
            iSize = 0
        End If

        Select Case iSize
            Case 4, 6, 8, 9, 16, 25
                Return True
            Case Else
                ' The message is shown here, so callers only need to return on False.
                MsgBox("Size must be 4,6,8,9,16 or 25")
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Create a random Su Doku Puzzle
    ''' </summary>
    ''' <returns>Returns boolean value to indicalte that puzzle has been created</returns>
    ''' <remarks>First a puzzle is created in clsGrid class.  We then generate random numbers on a grid
    ''' Once we have a grid with valid random numbers, the extra numbers are removed to create the 
    ''' required difficulity level.
    ''' </remarks>
    Private Function CreatePuzzle() As Boolean
        m_TraceTime = Now   'For Debugging
        Dim bIsOk As Boolean
        Dim NumToRemove As Integer
        Dim iCount As Integer
        Dim iTotItems As Integer
        Dim MyRow As Integer
        Dim MyCol As Integer
        Dim NewBaseCount As Integer
        Dim OrgCnt As Integer
        Dim irow As Integer
        Dim icol As Integer

        ' The size is checked before any state changes, so a rejected size leaves the current
        ' puzzle untouched.
        If Not CheckSize(txtSize.Text) Then Return False
        m_CreateGridSize = CType(txtSize.Text, Integer)
        ' The grid stays hidden with layout suspended until the end, where both are restored after
        ' the new puzzle is drawn.
        CtlGrid1.SuspendLayout()
        'add check for size!
        CtlGrid1.Visible = False
        Me.Cursor = Cursors.WaitCursor
        'add check for size!
        GetSymbols(m_CreateGridSize)
        CtlSymolTool1.InitCtl(m_CreateGridSize)
        bIsOk = False
        m_grid = New clsGrid
        ' Stays set until DisplayGrid at the end, which itself clears m_InCreate when it finishes.
        m_InCreate = True
        CtlGrid1.ResetGrid()
        ' Defaults to 10 when the difficulty box is not numeric.
        m_DifficultityUsed = 10
        If IsNumeric(txtDifficulity.Text) Then m_DifficultityUsed = CType(txtDifficulity.Text, Integer)
        UpdateScreenStats(CStr(m_CreateGridSize), CStr(m_DifficultityUsed))

        m_grid.IterationCount = 0
        ' Phase 1 builds a full solution, retrying until GenerateGrid succeeds and
        ' VerifyGrid(True, False) accepts it; there is no cap on attempts.
        Do While bIsOk = False
            If m_grid.GenerateGrid(m_CreateGridSize, m_DifficultityUsed, False) Then bIsOk = m_grid.VerifyGrid(True, False)
            If Not bIsOk Then Debug.WriteLine("Bad Grid, retrying")
        Loop
        TraceTime("GenerateGrid Complete, Iterations  " & CStr(m_grid.IterationCount), m_TraceTime)

        'Create a base grid
        'Usage - Set grid size and cone to get 1/3 numbers assigned and fully valid
        ' Then keep setting random unassigned cells until a valid puzzle is created

        iCount = 0
        ' The solution is kept in m_CompletedGrid, while m_grid and m_WorkingGrid are emptied and
        ' rebuilt from it as clues.
        m_CompletedGrid = CopyGrid(m_grid)
        m_WorkingGrid = CopyGrid(m_grid)
        m_grid.ClearGrid()
        m_WorkingGrid.ClearGrid()
        m_WorkingGrid.IterationCount = 0
        ' Phase 2 seeds a third of the cells, using integer division: a 9 by 9 grid gets 81 \ 3 =
        ' 27 clues copied from the solution as Base in both grids.
        OrgCnt = (m_CreateGridSize * m_CreateGridSize) \ 3
        For i As Integer = 1 To OrgCnt
            If m_WorkingGrid.GetRandomUnassigned(MyRow, MyCol) Then
                m_grid.Items(MyRow, MyCol).Num = m_CompletedGrid.Items(MyRow, MyCol).Num
                m_grid.Items(MyRow, MyCol).Assigned = True
                m_grid.Items(MyRow, MyCol).NumType = ctlCell.Enum_NumType.Base
                m_WorkingGrid.Items(MyRow, MyCol).Num = m_CompletedGrid.Items(MyRow, MyCol).Num
                m_WorkingGrid.Items(MyRow, MyCol).Assigned = True
                m_WorkingGrid.Items(MyRow, MyCol).NumType = ctlCell.Enum_NumType.Base
            Else
                Debug.WriteLine("No Unassigned left Top")
            End If
        Next

        iCount = OrgCnt
        ' More random clues are added until the working grid verifies; PerformGridCheck at the
        ' loop's end fills in whatever the solver can deduce from the clues so far.
        Do While Not m_WorkingGrid.VerifyGrid(True, False)
            If Not m_WorkingGrid.GetRandomUnassigned(MyRow, MyCol) Then
                ' With no empty cell left, the working grid is reset from m_grid's clues, dropping
                ' the solver's deductions so fresh empty cells can be picked.
                MoveGrid(m_grid, m_WorkingGrid, True)
                Debug.WriteLine("No Unassigned left")
            Else
                iCount += 1
                m_grid.Items(MyRow, MyCol).Num = m_CompletedGrid.Items(MyRow, MyCol).Num
                m_grid.Items(MyRow, MyCol).Assigned = True
                m_grid.Items(MyRow, MyCol).NumType = ctlCell.Enum_NumType.Base
                m_WorkingGrid.Items(MyRow, MyCol).Num = m_CompletedGrid.Items(MyRow, MyCol).Num
                m_WorkingGrid.Items(MyRow, MyCol).Assigned = True
                m_WorkingGrid.Items(MyRow, MyCol).NumType = ctlCell.Enum_NumType.Base
            End If
            m_WorkingGrid.PerformGridCheck(False)
        Loop

        TraceTime("Creating base grid complete, Total Items = " & CStr(iCount) & " Iterations " & CStr(m_WorkingGrid.IterationCount), m_TraceTime)

        ' Phase 3 tests each clue in row-major order: the working grid is reset from m_grid, that
        ' one cell is blanked and solved, and if the grid still verifies the clue is dropped from
        ' m_grid for good.
        iCount = 0
        m_WorkingGrid = CopyGrid(m_grid)
        m_WorkingGrid.IterationCount = 0
        For irow = 0 To m_grid.Rows - 1
            For icol = 0 To m_grid.Cols - 1
                If m_grid.Items(irow, icol).Assigned Then
                    MoveGrid(m_grid, m_WorkingGrid, True)
                    ' Only this cell is blank in the copy, and the clues removed earlier stay
                    ' removed, so each test depends on the ones before it.
                    m_WorkingGrid.Items(irow, icol).Assigned = False
                    m_WorkingGrid.Items(irow, icol).Num = 0
                    If m_WorkingGrid.PerformGridCheck(False) Then
                    End If
                    If m_WorkingGrid.VerifyGrid(True, False) Then
                        m_grid.Items(irow, icol).Assigned = False
                        m_grid.Items(irow, icol).Num = 0
                        m_grid.Items(irow, icol).NumType = ctlCell.Enum_NumType.User
                        iCount += 1
                    End If
                End If
            Next
        Next

        TraceTime("Removal of extras complete, Removed = " & CStr(iCount) & " Iterations " & CStr(m_WorkingGrid.IterationCount), m_TraceTime)

        'Get rid of a bunch of the numbers and add new numbers
        'We want to adjust for the base size
        iTotItems = m_grid.UnassignedItems()
        NumToRemove = m_grid.Rows * m_grid.Cols
        ' 25% of the cells is taken off the empty count; for a 9 by 9 grid with 55 empty cells,
        ' NewBaseCount = CInt(55 - 20.25) = 35.
        NewBaseCount = CInt(iTotItems - NumToRemove * 0.25)
        'Account for difficulity
        NumToRemove = CInt(NewBaseCount * ((9 - m_DifficultityUsed + 1) / 9))
        For iCount = 1 To NumToRemove
            If Not m_grid.GetRandomUnassigned(MyRow, MyCol) Then
                Debug.WriteLine("No Unassigned left")
                ' Difficulty 1 can ask for more cells than are empty, so the loop stops when none
                ' remain.
                Exit For
            End If
            m_grid.Items(MyRow, MyCol).Num = m_CompletedGrid.Items(MyRow, MyCol).Num
            m_grid.Items(MyRow, MyCol).Assigned = True
            m_grid.Items(MyRow, MyCol).NumType = ctlCell.Enum_NumType.Base
        Next
        For irow = 0 To m_grid.Rows - 1
            For icol = 0 To m_grid.Cols - 1
                ' Marks the same cells Base in the solution so its number types match the starting
                ' grid.
                If m_grid.Items(irow, icol).Assigned Then m_CompletedGrid.Items(irow, icol).NumType = ctlCell.Enum_NumType.Base
            Next
        Next
        TraceTime("Setting Difficultity Complete ", m_TraceTime)

        ' Taken before any player entry, for Reset.
        m_StartGrid = CopyGrid(m_grid)
        CtlGrid1.InitGrid(m_grid.Rows, m_grid.Cols, m_grid.RowGroup, m_grid.ColGroup)
        ' Undo recording is off while the new puzzle is written into the control, so the starting
        ' values are never undo steps.
        CtlGrid1.UndoRunning = False
        DoHighlight(0)
        DisplayGrid(m_grid, True)
        m_InCreate = False
        ' Runs after m_InCreate is cleared, since DoPossibles returns at once while it is set.
        DoPossibles()
        CtlGrid1.ActiveCell = New System.Drawing.Point(0, 0)
        CtlGrid1.UndoRunning = True
        CtlGrid1.ResumeLayout()
        panctlGrid.Visible = True
        CtlGrid1.Visible = True

        Me.Cursor = Cursors.Default
        TraceTime("Generation Complete ", m_TraceTime)
        Return True

    End Function

    Private Sub ResetTimer()
        ' The one-second interval only refreshes the display; Timer1_Tick recomputes the total
        ' from m_StartTime.
        Timer1.Interval = 1000
        m_TimeSoFar = 0
        m_StartTime = Now
        ' The clock is stopped and zeroed but not started; callers start it or leave it to the
        ' first edit in CtlGrid1_ItemChanged.
        Timer1.Stop()
        txtElapsedTime.Text = "00:00:00"
        cmdPause.Enabled = True
    End Sub


    Private Sub SetEnablesAfterPuzzle()
        cmdSolve.Enabled = True
        cmdCheck.Enabled = True
        cmdClear.Enabled = True
        cmdReset.Enabled = True
        ' A new puzzle has no undo history, so both undo controls start disabled until ItemChanged
        ' finds undo items.
        cmdUndo.Enabled = False
        mnuUndo.Enabled = False
        SetAllNumEnables(m_grid)
        cmdPause.Enabled = True
        ResetTimer()
        ' With this setting off, the clock starts on the player's first entry instead.
        If g_Settings.StartTimeWhenCreated Then StartTimer()
    End Sub


    Private Sub StartTimer()
        m_StartTime = Now
        Timer1.Start()
    End Sub
    Private Sub cmdGenerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGenerate.Click
        ' CreatePuzzle returns False only when the size is rejected.
        If Not CreatePuzzle() Then Return
        SetEnablesAfterPuzzle()
        CtlGrid1.Focus()
    End Sub
    Private Sub cmdGenerateMultiple_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' Display the grid
    ''' </summary>
    ''' <param name="aGrid">The grid to be displayed</param>
    ''' <param name="IsBase">Either True or False to indicate that the numbers being shown are base numbers</param>
    ''' <remarks></remarks>
    Private Sub DisplayGrid(ByVal aGrid As clsGrid, ByVal IsBase As Boolean)
        Dim row As Integer
        Dim col As Integer
        Dim lpos As Integer
        Dim p As Integer

        ' Each CellVal write could raise ItemChanged; the flag makes that handler return, and it
        ' is cleared at the end whatever it was on entry.
        m_InCreate = True

        'Clear output background
        For row = 0 To aGrid.Rows - 1
            For col = 0 To aGrid.Cols - 1
                CtlGrid1.CellVal(row, col) = aGrid.Items(row, col).Num
                CtlGrid1.CellNumType(row, col) = aGrid.Items(row, col).NumType
                If Not IsNothing(aGrid.Items(row, col).CellProps) Then
                    CtlGrid1.Item(row, col).CellProps.Comment = aGrid.Items(row, col).CellProps.Comment
                    ' The notes array is copied element by element into a new array of the same
                    ' upper bound, so the control and the grid do not share one array.
                    lpos = UBound(aGrid.Items(row, col).CellProps.MyPossibilities)
                    CtlGrid1.Item(row, col).CellProps.MyPossibilities = New Integer(lpos) {}
                    lpos = 0
                    For Each p In aGrid.Items(row, col).CellProps.MyPossibilities
                        CtlGrid1.Item(row, col).CellProps.MyPossibilities(lpos) = p
                        lpos = lpos + 1
                    Next
                End If
            Next
        Next

        m_InCreate = False

    End Sub

    ''' <summary>
    ''' Reverse of DisplayGrid: copies values, number types, error flags and notes from the control
    ''' into aGrid.
    ''' </summary>
    Private Sub GetFromDisplay(ByVal aGrid As clsGrid)
        Dim row As Integer
        Dim col As Integer
        Dim lpos As Integer
        Dim p As Integer

        For row = 0 To aGrid.Rows - 1
            For col = 0 To aGrid.Cols - 1
                aGrid.Items(row, col).Num = CtlGrid1.CellVal(row, col)
                ' Assigned is derived from the value, so 0 on the display means an empty cell.
                aGrid.Items(row, col).Assigned = (aGrid.Items(row, col).Num > 0)
                aGrid.Items(row, col).NumType = CtlGrid1.CellNumType(row, col)
                aGrid.Items(row, col).bError = CtlGrid1.CellError(row, col)
                If Not IsNothing(CtlGrid1.Item(row, col).CellProps) Then
                    aGrid.Items(row, col).CellProps.Comment = CtlGrid1.Item(row, col).CellProps.Comment
                    lpos = UBound(CtlGrid1.Item(row, col).CellProps.MyPossibilities)
                    aGrid.Items(row, col).CellProps.MyPossibilities = New Integer(lpos) {}
                    lpos = 0
                    For Each p In CtlGrid1.Item(row, col).CellProps.MyPossibilities
                        aGrid.Items(row, col).CellProps.MyPossibilities(lpos) = p
                        lpos = lpos + 1
                    Next
                End If
            Next
        Next

    End Sub
    ''' <summary>
    ''' Clear the grid
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click

        ' Clearing starts a blank grid the player fills in as their own puzzle and fixes with
        ' cmdSet_Click.
        If MsgBox("Are you sure you want to clear the grid?", CType(MsgBoxStyle.ApplicationModal + MsgBoxStyle.YesNo, _
          MsgBoxStyle)) <> MsgBoxResult.Yes Then Return
        If Not CheckSize(txtSize.Text) Then Return
        If IsNothing(m_grid) Then m_grid = New clsGrid
        m_CreateGridSize = CType(txtSize.Text, Integer)

        CtlGrid1.SuspendLayout()
        'add check for size!
        CtlGrid1.Visible = False
        Me.Cursor = Cursors.WaitCursor
        GetSymbols(m_CreateGridSize)
        CtlSymolTool1.InitCtl(m_CreateGridSize)
        m_InCreate = True

        ' Difficulty 0 marks a cleared grid, and passing True to GenerateGrid gives an empty grid
        ' of this size.
        m_DifficultityUsed = 0
        m_grid.GenerateGrid(m_CreateGridSize, m_DifficultityUsed, True)
        CtlGrid1.InitGrid(m_grid.Rows, m_grid.Cols, m_grid.RowGroup, m_grid.ColGroup)
        m_InCreate = False
        cmdSet.Enabled = True
        cmdUnSetBase.Enabled = True
        ' The solution and start snapshots are blank copies until cmdSet_Click solves the entered
        ' puzzle.
        m_CompletedGrid = CopyGrid(m_grid)
        m_StartGrid = CopyGrid(m_grid)
        DisplayGrid(m_grid, True)
        SetAllNumEnables(m_grid)
        DoPossibles()
        CtlGrid1.ActiveCell = New Point(0, 0)
        CtlGrid1.UndoRunning = True
        CtlGrid1.ResumeLayout()
        panctlGrid.Visible = True
        CtlGrid1.Visible = True
        CtlGrid1.Focus()
        ResetTimer()
        ' Puts the form in base-setting mode: ItemChanged will not start the clock, and the timer
        ' was reset without being started.
        m_SettingBase = True
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Makes one guess when logic alone stalls: it picks the open cell with the fewest candidates,
    ''' tries each candidate on a copy, and counts how many lead to a verified grid.
    ''' </summary>
    Private Sub DoaGuess(ByVal DoMsgBox As Boolean)
        Dim row As Integer
        Dim col As Integer
        Dim nValue As Integer
        Dim MinPos As Integer
        Dim MinRow As Integer
        Dim MinCol As Integer
        Debug.WriteLine("Guessing...")
        Dim aGrid As clsGrid = CopyGrid(m_grid)
        Dim bIsDone As Boolean
        Dim i As Integer
        Dim Guess As Integer

        ' UBound gives candidate count minus one, so starting at Rows lets any cell with up to
        ' Rows candidates become the minimum.
        MinPos = aGrid.Rows
        bIsDone = False
        'Need to find item with fewest possibiltites
        Do While bIsDone = False
            MoveGrid(m_grid, aGrid, True)
            For row = 0 To aGrid.Rows - 1
                For col = 0 To aGrid.Cols - 1
                    ' Cells marked Test already failed every candidate in an earlier guess and are
                    ' skipped.
                    If Not aGrid.Items(row, col).Assigned And Not (aGrid.Items(row, col).NumType = ctlCell.Enum_NumType.Test) Then
                        nValue = UBound(aGrid.Items(row, col).Possibilities)
                        If nValue < MinPos Then
                            MinRow = row
                            MinCol = col
                            MinPos = nValue
                        End If
                    End If
                Next
            Next

            'Now guess
            i = 0
            If MinPos > -1 Then
                For Each nValue In aGrid.Items(MinRow, MinCol).Possibilities
                    aGrid.Items(MinRow, MinCol).Assigned = True
                    aGrid.Items(MinRow, MinCol).Num = nValue
                    ' The solver runs from the guessed value; the copy is reset from m_grid after
                    ' each try so the next candidate starts clean.
                    aGrid.PerformGridCheck(False)
                    If aGrid.VerifyGrid(True, True) Then
                        Guess = nValue
                        i = i + 1
                    End If
                    MoveGrid(m_grid, aGrid, True)
                Next
            Else
                Debug.WriteLine("No Possible guess")
            End If
            ' Set before the Select, so the Do loop body runs once per call and makes at most one
            ' guess.
            bIsDone = True
            Select Case i
                Case 0
                    ' No candidate worked, so the cell is marked Test; ClearTests in SolvePuzzle
                    ' removes the marks afterwards.
                    m_grid.Items(MinRow, MinCol).NumType = ctlCell.Enum_NumType.Test
                    Debug.WriteLine("Cannot find a guess ")
                Case 1
                    If DoMsgBox Then MsgBox("This puzzle has a unique solution, but it will require a guess")
                    m_grid.Items(MinRow, MinCol).Assigned = True
                    m_grid.Items(MinRow, MinCol).Num = Guess
                    m_grid.PerformGridCheck(False)
                Case Else
                    ' With several working candidates, Guess holds the last one that verified,
                    ' which is the one applied.
                    If DoMsgBox Then MsgBox("This puzzle does not have a unique solution. We are using one possble solution.")
                    Debug.WriteLine("Non-unique puzzle")
                    m_grid.Items(MinRow, MinCol).Assigned = True
                    m_grid.Items(MinRow, MinCol).Num = Guess
                    m_grid.PerformGridCheck(False)
            End Select

        Loop

    End Sub

    ''' <summary>
    ''' Solve the puzzle
    ''' </summary>
    ''' <param name="DoMsgBox">Either True or False to indicate that a MsgBox should be displayed</param>
    ''' <param name="DoStep"></param>
    ''' <remarks></remarks>
    Private Sub SolvePuzzle(ByVal DoMsgBox As Boolean, ByVal DoStep As Boolean)
        m_TraceTime = Now   'For Debugging
        ' Shortcut: a solution that already verifies is copied over m_grid, and the player's
        ' entries are not read.
        If Not IsNothing(m_CompletedGrid) Then
            If m_CompletedGrid.VerifyGrid(True, False) Then
                MoveGrid(m_CompletedGrid, m_grid, True)
                Return
            End If
        End If

        Dim bDoCheck As Boolean
        Dim row As Integer
        Dim col As Integer

        For row = 0 To m_grid.Rows - 1
            For col = 0 To m_grid.Cols - 1
                ' Only values are read from the control; number types and notes in m_grid are left
                ' as they were.
                m_grid.Items(row, col).Num = CtlGrid1.CellVal(row, col)
                m_grid.Items(row, col).Assigned = (m_grid.Items(row, col).Num > 0)
            Next
        Next
        m_grid.ResetHistory()
        If DoStep Then
            m_grid.StartStepProcess()
            bDoCheck = False
            ' Step mode runs PerformGridCheck(True) repeatedly, showing the grid and its
            ' candidates after each step, until it returns True or the player presses Cancel.
            Do While bDoCheck = False
                bDoCheck = m_grid.PerformGridCheck(True)
                If Not bDoCheck Then
                    DisplayGrid(m_grid, False)
                    ShowPossibles(m_grid)
                    bDoCheck = (MsgBox("Move to next step", MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel)
                End If
            Loop
        Else
            m_grid.PerformGridCheck(False)
        End If

        ' An unfinished grid that still passes the weaker VerifyGrid(False, False) test gets one
        ' guess, after which the Test marks are cleared.
        If Not m_grid.VerifyGrid(True, True) Then
            If m_grid.VerifyGrid(False, False) Then
                DoaGuess(DoMsgBox)
                m_grid.ClearTests()
            End If

        End If
        TraceTime("Solve Time ", m_TraceTime)
    End Sub
    Private Sub cmdSolve_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSolve.Click

        ' Solved(False) below stops the clock but records no statistics for a puzzle the program
        ' solved.
        SolvePuzzle(False, False)
        DisplayGrid(m_grid, False)
        If Not m_grid.VerifyGrid(True, True) Then
            MsgBox("Unable to solve this puzzle, either there isn't enough information or there are errors")
        Else
            Solved(False)
        End If
        SetAllNumEnables(m_grid)
        CtlGrid1.Focus()

    End Sub

  Private Sub TrackBar1_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll
    ' Writing the text raises txtDifficulity_TextChanged, which validates it and writes the value
    ' back to TrackBar1.
    txtDifficulity.Text = CStr(TrackBar1.Value)
  End Sub

    Private Sub txtDifficulity_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDifficulity.TextChanged
        Dim i As Integer = 1

        Try
            ' Out-of-range or non-numeric input is clamped into 1 to 10; setting Text here raises
            ' this handler again, and the second pass finds a valid value.
            If IsNumeric(txtDifficulity.Text) Then
                i = CInt(txtDifficulity.Text)
                If i < 1 Then
                    MsgBox("Invalid entry for Difficulity.  Must be between 1 and 10")
                    i = 1
                    txtDifficulity.Text = "1"
                ElseIf i > 10 Then
                    MsgBox("Invalid entry for Difficulity.  Must be between 1 and 10")
                    i = 10
                    txtDifficulity.Text = "10"
                End If
            Else
                MsgBox("Invalid entry for Difficulity.  Must be between 1 and 10")
                i = 1
                txtDifficulity.Text = "1"
            End If
            UpdateScreenStats(txtSize.Text, txtDifficulity.Text)
        Catch ex As Exception
            MsgBox("Invalid entry for Difficulity.  Must be between 1 and 10")
            i = 1
            txtDifficulity.Text = "1"
        End Try
        ' i is always within 1 to 10 here, either parsed or clamped.
        TrackBar1.Value = i
    End Sub

    Private Sub cmdCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCheck.Click
        m_WorkingGrid = CopyGrid(m_grid)
        GetFromDisplay(m_WorkingGrid)
        Dim bFound As Boolean
        Dim nErrCount As Integer
        For r As Integer = 0 To m_WorkingGrid.Rows - 1
            For c As Integer = 0 To m_WorkingGrid.Cols - 1
                ' A cell counts as an error only when both the display and the solution have a
                ' value and they differ; empty cells never count, so a player 5 where the solution
                ' has 3 is flagged.
                If (m_WorkingGrid.Items(r, c).Assigned) And _
                  (Not m_WorkingGrid.Items(r, c).Num = m_CompletedGrid.Items(r, c).Num) And (m_CompletedGrid.Items(r, c).Assigned) Then
                    nErrCount = nErrCount + 1
                    bFound = True
                    CtlGrid1.CellError(r, c) = True
                End If
            Next
        Next

        If bFound Then
            If nErrCount = 1 Then
                MsgBox("1 invalid entry, displayed in red")
            Else
                MsgBox(CStr(nErrCount) & " invalid entries, displayed in red")
            End If
        Else
            MsgBox("No Errors!")
        End If
        CtlGrid1.Focus()
    End Sub
    ''' <summary>
    ''' Sets the symbol from the current grid to a number
    ''' </summary>
    ''' <param name="num">The number of the symbol to be set</param>
    ''' <remarks></remarks>
    Private Sub SetCurrentNumber(ByVal num As Integer)
        ' Only User cells can be changed from the symbol tool; Base clues stay fixed.
        If CtlGrid1.CellNumType(CtlGrid1.RowSel, CtlGrid1.ColSel) = ctlCell.Enum_NumType.User Then
            CtlGrid1.CellVal(CtlGrid1.RowSel, CtlGrid1.ColSel) = num
        End If
    End Sub

    ''' <summary>
    ''' Reset the display to the original numbers
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>There are no parameters, but the calling routine does not need to worry about
    ''' problems with problematic changes to the grid.
    ''' </remarks>
    Private Sub cmdReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReset.Click
    ' A copy is taken so later edits to m_grid do not change the saved start.
    m_grid = CopyGrid(m_StartGrid)
    DisplayGrid(m_grid, True)
    ' The undo history is cleared because its steps refer to the position before Reset.
    CtlGrid1.ResetHistory()
    DoPossibles()
    cmdUndo.Enabled = False
    mnuUndo.Enabled = False
    ResetTimer()
    If g_Settings.StartTimeWhenCreated Then StartTimer()
    SetAllNumEnables(m_grid)
    CtlGrid1.Focus()
    End Sub
  Private Sub cmdClearHighlight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    DoHighlight(0)
  End Sub

  Private Sub CtlGrid1_CellChanged() Handles CtlGrid1.CellChanged
    ' Keeps the symbol tool in step with the value of the newly selected cell.
    CtlSymolTool1.CurrentSymbol = CtlGrid1.CellVal(CtlGrid1.RowSel, CtlGrid1.ColSel)
  End Sub

  Private Sub Solved(ByVal AddToStats As Boolean)
    ' Folds the running span into the banked seconds before stopping, so the stored time covers
    ' the whole game.
    m_TimeSoFar = CInt(m_TimeSoFar + DateDiff(DateInterval.Second, m_StartTime, Now))
        Timer1.Stop()
        cmdPause.Enabled = False
        ' Only a puzzle the player finished through ItemChanged updates and saves the player's
        ' statistics.
        If AddToStats Then
            m_DefaultPlayer.UpdateStats(m_CreateGridSize, m_DifficultityUsed, m_TimeSoFar)
            m_DefaultPlayer.SaveMe()
            UpdateScreenStats(CStr(m_CreateGridSize), CStr(m_DifficultityUsed))
        End If
        MsgBox("Solved!")
    End Sub
    Private Sub DoHint()
        'first check the rules
        'one possbile make a guess of the solution
        Dim ahint As New frmHint
        Dim ag As New clsGrid
        ' The hint grid is built from the display, with error flags and candidates for every cell,
        ' and the hint form compares it with the solution.
        ag.GenerateGrid(m_CreateGridSize, m_DifficultityUsed, True)
        GetFromDisplay(ag)
        ag.VerifyGrid(False, True)
        For irow As Integer = 0 To ag.Rows - 1
            For icol As Integer = 0 To ag.Cols - 1
                ag.GetCurrentPossibilities(irow, icol)
            Next
        Next

        ahint.IntiForm(ag, m_CompletedGrid)
        ahint.ShowDialog()
        If ahint.ApplyHint Then
            ' A chosen hint selects the cell and writes its value into the control, as a player
            ' entry would.
            CtlGrid1.RowSel = ahint.Hint.Row
            CtlGrid1.ColSel = ahint.Hint.Col
            CtlGrid1.CellVal(ahint.Hint.Row, ahint.Hint.Col) = ahint.Hint.Num
        End If
        ahint.Dispose()
    End Sub
    ''' <summary>
    ''' Central handler for an edit: redraw candidates, copy the display into m_grid, sync the
    ''' symbol tool, test for a finished puzzle and update symbol buttons.
    ''' </summary>
    Private Sub CtlGrid1_ItemChanged() Handles CtlGrid1.ItemChanged
        If m_InCreate Then Return

        ' The first edit starts the clock unless the player is still entering a base puzzle.
        If Not Timer1.Enabled And Not m_SettingBase Then StartTimer()
        CtlGrid1.SuspendLayout()
        cmdUndo.Enabled = (CtlGrid1.UndoItems() > 0)
        mnuUndo.Enabled = (CtlGrid1.UndoItems() > 0)
        ' The highlight is reapplied so a newly entered symbol is highlighted too.
        If m_highlightedSym > 0 Then CtlGrid1.HighlightSymbol(m_highlightedSym)
        DoPossibles()
        ' Runs after DoPossibles, which reads the control directly, so m_grid and the error flags
        ' match the display before the solved test.
        GetFromDisplay(m_grid)
        CtlSymolTool1.CurrentSymbol = CtlGrid1.CellVal(CtlGrid1.RowSel, CtlGrid1.ColSel)
        ' VerifyGrid(True, False) is the completed-puzzle test, and it records statistics through
        ' Solved(True).
        If m_grid.VerifyGrid(True, False) Then Solved(True)
        SetAllNumEnables(m_grid)
        CtlGrid1.ResumeLayout()
    End Sub

    Private Sub chkShowPossible_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowPossible.CheckedChanged
        m_ShowPossibles = chkShowPossible.Checked
        ' Redraws only once the control holds a grid; before that there is nothing to draw.
        If CtlGrid1.IsInitialized Then DoPossibles()
        CtlGrid1.Focus()
    End Sub

    ''' <summary>
    ''' Fixes a player-entered puzzle: filled cells become Base, empty cells User, and it is solved
    ''' to get m_CompletedGrid.
    ''' </summary>
    Private Sub cmdSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSet.Click
        Dim irow As Integer
        Dim icol As Integer

        If IsNothing(m_CompletedGrid) Then
            m_CompletedGrid = New clsGrid
            m_CompletedGrid.GenerateGrid(m_CreateGridSize, m_DifficultityUsed, True)
        End If
        ' Clearing the solution stops SolvePuzzle's shortcut from returning an old solution.
        m_CompletedGrid.ClearGrid()
        GetFromDisplay(m_grid)
        For irow = 0 To m_grid.Rows - 1
            For icol = 0 To m_grid.Cols - 1
                If m_grid.Items(irow, icol).Assigned Then
                    m_grid.Items(irow, icol).NumType = ctlCell.Enum_NumType.Base
                Else
                    m_grid.Items(irow, icol).NumType = ctlCell.Enum_NumType.User
                End If
            Next
        Next
        m_StartGrid = CopyGrid(m_grid)
        SolvePuzzle(True, False)
        ' The solved grid becomes the solution, and m_grid is then restored to the entered start.
        m_CompletedGrid = CopyGrid(m_grid)
        MoveGrid(m_StartGrid, m_grid, True)
        DisplayGrid(m_grid, True)
        ' Unsolvable entries are reported, but the puzzle still becomes the base and the clock
        ' starts.
        If Not m_CompletedGrid.VerifyGrid(True, False) Then MsgBox("This base puzzle does not have a solution")
        StartTimer()
        cmdCheck.Enabled = True
        cmdSolve.Enabled = True
        cmdReset.Enabled = True
        m_SettingBase = False
        CtlGrid1.Focus()
    End Sub

  Private Function GetFormImage(ByVal ScalePct As Single, ByVal ScaleOption As Enum_PrintScale) As Bitmap
    Dim aBitmap As Bitmap
    Dim PrintSize As Integer
    Dim ScaledBitmap As Bitmap
    Dim Graphwin As Graphics
    Dim NewWidth As Integer
    Dim NewHeight As Integer

    Try
            aBitmap = CtlGrid1.PaintToBitmap()
            ' Target width in pixels for FitToPage; an 800 pixel wide image gets a scale of 0.8
            ' and becomes 640 pixels wide, with the height scaled to match.
            PrintSize = 640
      Select Case ScaleOption
        Case Enum_PrintScale.Standard
          ScalePct = 1
        Case Enum_PrintScale.Manual
          ' Manual scale arrives as a percent, so 150 becomes 1.5.
          ScalePct = ScalePct / 100
        Case Enum_PrintScale.FitToPage
          ScalePct = CSng(PrintSize / aBitmap.Width)
      End Select
      If ScalePct <> 1 Then
        NewWidth = CInt(Math.Round(aBitmap.Width * ScalePct, 0))
        NewHeight = CInt(Math.Round(aBitmap.Height * ScalePct, 0))

        ' The new bitmap is sized to the rounded scaled dimensions and the original is drawn into
        ' it through ScaleTransform.
        ScaledBitmap = New Bitmap(NewWidth, NewHeight)
        Graphwin = Graphics.FromImage(ScaledBitmap)
        Graphwin.ScaleTransform(ScalePct, ScalePct)
        Graphwin.DrawImage(aBitmap, 0, 0)
        Graphwin.Dispose()
        ' The unscaled original is disposed once the scaled copy exists; the caller owns whichever
        ' bitmap is returned.
        aBitmap.Dispose()
        Return ScaledBitmap
      Else
        Return aBitmap
      End If
    Catch ex As Exception
      Debug.WriteLine("Error getting grid image " & ex.ToString)
      ' Nothing is returned on failure.
      Return Nothing
    End Try
  End Function

  Private Sub PrintDocument1_PrintPage(ByVal sender As Object, _
                                       ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
                                       Handles PrintDocument1.PrintPage

    Dim lx As Integer
    Dim ly As Integer
    ' Centres the image within the margins; margins at X 100 with width 650 and a 640 pixel image
    ' give 100 + 5 = 105, and an image wider than the page clamps to 0.
    lx = e.MarginBounds.X + (e.MarginBounds.Width - m_PrintBitmap.Width) \ 2
    If lx <= 0 Then lx = 0
    ly = e.MarginBounds.Y + (e.MarginBounds.Height - m_PrintBitmap.Height) \ 2
    If ly <= 0 Then ly = 0
    e.Graphics.DrawImage(m_PrintBitmap, lx, ly)
    ' The whole grid fits one page image, so there is never a second page.
    e.HasMorePages = False
  End Sub

  Private Sub PrintGrid()
    Dim frm As New frmPrintOptions
    Dim PrinterSetup As Printing.PrinterSettings
    Dim ScalePct As Single
    Dim PrintScale As Enum_PrintScale
    frm.ScalePercent = g_Settings.PrintScalePct
    frm.PrintScale = g_Settings.PrintScaleOption
    frm.ShowDialog()
    ' Cancelling the options dialog returns before the grid's highlight or selection is touched.
    If Not frm.Saved Then
      frm.Dispose()
      Return
    End If
    ScalePct = frm.ScalePercent
    PrintScale = frm.PrintScale
    frm.Dispose()
    ' Highlight and selection marks are hidden only while the image is captured, then restored
    ' after printing or a cancelled print dialog.
    CtlGrid1.HighlightSymbol(-1)
    CtlGrid1.ShowSelect(False)
    m_PrintBitmap = GetFormImage(ScalePct, PrintScale)
    PrinterSetup = New Printing.PrinterSettings
    PrintDialog1.PrinterSettings = PrinterSetup
    If (PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
      PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
      PrintDocument1.Print()
    End If
    CtlGrid1.ShowSelect(True)
    CtlGrid1.HighlightSymbol(m_highlightedSym)
  End Sub

    Private Sub mnuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrint.Click
        PrintGrid()
    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    Private Sub SetHLButtonText(ByVal sym As Integer, ByVal bHL As Boolean)
    Dim s As String
    ' Values below 1, such as 0 for no highlight, have no button to mark.
    If sym < 1 Then Return
    s = "Highlight"
    If bHL Then s = s & " *"
    CtlSymolTool1.SetButtonText(sym, s)
  End Sub
  'Do the Highlight stuff
  Private Sub DoHighlight(ByVal sym As Integer)
    ' The old symbol's button loses its marker before the new one gets it; passing 0 clears the
    ' highlight.
    SetHLButtonText(m_highlightedSym, False)
    CtlGrid1.HighlightSymbol(sym)
    m_highlightedSym = sym
    SetHLButtonText(m_highlightedSym, True)
    CtlGrid1.Focus()
  End Sub
    Private Sub cmdUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUndo.Click
        CtlGrid1.ProcessUndo()
    End Sub

    Private Sub mnuUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUndo.Click
        CtlGrid1.ProcessUndo()
    End Sub


    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim iTotSec As Integer
        ' The total is recomputed from m_StartTime on each tick rather than counted, so late ticks
        ' do not drift the clock.
        iTotSec = CInt(m_TimeSoFar + DateDiff(DateInterval.Second, m_StartTime, Now))
        txtElapsedTime.Text = TimeString(iTotSec)
    End Sub

    Private Sub cmdPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPause.Click
        'Pause/Resume game
        If m_Paused Then
            cmdPause.Text = "Pause"
            CtlGrid1.Enabled = True
            m_StartTime = Now
            StartTimer()
            CtlGrid1.Focus()
        Else
            cmdPause.Text = "Resume"
            CtlGrid1.Enabled = False
            ' Pause banks the seconds run so far and disables the grid so no entries can be made
            ' while paused.
            m_TimeSoFar = CInt(m_TimeSoFar + DateDiff(DateInterval.Second, m_StartTime, Now))
            Timer1.Stop()
        End If
        m_Paused = Not m_Paused
    End Sub

    Private Sub CtlSymolTool1_DoHighlight(ByVal sym As Integer) Handles CtlSymolTool1.DoHighlight
        DoHighlight(sym)
    End Sub

    Private Sub CtlSymolTool1_SetSymbol(ByVal sym As Integer) Handles CtlSymolTool1.SetSymbol
        SetCurrentNumber(sym)
    End Sub

    Private Sub SaveGame(ByVal fName As String)
        Try
            Dim iTotSec As Integer
            Dim aGrid As clsGrid
            ' The running total is saved with the game, and LoadGame restores it into m_TimeSoFar.
            iTotSec = CInt(m_TimeSoFar + DateDiff(DateInterval.Second, m_StartTime, Now))
            aGrid = New clsGrid
            aGrid.GenerateGrid(m_CreateGridSize, m_DifficultityUsed, True)
            ' The display is saved rather than m_grid, so notes and number types as shown are
            ' written out.
            GetFromDisplay(aGrid)
            aGrid.ToXML(fName, iTotSec)
        Catch ex As Exception
            Debug.WriteLine("Error Saving Game " & ex.ToString)
        End Try
    End Sub
    Private Sub UpdateScreenStats(ByVal GridSize As String, ByVal Difficultity As String)
        Try
            ' Returns quietly on non-numeric input or before a player exists, since text box
            ' events can fire before login.
            If Not IsNumeric(GridSize) Then Return
            If Not IsNumeric(Difficultity) Then Return
            If IsNothing(m_DefaultPlayer) Then Return
            gbStats.Text = "Statistics for Grid Size " & GridSize & " Difficultity " & Difficultity & " for player " & m_DefaultPlayer.PlayerName
            txtBestTime.Text = TimeString(m_DefaultPlayer.Stats.BestTime(CInt(GridSize), CInt(Difficultity)))
            txtAverageTime.Text = TimeString(m_DefaultPlayer.Stats.AverageTime(CInt(GridSize), CInt(Difficultity)))
            txtTotalGames.Text = CStr(m_DefaultPlayer.Stats.TotalGames(CInt(GridSize), CInt(Difficultity)))

        Catch ex As Exception
            Debug.WriteLine("Error updating stats " & ex.ToString)
        End Try
    End Sub

    Private Sub mnuSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSave.Click
        Dim frm As New frmSelectSaveGame
        frm.InitForm(True)
        frm.ShowDialog()
        If Not frm.OK Then
            frm.Dispose()
            Return
        End If
        Dim fname As String
        fname = frm.FileName
        frm.Dispose()
        ' An empty name from the dialog is refused before any file is written.
        If fname.Length = 0 Then
            MsgBox("You must enter a name for the saved game in order to save")
            Return
        End If
        SaveGame(fname)

    End Sub

    Private Sub LoadGame(ByVal fname As String)
        Try
            If Not File.Exists(fname) Then
                Debug.WriteLine("Cannot load game " & fname)
                Return
            End If
            Me.Cursor = Cursors.WaitCursor
            CtlGrid1.SuspendLayout()
            CtlGrid1.Visible = False
            ' Undo recording is off while the loaded grid is written to the control, and back on
            ' near the end.
            CtlGrid1.UndoRunning = False
            m_grid = New clsGrid
            CtlGrid1.ResetGrid()
            ResetTimer()
            m_highlightedSym = 0

            Dim itotSec As Integer
            m_grid.FromXML(fname, itotSec)
            m_grid.ResetHistory()
            ' Size and difficulty come from the loaded grid, and the text boxes are updated to
            ' match; a stored difficulty of 0 leaves the difficulty box as it was.
            m_CreateGridSize = (m_grid.Rows)
            m_DifficultityUsed = m_grid.Difficultity
            If m_DifficultityUsed > 0 Then txtDifficulity.Text = CStr(m_DifficultityUsed)
            txtSize.Text = CStr(m_CreateGridSize)
            UpdateScreenStats(CStr(m_CreateGridSize), CStr(m_DifficultityUsed))

            GetSymbols(m_CreateGridSize)
            CtlSymolTool1.InitCtl(m_CreateGridSize)
            CtlGrid1.InitGrid(m_grid.Rows, m_grid.Cols, m_grid.RowGroup, m_grid.ColGroup)
            DisplayGrid(m_grid, False)
            m_StartGrid = CopyGrid(m_grid)
            ' The loaded puzzle is solved afresh, not copied from the previous puzzle's solution.
            m_CompletedGrid = Nothing
            ' The loaded position is solved in place, copied as the solution, and m_grid is then
            ' restored from the start snapshot.
            SolvePuzzle(False, False)
            m_CompletedGrid = CopyGrid(m_grid)
            MoveGrid(m_StartGrid, m_grid, True)
            m_StartGrid.SetBackToBase()
            CtlGrid1.ActiveCell = New Point(0, 0)
            CtlGrid1.Visible = True
            panctlGrid.Visible = True
            SetEnablesAfterPuzzle()
            ' Must follow SetEnablesAfterPuzzle, whose ResetTimer zeroes m_TimeSoFar.
            m_TimeSoFar = itotSec
            txtElapsedTime.Text = TimeString(itotSec)
            If g_Settings.StartTimeWhenCreated Then StartTimer()
            CtlGrid1.UndoRunning = True
            DoPossibles()
            CtlGrid1.ResumeLayout()
            CtlGrid1.Focus()
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ' On failure, layout, visibility and cursor are restored so the form does not stay
            ' hidden or busy.
            CtlGrid1.ResumeLayout()
            CtlGrid1.Visible = True
            Me.Cursor = Cursors.Default
            Debug.WriteLine("Error Loading Game " & ex.ToString)
        End Try
    End Sub
    Private Sub mnuLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLoad.Click
        Dim fname As String
        Dim frm As New frmSelectSaveGame
        frm.InitForm(False)
        frm.ShowDialog()
        If Not frm.OK Then
            frm.Dispose()
            Return
        End If
        fname = frm.FileName
        frm.Dispose()
        If fname.Length = 0 Then
            MsgBox("no game selected")
            Return
        End If
        LoadGame(fname)

    End Sub

    Private Sub panctlGrid_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panctlGrid.Paint
        pbGrid.Visible = CtlGrid1.IsInitialized
        If Not CtlGrid1.IsInitialized Then Return
        panctlGrid.BackColor = Color.SeaShell
    End Sub


    Public Function SaveDefaultGame(ByVal AskToSave As Boolean) As Boolean
        Try
            Dim fname As String
            'Save default game

            If AskToSave And Not g_Settings.AutoSave And Not m_GoingToUpdate Then
                If MsgBox("Do you want to save your game?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    Return False
                End If
            End If

            ' The first saved-game slot is the player's default game; when it has no file name a
            ' slot named default is created and the name read again.
            fname = m_DefaultPlayer.SavedGames(0).FileName
            If fname.Length = 0 Then
                m_DefaultPlayer.SaveAGame("default")
                m_DefaultPlayer.UpdateOnePlayer()
                fname = m_DefaultPlayer.SavedGames(0).FileName
            End If
            If fname.Length = 0 Then Return False
            ' Nothing is saved until the grid control holds a puzzle.
            If CtlGrid1.IsInitialized Then SaveGame(fname)
        Catch ex As Exception
            Debug.WriteLine("Error saving default game " & ex.ToString)
            Return False
        End Try
    End Function

    Public Function LoadDefaultGame() As Boolean
        Try
            Dim fname As String
            fname = m_DefaultPlayer.SavedGames(0).FileName
            ' False means there is no default game to load, and ProcessLogin then shows an empty
            ' board.
            If fname.Length = 0 Then Return False
            If Not File.Exists(fname) Then Return False
            LoadGame(fname)
            Return True
        Catch ex As Exception
            Debug.WriteLine("Error loading default game " & ex.ToString)
            Return False
        End Try
    End Function

  Public Sub ProcessLogin(ByVal FirstTime As Boolean)

    Dim frm As frmLogin
    Try
      frm = New frmLogin
      frm.PlayerSelected = m_DefaultPlayer
      frm.InitForm()
      ' On a later login the current player's game is saved, with a prompt, before switching
      ' players.
      If Not FirstTime Then SaveDefaultGame(True)
      ' At first start the dialog is skipped when the remembered player can be used as is.
      If Not FirstTime Or Not frm.RememberMe Then
        frm.ShowDialog()
      End If
      m_DefaultPlayer = frm.PlayerSelected
      frm.Dispose()
      Me.Text = "Brimeria SuDoku (Player " & m_DefaultPlayer.PlayerName & ")"
      sbPanUser.Text = m_DefaultPlayer.PlayerName
      ' Player settings are loaded before DoDefaults copies them into the controls and the default
      ' game is loaded.
      LoadGameSettings(m_DefaultPlayer.PlayerId)
      DoDefaults()
      UpdateScreenStats(txtSize.Text, txtDifficulity.Text)
      If Not LoadDefaultGame() Then
        CtlGrid1.ResetGrid()
        Timer1.Stop()
        m_TimeSoFar = 0
        txtElapsedTime.Text = ""
        panctlGrid.Visible = False
      End If
    Catch ex As Exception
      MsgBox("Error in Login Function " & ex.ToString)
    End Try
  End Sub

  Private Sub DoDefaults()
    chkShowPossible.Checked = g_Settings.ShowPossibles
    ' Setting this text raises txtDifficulity_TextChanged, which validates it and moves TrackBar1.
    txtDifficulity.Text = CStr(g_Settings.Difficulty)
    txtSize.Text = CStr(g_Settings.GridSize)
  End Sub

  Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' When the licence check fails the form closes before settings load, which is why OnClosing
    ' checks g_Settings for Nothing.
    If Not DoProductKey() Then
      Me.Close()
      Return
    End If
    m_GoingToUpdate = False
    CheckUpdaterFile()
    ' -1 loads settings before any player is known; ProcessLogin reloads them for the chosen
    ' player.
    LoadGameSettings(-1)
    Dim mya As System.Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
    ' The help path is the program path up to and including its last dot plus chm, so X.exe
    ' becomes X.chm.
    MainHelpFile = mya.Location.Substring(0, InStrRev(mya.Location, ".")) & "chm"
    mya = Nothing
    m_DefaultPlayer = New clsPlayer
    m_DefaultPlayer.PlayerId = -1
    m_DefaultPlayer.PlayerName = "Default"
    ProcessLogin(True)
    ' Elapsed then runs on this form's thread, which the help window needs.
    m_StartupTimer.SynchronizingObject = Me
    m_StartupTimer.Start()

    m_SettingBase = False

    m_SplashScreen.Close()
    m_SplashScreen.Dispose()
    CtlGrid1.Focus()
  End Sub


  Private Sub mnuLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLogin.Click
    ProcessLogin(False)
  End Sub

  Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
    ' Nothing is saved when settings never loaded; the save prompt is shown only when autosave is
    ' off.
    If IsNothing(g_Settings) Then Return
    SaveDefaultGame(Not g_Settings.AutoSave)
    m_StartupTimer.Dispose()
  End Sub

  Private Sub mnuGameConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGameConfig.Click
    Dim frm As New frmGameConfig(m_DefaultPlayer.PlayerId)
    frm.ShowDialog()
    frm.Dispose()
    ' After configuration changes the symbols and grid are rebuilt and redrawn from m_grid so new
    ' settings appear at once.
    If CtlGrid1.IsInitialized Then
      GetSymbols(m_CreateGridSize)
      CtlSymolTool1.InitCtl(m_CreateGridSize)
      CtlGrid1.InitGrid(m_grid.Rows, m_grid.Cols, m_grid.RowGroup, m_grid.ColGroup)
      DisplayGrid(m_grid, False)
      DoPossibles()
            CtlGrid1.Focus()
            ' Assigning ActiveCell to itself makes the control reapply the selection after the
            ' rebuild.
            CtlGrid1.ActiveCell = CtlGrid1.ActiveCell
        End If
    End Sub

    Public Sub SetAllNumEnables(ByVal aGrid As clsGrid)
        For i As Integer = 1 To aGrid.Rows
            ' Symbols run 1 to Rows; a symbol's button is disabled once IsNumFinished reports it
            ' placed everywhere.
            CtlSymolTool1.SetSymEnable(i, Not aGrid.IsNumFinished(i))
        Next
    End Sub

    Private Function DoProductKey() As Boolean
        Try
            Dim p As New clsProductId
            Dim didTell As Boolean
            Dim i As Integer
            Common.g_DemoMode = False
            ' When verification fails, didTell True means the check already informed the user and
            ' the program exits; otherwise the trial's remaining days decide between demo mode and
            ' exit.
            If Not p.VerifyProductID("SuDoku Version 1.0", didTell) Then
                If didTell Then Return False
                i = CkeckTrialDate()
                If Common.CkeckTrialDate > 0 Then
                    MsgBox("Running in demo mode - " & CStr(i) & " days left.")
                    Common.g_DemoMode = True
                Else
                    MsgBox("15 Day Trial period has ended")
                    Try
                        ' Opening the page goes through the shell, and a failure there is only
                        ' logged.
                        System.Diagnostics.Process.Start("www.puzzle-shop.example")
                    Catch ex As Exception
                        Debug.WriteLine("Error opening the shop page " & ex.ToString)
                    End Try
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            MsgBox("Error getting license key - " & ex.ToString)
            Return True
        End Try
    End Function

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Dim frm As New frmAbout
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Function CheckForUpdates() As Boolean
        Dim FilePath As String = "http://updates.example/user/SuDokuUpdates.xml"

        Try
            Dim myXMLDOMDocument As New Xml.XmlDocument
            Dim cNode As Xml.XmlNode
            ' With no resolver, the XML load does not fetch external resources referenced from the
            ' document.
            myXMLDOMDocument.XmlResolver = Nothing
            myXMLDOMDocument.Load(FilePath)

            Dim queryNode As Xml.XmlNode = myXMLDOMDocument.SelectSingleNode("SuDokuUpdates")
            Dim myXMLDOMElement As Xml.XmlElement = CType(queryNode, Xml.XmlElement)

            ' Each child's first attribute is a version and its second a relative path; the first
            ' newer version the player accepts is installed.
            For Each cNode In myXMLDOMElement.ChildNodes
                If IsVersionGreater(cNode.Attributes.Item(0).Value) Then
                    Dim url As String = cNode.Attributes.Item(1).Value()
                    If MsgBox("Update available - version " & cNode.Attributes.Item(0).Value & " Would you like to install it", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        Dim myPI As New ProcessStartInfo(Path.GetFullPath("Updater.exe"))
                        myPI.Arguments = "http://updates.example/user/" & url
                        myPI.CreateNoWindow = False
                        myPI.UseShellExecute = True
                        myPI.ErrorDialog = True
                        myPI.WindowStyle = ProcessWindowStyle.Normal
                        ' The runas verb asks the shell to start the updater with elevated rights.
                        myPI.Verb = "RUNAS"
                        System.Diagnostics.Process.Start(myPI)
                        ' True tells mnuCheckForUpdates_Click to close the form so the updater can
                        ' replace the program.
                        Return True
                    End If
                End If
            Next
            MsgBox("no updates available")
            Return False
        Catch ex As Exception
            MsgBox("Unable to check for updates - It could be your internet connection " & ex.ToString)
            Return False
        End Try

    End Function

    Private Sub mnuCheckForUpdates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCheckForUpdates.Click
        If CheckForUpdates() Then
            ' Set before closing so SaveDefaultGame does not show its save prompt during shutdown.
            m_GoingToUpdate = True
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Makes every cell, filled or empty, a User cell so the whole puzzle can be edited again, then
    ''' re-enters base-setting mode with the clock banked and stopped.
    ''' </summary>
    Private Sub cmdUnSetBase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUnSetBase.Click
        Dim irow As Integer
        Dim icol As Integer
        GetFromDisplay(m_grid)
        For irow = 0 To m_grid.Rows - 1
            For icol = 0 To m_grid.Cols - 1
                If m_grid.Items(irow, icol).Assigned Then
                    m_grid.Items(irow, icol).NumType = ctlCell.Enum_NumType.User
                Else
                    m_grid.Items(irow, icol).NumType = ctlCell.Enum_NumType.User
                End If
            Next
        Next
        ' The start snapshot now holds the unfixed grid, so Reset returns to it until the puzzle
        ' is fixed again.
        m_StartGrid = CopyGrid(m_grid)
        DisplayGrid(m_grid, True)
        m_TimeSoFar = CInt(m_TimeSoFar + DateDiff(DateInterval.Second, m_StartTime, Now))
        Timer1.Stop()
        m_SettingBase = True
        CtlGrid1.Focus()

    End Sub

  Private Sub cmdHint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHint.Click
    DoHint()
  End Sub

  Private Sub m_StartupTimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles m_StartupTimer.Elapsed
    ' Elapsed can come again while the help call is still running; the guard and the Stop make the
    ' help open at most once.
    If m_InStartupTimer Then Return
    Try
      m_InStartupTimer = True
      m_StartupTimer.Stop()
      If g_Settings.ShowInitialHelp Then
        Help.ShowHelp(Me, MainHelpFile, HelpNavigator.KeywordIndex, "Quick Tips")
      End If
    Catch ex As Exception
      MsgBox("Error in Startup Timer " & ex.ToString)
    Finally
      m_InStartupTimer = False
    End Try
  End Sub

  Private Sub mnuHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp.Click
    Help.ShowHelp(Me, MainHelpFile)
  End Sub
  'Update the entry in the grid
  Private Sub CtlGrid1_PropsChanged(ByVal Row As Integer, ByVal Col As Integer, ByVal CellProps As SuDoku.clsCellProperties) Handles CtlGrid1.PropsChanged
    Dim l As Integer
    Dim vals() As Integer
    Dim v As Integer
    ' Copies the cell's comment and notes from the control into m_grid; Nothing becomes an empty
    ' array, and the notes are then redrawn.
    m_grid.Items(Row, Col).CellProps.Comment = CellProps.Comment
    If IsNothing(CellProps.MyPossibilities) Then
      m_grid.Items(Row, Col).CellProps.MyPossibilities = New Integer() {}
    Else
      m_grid.Items(Row, Col).CellProps.MyPossibilities = New Integer(UBound(CellProps.MyPossibilities)) {}
      l = 0
      vals = CellProps.MyPossibilities
      For Each v In vals
        m_grid.Items(Row, Col).CellProps.MyPossibilities(l) = v
        l = l + 1
      Next
    End If
    DoPossibles()
  End Sub

    Private Sub mnuViewStats_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewStats.Click
        Dim frm As New frmStats
        frm.InitStats(m_DefaultPlayer.PlayerId)
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub mnuResetStats_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuResetStats.Click
        If MsgBox("Are you sure you want to clear statistics for this player", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            m_DefaultPlayer.Stats.ResetStats()
            m_DefaultPlayer.SaveMe()
            UpdateScreenStats(txtSize.Text, txtDifficulity.Text)
        End If
    End Sub

    Private Sub txtSize_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSize.TextChanged
        UpdateScreenStats(txtSize.Text, txtDifficulity.Text)
    End Sub

    Private Sub CtlGrid1_CtrlIsDown() Handles CtlGrid1.CtrlIsDown
        ' Shown while Ctrl is held, when typed numbers toggle notes instead of setting the cell.
        sbPanInfo.Text = "Type a number to set or remove (toggle) as a possibility "
    End Sub

    Private Sub CtlGrid1_CtrlIsUp() Handles CtlGrid1.CtrlIsUp
        sbPanInfo.Text = "Hold down the 'Ctrl' key and press a numer to set or remove possibilities "
    End Sub
End Class
