''' <summary>
''' Drives the ctlGrid board control through its CellKey handler, direct CellVal sets and reflected
''' event raisers, checking undo, key filtering, pencil marks, selection colour, click counting and
''' disposal on rebuild. Each test calls MakeBoard first. MakeBoard loads the default settings and 9
''' symbols, puts the grid in a panel on a shown form, and turns undo recording on only at the end.
''' Because of that order, the setup leaves nothing to undo, and EnteredSymbolIsUndone can count
''' exactly its own two changes.
''' </summary>
Public Class GridControlTests
    Inherits ScratchFolder

    ''' <summary>
    ''' A 9 x 9 board on a form, as frmMain shows it: every cell is the player's but (0, 1), a
    ''' given 8, each cell has an empty pencil-mark list as DisplayGrid gives it, and changes are
    ''' recorded for undo.
    ''' </summary>
    Private Shared Function MakeBoard(ByVal frm As Form) As ctlGrid
        ' ScratchFolder has removed Config.Xml and cleared g_Settings, so -1 here loads the
        ' default root settings.
        LoadGameSettings(-1)
        GetSymbols(9)
        Dim pan As New Panel
        Dim grid As New ctlGrid
        pan.Controls.Add(grid)
        frm.Controls.Add(pan)
        frm.Show()
        grid.InitGrid(9, 9, 3, 3)
        For r As Integer = 0 To 8
            For c As Integer = 0 To 8
                grid.CellNumType(r, c) = ctlCell.Enum_NumType.User
                grid(r, c).CellProps.MyPossibilities = New Integer() {}
            Next
        Next
        grid.CellVal(0, 1) = 8
        grid.CellNumType(0, 1) = ctlCell.Enum_NumType.Base
        ' Set only after the given 8 and the emptied pencil marks are in place, so none of the
        ' setup becomes an undo item.
        grid.UndoRunning = True
        Return grid
    End Function

    <Fact>
    Public Sub EnteredSymbolIsUndone()
        Using frm As New Form
            Dim grid As ctlGrid = MakeBoard(frm)
            ' Both a key press and a direct CellVal set are recorded. Undo runs last in, first
            ' out, so the first ProcessUndo clears (0, 2) and leaves the 5 in (0, 0).
            grid.CellKey(0, 0, New KeyEventArgs(Keys.D5))
            grid.CellVal(0, 2) = 7
            Assert.Equal(5, grid.CellVal(0, 0))
            Assert.Equal(2, grid.UndoItems())

            grid.ProcessUndo()
            Assert.Equal(0, grid.CellVal(0, 2))
            Assert.Equal(5, grid.CellVal(0, 0))
            grid.ProcessUndo()
            Assert.Equal(0, grid.CellVal(0, 0))
            Assert.Equal(0, grid.UndoItems())
        End Using
    End Sub

    <Fact>
    Public Sub KeysChangeOnlyThePlayersCellsAndOnlyToSymbols()
        Using frm As New Form
            Dim grid As ctlGrid = MakeBoard(frm)
            ' (0, 1) is the given 8, so neither a digit nor Delete may change it.
            grid.CellKey(0, 1, New KeyEventArgs(Keys.D3))
            grid.CellKey(0, 1, New KeyEventArgs(Keys.Delete))
            Assert.Equal(8, grid.CellVal(0, 1))

            ' Q is not among the 9 symbols, so nothing is entered and no undo item is added.
            grid.CellKey(0, 0, New KeyEventArgs(Keys.Q))
            Assert.Equal(0, grid.CellVal(0, 0))
            Assert.Equal(0, grid.UndoItems())

            ' Ctrl with a digit toggles a pencil mark instead of entering a value. Marks come back
            ' in ascending order, so 4 then 2 gives {2, 4}, and a second Ctrl+4 removes the 4.
            grid.CellKey(0, 0, New KeyEventArgs(Keys.D4 Or Keys.Control))
            grid.CellKey(0, 0, New KeyEventArgs(Keys.D2 Or Keys.Control))
            Assert.Equal({2, 4}, grid(0, 0).CellProps.MyPossibilities)
            grid.CellKey(0, 0, New KeyEventArgs(Keys.D4 Or Keys.Control))
            Assert.Equal({2}, grid(0, 0).CellProps.MyPossibilities)
            Assert.Equal(0, grid.CellVal(0, 0))
        End Using
    End Sub

    ''' <summary>
    ''' Calls a control's protected event raiser, as the framework does on real input.
    ''' </summary>
    Private Shared Sub Raise(ByVal ctl As Control, ByVal sMethod As String, ByVal e As EventArgs)
        ' The On... raisers are protected, so they are found as NonPublic instance methods on
        ' Control; Invoke then dispatches to the control's own override.
        GetType(Control).GetMethod(sMethod, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
            .Invoke(ctl, New Object() {e})
    End Sub

    <Fact>
    Public Sub CtrlReleasedOnTheSelectedCellLetsTheNextDigitBeEntered()
        Using frm As New Form
            Dim grid As ctlGrid = MakeBoard(frm)
            ' Pressing and releasing Ctrl on the selected cell must not leave the grid marking
            ' possibilities, so a plain 5 afterwards is entered as the value.
            Raise(grid(0, 0), "OnKeyDown", New KeyEventArgs(Keys.ControlKey Or Keys.Control))
            Raise(grid(0, 0), "OnKeyUp", New KeyEventArgs(Keys.ControlKey))
            grid.CellKey(0, 0, New KeyEventArgs(Keys.D5))
            Assert.Equal(5, grid.CellVal(0, 0))
        End Using
    End Sub

    <Fact>
    Public Sub CellsDeselectOnceCountOneClickAndAreDisposedOnRebuild()
        Using frm As New Form
            Dim grid As ctlGrid = MakeBoard(frm)
            Dim normal As Color = g_Settings(Enum_ColorTypes.NormalBack)
            Dim aCell As ctlCell = grid(4, 4)
            ' Deselecting an already deselected cell must still leave the normal background
            ' colour.
            aCell.IsSelected = True
            aCell.IsSelected = False
            aCell.IsSelected = False
            Assert.Equal(normal, aCell.BgColor)

            Dim nClicks As Integer = 0
            AddHandler aCell.CtlAllNums1.AllNumClicked, Sub() nClicks += 1
            Dim click As New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0)
            ' A real click raises both Click and MouseUp on the label, and AllNumClicked must fire
            ' once for the pair, not once for each.
            Raise(aCell.CtlAllNums1.lbl1, "OnClick", click)
            Raise(aCell.CtlAllNums1.lbl1, "OnMouseUp", click)
            Assert.Equal(1, nClicks)

            Dim oldCell As ctlCell = grid(0, 0)
            ' Rebuilding the grid replaces its cells, and each old cell is expected to be
            ' disposed.
            grid.InitGrid(9, 9, 3, 3)
            Assert.True(oldCell.IsDisposed)
        End Using
    End Sub
End Class
