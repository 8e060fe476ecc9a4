''' <summary>
''' Clear, Set As Base and Unset Base run inside frmMain's handlers; the first tests make the clsGrid
''' and Common calls that those handlers make, the last runs Set As Base's own handler.
''' </summary>
Public Class OwnPuzzleTests
    Inherits ScratchFolder

    ''' <summary>
    ''' Set As Base: assigned cells become Base and the rest User, then the puzzle is solved.
    ''' </summary>
    Private Shared Function SetAsBase(ByVal entered As clsGrid) As clsGrid
        ' Types are set in place on the entered grid, so the caller's grid keeps its Base and User
        ' marks; only the copy is solved.
        For r As Integer = 0 To entered.Rows - 1
            For c As Integer = 0 To entered.Cols - 1
                If entered.Items(r, c).Assigned Then
                    entered.Items(r, c).NumType = ctlCell.Enum_NumType.Base
                Else
                    entered.Items(r, c).NumType = ctlCell.Enum_NumType.User
                End If
            Next
        Next
        Dim completed As clsGrid = CopyGrid(entered)
        ' History is cleared before solving, as SavedGameTests also does before solving a loaded
        ' grid.
        completed.ResetHistory()
        completed.PerformGridCheck(False)
        Return completed
    End Function

    <Fact>
    Public Sub PuzzleEnteredOnAClearedGridBecomesTheBase()
        Dim solution As clsGrid = GridTests.GenerateSolution(9)
        Dim puzzle As clsGrid = GridTests.MakePuzzle(solution)
        Dim entered As New clsGrid
        ' Gives a 4 x 4... rather, a 9 x 9 grid with all 81 cells unassigned, as Clear leaves it;
        ' the next line checks the count.
        entered.GenerateGrid(9, 0, True)
        Assert.Equal(81, entered.UnassignedItems())
        For r As Integer = 0 To 8
            For c As Integer = 0 To 8
                ' Only the value and the Assigned flag are copied; SetAsBase sets the cell types
                ' afterwards.
                entered.Items(r, c).Num = puzzle.Items(r, c).Num
                entered.Items(r, c).Assigned = puzzle.Items(r, c).Assigned
            Next
        Next

        Dim completed As clsGrid = SetAsBase(entered)
        Assert.True(completed.VerifyGrid(True, False))
        For r As Integer = 0 To 8
            For c As Integer = 0 To 8
                Assert.Equal(solution.Items(r, c).Num, completed.Items(r, c).Num)
                ' A cell must be Base exactly when it was a given of the puzzle.
                Assert.Equal(puzzle.Items(r, c).Assigned, completed.Items(r, c).NumType = ctlCell.Enum_NumType.Base)
            Next
        Next
    End Sub

    <Fact>
    Public Sub PuzzleWithNoSolutionIsReported()
        Dim entered As New clsGrid
        ' Two 1s in row 0 of a 4 x 4 grid break the row rule, so solving cannot reach a valid
        ' grid.
        entered.GenerateGrid(4, 0, True)
        entered.Items(0, 0).Num = 1
        entered.Items(0, 0).Assigned = True
        entered.Items(0, 3).Num = 1
        entered.Items(0, 3).Assigned = True
        Assert.False(SetAsBase(entered).VerifyGrid(True, False))
    End Sub

    <Fact>
    Public Sub SetAsBaseOnAClearedGridEnablesCheckSolveAndReset()
        LoadGameSettings(-1)
        GetSymbols(4)
        Dim frm As frmMain = NewMainForm()
        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        ' As Clear leaves it: an empty 4 x 4 grid, shown.
        Dim cleared As New clsGrid
        cleared.GenerateGrid(4, 0, True)
        ' The private fields are set by reflection to what Clear leaves: the empty grid and a
        ' create size of 4.
        GetType(frmMain).GetField("m_grid", flags).SetValue(frm, cleared)
        GetType(frmMain).GetField("m_CreateGridSize", flags).SetValue(frm, 4)
        frm.CtlSymolTool1.InitCtl(4)
        frm.CtlGrid1.InitGrid(4, 4, 2, 2)
        ' DisplayGrid shows the empty grid, and the four values that follow are entered on the
        ' board control only, not on the clsGrid.
        GetType(frmMain).GetMethod("DisplayGrid", flags).Invoke(frm, New Object() {cleared, True})
        ' Places 1 at (0, 0) and (1, 2), 2 at (2, 1), and 4 at (3, 3). No two share a row, column
        ' or 2 x 2 box.
        frm.CtlGrid1.CellVal(0, 0) = 1
        frm.CtlGrid1.CellVal(1, 2) = 1
        frm.CtlGrid1.CellVal(2, 1) = 2
        frm.CtlGrid1.CellVal(3, 3) = 4

        ' After Set As Base, Check, Solve and Reset must all be enabled.
        GetType(frmMain).GetMethod("cmdSet_Click", flags).Invoke(frm, New Object() {Nothing, EventArgs.Empty})
        Assert.Equal({True, True, True}, {frm.cmdCheck.Enabled, frm.cmdSolve.Enabled, frm.cmdReset.Enabled})
        frm.Dispose()
    End Sub
End Class
