Imports System.IO
''' <summary>
''' Holds one working grid of cells (Items) and gives each unassigned cell a candidate list
''' (Possibilities). On top of that it computes candidates from assigned neighbours, applies a
''' ladder of deduction techniques driven by PerformGridCheck, generates random grids with
''' history-based backtracking, validates grids with error marking, and saves to and loads from XML.
''' Every deduction reads and shrinks Possibilities, and deductions assign through
''' SetItemFromGenerate, which keeps the candidates of neighbouring cells and the history in step.
''' Writing Assigned or Num directly leaves candidates stale until SetInitialPossibilities or
''' PerformGridCheck runs again.
''' </summary>
Public Class clsGrid
    '-------------------------------------------------------------------
    ' This file contains the object that holds the
    ' working sudoku layout. It performs the
    ' game generation,layout checking and much more
    '-------------------------------------------------------------------

    Public Rows As Integer      ' total number of grid rows
    ''' <summary>
    ''' GenerateGrid always sets Cols equal to Rows. Many loops in this class use Rows where a
    ''' column count is meant, so the grid is assumed to be square.
    ''' </summary>
    Public Cols As Integer      ' total number of grid cols
    ''' <summary>
    ''' Number of rows in one box. Rows \ RowGroup gives the number of box rows. For example, a 6x6
    ''' grid uses RowGroup 2, which gives three box rows.
    ''' </summary>
    Public RowGroup As Integer  ' Number of rows per Group
    ''' <summary>
    ''' Number of columns in one box. Cols \ ColGroup gives the number of box columns. For example,
    ''' a 6x6 grid uses ColGroup 3, which gives two box columns, so each box is 2 rows tall and 3
    ''' columns wide.
    ''' </summary>
    Public ColGroup As Integer  ' Number of cols per group
    ' dimension the layout of items
    Public Items(,) As clsGridItem

    ' working varables used during Generate
    ' and VerifyGrid() procedures
    Private m_legal() As clsLegalItem
    ''' <summary>
    ''' Raised by one on every whole-grid pass of CheckAllPossibilities. It is exposed through
    ''' IterationCount so a caller can read or reset it.
    ''' </summary>
    Private m_IterationCount As Integer = 0
    ''' <summary>
    ''' Stays Nothing until ResetHistory runs. After that, SetItemFromGenerate appends every
    ''' assignment to it, and ResetGridFromHistory trims it and replays it to rebuild an earlier
    ''' grid during generation.
    ''' </summary>
    Private m_History As clsGenerateHistory

    ' set of constants used while generating
    ' a game
    Private Const m_MaxRetry As Integer = 50
    ''' <summary>
    ''' In GenerateGrid, when more than this many placements happen between two failures, the
    ''' backtrack point is moved back to the current end of the history instead of creeping further
    ''' back.
    ''' </summary>
    Private Const m_MaxRetryDiff As Integer = 10
    ''' <summary>
    ''' These two flags gate the debug-output lines that report assigned cells (m_ShowMoves) and
    ''' removed candidates (m_ShowRemoves). Because they are constants set to False, those lines
    ''' never run.
    ''' </summary>
    Private Const m_ShowMoves As Boolean = False
    Private Const m_ShowRemoves As Boolean = False

    ''' <summary>
    ''' GenerateGrid stores the requested difficulty here, and ToXML and FromXML write and read it.
    ''' No other code shown here reads it.
    ''' </summary>
    Public Difficultity As Integer = 0
    ''' <summary>
    ''' When InStep is True, PerformGridCheck runs one technique per call and resumes from StepNum.
    ''' StartStepProcess sets both values.
    ''' </summary>
    Public InStep As Boolean = False
    ''' <summary>
    ''' Holds the technique number (1 to 6) that PerformGridCheck should run next in step mode. A
    ''' value of 7 means the last step completed the grid.
    ''' </summary>
    Public StepNum As Integer = 0

    Public Property IterationCount() As Integer
        Get
            Return m_IterationCount
        End Get
        Set(ByVal value As Integer)
            m_IterationCount = value
        End Set
    End Property

    '-------------------------------------------------------------
    ' Subroutine : ClearGrid
    '    clear the working grid
    '-------------------------------------------------------------
    Public Sub ClearGrid()
        Dim n As Integer
        Dim i As Integer

        ' Resets every cell to an unassigned, error-free User cell. Items must already be
        ' allocated with non-Nothing entries by GenerateGrid or FromXML. Possibilities are not
        ' touched here, so after a clear they must be recomputed before any deduction reads them.
        For n = 0 To Rows - 1
            ' iterate through each entry in the row
            For i = 0 To Cols - 1
                Items(n, i).Assigned = False
                Items(n, i).Num = 0
                Items(n, i).NumType = ctlCell.Enum_NumType.User
                Items(n, i).bError = False
                ' CellProps is created on first use. An existing CellProps is kept, but its
                ' comment and the user's own candidate marks are emptied.
                If IsNothing(Items(n, i).CellProps) Then
                    Items(n, i).CellProps = New clsCellProperties
                Else
                    Items(n, i).CellProps.Comment = ""
                    Items(n, i).CellProps.MyPossibilities = New Integer() {}
                End If
            Next i
        Next n
    End Sub
    '-------------------------------------------------------------
    ' Function : GetLocalAreaByCell
    '    given the row and col go find the local group that
    'the cell is contained in.
    '-------------------------------------------------------------
    Public Function GetLocalAreaByCell(ByVal Row As Integer, ByVal Col As Integer) As Rectangle
        Dim rStartRow As Integer
        Dim rStartCol As Integer

        rStartRow = (Row \ RowGroup) * RowGroup
        rStartCol = (Col \ ColGroup) * ColGroup

        ' The rectangle uses X for the starting column and Y for the starting row. Width is the
        ' box width in columns (ColGroup) and Height is the box height in rows (RowGroup). Callers
        ' loop Y to Y+Height-1 and X to X+Width-1.
        Return New Rectangle(rStartCol, rStartRow, ColGroup, RowGroup)
    End Function
    '-------------------------------------------------------------
    ' Function : GetLocalAreaByNum
    '    given the local blok return a rectangle of the cell
    ' index's
    '-------------------------------------------------------------
    Public Function GetLocalAreaByNum(ByVal Row As Integer, ByVal Col As Integer) As Rectangle
        Dim rStartRow As Integer
        Dim rStartCol As Integer

        ' Row and Col here are box indices, not cell indices. On a 6x6 grid with RowGroup 2 and
        ' ColGroup 3, box (1,1) starts at cell row 2 and cell column 3.
        rStartRow = Row * RowGroup
        rStartCol = Col * ColGroup

        ' Width is Rows \ RowGroup and Height is Cols \ ColGroup. For the supported sizes these
        ' equal ColGroup and RowGroup. For example, 6x6 gives width 6\2=3 and height 6\3=2, so box
        ' (1,1) covers rows 2-3 and columns 3-5.
        Return New Rectangle(rStartCol, rStartRow, Rows \ RowGroup, Cols \ ColGroup)
    End Function
    '----------------------------------------------------------------
    ' Function : CheckRowMusts
    '   this routine will search the local area to see if the num
    ' provided can only appear in the one row and therefore if it
    ' does appear must appear in the specified row...
    ' Note: the num of -1 is returned if num cannot appear any more
    ' than once in the area
    '----------------------------------------------------------------
    Private Function CheckRowMusts(ByVal aRow As Integer, ByVal aCol As Integer, ByVal Num As Integer) As Integer
        Dim rLocal As Rectangle
        Dim i As Integer
        Dim j As Integer
        Dim MustRow As Integer

        ' aRow and aCol are box indices. The result is the single grid row that holds every
        ' candidate cell for Num in that box. It is -1 both when Num is a candidate in two
        ' different rows and when Num is not a candidate anywhere in the box.
        rLocal = GetLocalAreaByNum(aRow, aCol)
        MustRow = -1
        ' scam through the area and count the number of 
        ' occurances of num
        For i = rLocal.Y To rLocal.Y + rLocal.Height - 1
            For j = rLocal.X To rLocal.X + rLocal.Width - 1
                ' test if the num is in the possibilities of
                ' this cell
                If IsNumPossible(Num, i, j) > -1 Then
                    ' seems ok so far
                    ' this will allow us to check here that a num
                    ' is in the same row but also later if the row
                    ' is fully marked all along the row and that the
                    ' other posibilities of the row can be removed
                    If MustRow = -1 Then
                        ' The first candidate cell found fixes the row. Any later candidate in
                        ' another row makes the number unpinned, which ends the scan early.
                        MustRow = i
                    Else
                        If MustRow <> i Then
                            ' ok its twice in different rows in the same area
                            ' so we dont need to go any further
                            Return -1
                        End If
                    End If
                End If
            Next j ' next column
        Next i
        ' all went ok so return the MustRow
        Return MustRow
    End Function
    '----------------------------------------------------------------
    ' Function : CheckColMusts
    '   this routine will search the local area to see if the num
    ' provided can only appear in the one col and therefore if it
    ' does appear must appear in the specified col...
    ' Note: the num of -1 is returned if num cannot appear any more
    ' than once in the area
    '----------------------------------------------------------------
    Private Function CheckColMusts(ByVal aRow As Integer, ByVal aCol As Integer, ByVal Num As Integer) As Integer
        Dim rLocal As Rectangle
        Dim i As Integer
        Dim j As Integer
        Dim MustCol As Integer

        ' This mirrors CheckRowMusts with columns. For example, if 4 is a candidate only at (3,7)
        ' and (5,7) inside box (1,2) of a 9x9 grid, the function returns column 7.
        rLocal = GetLocalAreaByNum(aRow, aCol)
        MustCol = -1
        ' scam through the area and count the number of 
        ' occurances of num
        For i = rLocal.Y To rLocal.Y + rLocal.Height - 1
            For j = rLocal.X To rLocal.X + rLocal.Width - 1
                ' test if the num is in the possibilities of
                ' this cell
                If IsNumPossible(Num, i, j) > -1 Then
                    ' seems ok so far 
                    If MustCol = -1 Then
                        MustCol = j
                    Else
                        If MustCol <> j Then
                            ' there is a cell already that can contain
                            ' this num and its different so there is not
                            ' a must in this one col its in the other one
                            Return -1
                        End If
                    End If
                End If
            Next j ' next column
        Next i
        ' all went ok so return the MustCol
        Return MustCol
    End Function
    '---------------------------------------------------------------
    ' Subroutine : RemovePosible
    '    remove a possibility from the possible array
    '---------------------------------------------------------------
    Private Sub RemovePossible(ByRef Possibles() As Integer, ByVal Index As Integer)
        ' remove it from the array
        For i As Integer = Index To UBound(Possibles) - 1
            ' Shifts every later element left by one over the removed slot. The ReDim Preserve
            ' then drops the last slot, so a one-element array becomes an empty (0 To -1) array.
            ' Index must be a valid position in a non-empty array.
            Possibles(i) = Possibles(i + 1)
        Next i
        ' and reduce the array size
        ReDim Preserve Possibles(0 To UBound(Possibles) - 1)
    End Sub
    '---------------------------------------------------------------
    ' Subroutine : RemoveNumFromCol
    '    this subroutine will remove the num provided from the
    ' column number (passed in), skipping the rows from sRow to
    ' eRow. so all the cells outside the area will be checked to see if
    ' theit possibilities cotain the num
    '---------------------------------------------------------------
    Private Function RemoveNumFromCol(ByVal Num As Integer, ByVal Col As Integer, _
            ByVal sRow As Integer, ByVal eRow As Integer, ByVal AssignIfOne As Boolean) As Boolean
        Dim Index As Integer
        Dim i As Integer
        Dim MadeChange As Boolean = False

        ' Every row outside sRow..eRow is visited. A cell loses Num only if it is unassigned and
        ' holds Num as a candidate, as judged by IsNumPossible.
        For i = 0 To Rows - 1
            If i < sRow Or i > eRow Then
                Index = IsNumPossible(Num, i, Col)
                If Index > -1 Then
                    RemovePossible(Items(i, Col).Possibilities, Index)
                    If m_ShowRemoves Then
                        System.Diagnostics.Debug.WriteLine("RemoveFromCol - remove " & Num & " from " & _
                            i + 1 & "," & Col + 1)
                    End If
                    ' With AssignIfOne set, a cell left with one candidate is assigned at once.
                    ' SetItemFromGenerate then strips that value from the cell's own row, column
                    ' and box, so one call can cascade into further candidate changes across the
                    ' grid.
                    If AssignIfOne Then
                        ' check if down to one
                        If UBound(Items(i, Col).Possibilities) = 0 Then
                            SetItemFromGenerate(i, Col, Items(i, Col).Possibilities(0))
                            If m_ShowMoves Then
                                System.Diagnostics.Debug.WriteLine("RemoveFromCol - Assigning a " & _
                                    Items(i, Col).Num & " to (" & i + 1 & "," & Col + 1 & ")")
                            End If
                            MadeChange = True
                        Else
                            MadeChange = False
                        End If
                    Else
                        MadeChange = True
                    End If
                End If
            End If
        Next i
        Return MadeChange
    End Function
    '---------------------------------------------------------------
    ' Function : RemoveNumFromRow
    '    this subroutine will remove the num provided from the
    ' row number (passed in), skipping the cols from sCol to
    ' eCol. so all the cells outside the area will be checked to see if
    ' theit possibilities cotain the num
    '---------------------------------------------------------------
    Private Function RemoveNumFromRow(ByVal Num As Integer, ByVal Row As Integer, _
            ByVal sCol As Integer, ByVal eCol As Integer, ByVal AssignIfOne As Boolean) As Boolean
        Dim Index As Integer
        Dim i As Integer
        Dim MadeChange As Boolean = False

        ' This is the row counterpart of RemoveNumFromCol. Only columns before sCol or after eCol
        ' are touched, which keeps the cells inside the pinning box intact.
        For i = 0 To Cols - 1
            If i < sCol Or i > eCol Then
                Index = IsNumPossible(Num, Row, i)
                If Index > -1 Then
                    RemovePossible(Items(Row, i).Possibilities, Index)
                    If m_ShowRemoves Then
                        System.Diagnostics.Debug.WriteLine("RemoveFromRow - remove " & Num & " from " & _
                            Row + 1 & "," & i + 1)
                    End If
                    If AssignIfOne Then
                        ' check if down to one
                        If UBound(Items(Row, i).Possibilities) = 0 Then
                            SetItemFromGenerate(Row, i, Items(Row, i).Possibilities(0))
                            If m_ShowMoves Then
                                System.Diagnostics.Debug.WriteLine("RemoveFromRow - Assigning a " & _
                                    Items(Row, i).Num & " to (" & Row + 1 & "," & i + 1 & ")")
                            End If
                            MadeChange = True
                        Else
                            MadeChange = False
                        End If
                    Else
                        MadeChange = True
                    End If
                End If
            End If
        Next i
        Return MadeChange
    End Function
    '---------------------------------------------------------------
    ' Function : NumPossibles
    '   return the number of possibilities in the grid item
    '---------------------------------------------------------------
    Private Function NumPossibles(ByVal row As Integer, ByVal Col As Integer) As Integer
        ' Returns 0 for assigned cells and for cells whose candidates were never computed. Callers
        ' testing for exactly two candidates therefore skip both kinds.
        If Items(row, Col).Assigned Then
            Return 0
        End If
        If IsNothing(Items(row, Col).Possibilities) Then Return 0
        Return Items(row, Col).Possibilities.Length
    End Function
    '---------------------------------------------------------------
    ' Functon : ArePossiblesTheSame
    '   return true is the two possible arrays are the same, must
    ' have the same number of possibles in them
    '---------------------------------------------------------------
    Private Function ArePossiblesTheSame(ByVal R1 As Integer, ByVal c1 As Integer, _
            ByVal r2 As Integer, ByVal c2 As Integer) As Boolean
        ' first check that both cells have possibles of the same number
        If Items(R1, c1).Assigned Then
            Return False
        End If
        If Items(r2, c2).Assigned Then
            Return False
        End If
        If IsNothing(Items(R1, c1)) Then
            Return False
        End If
        If IsNothing(Items(r2, c2)) Then
            Return False
        End If
        If Items(R1, c1).Possibilities.Length <> _
                Items(R1, c1).Possibilities.Length Then
            Return False
        End If
        ' ok we need to check to see if both possibles are the same

        For x As Integer = 0 To Items(R1, c1).Possibilities.Length - 1
            If Items(R1, c1).Possibilities(x) <> _
                    Items(r2, c2).Possibilities(x) Then
                Return False
            End If
        Next
        Return True
    End Function
    '---------------------------------------------------------------
    ' Function : RemoveThePossible
    '   this routine will remove the possibilty provide if it
    ' is in the possibles of the cell, if the possibilty is removed
    ' from the cell and it has only one possible left and the
    ' AssignIfOne is true then the number the possible is worth
    ' is assigned to the cell.
    '---------------------------------------------------------------
    Private Function RemoveThePossible(ByVal Row As Integer, _
        ByVal Col As Integer, ByVal Possible As Integer, _
        ByVal AssignIfOne As Boolean) As Boolean
        Dim Index As Integer

        ' so does the location contain the possible
        Index = IsNumPossible(Possible, Row, Col)
        If Index > -1 Then
            ' then remove it
            If m_ShowRemoves Then
                System.Diagnostics.Debug.WriteLine("RemovingThePossible " & Possible & " from " & _
                    Row + 1 & "," & Col + 1)
            End If
            RemovePossible(Items(Row, Col).Possibilities, Index)
            ' check if assigned if one
            If AssignIfOne Then
                ' then check to see if now that we have removed
                ' this possible from the cell if it has only one 
                ' possible left if now assign it the num of the 
                ' possible
                If UBound(Items(Row, Col).Possibilities) = 0 Then
                    SetItemFromGenerate(Row, Col, Items(Row, Col).Possibilities(0))
                    If m_ShowMoves Then
                        System.Diagnostics.Debug.WriteLine("RemoveThePossible - Assigning a " & _
                            Items(Row, Col).Num & " to (" & Row + 1 & "," & _
                            Col + 1 & ")")

                    End If
                    Return True
                End If
                Return False
            End If
            Return True 'made a change
        End If
        Return False 'no change made
    End Function
    '--------------------------------------------------------------------
    ' Function : CheckForDoubles
    '   this function will search the grid for a cell that has only
    ' two possible sets of numbers. It will then search the rest of
    ' the grid for another cell that has the same two possibles in it
    ' if it is found then all other cells in the row or col must not
    ' contain those two values in the possibles
    '--------------------------------------------------------------------
    Public Function CheckForDoubles(ByVal AssignIfOne As Boolean) As Boolean
        ' iterate through all cells , if the cell anly has
        ' two possibles check the rest of the row and 
        ' col to see if these possibles are in any others
        Dim RetVal As Boolean = False

        ' This is a naked-pair search. Col stops at Cols-2 because a pair partner is looked for
        ' only to the right of the cell. For example, if (0,1) and (0,5) both hold {3,7}, then 3
        ' and 7 are removed from every other cell of row 0.
        For Row As Integer = 0 To Rows - 1
            For Col As Integer = 0 To Cols - 2
                ' check cell for doubles
                If NumPossibles(Row, Col) = 2 Then
                    ' then iterate through the other cells in the same row
                    For c2 As Integer = Col + 1 To Cols - 1
                        If NumPossibles(Row, c2) = 2 Then
                            If ArePossiblesTheSame(Row, Col, Row, c2) Then
                                ' then loop through the columns and remove possibles
                                For cNum As Integer = 0 To Cols - 1
                                    If Not cNum = Col And Not cNum = c2 Then
                                        RetVal = RetVal Or RemoveThePossible(Row, cNum, _
                                            Items(Row, Col).Possibilities(0), AssignIfOne)
                                        RetVal = RetVal Or RemoveThePossible(Row, cNum, _
                                            Items(Row, Col).Possibilities(1), AssignIfOne)
                                    End If
                                Next cNum

                            End If
                        End If
                    Next c2 ' next column cell to search
                End If
            Next Col
        Next Row ' next row

        ' now do the same for the columns
        For Col As Integer = 0 To Cols - 1
            ' The same pair search is run down each column. RowNum starts below Row, so each pair
            ' is found once, from its upper cell.
            For Row As Integer = 0 To Rows - 2
                ' check cell for doubles
                If NumPossibles(Row, Col) = 2 Then
                    ' then iterate through the other cells in the same column
                    For RowNum As Integer = Row + 1 To Rows - 1
                        If NumPossibles(RowNum, Col) = 2 Then
                            If ArePossiblesTheSame(Row, Col, RowNum, Col) Then
                                ' then loop through the rows and remove possibles
                                For cNum As Integer = 0 To Rows - 1
                                    If Not cNum = Row And Not cNum = RowNum Then
                                        RetVal = RetVal Or RemoveThePossible(cNum, Col, _
                                            Items(Row, Col).Possibilities(0), AssignIfOne)
                                        RetVal = RetVal Or RemoveThePossible(cNum, Col, _
                                            Items(Row, Col).Possibilities(1), AssignIfOne)
                                    End If
                                Next cNum

                            End If
                        End If
                    Next RowNum ' next row cell to search
                End If
            Next Row
        Next Col ' next col
        If False Then
            System.Diagnostics.Debug.WriteLine("Check For Doubles returned " & RetVal)
        End If
        Return RetVal
    End Function
    '--------------------------------------------------------------------
    ' Function : CheckAreaForMusts
    '   this routine will check the local area for cells that either
    ' contains only numbers in one row or in one col then therefore
    ' remove the possibility from all the others in that row/cols that
    ' are not in this area.
    '--------------------------------------------------------------------
    Private Function CheckAreaForMusts(ByVal aRow As Integer, _
        ByVal aCol As Integer, ByVal AssignIfOne As Boolean) As Boolean
        Dim MustNum As Integer
        Dim MustLocation As Integer
        Dim rLocal As Rectangle
        Dim RetVal As Boolean = False

        ' so for each local area for this BigItem
        ' locate the accurance of the num in both a row and a col
        ' check row
        For MustNum = 1 To Rows
            MustLocation = CheckRowMusts(aRow, aCol, MustNum)
            If MustLocation > -1 Then
                ' ok we have a must num on this row so we can remove
                ' this num from all the other cells in the row not
                ' in this local area
                rLocal = GetLocalAreaByNum(aRow, aCol)
                ' If the number must lie in this box's row MustLocation, it cannot appear
                ' elsewhere in that row. Only the columns outside the box span (rLocal.X to
                ' X+Width-1) are cleared.
                RetVal = RetVal Or RemoveNumFromRow(MustNum, MustLocation, _
                    rLocal.X, rLocal.X + rLocal.Width - 1, AssignIfOne)
            End If
            MustLocation = CheckColMusts(aRow, aCol, MustNum)
            If MustLocation > -1 Then
                ' ok we have a must num on this col so we can remove
                ' this num from all the other cells in the col  not
                ' in this local area
                rLocal = GetLocalAreaByNum(aRow, aCol)
                ' Column version of the same pointing rule: the number is removed from the column
                ' above and below the box's row span.
                RetVal = RetVal Or RemoveNumFromCol(MustNum, MustLocation, _
                    rLocal.Y, rLocal.Y + rLocal.Height - 1, AssignIfOne)
            End If
        Next
        Return RetVal
    End Function
    '---------------------------------------------------------------
    ' Subroutine : CheckForMusts
    '   this routine will check if there are any musts both in
    ' rows and cols in this and child grids
    '---------------------------------------------------------------
    Public Function CheckForMusts(ByVal AssignIfOne As Boolean) As Boolean
        Dim n As Integer
        Dim i As Integer
        Dim RetVal As Boolean = False

        ' Loops over box indices, not cell indices. A 9x9 grid with 3x3 boxes gives n and i from 0
        ' to 2, which is nine boxes in all.
        For n = 0 To Rows \ RowGroup - 1
            For i = 0 To Cols \ ColGroup - 1
                RetVal = RetVal Or CheckAreaForMusts(n, i, AssignIfOne)
            Next
        Next
        If False Then
            System.Diagnostics.Debug.WriteLine("Check For Musts returned " & RetVal)
        End If
        Return RetVal
    End Function
    '-------------------------------------------------------------
    ' Function : GetLegalItems
    '   search the grid and return a count of the number of items that
    ' are legal for the currently positioned grid
    '-------------------------------------------------------------
    Private Function GetLegalItems(ByVal Row As Integer, ByVal Col As Integer) As Integer
        Dim i As Integer
        Dim c As Integer
        Dim Local As Rectangle

        ' the m_legal array is used to store the possibles
        ' index into the list to get a number if it is in
        ' the list or 0 if not,must be zero before calling
        If IsNothing(m_legal) OrElse UBound(m_legal) < Rows - 1 Then
            ReDim m_legal(0 To Rows - 1)
        End If
        ' initialize the legal indicies
        For i = 0 To Rows - 1
            If IsNothing(m_legal(i)) Then
                m_legal(i) = New clsLegalItem
            End If
            m_legal(i).Num = i + 1
            m_legal(i).Used = False
        Next

        ' first search the row and mark all ones found then
        For i = 0 To Rows - 1
            ' check row
            If Not i = Row And Items(i, Col).Assigned Then
                ' An assigned Num must lie in 1..Rows, because the value minus one is used as the
                ' index into m_legal.
                m_legal(Items(i, Col).Num - 1).Used = True
            End If
            ' check col
            If Not i = Col And Items(Row, i).Assigned Then
                m_legal(Items(Row, i).Num - 1).Used = True
            End If
        Next
        ' so now the Legal Items that are in the col and row
        ' are removed for both the specified local group and
        ' entire row and entire coloum
        ' then iterate through the group and remove any items
        ' in the group.
        Local = GetLocalAreaByCell(Row, Col)
        ' Iterate through items looking for assigned cells
        ' so we can remove the num(assign) they contain as
        ' they cannot be part of th list
        For i = Local.Y To Local.Y + Local.Height - 1
            ' Inside the box, cells in the cell's own row or column are skipped because the row
            ' and column scans above have already counted them.
            For c = Local.X To Local.X + Local.Width - 1
                If Not i = Row And Not c = Col Then
                    If Items(i, c).Assigned Then
                        m_legal(Items(i, c).Num - 1).Used = True
                    End If
                End If
            Next c
        Next i

        ' then just find the ones that are unused and count them
        ' I could have just done thi check within the procedure aabove but
        ' this way its tidier
        Dim RetVal As Integer = 0 ' By default nothing can be done
        ' The count of unmarked entries is the number of values the cell could still take. For
        ' example, if 1 through 6 are used by neighbours on a 9x9 grid, the count is 3.
        For i = 0 To Rows - 1
            If (Not (m_legal(i).Used)) Then
                RetVal = RetVal + 1
            End If
        Next
        Return RetVal
    End Function
    '-------------------------------------------------------------
    ' Function : GetNextAvailNum
    '   look for the next available number in the legal list
    ' it could be improved upon by searching but it seems
    ' this was the must simple and still works fast enough
    '-------------------------------------------------------------
    Private Function GetNextAvailNum(ByVal Row As Integer, _
        ByVal Col As Integer) As Integer
        Dim count As Integer
        Dim DoNumber As Integer
        Dim index As Integer

        Dim NumLegals As Integer = GetLegalItems(Row, Col)

        ' Zero legal values means the current partial grid cannot be extended at this cell, and
        ' GenerateGrid gives up when it sees 0.
        If NumLegals = 0 Then Return 0 'no legal items so return 0 to bactrack

        ' ok get lets do one of the unused fields
        DoNumber = GetRandomNumber(1, NumLegals)

        ' Walks m_legal counting only unused entries and returns the one whose position matches
        ' the random draw. For example, with legal values {2,5,8} and a draw of 2, the function
        ' returns 5.
        count = 0
        For index = 0 To Rows - 1
            If m_legal(index).Used = False Then
                count += 1
                If DoNumber = count Then
                    Return m_legal(index).Num
                End If
            End If
        Next index

        Return 0
    End Function
    '--------------------------------------------------------------------
    ' Subroutine : ResetGridFromHistory
    '   this routine will take the history variable and build the grid
    ' back to the point specified ....
    '--------------------------------------------------------------------
    Private Sub ResetGridFromHistory(ByVal ResetTo As Integer)
        ' so now reset the grid back to the point just past the
        ' problem point in the history
        ClearGrid()

        ' The last history entries are dropped until NextItem is below ResetTo or reaches zero.
        While m_History.NextItem >= ResetTo And m_History.NextItem > 0
            m_History.RemoveLastItem()
        End While
        Dim Item As clsAddedItem
        ' The kept entries are replayed by setting only Assigned and Num. They do not go through
        ' SetItemFromGenerate, so the history is not appended again and Possibilities stay stale
        ' until the next PerformGridCheck recomputes them.
        For index As Integer = 0 To m_History.NextItem - 1
            Item = m_History.Items(index)
            Items(Item.Row, Item.Col).Assigned = True
            Items(Item.Row, Item.Col).Num = Item.Num
        Next
    End Sub
    '--------------------------------------------------------------------
    ' Subroutine : GetCurrentPossibilities
    '   the grid item passed in will have a current set of possible
    ' numbers calculated on it. this routine will use the other existing
    ' routines to do this
    '--------------------------------------------------------------------
    Public Sub GetCurrentPossibilities(ByVal Row As Integer, ByVal Col As Integer)
        Dim i As Integer
        Dim cnt As Integer
        Dim NumLegals As Integer

        ' An assigned cell gets an empty array rather than Nothing, so Length-based checks
        ' elsewhere still work on it.
        If Items(Row, Col).Assigned Then
            ReDim Items(Row, Col).Possibilities(-1)
            Return
        End If
        NumLegals = GetLegalItems(Row, Col)

        ' right now we have a word array of items that have been
        ' marked as used that should not be in the possible list
        ' so use the m_Legal array to get a listing of all the
        ' possibles that are legal here
        ReDim Items(Row, Col).Possibilities(0 To NumLegals - 1)
        cnt = 0
        For i = 0 To Rows - 1
            If Not m_legal(i).Used Then
                Items(Row, Col).Possibilities(cnt) = m_legal(i).Num
                cnt += 1
            End If
        Next
    End Sub
    '--------------------------------------------------------------------
    ' Function : SetInitialPossibilities
    '   the grid item passed in will have a current set of possible
    ' numbers calculated on it. returns false if the cell is already
    ' assigned
    '--------------------------------------------------------------------
    Private Function SetInitialPossibilities(ByVal Row As Integer, ByVal Col As Integer) As Boolean
        Dim i As Integer
        Dim cnt As Integer
        Dim NumLegals As Integer

        ' This is the per-cell worker for the parameterless overload. The return value only tells
        ' whether the cell was unassigned. Candidates are rebuilt from scratch, discarding any
        ' earlier deductions.
        If Items(Row, Col).Assigned Then
            ReDim Items(Row, Col).Possibilities(-1)
            Return False
        End If

        NumLegals = GetLegalItems(Row, Col)

        ' right now we have a word array of items that have been
        ' marked as used that should not be in the possible list
        ' so use the m_Legal array to get a listing of all the
        ' possibles that are legal here
        ReDim Items(Row, Col).Possibilities(0 To NumLegals - 1)
        cnt = 0
        For i = 0 To Rows - 1
            If Not m_legal(i).Used Then
                Items(Row, Col).Possibilities(cnt) = m_legal(i).Num
                cnt += 1
            End If
        Next
        Return True
    End Function
    '--------------------------------------------------------------------
    ' Function : SetPossibilities
    '   this will set the possibilities for the cell row,col provided
    ' ans also store if the number of posibles for the Cell are currently
    ' only one and if it is then it will assign the number to the cell
    '--------------------------------------------------------------------
    Private Function SetPossibilities(ByVal Row As Integer, ByVal Col As Integer, ByRef bError As Boolean) As Boolean
        ' bError is cleared first, so a caller looping over cells can test it after each call. It
        ' is set only when an unassigned cell has no legal value left.
        Dim i As Integer
        Dim cnt As Integer
        Dim NumLegals As Integer
        bError = False
        If Items(Row, Col).Assigned Then
            Return False
        End If
        ' first get a set count of the possibles, this will set the m_legal array
        NumLegals = GetLegalItems(Row, Col)

        ' right now we have a word array of items that have been
        ' marked as used that should not be in the possible list
        ' so use the m_Legal array to get a listing of all the
        ' possibles that are legal here
        ReDim Items(Row, Col).Possibilities(0 To NumLegals - 1)
        cnt = 0
        For i = 0 To Rows - 1
            If Not m_legal(i).Used Then
                Items(Row, Col).Possibilities(cnt) = m_legal(i).Num
                cnt += 1
            End If
        Next
        ' Zero candidates means some earlier assignment leaves this cell impossible to fill. The
        ' caller stops and treats the grid as unsolvable.
        If NumLegals = 0 Then
            ' whoops error the game Cannot be solved
            bError = True
            Return False
        End If
        ' check if only one number the assign it to the 
        ' grid item
        If NumLegals = 1 Then
            ' then this cell can only have one value in it so
            ' so set it to that value
            SetItemFromGenerate(Row, Col, Items(Row, Col).Possibilities(0))
            If m_ShowMoves Then
                System.Diagnostics.Debug.WriteLine("SetPossibilities - Assigning a " & _
                        Items(Row, Col).Num & " to (" & Row + 1 & "," & Col + 1 & ")")
            End If
            Return True
        End If

        Return False
    End Function
    '---------------------------------------------------------------------
    ' Function : IsNumPossible
    '   this function will return -1 if the num provided is not
    ' a possible in the grid item row,col based on the possibles
    ' array or will return the index of the possible in the possible
    ' array
    '---------------------------------------------------------------------
    Private Function IsNumPossible(ByVal Num As Integer, ByVal Row As Integer, ByVal Col As Integer) As Integer
        Dim index As Integer
        Dim pNum As Integer

        ' Returns the candidate's position so it can be passed straight to RemovePossible.
        ' Assigned cells never count as having candidates. Any exception, such as an out-of-range
        ' cell index, is logged and treated as not possible.
        Try
            ' just check the cell is not assigned
            If Items(Row, Col).Assigned Then
                Return -1
            End If
            If IsNothing(Items(Row, Col).Possibilities) Then
                Return -1
            End If

            index = 0
            For Each pNum In Items(Row, Col).Possibilities
                If pNum = Num Then
                    Return index
                End If
                index += 1
            Next

            ' ok we looked and it is not a possible
            Return -1
        Catch ex As Exception
            System.Diagnostics.Debug.WriteLine("Error in clsGrid.IsNumPossible " & ex.ToString)
            Return -1
        End Try
    End Function
    '--------------------------------------------------------------------
    ' Function : CheckOneArea
    '   this will check the specified areas answers, if a number can
    ' only be placed in one cell of the specified area then that
    ' cell is assigned the number
    '--------------------------------------------------------------------
    Private Function CheckOneArea(ByVal sRow As Integer, ByVal eRow As Integer, _
            ByVal sCol As Integer, ByVal eCol As Integer) As Boolean
        Dim theRowB As Integer
        Dim theColB As Integer
        Dim row As Integer
        Dim col As Integer
        Dim i As Integer

        ' so first setup an array to hold the number of accurancs of
        ' each number whithin the area specified
        Dim Possibles() As clsLegalItem
        ' For each value, the rectangle sRow..eRow by sCol..eCol is scanned. Rows, columns and
        ' boxes are all passed as such rectangles.
        ReDim Possibles(0 To Rows)
        For i = 0 To Rows - 1
            Possibles(i) = New clsLegalItem
            Possibles(i).Num = i + 1
            Possibles(i).Used = False
            Possibles(i).NumPossible = 0

            ' ok got the array item setup so now populate it
            For row = sRow To eRow
                For col = sCol To eCol
                    If IsNumPossible(i + 1, row, col) > -1 Then
                        ' These keep the last candidate cell seen. When the count ends at exactly
                        ' one, that cell is the only place in the area where the value can go (a
                        ' hidden single).
                        theRowB = row
                        theColB = col
                        Possibles(i).NumPossible += 1
                    End If
                Next col
            Next row
            ' so now to check there is only one occurance of the item
            If Possibles(i).NumPossible = 1 Then
                ' then there is only one. so the item at
                ' theRowB,theColB is the only place for it
                ' so assign it
                SetItemFromGenerate(theRowB, theColB, i + 1)
                If m_ShowMoves Then
                    System.Diagnostics.Debug.WriteLine("CheckOneArea - Assigning a " & _
                            Items(theRowB, theColB).Num & " to (" & theRowB + 1 & "," & theColB + 1 & ")")
                End If
                ' Returns after the first assignment. The caller's step ladder then restarts from
                ' the cheapest check because the assignment has changed neighbouring candidates.
                Return True
            End If
        Next i
        Return False
    End Function
    ''' <summary>
    ''' Performs the same hidden-single search as CheckOneArea but changes nothing in the grid. It
    ''' returns a clsHint with the cell and value, or Nothing if no value has exactly one place in
    ''' the area. The caller fills in HintType.
    ''' </summary>
    Public Function CheckOneAreaHint(ByVal sRow As Integer, ByVal eRow As Integer, _
            ByVal sCol As Integer, ByVal eCol As Integer) As clsHint
        Dim theRowB As Integer
        Dim theColB As Integer
        Dim row As Integer
        Dim col As Integer
        Dim i As Integer
        Dim oHint As clsHint

        oHint = Nothing

        ' so first setup an array to hold the number of accurancs of
        ' each number whithin the area specified
        Dim Possibles() As clsLegalItem
        ReDim Possibles(0 To Rows)
        For i = 0 To Rows - 1
            Possibles(i) = New clsLegalItem
            Possibles(i).Num = i + 1
            Possibles(i).Used = False
            Possibles(i).NumPossible = 0

            ' ok got the array item setup so now populate it
            For row = sRow To eRow
                For col = sCol To eCol
                    If IsNumPossible(i + 1, row, col) > -1 Then
                        theRowB = row
                        theColB = col
                        Possibles(i).NumPossible += 1
                    End If
                Next col
            Next row
            ' so now to check there is only one occurance of the item
            If Possibles(i).NumPossible = 1 Then
                ' so initially we just return the hint at this stage
                ' then the calling routine can decide whether it
                ' wants to display the hinmt or wants to go through
                ' and assign the hint
                oHint = New clsHint
                oHint.Row = theRowB
                oHint.Col = theColB
                oHint.Num = i + 1
                Return oHint
            End If
        Next i
        Return oHint
    End Function
    '----------------------------------------------------------------
    ' Function : CheckAllAreasHint
    '
    '   This routine will check each of the local groups to see if
    ' any of them only have one free cell that a certain number
    ' can be placed and if they do then it will return a clsHint
    ' containing the hint
    '----------------------------------------------------------------
    Public Function CheckAllAreasHint() As clsHint
        Dim oHint As clsHint

        oHint = Nothing
        ' Searches rows first, then columns, then boxes, and the first hit wins. A hidden single
        ' that shows up in both a row and a box is therefore reported as AreaRow.
        For g As Integer = 0 To Rows - 1
            oHint = CheckOneAreaHint(g, g, 0, Rows - 1)
            If Not IsNothing(oHint) Then
                oHint.HintType = Enum_HintType.AreaRow
                Return oHint
            End If
        Next

        For j As Integer = 0 To Cols - 1
            oHint = CheckOneAreaHint(0, Cols - 1, j, j)
            If Not IsNothing(oHint) Then
                oHint.HintType = Enum_HintType.AreaCol
                Return oHint
            End If
        Next

        Dim pRow As Rectangle
        ' Walks the box indices and turns each one into a cell rectangle through GetLocalAreaByNum
        ' before the search.
        For row As Integer = 0 To Rows \ RowGroup - 1
            For col As Integer = 0 To Cols \ ColGroup - 1
                pRow = GetLocalAreaByNum(row, col)
                oHint = CheckOneAreaHint(pRow.Y, pRow.Y + pRow.Height - 1, pRow.X, pRow.X + pRow.Width - 1)
                If Not IsNothing(oHint) Then
                    oHint.HintType = Enum_HintType.AreaBox
                    Return oHint
                End If
            Next
        Next
        Return oHint
    End Function
    '----------------------------------------------------------------
    ' Function : CheckForSingles
    '   this routine will scam the grid for cells with only one
    ' number in the possible array and set each of them to that
    ' number. it returns true if any cell was set
    '----------------------------------------------------------------
    Private Function CheckForSingles() As Boolean
        ' Assigns every cell with exactly one candidate (UBound 0) in a single row-major sweep.
        ' Each assignment prunes neighbours, so later cells in the same sweep can become singles
        ' and be assigned as well. Unassigned cells must already have a Possibilities array.
        Dim RetVal As Boolean = False
        Dim row As Integer
        Dim col As Integer

        For row = 0 To Rows - 1
            For col = 0 To Cols - 1
                If Not Items(row, col).Assigned Then
                    If UBound(Items(row, col).Possibilities) = 0 Then
                        SetItemFromGenerate(row, col, Items(row, col).Possibilities(0))
                        If m_ShowMoves Then
                            System.Diagnostics.Debug.WriteLine("CheckForSingles - Assigning a " & _
                                Items(row, col).Num & " to (" & row + 1 & "," & col + 1 & ")")
                        End If
                        RetVal = True
                    End If
                End If
            Next col
        Next row
        Return RetVal
    End Function
    '-------------------------------------------------------------
    ' Function : CheckAllPossibilities
    '   go through each item and get a list of possibles
    '-------------------------------------------------------------
    Private Function CheckAllPossibilities() As Boolean
        Dim made_change As Boolean = True
        Dim bError As Boolean = False
        Dim row As Integer
        Dim col As Integer

        ' Repeats whole-grid passes until a pass assigns nothing, because each assignment can
        ' reduce other cells to a single value. Any cell left with no candidates stops the loop
        ' and returns False.
        While made_change
            m_IterationCount += 1
            made_change = False
            For row = 0 To Rows - 1
                For col = 0 To Cols - 1
                    made_change = made_change Or SetPossibilities(row, col, bError)
                    If bError Then Return False
                Next col
            Next row
        End While
        Return True
    End Function

    ''' <summary>
    ''' Rebuilds candidates for every cell from the assigned values alone. All earlier eliminations
    ''' by musts, doubles, box numbers or chains are discarded, so this runs once before a deduction
    ''' sequence starts.
    ''' </summary>
    Private Function SetInitialPossibilities() As Boolean
        Dim made_change As Boolean = True
        Dim row As Integer
        Dim col As Integer

        ' set the possibles of every cell
        For row = 0 To Rows - 1
            For col = 0 To Cols - 1
                SetInitialPossibilities(row, col)
            Next col
        Next row
        Return True
    End Function
    '---------------------------------------------------------------
    ' Function : RemovePossibles
    '  remove the value from the possibles of the cell row,col
    '---------------------------------------------------------------
    Private Function RemovePossibles(ByVal row As Integer, ByVal Col As Integer, ByVal Value As Integer) As Boolean
        ' Locates the value in the candidate list and removes it. Unlike RemoveThePossible, it
        ' never assigns a cell left with one candidate, and it returns True only when something
        ' was removed.
        Dim valPos As Integer = -1
        Dim Index As Integer = 0

        If IsNothing(Items(row, Col).Possibilities) Then
            Return False
        End If
        For Index = 0 To Items(row, Col).Possibilities.Length - 1
            If Items(row, Col).Possibilities(Index) = Value Then
                valPos = Index
            End If
        Next
        If valPos > -1 Then
            If m_ShowRemoves Then
                System.Diagnostics.Debug.WriteLine("RemovePossibles " & Value & " from " & _
                    row + 1 & "," & Col + 1)
            End If
            RemovePossible(Items(row, Col).Possibilities, valPos)
            Return True
        Else
            Return False
        End If
    End Function
    '---------------------------------------------------------------
    ' Subroutine : UpdatePossibles
    '  remove the newly assigned value from the possibles of this
    ' cell from the row, col and group it is in.
    '---------------------------------------------------------------
    Private Function UpdatePossibles(ByVal row As Integer, ByVal col As Integer, ByVal Value As Integer) As Boolean
        ' Sweeps the assigned cell's column and row with one index, relying on the grid being
        ' square, and then its box. Assigned cells are skipped because their candidate lists are
        ' already empty.
        Dim RetVal As Boolean = False
        Dim r As Integer
        Dim c As Integer
        ' so loop throu the column removing Possible
        For r = 0 To Rows - 1
            ' not the row we are currently on but only if not assigned
            If Not r = row And Not Items(r, col).Assigned Then
                RetVal = RetVal Or RemovePossibles(r, col, Value)
            End If
            ' not the col we are currently on but only if not assigned
            If Not r = col And Not Items(row, r).Assigned Then
                RetVal = RetVal Or RemovePossibles(row, r, Value)
            End If
        Next
        ' now we have modified the two outsiders of the
        ' box (one row and one col) so modify the values
        ' in the box.
        Dim rLocal As Rectangle
        rLocal = GetLocalAreaByCell(row, col)
        For r = rLocal.Y To rLocal.Y + rLocal.Height - 1
            For c = rLocal.X To rLocal.X + rLocal.Width - 1
                ' Cells in the box that share the row or column were handled by the first loop, so
                ' they are skipped here.
                If Not r = row And Not c = col And Not Items(r, c).Assigned Then
                    RetVal = RetVal Or RemovePossibles(r, c, Value)
                End If

            Next c ' next column cell to search
        Next r ' next row
        Return RetVal
    End Function
    '--------------------------------------------------------------------
    ' Subroutine : SetItemFromGenerate
    '   this routine assigns the number to the cell, removes the number
    ' from the possibles of the cells in the same row, col and group and
    ' records the move in the history if it has been inited
    '--------------------------------------------------------------------
    Private Sub SetItemFromGenerate(ByVal Row As Integer, _
        ByVal Col As Integer, ByVal Num As Integer)
        ' set the cell to the number passed in
        Items(Row, Col).Assigned = True
        Items(Row, Col).Num = Num
        ReDim Items(Row, Col).Possibilities(0 To -1)
        ' whilst we are in here we can now remove this
        ' possible from the possible array list for all the
        ' cells in this possibles group, row, and col..
        UpdatePossibles(Row, Col, Num)

        ' whilst in here add this to the history data if it
        ' has been inited
        If Not IsNothing(m_History) Then
            m_History.AddItem(Row, Col, Num)
        End If
    End Sub
    '--------------------------------------------------------------------
    ' Function : CheckForSinglePossibles
    '   it is possible that after the initial reduction of the grid has
    ' gone to its maximum extend then a square could be left with only
    ' one possible, this procedure will search the grid for these singles
    ' and if it find them then it will assign them
    '--------------------------------------------------------------------
    Private Function CheckForSinglePossibles() As Boolean
        ' search the entire grid
        For i As Integer = 0 To Rows - 1
            For c As Integer = 0 To Cols - 1
                If Not Items(i, c).Assigned AndAlso _
                        Items(i, c).Possibilities.Length = 1 Then
                    ' found one
                    SetItemFromGenerate(i, c, Items(i, c).Possibilities(0))
                    If m_ShowMoves Then
                        System.Diagnostics.Debug.WriteLine("CheckForSinglePossibles- Assigning a " & _
                                Items(i, c).Num & " to (" & i + 1 & "," & c + 1 & ")")

                    End If
                    Return True
                End If
            Next
        Next
        If False Then
            System.Diagnostics.Debug.WriteLine("No Single Possibles")
        End If
        Return False
    End Function
    ''' <summary>
    ''' Looks for hidden singles in every row, then every column, then every box. It stops after the
    ''' first assignment, and CheckOneArea makes that assignment.
    ''' </summary>
    Private Function CheckForSingleNumbers() As Boolean
        Dim row As Integer = 0
        Dim col As Integer = 0
        For row = 0 To Rows - 1
            If CheckOneArea(row, row, 0, Rows - 1) Then
                Return True
            End If
        Next
        ' so now loop through the columns
        For col = 0 To Cols - 1
            If CheckOneArea(0, Cols - 1, col, col) Then
                Return True
            End If
        Next
        ' was blank nothing found on the rows on coulmn
        ' sweep now search a box
        For row = 0 To Rows \ RowGroup - 1
            For col = 0 To Cols \ ColGroup - 1
                Dim pRow As Rectangle
                pRow = GetLocalAreaByNum(row, col)
                If CheckOneArea(pRow.Y, pRow.Y + pRow.Height - 1, pRow.X, pRow.X + pRow.Width - 1) Then
                    Return True

                End If
            Next
        Next
        If False Then
            System.Diagnostics.Debug.WriteLine("No Single Numbers")
        End If
        Return False
    End Function
    '----------------------------------------------------------------
    ' Function : HasPossible
    '   return true is the cell row,col has a possible of Num
    '----------------------------------------------------------------
    Private Function HasPossible(ByVal row As Integer, ByVal col As Integer, ByVal num As Integer) As Boolean
        Dim CheckNum As Integer

        ' Same test as IsNumPossible, but it returns a Boolean and does not catch errors.
        If Items(row, col).Assigned Then Return False
        If IsNothing(Items(row, col).Possibilities) Then Return False

        For Each CheckNum In Items(row, col).Possibilities
            If CheckNum = num Then
                Return True
            End If
        Next
        Return False
    End Function
    '----------------------------------------------------------------
    ' Function : GetNumForRow
    '   search the specified row to find cells that contain
    ' the possibility num , and return the collumn number of the 
    ' cells as an array
    '----------------------------------------------------------------
    Private Function GetNumForRow(ByVal Row As Integer, ByVal Num As Integer) As Integer()
        ' Returns the columns in ascending order where Num is still a candidate in the row. If
        ' there are none, it returns an empty array rather than Nothing. For example, if 6 can go
        ' only in columns 1 and 4, the result is {1,4}.
        Dim RetVal() As Integer = {}
        Dim count As Integer

        count = 0

        For col As Integer = 0 To Cols - 1
            If HasPossible(Row, col, Num) Then
                If count = 0 Then
                    ReDim RetVal(0 To count)
                Else
                    ReDim Preserve RetVal(0 To count)
                End If
                RetVal(count) = col
                count += 1
            End If
        Next col
        Return RetVal
    End Function
    '----------------------------------------------------------------
    ' Function : GetNumForCol
    '   search the specified col to find cells that contain
    ' the possibility num , and return the row number of the 
    ' cells as an array
    '----------------------------------------------------------------
    Private Function GetNumForCol(ByVal Col As Integer, ByVal Num As Integer) As Integer()
        Dim RetVal() As Integer = {}
        Dim count As Integer

        count = 0

        For row As Integer = 0 To Rows - 1
            If HasPossible(row, Col, Num) Then
                If count = 0 Then
                    ReDim RetVal(0 To count)
                Else
                    ReDim Preserve RetVal(0 To count)
                End If
                RetVal(count) = row
                count += 1
            End If
        Next row
        Return RetVal
    End Function
    '----------------------------------------------------------------
    ' Function : CheckForBoxNumbers
    '
    '   this routine is more complicated to use , it looks to see
    ' 1) if a number can only appear in two cells of a specifie row
    ' /col and 
    ' 2) if another row/col has the number in only the same two
    ' positions, if so then it removes the number from the possibles
    ' of the other cells in those two cols/rows
    '----------------------------------------------------------------
    Private Function CheckForBoxNumbers() As Boolean
        ' This is the two-line box (X-Wing) pattern. If a value fits in exactly two columns of one
        ' row, and in exactly the same two columns of a later row, it must occupy one corner on
        ' each row. It can therefore be removed from those two columns in every other row.
        Dim NumRows() As Integer
        Dim NumCols() As Integer

        ' scam rows
        For RowNum As Integer = 0 To Rows - 1
            For ValNum As Integer = 1 To Rows
                NumRows = GetNumForRow(RowNum, ValNum)
                If Not IsNothing(NumRows) AndAlso NumRows.Length = 2 Then
                    ' then check if there is another row with the same
                    For RowNum2 As Integer = RowNum + 1 To Rows - 1
                        NumCols = GetNumForRow(RowNum2, ValNum)
                        If Not IsNothing(NumCols) AndAlso NumCols.Length = 2 Then
                            ' so both are the same
                            Dim seqEqual As Boolean = True
                            Dim MadeChange As Boolean = False
                            ' Both arrays come back in ascending order from GetNumForRow, so
                            ' comparing element 0 with 0 and 1 with 1 is enough to match the
                            ' column pair.
                            For Element As Integer = 0 To 1
                                If NumRows(Element) <> NumCols(Element) Then
                                    seqEqual = False
                                End If
                            Next
                            If seqEqual Then
                                ' we have a match
                                For cn As Integer = 0 To Rows - 1
                                    If cn <> RowNum And cn <> RowNum2 Then
                                        If HasPossible(cn, NumRows(0), ValNum) Then
                                            MadeChange = MadeChange Or RemovePossibles(cn, NumRows(0), ValNum)
                                        End If
                                        If HasPossible(cn, NumRows(1), ValNum) Then
                                            MadeChange = MadeChange Or RemovePossibles(cn, NumRows(1), ValNum)
                                        End If
                                    End If
                                Next
                            End If
                            ' Returns only when a matching pair actually removed something. A
                            ' pattern that changes nothing lets the search continue.
                            If seqEqual And MadeChange Then
                                ' only flags true if a unique and a box is on the rows
                                If False Then
                                    System.Diagnostics.Debug.WriteLine("Check for Box (Rows) returned True : " & _
                                            RowNum & "," & RowNum2)
                                    System.Diagnostics.Debug.WriteLine("Cols : " & _
                                            NumRows(0) & "," & NumRows(1))
                                End If
                                Return True
                            End If
                        End If
                    Next
                End If
            Next
        Next
        ' now scam cols
        For ColNum As Integer = 0 To Cols - 1
            For ValNum As Integer = 1 To Rows
                ' In the column pass the roles swap. NumCols holds the rows where the value fits
                ' in column ColNum, and the value is removed from those two rows in other columns.
                NumCols = GetNumForCol(ColNum, ValNum)
                If Not IsNothing(NumCols) AndAlso NumCols.Length = 2 Then
                    ' then check if there is another col with the same
                    For ColNum2 As Integer = ColNum + 1 To Rows - 1
                        NumRows = GetNumForCol(ColNum2, ValNum)
                        If Not IsNothing(NumRows) AndAlso NumRows.Length = 2 Then
                            ' so both are the same
                            Dim seqEqual As Boolean = True
                            Dim MadeChange As Boolean = False
                            For Element As Integer = 0 To 1
                                If NumCols(Element) <> NumRows(Element) Then
                                    seqEqual = False
                                End If
                            Next
                            If seqEqual Then
                                ' we have a match
                                For cn As Integer = 0 To Cols - 1
                                    If cn <> ColNum And cn <> ColNum2 Then
                                        If HasPossible(NumCols(0), cn, ValNum) Then
                                            MadeChange = MadeChange Or RemovePossibles(NumCols(0), cn, ValNum)
                                        End If
                                        If HasPossible(NumCols(1), cn, ValNum) Then
                                            MadeChange = MadeChange Or RemovePossibles(NumCols(1), cn, ValNum)
                                        End If
                                    End If
                                Next
                            End If
                            If seqEqual And MadeChange Then
                                ' only flags true if a unique and a box is on the cols
                                If False Then
                                    System.Diagnostics.Debug.WriteLine("Check for Box (Cols) returned True : " & _
                                            ColNum & "," & ColNum2)
                                    System.Diagnostics.Debug.WriteLine("Rows : " & _
                                            NumCols(0) & "," & NumCols(1))
                                End If
                                Return True
                            End If
                        End If
                    Next
                End If
            Next
        Next
        If False Then
            System.Diagnostics.Debug.WriteLine("Check for Box returned False")
        End If
        Return False
    End Function
    ''' <summary>
    ''' Grows the array by one, creating it when it is Nothing. Throughout the chain code, Point.X
    ''' is a column and Point.Y is a row.
    ''' </summary>
    Private Sub AddPoint(ByRef PointArr() As Point, ByVal NewPoint As Point)
        Dim uBnd As Integer

        If IsNothing(PointArr) Then
            ReDim PointArr(0)
            PointArr(0) = NewPoint
        Else
            uBnd = UBound(PointArr) + 1
            ReDim Preserve PointArr(0 To uBnd)
            PointArr(uBnd) = NewPoint
        End If
    End Sub
    ''' <summary>
    ''' Drops the last point. When only one point is left, the array becomes empty (0 To -1) rather
    ''' than Nothing.
    ''' </summary>
    Private Sub RemovePoint(ByRef PointArr() As Point)
        Dim uBnd As Integer

        If IsNothing(PointArr) Then Return

        uBnd = UBound(PointArr) - 1
        ReDim Preserve PointArr(0 To uBnd)
    End Sub
    ''' <summary>
    ''' Collects the cells that share a row, column or box with (Row, Col), as Points in (column,
    ''' row) order. The box loop leaves out the cell's own row and column because the row and column
    ''' loops already added them.
    ''' </summary>
    Private Function GetSiteCells(ByVal Row As Integer, ByVal Col As Integer) As Point()
        Dim RetVal() As Point = Nothing
        Dim i As Integer = 0
        Dim c As Integer = 0

        For i = 0 To Rows - 1
            If Not (i = Row) Then
                AddPoint(RetVal, New Point(Col, i))
            End If
        Next i
        For c = 0 To Cols - 1
            If Not (c = Col) Then
                AddPoint(RetVal, New Point(c, Row))
            End If
        Next c
        ' now add all the other cells in the area or
        ' block 

        Dim rLocal As Rectangle
        rLocal = GetLocalAreaByCell(Row, Col)
        For i = rLocal.Y To rLocal.Y + rLocal.Height - 1
            For c = rLocal.X To rLocal.X + rLocal.Width - 1
                If Not (i = Row) And Not (c = Col) Then
                    AddPoint(RetVal, New Point(c, i))
                End If
            Next c ' next column cell to search
        Next i ' next row
        Return RetVal
    End Function
    Private Function ArrHasPoint(ByVal Cells() As Point, ByVal Target As Point) As Boolean
        If IsNothing(Cells) Then Return False

        For Each Cell As Point In Cells
            If Cell.X = Target.X And Cell.Y = Target.Y Then
                Return True
            End If
        Next
        Return False
    End Function
    Private Function GetCommonSiteCells(ByVal Row1 As Integer, ByVal Col1 As Integer, _
            ByVal Row2 As Integer, ByVal Col2 As Integer) As Point()
        Dim RetVal() As Point = Nothing
        Dim s1() As Point
        Dim s2() As Point

        ' A cell in both peer lists sees both end cells of a chain. Those shared cells are the
        ' only ones a chain deduction may prune. The result is Nothing when there is no common
        ' peer.
        s1 = GetSiteCells(Row1, Col1)
        s2 = GetSiteCells(Row2, Col2)
        ' now loop through S1 and look for any items in it
        ' that are in S2 and store them
        For Each Item As Point In s1
            If ArrHasPoint(s2, Item) Then
                AddPoint(RetVal, Item)
            End If
        Next Item
        Return RetVal
    End Function
    Private Function GetOtherPossible(ByVal Row As Integer, ByVal Col As Integer, _
            ByVal Num As Integer) As Integer
        Dim value As Integer

        ' For a two-candidate cell, this gives the candidate that is not Num. It returns 0 when
        ' the cell is assigned or has no other value.
        If Items(Row, Col).Assigned Or IsNothing(Items(Row, Col)) Then
            Return 0
        End If

        For Each Possible As Integer In Items(Row, Col).Possibilities
            value = Possible
            If value <> Num Then
                Return value
            End If
        Next
        Return 0
    End Function
    ''' <summary>
    ''' Follows a chain of two-candidate peer cells. Each step enters a cell holding Num and moves
    ''' on with that cell's other value. The chain is complete when a linked cell's other value
    ''' equals NotNum. If the start cell is not NotNum, each link is forced in turn until the end
    ''' cell must be NotNum, so any cell seeing both ends cannot be NotNum.
    ''' </summary>
    Private Function PerformChainCheck(ByVal Row As Integer, ByVal Col As Integer, _
        ByVal Num As Integer, ByVal NotNum As Integer, _
        ByVal Checked() As Point, _
        ByRef FoundRow As Integer, ByRef FoundCol As Integer, _
        ByRef FoundNum As Integer) As Boolean
        Dim Cells() As Point
        Dim NextNotNum As Integer = 0
        Dim FoundCell As Boolean
        Dim i As Integer


        Cells = GetSiteCells(Row, Col)
        i = 0
        If Not IsNothing(Checked) Then
            ' i is the chain depth at entry. At the top call Checked is Nothing, so i is 0. This
            ' stops a direct peer of the start cell, which would only restate the start cell, from
            ' closing a chain.
            i = UBound(Checked) + 1
        End If
        For Each Item As Point In Cells
            If Not ArrHasPoint(Checked, Item) And Not _
                    Items(Item.Y, Item.X).Assigned And _
                    Items(Item.Y, Item.X).Possibilities.Length = 2 Then
                ' phase 1 - Find a cell that has the num as
                ' as a possible
                If HasPossible(Item.Y, Item.X, Num) Then
                    NextNotNum = GetOtherPossible(Item.Y, Item.X, Num)
                    ' For example, start cell {1,2} with Num 1 and NotNum 2: a peer {1,3}
                    ' continues with Num 3, and a following peer {3,2} closes the chain. FoundNum
                    ' is then 2.
                    If NextNotNum = NotNum Then
                        ' then this is a chain link
                        If i > 0 Then
                            FoundRow = Item.Y
                            FoundCol = Item.X
                            FoundNum = NotNum
                            Return True
                        End If
                    Else
                        ' so we have found a cell that could have the Num
                        ' but is linked with a different number to the other
                        ' possible. So in theory it could be a part of the
                        ' sequence that we are looking for.
                        AddPoint(Checked, New Point(Col, Row))
                        ' so now this cell can link with another cell that
                        ' have the other possible so lets look at the other
                        FoundCell = PerformChainCheck(Item.Y, Item.X, _
                            NextNotNum, NotNum, Checked, _
                            FoundRow, FoundCol, FoundNum)
                        If FoundCell Then
                            Return True
                        End If
                        ' if it failed then remove current point
                        ' from checked
                        RemovePoint(Checked)
                    End If
                End If
            End If
        Next
        Return False
    End Function
    Private Function CheckSingleChain(ByVal Row As Integer, ByVal Col As Integer, _
        ByRef FoundRow As Integer, ByRef FoundCol As Integer, _
        ByRef FoundNum As Integer) As Boolean
        Dim Num As Integer
        Dim NotNum As Integer
        Dim Checked() As Point = Nothing

        If Row = 3 And Col = 5 Then
            System.Diagnostics.Debug.WriteLine("Stop here")
        End If
        ' Each of the start cell's two candidates is tried as the first link, so chains running in
        ' either direction are found. Checked starts as Nothing for each attempt.
        For Each Num In Items(Row, Col).Possibilities
            ' so use the num as the num you want to find
            ' thw notnum is the other possible value of the one
            ' you are searching for.
            NotNum = GetOtherPossible(Row, Col, Num)
            If PerformChainCheck(Row, Col, Num, NotNum, Checked, _
                FoundRow, FoundCol, FoundNum) Then
                If False Then
                    ' we have a chain 
                    System.Diagnostics.Debug.WriteLine("Check Single Chain returned true " & _
                        FoundRow + 1 & "," & FoundCol + 1)
                End If
                Return True
            End If
        Next
        Return False
    End Function
    Private Function CheckForChains() As Boolean
        Dim Row As Integer = 0
        Dim Col As Integer = 0
        Dim FoundRow As Integer = 0
        Dim FoundCol As Integer = 0
        Dim FoundNum As Integer = 0
        Dim Cells() As Point
        Dim Changed As Boolean
        ' Only unassigned cells with exactly two candidates can start a chain. Unassigned cells
        ' must have a Possibilities array here, because Length is read directly.
        For Row = 0 To Rows - 1
            For Col = 0 To Cols - 1
                ' so we have a square
                If Not Items(Row, Col).Assigned And _
                    Items(Row, Col).Possibilities.Length = 2 Then
                    ' so look at this square
                    If CheckSingleChain(Row, Col, FoundRow, FoundCol, FoundNum) Then
                        ' so we have a chain now check to see if
                        ' any of the remaining cells can have the
                        ' found value removed from them
                        Cells = GetCommonSiteCells(Row, Col, FoundRow, FoundCol)
                        If Not IsNothing(Cells) Then
                            Changed = False
                            For Each Cell As Point In Cells
                                If HasPossible(Cell.Y, Cell.X, FoundNum) Then
                                    Changed = Changed Or _
                                        RemovePossibles(Cell.Y, Cell.X, FoundNum)
                                End If
                            Next
                            ' Returns True only when a removal happened. A chain that prunes
                            ' nothing lets the scan move on to later cells.
                            If Changed Then
                                If False Then
                                    System.Diagnostics.Debug.WriteLine("Check for Chains returned True")
                                End If
                                Return True
                            End If
                        End If
                    End If


                End If
            Next Col
        Next Row
        If False Then
            System.Diagnostics.Debug.WriteLine("Check for Chains returned False")
        End If
        Return False
    End Function
    ''' <summary>
    ''' Step mode must be set up with this call before PerformGridCheck is called repeatedly. It
    ''' fixes the start at technique 1 and builds fresh candidates once, so later calls do not
    ''' rebuild them and lose earlier eliminations.
    ''' </summary>
    Public Sub StartStepProcess()
        InStep = True
        StepNum = 1
        SetInitialPossibilities()
    End Sub
    ''' <summary>
    ''' Runs techniques from cheapest to most complex: single candidates, hidden singles, pointing
    ''' musts, naked pairs, box numbers, then chains. Any change sends control back to step 1, and
    ''' the loop ends only when all six make no change or the grid is complete. In step mode one
    ''' technique runs per call.
    ''' </summary>
    Public Function PerformGridCheck(Optional ByVal ShowSteps As Boolean = False) As Boolean
        Dim numSteps As Integer = 6
        Dim StepCount As Integer = 1
        Dim MaxStep As Integer = 6

        ' this procedure allows us to do an step by step way
        ' using the new step variables
        ' this is primarily used to solve the board

        If InStep Then
            ' so indicates we want to use the step process
            ' so for the current step then
            StepCount = StepNum
        Else
            ' setting up the grid for the first time.
            SetInitialPossibilities()
        End If

        ' need to loop through the steps and perform the step.
        While StepCount <= MaxStep
            Select Case StepCount
                Case 0
                    If ShowSteps Then

                    End If
                    StepCount += 1
                Case 1
                    ' check for single posible 
                    If CheckForSinglePossibles() Then
                        ' Has made a change so
                        If VerifyGrid(True, False) Then
                            StepCount = numSteps + 1
                            ' from here on there is a change
                        Else
                            ' start again at the first step
                            StepCount = 1
                        End If
                    Else
                        ' can increment the step count
                        StepCount += 1
                    End If
                Case 2
                    ' check for single Number
                    If CheckForSingleNumbers() Then
                        ' made a change
                        If VerifyGrid(True, False) Then
                            StepCount = numSteps + 1
                        Else
                            StepCount = 1
                        End If
                    Else
                        ' can increment the step count
                        StepCount += 1
                    End If
                Case 3
                    ' check for must ( NO CHECK FOR SINGLE)
                    If CheckForMusts(False) Then
                        ' Has made a change and singles now exist
                        StepCount = 1
                    Else
                        ' can increment the step count
                        StepCount += 1
                    End If
                Case 4
                    ' check for doubles (no check for single)
                    If CheckForDoubles(False) Then
                        ' Has made a change and singles now exist
                        StepCount = 1
                    Else
                        ' can increment the step count
                        StepCount += 1
                    End If
                Case 5
                    ' check for boxnumbers
                    If CheckForBoxNumbers() Then
                        ' Has made a change and singles now exist
                        StepCount = 1
                    Else
                        ' can increment the step count
                        StepCount += 1
                    End If
                Case 6
                    ' check for single chains in the grid.
                    If CheckForChains() Then
                        ' has made a change so singles could now exists
                        StepCount = 1
                    Else
                        ' can increment the step count
                        StepCount += 1
                    End If

            End Select

            ' if were processing a step then remember which step we are on
            ' used for solving the grid
            If InStep Then
                ' The next step is saved for the following call. The return value is True only
                ' when the grid is now fully and validly filled.
                StepNum = StepCount
                Return VerifyGrid(True, False)
            End If
        End While

        ' ok so we have done all we can for now with this board so ..
        Return VerifyGrid(False, False)
    End Function
    ''' <summary>
    ''' Converts Test cells back to User cells and clears every error flag. Cell values are left in
    ''' place.
    ''' </summary>
    Public Sub ClearTests()
        Dim row As Integer
        Dim col As Integer
        ' iterate through all cells
        For row = 0 To Rows - 1
            For col = 0 To Cols - 1
                If Items(row, col).NumType = ctlCell.Enum_NumType.Test Then
                    Items(row, col).NumType = ctlCell.Enum_NumType.User
                End If
                Items(row, col).bError = False
            Next col
        Next row
    End Sub

    ''' <summary>
    ''' Counts the cells in the row where Num is still a candidate. Assigned cells never count.
    ''' </summary>
    Private Function NumPossiblesInRow(ByVal Num As Integer, _
            ByVal Row As Integer) As Integer
        Dim iNum As Integer = 0
        ' iterate through the row for the number provided
        ' and count the number of times it appears
        For col As Integer = 0 To Cols - 1
            If IsNumPossible(Num, Row, col) > -1 Then
                iNum += 1
            End If
        Next col
        Return iNum
    End Function
    Private Function NumPossiblesInCol(ByVal Num As Integer, _
            ByVal Col As Integer) As Integer
        Dim iNum As Integer = 0
        ' iterate through the col for the number provided
        ' and count the number of times it appears
        For row As Integer = 0 To Rows - 1
            If IsNumPossible(Num, row, Col) > -1 Then
                iNum += 1
            End If
        Next row
        Return iNum
    End Function
    ''' <summary>
    ''' Returns the value with the fewest candidate cells in the row, ignoring values with none. The
    ''' strict less-than keeps the smallest value on ties, and 0 means no value has any candidate
    ''' cell.
    ''' </summary>
    Private Function GetNextNumToDo(ByVal Row As Integer) As Integer
        Dim iMin As Integer = Cols + 1
        Dim iMinNum As Integer = 0
        Dim iCount As Integer

        ' iterate through the numbers
        For num As Integer = 1 To Cols
            ' count the number of times it appears in the grid row
            iCount = NumPossiblesInRow(num, Row)
            If iCount > 0 And iCount < iMin Then
                iMin = iCount
                iMinNum = num
            End If
        Next num
        Return iMinNum
    End Function
    ''' <summary>
    ''' Searches every row, then every column, for the value with the fewest candidate cells. Row
    ''' and Col report where it was found, and whichever was not used is set to -1. A column wins
    ''' only if it is strictly better than the best row. If nothing is found, Row and Col are left
    ''' unchanged and 0 is returned.
    ''' </summary>
    Private Function GetNextMinNum(ByRef Row As Integer, ByRef Col As Integer) As Integer
        ' this code will look into the entire grid horizontally and vertically
        ' but will try and pick the grid row and column that has the least 
        ' possibles in it 
        Dim iMin As Integer = Cols + 1
        Dim iMinNum As Integer = 0
        Dim iCount As Integer

        ' iterate through each row
        For r As Integer = 0 To Rows - 1
            ' iterate through the numbers
            For num As Integer = 1 To Cols
                ' count the number of times it appears in the grid row
                iCount = NumPossiblesInRow(num, r)
                If iCount > 0 And iCount < iMin Then
                    iMin = iCount
                    iMinNum = num
                    Col = -1 ' Not set 
                    Row = r
                End If
            Next num
        Next r

        For c As Integer = 0 To Cols - 1
            For num As Integer = 1 To Cols
                iCount = NumPossiblesInCol(num, c)
                If iCount > 0 And iCount < iMin Then
                    iMin = iCount
                    iMinNum = num
                    Col = c
                    Row = -1 ' Not set 
                End If
            Next num
        Next c

        Return iMinNum
    End Function
    ''' <summary>
    ''' When Row is 0 or more, the row is scanned and Col is ignored. Otherwise the column is
    ''' scanned. The scratch array is sized for a full line, then trimmed to the hits. For example,
    ''' 5 fitting at columns 0 and 8 of the row gives {0,8}, and no hits gives Nothing.
    ''' </summary>
    Private Function PossibleSquares(ByVal Row As Integer, _
            ByVal Col As Integer, ByVal Num As Integer) As Integer()
        ' should return an array of all squares that this number
        ' can be assined to in the specific row or col specified

        Dim retVal(0 To Rows - 1) As Integer
        Dim index As Integer
        index = 0

        If Row >= 0 Then
            ' then loop through the Cols to check if this is the sqaure
            For c As Integer = 0 To Cols - 1
                If IsNumPossible(Num, Row, c) > -1 Then
                    retVal(index) = c
                    index += 1
                End If
            Next c
        ElseIf Col >= 0 Then
            ' loop through the rows
            For r As Integer = 0 To Rows - 1
                If IsNumPossible(Num, r, Col) > -1 Then
                    retVal(index) = r
                    index += 1
                End If
            Next r
        End If

        If index = 0 Then Return Nothing ' assume that nothing was possible

        ReDim Preserve retVal(0 To index - 1)
        Return retVal
    End Function
    ''' <summary>
    ''' Chooses the unassigned cell with the fewest candidates, at least two (UBound &gt; 0). Cells
    ''' with one candidate are assigned by PerformGridCheck instead. Row 0 is skipped because
    ''' GenerateGrid fills it first, ties go to the first cell in row-major order, and a cell needs
    ''' fewer than Rows candidates to be picked.
    ''' </summary>
    Private Function GetNextCell(ByRef Row As Integer, ByRef Col As Integer) As Boolean
        Dim RetVal As Boolean = False
        Dim maxPoss As Integer = Rows
        For r As Integer = 1 To Rows - 1
            For c As Integer = 0 To Cols - 1
                If Not Items(r, c).Assigned And UBound(Items(r, c).Possibilities) > 0 Then
                    ' rescuce the lowest possible then
                    If UBound(Items(r, c).Possibilities) + 1 < maxPoss Then
                        maxPoss = UBound(Items(r, c).Possibilities) + 1
                        Row = r
                        Col = c
                        RetVal = True
                    End If
                End If
            Next
        Next
        Return RetVal
    End Function
    ''' <summary>
    ''' Starts an empty history so every later SetItemFromGenerate is recorded. GenerateGrid calls
    ''' this before placing any value.
    ''' </summary>
    Public Sub ResetHistory()
        m_History = New clsGenerateHistory
        m_History.InitHistory(Cols)
    End Sub
    Public Function GenerateGrid(ByVal gSize As Integer, _
            ByVal Diff As Integer, ByVal InitOnly As Boolean) As Boolean
        Dim nextcell As clsGridItem
        Dim col As Integer
        Dim row As Integer
        Dim Num As Integer
        Dim NumRetries As Integer = 0
        Dim MultipleTimes As Integer = 0
        Dim currResetPoint As Integer
        Dim hc As Integer
        Dim hr As Integer

        Try
            Difficultity = Diff
            ' this routine will generate a random valid
            ' game. 
            ' this will save the current difficulty level
            ' even though not used yet . but in the future at least
            ' will not need to

            ' setup the variables
            NumRetries = 0
            ' set up the required variables for this grid
            Cols = gSize
            Rows = gSize

            ' Box shapes: square sizes use square boxes (for example, 16 gives 4x4 boxes), 6 uses
            ' 2 rows by 3 columns, and 8 uses 2 by 4. Any other size is refused with a message
            ' box.
            Select Case gSize
                Case 4, 9, 16, 25, 36
                    RowGroup = CInt(Math.Sqrt(gSize))
                    ColGroup = CInt(Math.Sqrt(gSize))
                Case 6
                    RowGroup = 2
                    ColGroup = 3
                Case 8
                    RowGroup = 2
                    ColGroup = 4
                Case Else
                    MsgBox("Size must be 4,6,8,9,16,25,or 36")
                    Return False


            End Select

            ' this inits the history class that allow us to
            ' do a quasi dfs search from the bad value back
            ' to the good value
            ' if a value at x,y is added again then its presumed
            ' that the value at that point is not correct and we want
            ' to turn back to that point.
            ' Therefore we store the values less all those after
            ' that point to rebuild the grid to that point
            ' making sure we do not use the value at that point
            ResetHistory()

            ' dynamically set up the items array for larger sizes
            ReDim Items(0 To gSize - 1, 0 To gSize - 1)
            ' inner most array has to exist up front
            ReDim m_legal(0 To gSize - 1)

            ' iterate around each row
            For row = 0 To gSize - 1
                m_legal(row) = New clsLegalItem
                For col = 0 To gSize - 1
                    nextcell = New clsGridItem
                    nextcell.Assigned = False
                    nextcell.bError = False
                    nextcell.Num = 0
                    nextcell.NumType = ctlCell.Enum_NumType.User
                    Items(row, col) = nextcell
                Next col
            Next row ' so now we sort of have all the cells allocated

            ' if requested simple clear the grid of the values
            ' this is really all that is to be done
            If InitOnly Then
                Return True
            End If

            ' On the empty grid, this first check gives every cell all values as candidates. It
            ' makes no deductions and leaves the grid free of duplicates.
            If Not PerformGridCheck() Then
                Return False
            End If
            ' ok we now have scammed through everything so the
            ' possible values on the first row are not going to be 
            ' needed . Do a random check on the first row
            For col = 0 To Cols - 1
                If Not Items(0, col).Assigned Then
                    Num = GetNextAvailNum(0, col)
                    If Num > 0 Then
                        SetItemFromGenerate(0, col, Num)
                    Else
                        Return False
                    End If
                    ' do the check so possibles get reset
                    If Not PerformGridCheck() Then Return False
                End If
            Next

            ' start adding cells after the first row
            ' always picking the cell with the fewest
            ' possibles left
            currResetPoint = 1000
            hc = 0
            hr = 1
            ' Each pass places a random legal value in the most constrained cell and lets
            ' PerformGridCheck spread the consequences. The loop ends when no unassigned cell with
            ' two or more candidates is left.
            While GetNextCell(hr, hc)
                Num = GetNextAvailNum(hr, hc)
                If Num > 0 Then
                    SetItemFromGenerate(hr, hc, Num)
                Else
                    Return False
                End If

                ' add a counter during testing to see how many times each number
                ' gets added
                MultipleTimes += 1
                ' On each failure, the reset point steps one entry further back, undoing more
                ' placements. It jumps back to the history end when the history has already shrunk
                ' below it, or when more than m_MaxRetryDiff placements happened since the last
                ' failure. NumRetries counts failures for the whole generation, not per cell, and
                ' stops after m_MaxRetry.
                While Not PerformGridCheck() And NumRetries < m_MaxRetry
                    If currResetPoint > m_History.NextItem Or _
                            MultipleTimes > m_MaxRetryDiff Then
                        currResetPoint = m_History.NextItem
                    Else
                        currResetPoint -= 1
                    End If
                    MultipleTimes = 0
                    NumRetries += 1
                    System.Diagnostics.Debug.WriteLine("Bad number " & Num & _
                            " in (" & hr & "," & hc & ") " & _
                            " backing out to " & _
                            currResetPoint & " retying ... " & NumRetries)
                    If (NumRetries >= m_MaxRetry) Then
                        Return False
                    End If
                    ' Rebuilds the grid from the trimmed history. The loop condition then re-runs
                    ' PerformGridCheck, which recomputes candidates and rechecks the rebuilt grid.
                    ResetGridFromHistory(currResetPoint)
                End While
            End While
            ' A cell left with no candidates stops the loop too, so only a full grid counts.
            Return VerifyGrid(True, False)
        Catch ex As Exception
            ' Any exception during generation is logged and reported to the caller as a failed
            ' generation.
            System.Diagnostics.Debug.WriteLine("error in GeneratGrid " & ex.ToString)
            Return False
        End Try
    End Function
    '--------------------------------------------------------------------
    ' Function : SetAreaErrors
    '   this subroutine will set any of the items in the specified area
    ' that contain the specified number to be marked as an error. this
    ' doesnt not mean that there is an error but that the grid items must
    ' be possible reducing values that cause the error in this area to be
    ' caused by them. 
    ' so while one cell contains the same number that must mean calling cell
    ' is hopefully incorrect
    '--------------------------------------------------------------------
    Private Sub SetAreaErrors(ByVal StartRow As Integer, ByVal EndRow As Integer, ByVal StartCol As Integer, _
            ByVal EndCol As Integer, ByVal Num As Integer)
        Dim row As Integer
        Dim col As Integer
        ' iterate through all cells
        For row = StartRow To EndRow
            For col = StartCol To EndCol
                ' Flags every cell in the area that holds the duplicated value, so both copies are
                ' marked. Unassigned cells hold 0 and are never flagged because Num is at least 1.
                If Items(row, col).Num = Num Then
                    ' then set the error flag.
                    Items(row, col).bError = True
                End If
            Next col
        Next row
    End Sub
    '--------------------------------------------------------------------
    ' Function : VerifyGrid
    '  Verify that this game is not going to be over complicated. As
    ' the game puzzle has to have at least each row and column with
    ' every number in it if so then we are on the right track.
    '  this code should not have to consider if a number occurs more
    ' than once in a col. Other code should of been run before this call
    ' to remove any of those errors. So we should have to be to tight
    ' here.
    '--------------------------------------------------------------------
    Public Function VerifyGrid(ByVal Complete As Boolean, ByVal SetErrors As Boolean) As Boolean
        ' num counts how often each value appears in the line or box being checked, at index
        ' value-1. It is reused for rows, columns and boxes, which all have Rows cells on a square
        ' grid.
        Dim num(0 To Rows - 1) As Integer ' 0 based array
        Dim rLocal As Rectangle
        Dim row As Integer
        Dim col As Integer
        Dim gRow As Integer
        Dim gCol As Integer
        Dim result As Boolean = True

        ' In Complete mode, an empty cell or an out-of-range value fails at once, before any
        ' counting.
        If Complete Then
            ' iterate through items and ensure that every cell
            ' is assigned
            For row = 0 To Rows - 1
                For col = 0 To Cols - 1
                    If Not Items(row, col).Assigned Then
                        Return False
                    End If
                    If Items(row, col).Num < 1 Or Items(row, col).Num > Rows Then
                        Return False
                    End If
                Next col ' next column cell to search
            Next row ' next row
        End If

        ' now lets iterate through the grid for each
        ' required num
        For row = 0 To Rows - 1
            ' so we are checking for all numbers
            ' whilst we iterate through the items
            ' sum the occurance of the num
            For col = 0 To Cols - 1
                num(col) = 0 ' clear for each new row
            Next col

            ' now scam through the row and count how many time
            ' each number appears in it
            For col = 0 To Cols - 1
                ' see if the item is assigned and it has a possible
                If Items(row, col).Assigned And Items(row, col).Num > 0 Then
                    num(Items(row, col).Num - 1) += 1
                End If
            Next col ' next column on the current row

            ' ok so have counted all the num on this row    
            For col = 0 To Cols - 1
                ' For example, a row holding two 5s gives num(4) = 2. Without SetErrors the check
                ' returns False at once. With SetErrors it flags both 5s and goes on checking, so
                ' every duplicate in the grid gets marked.
                If num(col) > 1 Then
                    ' this is bad we have more than one of this number on
                    ' this row.
                    result = False
                    If SetErrors Then
                        ' setup the erros
                        SetAreaErrors(row, row, 0, Cols - 1, col + 1)
                    Else
                        ' if so just signify that this game cannot be completed
                        ' (for whatever reason) 
                        Return False
                    End If
                ElseIf (Complete And (num(col) < 1)) Then

                    ' not an error while checking for solution
                    ' a zero means that a number is not on the list
                    Return False
                End If
            Next 'testing the current num

            ' so have loaded num with the number of 
            ' occurances of each num on each row
        Next row 'next row

        ' Iterate through columns
        For col = 0 To Cols - 1
            ' so we are checking for all numbers
            ' whilst we iterate through the items
            ' sum the occurance of the num
            For row = 0 To Rows - 1
                num(row) = 0 ' clear for each new col
            Next row

            ' now scam through the col and count how many time
            ' each number appears in it
            For row = 0 To Rows - 1
                ' see if the item is assigned and it has a possible
                If Items(row, col).Assigned And Items(row, col).Num > 0 Then
                    num(Items(row, col).Num - 1) += 1
                End If
            Next row ' next row on the current column

            ' ok so have counted all the num on this col    
            For row = 0 To Rows - 1
                If num(row) > 1 Then
                    ' this is bad we have more than one of this number on
                    ' this col.
                    result = False
                    If SetErrors Then
                        ' setup the erros
                        SetAreaErrors(0, Rows - 1, col, col, row + 1)
                    Else
                        ' if so just signify that this game cannot be completed
                        ' (for whatever reason) 
                        Return False
                    End If
                ElseIf (Complete And (num(row) < 1)) Then
                    ' not an error while checking for solution
                    ' a zero means that a number is not on the list
                    Return False
                End If
            Next 'testing the current num

            ' so have loaded num with the number of 
            ' occurances of each num on each col
        Next col 'next col

        ' now check each local group
        For gRow = 0 To Rows \ RowGroup - 1
            ' Box indices are turned into cell rectangles through GetLocalAreaByNum, and each box
            ' is counted the same way as the rows and columns.
            For gCol = 0 To Cols \ ColGroup - 1
                For row = 0 To Rows - 1
                    num(row) = 0 ' clear the num array
                Next row

                rLocal = GetLocalAreaByNum(gRow, gCol)
                For row = rLocal.Y To rLocal.Y + rLocal.Height - 1
                    For col = rLocal.X To rLocal.X + rLocal.Width - 1
                        ' see if the item is assigned and it has a possible
                        If Items(row, col).Assigned And Items(row, col).Num > 0 Then
                            num(Items(row, col).Num - 1) += 1
                        End If
                    Next col ' next column cell to search
                Next row 'next row

                ' ok so have counted all the num in this group    
                For row = 0 To Rows - 1
                    If num(row) > 1 Then
                        ' this is bad we have more than one of this number in
                        ' this group.
                        result = False
                        If SetErrors Then
                            ' setup the erros
                            SetAreaErrors(rLocal.Y, rLocal.Y + rLocal.Height - 1, _
                                rLocal.X, rLocal.X + rLocal.Width - 1, row + 1)
                        Else
                            ' if so just signify that this game cannot be completed
                            ' (for whatever reason) 
                            Return False
                        End If
                    ElseIf (Complete And (num(row) < 1)) Then
                        ' not an error while checking for solution
                        ' a zero means that a number is not on the list
                        Return False
                    End If
                Next 'testing the current num

            Next
        Next
        ' result is False if any duplicate was found while SetErrors kept the check running.
        ' Otherwise it is True.
        Return result
    End Function
    Public Function UnassignedItems() As Integer
        Dim RetVal As Integer = 0
        ' iterate through the grid and see if there are any unassigned
        ' items left
        For row As Integer = 0 To Rows - 1
            For col As Integer = 0 To Cols - 1
                If Not Items(row, col).Assigned Then
                    RetVal += 1
                End If
            Next col
        Next row
        Return RetVal
    End Function
    Public Function GetRandomUnassigned(ByRef Row As Integer, ByRef Col As Integer) As Boolean
        Dim iCount As Integer = UnassignedItems()
        Dim iSearch As Integer
        Dim iVal As Integer = 0

        If iCount < 1 Then Return False

        ' The random draw picks which unassigned cell to return, counted in row-major order.
        iSearch = GetRandomNumber(1, iCount)

        ' Row and Col are the loop variables themselves, so when the function returns True they
        ' already hold the chosen cell's position for the caller.
        For Row = 0 To Rows - 1
            For Col = 0 To Rows - 1
                If Not Items(Row, Col).Assigned Then
                    iVal += 1
                    If iVal >= iSearch Then
                        ' we have a good one count reached the random item
                        ' because I want to populate both cell and grid item
                        Return True
                    End If
                End If
            Next
        Next
        Return False
    End Function
    Public Sub SetBackToBase()
        ' if were already inited then clear out any user enetered
        ' items
        Dim Item As clsGridItem
        Dim enum1 As IEnumerator

        If IsNothing(Items) Then
            ' if not yet inited then do nothing
        Else
            ' The enumerator walks the two-dimensional array as one flat sequence. Every cell not
            ' marked Base loses its value, while its type, error flag and comment are kept.
            enum1 = Items.GetEnumerator
            ' need to iterate through grid and remove any none basic items
            While enum1.MoveNext
                Item = enum1.Current
                If Not Item.NumType = ctlCell.Enum_NumType.Base Then
                    Item.Assigned = False
                    Item.Num = 0
                End If
            End While
        End If
    End Sub
    Public Function IsNumFinished(ByVal Num As Integer) As Boolean
        Dim FoundCount As Integer = 0
        ' Counts assigned, error-free cells holding Num. The value is finished when the count
        ' equals Rows, which means one per row. For example, nine unflagged 7s on a 9x9 grid
        ' return True.
        For gr As Integer = 0 To Rows - 1
            For gc As Integer = 0 To Rows - 1
                If Items(gr, gc).Assigned Then
                    If Items(gr, gc).Num = Num And Not Items(gr, gc).bError Then
                        FoundCount += 1
                    End If
                End If
            Next
        Next
        Return FoundCount = Rows
    End Function
    Private Sub VerifyPath(ByVal sFileName As String)
        Dim sPath As String
        ' checks the path for file existance and create if not existing
        If sFileName.IndexOf("/") > 0 Then
            sPath = Path.GetDirectoryName(sFileName)
            If Not Directory.Exists(sPath) Then
                Directory.CreateDirectory(sPath)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes SuDokuGame (attributes Elapsed and Difficultity), which contains Grid (Rows, Cols,
    ''' RowGroup, ColGroup), which contains Items, with one Item per cell. FromXML reads the same
    ''' layout. Engine candidates (Possibilities) are not written, so they must be recomputed after
    ''' loading.
    ''' </summary>
    Public Sub ToXML(ByVal sFilename As String, ByVal Elapsed As Integer)
        ' this routine will save the current grid into a XML file
        ' it will use the 
        ' SudokuGame/Grid
        '    are the properties of the grid
        Dim xmlAttr As System.Xml.XmlAttribute
        Dim OneItem As clsGridItem
        Dim gDoc As System.Xml.XmlDocument

        Try
            ' primarily this will perform a similar save to the
            ' list method but will use an Xml format to save the 
            ' data as if our game needs to be written to from other
            ' sources, ie a web site or to be read from a web site 
            ' it is easier to save the levels as a web level arrangement
            ' using xml.
            Dim ItemsNode As System.Xml.XmlElement
            Dim ItemNode As System.Xml.XmlElement
            Dim GridNode As System.Xml.XmlElement
            Dim DocNode As System.Xml.XmlElement
            Dim row As Integer
            Dim col As Integer

            VerifyPath(sFilename)

            gDoc = New System.Xml.XmlDocument
            ' we will start the file here and Root Node
            DocNode = gDoc.CreateElement("SuDokuGame")

            ' next is the containing node
            GridNode = gDoc.CreateElement("Grid")
            xmlAttr = gDoc.CreateAttribute("Elapsed")
            xmlAttr.Value = Elapsed
            DocNode.Attributes.Append(xmlAttr)
            xmlAttr = gDoc.CreateAttribute("Difficultity")
            xmlAttr.Value = Difficultity
            DocNode.Attributes.Append(xmlAttr)

            ' this will contain all the current items
            ItemsNode = gDoc.CreateElement("Items")

            xmlAttr = gDoc.CreateAttribute("Rows")
            xmlAttr.Value = Rows
            GridNode.Attributes.Append(xmlAttr)

            xmlAttr = gDoc.CreateAttribute("Cols")
            xmlAttr.Value = Cols
            GridNode.Attributes.Append(xmlAttr)
            xmlAttr = gDoc.CreateAttribute("RowGroup")
            xmlAttr.Value = RowGroup
            GridNode.Attributes.Append(xmlAttr)
            xmlAttr = gDoc.CreateAttribute("ColGroup")
            xmlAttr.Value = ColGroup
            GridNode.Attributes.Append(xmlAttr)

            If Not IsNothing(Items) Then
                For row = 0 To Rows - 1
                    For col = 0 To Cols - 1
                        ' Each Item carries its own Row and Col, so FromXML can place cells
                        ' regardless of the order of the elements.
                        ItemNode = gDoc.CreateElement("Item")
                        OneItem = Me.Items(row, col)
                        ' add the next node attributes,
                        ' this will be the items grid info
                        xmlAttr = gDoc.CreateAttribute("Row")
                        xmlAttr.Value = row
                        ItemNode.Attributes.Append(xmlAttr)
                        xmlAttr = gDoc.CreateAttribute("Col")
                        xmlAttr.Value = col
                        ItemNode.Attributes.Append(xmlAttr)
                        xmlAttr = gDoc.CreateAttribute("Assigned")
                        xmlAttr.Value = OneItem.Assigned
                        ItemNode.Attributes.Append(xmlAttr)
                        xmlAttr = gDoc.CreateAttribute("bError")
                        xmlAttr.Value = OneItem.bError
                        ItemNode.Attributes.Append(xmlAttr)
                        xmlAttr = gDoc.CreateAttribute("Num")
                        xmlAttr.Value = OneItem.Num
                        ItemNode.Attributes.Append(xmlAttr)
                        xmlAttr = gDoc.CreateAttribute("NumType")
                        xmlAttr.Value = OneItem.NumType
                        ItemNode.Attributes.Append(xmlAttr)

                        xmlAttr = gDoc.CreateAttribute("Comment")
                        xmlAttr.Value = OneItem.CellProps.Comment
                        ItemNode.Attributes.Append(xmlAttr)

                        ' if this is nothing then Or it is empty
                        ' means that no possibles are entered
                        ' so just dont store anything
                        If Not IsNothing(OneItem.CellProps.MyPossibilities) Then
                            ' The user's own candidate marks are written as a count plus numbered
                            ' attributes starting at 1. For example, {2,6} becomes
                            ' MyPossiblesCount 2, MyPossibles1 2 and MyPossibles2 6. An empty list
                            ' writes none of these attributes.
                            Dim iCount As Integer = UBound(OneItem.CellProps.MyPossibilities) + 1
                            If iCount > 0 Then
                                xmlAttr = gDoc.CreateAttribute("MyPossiblesCount")
                                xmlAttr.Value = iCount
                                ItemNode.Attributes.Append(xmlAttr)
                                iCount = 1
                                ' if we have possibles then store this info too
                                ' by simple saving the the items that are saved
                                For Each item As Integer In OneItem.CellProps.MyPossibilities
                                    xmlAttr = gDoc.CreateAttribute("MyPossibles" & iCount)
                                    xmlAttr.Value = item
                                    ItemNode.Attributes.Append(xmlAttr)
                                    iCount += 1
                                Next
                            End If
                        End If

                        ItemsNode.AppendChild(ItemNode)
                    Next
                Next
            End If
            GridNode.AppendChild(ItemsNode)
            ' next add the Items to the Grid
            DocNode.AppendChild(GridNode)

            ' setup the header and bind all information info the doc
            gDoc.AppendChild(DocNode)
            gDoc.Save(sFilename)
        Catch ex As Exception
            ' A save failure is reported to the user with a message box and is not passed on to
            ' the caller.
            MsgBox("Error Saving XML File " & sFilename & " " & ex.ToString)
        End Try
    End Sub
    Public Sub FromXML(ByVal sFileName As String, ByRef Elapsed As Integer)
        Dim SudokuGame As System.Xml.XmlElement
        Dim Grid As System.Xml.XmlElement
        Dim ItemList As System.Xml.XmlNodeList
        Dim ItemElement As System.Xml.XmlElement
        Dim GridItem As clsGridItem
        Dim Row As Integer
        Dim Col As Integer
        Dim acount As Integer
        Dim gDoc As System.Xml.XmlDocument

        Try
            ' this function will load the dataset from the XML
            ' file.
            ' the attributes can be retrieved using element
            ' collections 
            ' it is not usefull because the level of forced
            ' indentation required can make the simple flat
            ' file easier to read. but that is not really a good excyuse

            ' open the specified file in the filepath
            ' get the file version
            If Not File.Exists(sFileName) Then
                System.Diagnostics.Debug.WriteLine("Saved file does not exist " & sFileName)
                ' A missing file, root or Grid element ends the load with only a debug line.
                ' Elapsed and Difficultity may already have been set when the Grid element turns
                ' out to be missing.
                Exit Sub
            End If
            gDoc = New System.Xml.XmlDocument
            ' With no resolver, the document loader does not fetch external resources referenced
            ' by the file.
            gDoc.XmlResolver = Nothing
            gDoc.Load(sFileName)

            ' load the doc into the xml document class (gDoc)
            ' ensure that defaults are set
            SudokuGame = gDoc.SelectSingleNode("/SuDokuGame")
            If IsNothing(SudokuGame) Then
                System.Diagnostics.Debug.WriteLine("Root element SudokuGame not in file " & sFileName)
                Exit Sub
            End If

            If SudokuGame.HasAttribute("Elapsed") Then
                Elapsed = SudokuGame.Attributes("Elapsed").Value
            Else
                Elapsed = 0
            End If
            If SudokuGame.HasAttribute("Difficultity") Then
                Difficultity = SudokuGame.Attributes("Difficultity").Value
            Else
                Difficultity = 0
            End If

            ' now load the itmes from ..
            Grid = gDoc.SelectSingleNode("/SuDokuGame/Grid")
            If IsNothing(Grid) Then
                System.Diagnostics.Debug.WriteLine("Grid element not in file " & sFileName)
                Exit Sub
            End If
            If Grid.HasAttribute("Rows") Then
                ' A missing size or group attribute becomes 0. The group values are taken from the
                ' file as stored, not recomputed from the size.
                Rows = Grid.Attributes("Rows").Value
            Else
                Rows = 0
            End If
            If Grid.HasAttribute("Cols") Then
                Cols = Grid.Attributes("Cols").Value
            Else
                Cols = 0
            End If
            If Grid.HasAttribute("RowGroup") Then
                RowGroup = Grid.Attributes("RowGroup").Value
            Else
                RowGroup = 0
            End If
            If Grid.HasAttribute("ColGroup") Then
                ColGroup = Grid.Attributes("ColGroup").Value
            Else
                ColGroup = 0
            End If

            ItemList = gDoc.SelectNodes("/SuDokuGame/Grid/Items/Item")
            If Not IsNothing(ItemList) AndAlso ItemList.Count > 0 Then
                ' Items is reallocated only when the file holds at least one Item. A cell with no
                ' Item element stays Nothing.
                ReDim Items(0 To Rows - 1, 0 To Cols - 1)
                For Each ItemElement In ItemList
                    GridItem = New clsGridItem
                    ' Row, Col, Assigned, bError, Num and NumType must all be present. A missing
                    ' one raises an exception that ends the load in the Catch block, and the items
                    ' read so far stay in place.
                    Row = ItemElement.Attributes("Row").Value
                    Col = ItemElement.Attributes("Col").Value
                    GridItem.Assigned = ItemElement.Attributes("Assigned").Value
                    GridItem.bError = ItemElement.Attributes("bError").Value
                    GridItem.Num = ItemElement.Attributes("Num").Value
                    GridItem.NumType = ItemElement.Attributes("NumType").Value

                    If ItemElement.HasAttribute("Comment") Then
                        GridItem.CellProps.Comment = ItemElement.Attributes("Comment").Value
                    Else
                        GridItem.CellProps.Comment = ""
                    End If

                    If ItemElement.HasAttribute("MyPossiblesCount") Then
                        acount = ItemElement.Attributes("MyPossiblesCount").Value
                        ' The list is sized from the stored count. A numbered attribute missing
                        ' from the file leaves its slot at 0.
                        ReDim GridItem.CellProps.MyPossibilities(0 To acount - 1)
                        For x As Integer = 1 To acount
                            If ItemElement.HasAttribute("MyPossibles" & x) Then
                                GridItem.CellProps.MyPossibilities(x - 1) = _
                                    ItemElement.Attributes("MyPossibles" & x).Value
                            End If
                        Next
                    Else
                        ReDim GridItem.CellProps.MyPossibilities(-1)
                    End If
                    ' Possibilities are not restored, so StartStepProcess or PerformGridCheck must
                    ' run before any deduction or hint is asked for on a loaded grid.
                    Items(Row, Col) = GridItem
                Next
                GridItem = New clsGridItem
            End If
        Catch ex As Exception
            System.Diagnostics.Debug.WriteLine("Error Loading XML file " & sFileName & " " & ex.ToString)
        End Try
    End Sub
End Class
'************************************************************************************************
' We may want to display on one of the check forms all the unassigned cells possibilities 
' so prepare the data here. perhapse add functionality to pick the item using these possibles
' conjunction with the old possibles array may be interesting.
' This is how the app should wotk. for any grid cell that does not have a number assigned 
' to it then the possibles array will contain a list of numbers that *could* be possible in 
' this cell. As numbers get assigned to the grid the possibles array will regress until 
' it conatins only one number. If a number is added to a grid by the generate routine after
' checking its horizontal , vertical and block matches Then must be possible. If a number
' is added to a grid by the user then any wrong number added to the wrong square will eer 
' likely cause some other square to only have one possibles. This will cause either a
' square to have no possibles, in which case any loop through 1..9 and check that the square
' is still possible will show the error , otherwises if just a square with one possible then
' it can compare it's value with the value entered by the user. if the value is the same 
' but the user then leaves the cell then the code will need to check that the square is correct
' if it is then it will need to remove that square from the possibles of other squares.
' So to tie up the use of the possibles array. for every square that is not assigned by the 
' user to a final value, a list of possible values it must be based on the rules must be 
' different from the value that is ( or soon will be ) assigned to the square.

' the code must first check that the square is not assigned then , this stops assigned
' cells from being in the possibles, a number cannot be a possible value inside a the same
' row as it already appears , inside the same column as it already appears, and inside the
' same local block as it already appears.
' so once we have all the squares that are possibles we then populate the possibles array
' when we get down to only one square remaing then that one is assigned that value , this loop 
' should automatically as we load newly assigned squares into the possibles list.
'************************************************************************************************
