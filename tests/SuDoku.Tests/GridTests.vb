''' <summary>
''' Checks clsGrid's generator, solver and hint search on freshly generated grids. GenerateSolution
''' makes a full, verified grid. MakePuzzle blanks cells in a copy of that grid. The tests then
''' solve further copies of the puzzle and compare them cell by cell with the solution.
''' OwnPuzzleTests and SavedGameTests reuse both helpers.
''' </summary>
Public Class GridTests

    ''' <summary>
    ''' Generates a full grid the way frmMain.CreatePuzzle does, retrying a bad grid a few times.
    ''' </summary>
    Friend Shared Function GenerateSolution(ByVal nSize As Integer) As clsGrid
        Dim aGrid As New clsGrid
        ' GenerateGrid can report failure, and even a reported success is verified. After five
        ' failed tries the test fails with a message rather than going on with a bad grid.
        For iTry As Integer = 1 To 5
            If aGrid.GenerateGrid(nSize, 5, False) AndAlso aGrid.VerifyGrid(True, False) Then Return aGrid
        Next
        Throw New Xunit.Sdk.XunitException("No valid grid of size " & nSize & " in 5 tries")
    End Function

    ''' <summary>
    ''' Blanks every cell whose removal still leaves a puzzle that PerformGridCheck solves.
    ''' </summary>
    Friend Shared Function MakePuzzle(ByVal Solution As clsGrid) As clsGrid
        Dim puzzle As clsGrid = CopyGrid(Solution)
        For r As Integer = 0 To puzzle.Rows - 1
            For c As Integer = 0 To puzzle.Cols - 1
                ' Each blank is tried on a fresh copy, because PerformGridCheck fills that copy
                ' in. A cell is blanked in the puzzle only if the copy still solves to a valid
                ' grid. Cells are taken in row-major order, and earlier blanks stay when later
                ' ones are tried.
                Dim work As clsGrid = CopyGrid(puzzle)
                work.Items(r, c).Assigned = False
                work.Items(r, c).Num = 0
                work.PerformGridCheck(False)
                If work.VerifyGrid(True, False) Then
                    puzzle.Items(r, c).Assigned = False
                    puzzle.Items(r, c).Num = 0
                End If
            Next
        Next
        Return puzzle
    End Function

    <Theory>
    <InlineData(6)>
    Public Sub GeneratedGridIsCompleteAndValid(ByVal nSize As Integer)
        Dim aGrid As clsGrid = GenerateSolution(nSize)
        For r As Integer = 0 To nSize - 1
            For c As Integer = 0 To nSize - 1
                Dim box As Rectangle = aGrid.GetLocalAreaByCell(r, c)
                ' Three neighbours are checked per cell: the next cell in the row, the next in the
                ' column (both wrapping with Mod), and the cell one row and one column on inside
                ' its own box. For 6 x 6 with boxes 2 rows by 3 columns, cell (1, 2) has box X=0,
                ' Y=0, so the box neighbour is (0 + 2 Mod 2, 0 + 3 Mod 3) = (0, 0).
                For Each other As Point In {New Point(r, (c + 1) Mod nSize), New Point((r + 1) Mod nSize, c), _
                        New Point(box.Y + (r + 1) Mod box.Height, box.X + (c + 1) Mod box.Width)}
                    ' Guards against a wrap that lands back on the cell itself.
                    If other <> New Point(r, c) Then Assert.NotEqual(aGrid.Items(r, c).Num, aGrid.Items(other.X, other.Y).Num)
                Next
                Assert.InRange(aGrid.Items(r, c).Num, 1, nSize)
            Next
        Next
    End Sub

    <Fact>
    Public Sub GenerateGridReportsSuccessOnlyForAFullGrid()
        ' A 16 x 16 generation may fail. Over eight tries, the test only requires that every
        ' reported success is a full, valid grid.
        For iTry As Integer = 1 To 8
            Dim aGrid As New clsGrid
            If aGrid.GenerateGrid(16, 5, False) Then Assert.True(aGrid.VerifyGrid(True, False))
        Next
    End Sub

    <Fact>
    Public Sub PuzzleIsSolvedBackToItsSolutionAndHintsAgree()
        Dim solution As clsGrid = GenerateSolution(9)
        Dim puzzle As clsGrid = MakePuzzle(solution)
        ' More than 30 of the 81 cells blank shows MakePuzzle removed a real share of the givens.
        Assert.True(puzzle.UnassignedItems() > 30)

        ' Hints, as frmMain.DoHint prepares the grid for frmHint.
        Dim hintGrid As clsGrid = CopyGrid(puzzle)
        Dim nSingles As Integer = 0
        For r As Integer = 0 To 8
            For c As Integer = 0 To 8
                ' A blank cell left with exactly one possibility is a single, and that value must
                ' equal the solution's.
                hintGrid.GetCurrentPossibilities(r, c)
                If Not hintGrid.Items(r, c).Assigned AndAlso hintGrid.Items(r, c).Possibilities.Length = 1 Then
                    Assert.Equal(solution.Items(r, c).Num, hintGrid.Items(r, c).Possibilities(0))
                    nSingles += 1
                End If
            Next
        Next
        Dim aHint As clsHint = hintGrid.CheckAllAreasHint()
        ' The puzzle must offer at least one hint, either a single or one from CheckAllAreasHint.
        ' Any area hint found must carry the solution's value for its cell.
        Assert.True(nSingles > 0 Or aHint IsNot Nothing)
        If aHint IsNot Nothing Then Assert.Equal(solution.Items(aHint.Row, aHint.Col).Num, aHint.Num)

        ' The hint dialog: Where again after What and Why clears the old value and reason.
        Dim frm As New frmHint
        frm.IntiForm(hintGrid, solution)
        ' The button handlers are private, so they are invoked by reflection in click order.
        For Each sButton As String In {"cmdWhere", "cmdWhat", "cmdWhy", "cmdWhere"}
            GetType(frmHint).GetMethod(sButton & "_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                .Invoke(frm, New Object() {Nothing, EventArgs.Empty})
        Next
        Assert.Equal({"", ""}, {frm.txtWhat.Text, frm.txtWhy.Text})
        Assert.False(frm.cmdWhy.Enabled)
        frm.Dispose()

        ' Solving an untouched copy of the puzzle must rebuild the generated solution cell for
        ' cell.
        Dim solved As clsGrid = CopyGrid(puzzle)
        solved.PerformGridCheck(False)
        Assert.True(solved.VerifyGrid(True, False))
        For r As Integer = 0 To 8
            For c As Integer = 0 To 8
                Assert.Equal(solution.Items(r, c).Num, solved.Items(r, c).Num)
            Next
        Next
    End Sub

    <Theory>
    <InlineData(6)>
    Public Sub LocalAreaIsTheCellsOwnBox(ByVal nSize As Integer)
        Dim aGrid As New clsGrid
        ' Only the box geometry is checked, so the result of GenerateGrid is not looked at.
        aGrid.GenerateGrid(nSize, 5, True)
        For r As Integer = 0 To nSize - 1
            For c As Integer = 0 To nSize - 1
                Dim box As Rectangle = aGrid.GetLocalAreaByCell(r, c)
                ' Rectangle X is the column and Y the row, so Contains takes (c, r). Each box is
                ' ColGroup wide and RowGroup high, and starts on a multiple of each.
                Assert.True(box.Contains(c, r))
                Assert.Equal(New Size(aGrid.ColGroup, aGrid.RowGroup), box.Size)
                Assert.Equal(0, box.X Mod aGrid.ColGroup)
                Assert.Equal(0, box.Y Mod aGrid.RowGroup)
            Next
        Next
    End Sub
End Class
