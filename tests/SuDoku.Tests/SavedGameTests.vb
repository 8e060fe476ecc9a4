''' <summary>
''' Checks clsGrid's XML save format and the paths that load it. The tests cover a direct round
''' trip, loading into a grid of another size, frmMain.LoadGame replacing the stored solution, and
''' frmSelectSaveGame naming and listing saved games. Every file goes under SavedGames in the
''' scratch working folder.
''' </summary>
Public Class SavedGameTests
    Inherits ScratchFolder

    <Fact>
    Public Sub GridSavedAndLoadedKeepsEveryCell()
        Dim saved As clsGrid = GridTests.GenerateSolution(6)
        ' One cell of each special kind is set, so the round trip covers a blank with pencil
        ' marks, a Base cell, an error flag and a comment.
        saved.Items(0, 0).Assigned = False
        saved.Items(0, 0).Num = 0
        saved.Items(0, 0).CellProps.MyPossibilities = New Integer() {2, 5}
        saved.Items(1, 2).NumType = ctlCell.Enum_NumType.Base
        saved.Items(3, 4).bError = True
        saved.Items(5, 5).CellProps.Comment = "look here"
        saved.Difficultity = 7
        ' The second argument is the elapsed time, which FromXML hands back through its ByRef
        ' parameter.
        saved.ToXML("SavedGames/Manual/round.sav", 125)

        Dim loaded As New clsGrid
        Dim nElapsed As Integer
        loaded.FromXML("SavedGames/Manual/round.sav", nElapsed)
        Assert.Equal(125, nElapsed)
        Assert.Equal(7, loaded.Difficultity)
        ' Size and box shape come from the file: 6 x 6 with boxes 2 rows by 3 columns.
        Assert.Equal({6, 6, 2, 3}, {loaded.Rows, loaded.Cols, loaded.RowGroup, loaded.ColGroup})
        For r As Integer = 0 To 5
            For c As Integer = 0 To 5
                Dim a As clsGridItem = saved.Items(r, c), b As clsGridItem = loaded.Items(r, c)
                Assert.Equal(a.Num, b.Num)
                Assert.Equal(a.Assigned, b.Assigned)
                Assert.Equal(a.NumType, b.NumType)
                Assert.Equal(a.bError, b.bError)
                Assert.Equal(a.CellProps.Comment, b.CellProps.Comment)
                Assert.Equal(a.CellProps.MyPossibilities, b.CellProps.MyPossibilities)
            Next
        Next
    End Sub

    <Fact>
    Public Sub LargerGridLoadedIntoAGeneratedGridIsSolved()
        Dim solution As clsGrid = GridTests.GenerateSolution(6)
        GridTests.MakePuzzle(solution).ToXML("SavedGames/six.sav", 0)
        ' A 4 x 4 grid receives the 6 x 6 save, so the loaded grid must take the larger size; the
        ' checked cell (5, 5) lies outside the old range.
        Dim aGrid As clsGrid = GridTests.GenerateSolution(4)
        Dim nElapsed As Integer
        aGrid.FromXML("SavedGames/six.sav", nElapsed)
        aGrid.ResetHistory()
        aGrid.PerformGridCheck(False)
        Assert.True(aGrid.VerifyGrid(True, False))
        Assert.Equal(solution.Items(5, 5).Num, aGrid.Items(5, 5).Num)
    End Sub

    <Fact>
    Public Sub GameLoadedAfterAnotherPuzzleIsSolvedFromItsOwnCells()
        LoadGameSettings(-1)
        Dim solution As clsGrid = GridTests.GenerateSolution(6)
        GridTests.MakePuzzle(solution).ToXML("SavedGames/six.sav", 0)
        Dim frm As frmMain = NewMainForm()
        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        ' The solution of a 4 x 4 puzzle generated before.
        GetType(frmMain).GetField("m_CompletedGrid", flags).SetValue(frm, GridTests.GenerateSolution(4))
        ' LoadGame must replace the 4 x 4 m_CompletedGrid with the solution of the loaded 6 x 6
        ' puzzle.
        GetType(frmMain).GetMethod("LoadGame", flags).Invoke(frm, New Object() {"SavedGames/six.sav"})

        Dim completed As clsGrid = CType(GetType(frmMain).GetField("m_CompletedGrid", flags).GetValue(frm), clsGrid)
        Assert.Equal(6, completed.Rows)
        For r As Integer = 0 To 5
            For c As Integer = 0 To 5
                Assert.Equal(solution.Items(r, c).Num, completed.Items(r, c).Num)
            Next
        Next
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub GameSavedUnderANameIsListedAndLoaded()
        Dim frm As New frmSelectSaveGame
        ' True opens the form for saving and False for loading, as the two uses here show.
        ' frm.FileName is then the path handed to ToXML and FromXML.
        frm.InitForm(True)
        frm.FileName = "game1"
        Dim aGrid As clsGrid = GridTests.GenerateSolution(4)
        aGrid.ToXML(frm.FileName, 42)
        frm.Dispose()

        frm = New frmSelectSaveGame
        frm.InitForm(False)
        Assert.Equal({"game1"}, frm.lstSavedGames.Items.Cast(Of String)())
        ' Selecting the only listed game makes FileName point at it again, so FromXML returns its
        ' elapsed time of 42.
        frm.lstSavedGames.SelectedIndex = 0
        Dim loaded As New clsGrid
        Dim nElapsed As Integer
        loaded.FromXML(frm.FileName, nElapsed)
        frm.Dispose()
        Assert.Equal(42, nElapsed)
        Assert.Equal(aGrid.Items(3, 3).Num, loaded.Items(3, 3).Num)
    End Sub
End Class
