Imports System.Collections.Specialized

''' <summary>
''' Builds and manages a board of ctlCell child controls laid out in rows and columns, tracking one
''' selected cell and coloring backgrounds from g_Settings. InitGrid must run first: it sizes this
''' control and its parent, creates the cells, wires their events back into CellKey, CellClicked,
''' CellItemChanged and the Ctrl handlers, and starts a fresh undo history. Key presses arrive from
''' the cells and either move the selection through RowSel, ColSel and ActiveCell or write values
''' through CellVal, which passes real changes to ChangeCell. ChangeCell records undo entries only
''' while UndoRunning is True, and ProcessUndo pops them newest first.
''' </summary>
Public Class ctlGrid

#Region "Private Class"
    ''' <summary>
    ''' One undoable value change: the cell position plus the number before and after it.
    ''' </summary>
    Private Class clsHistoryItem
        Public Row As Integer
        Public Col As Integer
        Public OldVal As Integer
        Public NewVal As Integer
    End Class

    ''' <summary>
    ''' Undo stack kept in a dictionary keyed by consecutive integers 1 to LastKey, so the newest
    ''' entry is always under LastKey.
    ''' </summary>
    Private Class clsHistory
        Public History As New HybridDictionary
        ''' <summary>
        ''' Count and LastKey rise and fall together, so they stay equal and either one tells
        ''' whether the stack is empty.
        ''' </summary>
        Public Count As Integer = 0
        Public LastKey As Integer = 0

        ''' <summary>
        ''' Pushes an entry under the next key. Example: after three adds the keys are 1, 2 and 3,
        ''' and LastKey is 3.
        ''' </summary>
        Public Sub AddItem(ByVal anItem As clsHistoryItem)
            Count += 1
            LastKey += 1
            History.Add(LastKey, anItem)
        End Sub

        ''' <summary>
        ''' Returns the newest entry, or Nothing when the stack is empty. With bRemove True it also
        ''' pops that entry, so ProcessUndo gets each change only once.
        ''' </summary>
        Public Function GetLastItem(ByVal bRemove As Boolean) As clsHistoryItem
            If Count = 0 Then Return Nothing
            Dim anItem As clsHistoryItem = CType(History(LastKey), clsHistoryItem)
            If bRemove Then
                Me.RemoveLastItem()
            End If
            Return anItem
        End Function

        ''' <summary>
        ''' Pops the newest entry and steps LastKey back, so the next AddItem reuses that key.
        ''' Example: with keys 1 to 3, a remove followed by an add stores the new entry under key 3
        ''' again. Does nothing when empty.
        ''' </summary>
        Public Sub RemoveLastItem()
            If Count = 0 Then
                Exit Sub
            End If
            History.Remove(LastKey)
            Count -= 1
            LastKey -= 1
        End Sub

    End Class
#End Region

#Region "Private Members"
    ''' <summary>
    ''' Created by InitGrid and ResetHistory. ChangeCell and ProcessUndo use it, so it must exist
    ''' before any value changes while UndoRunning is set.
    ''' </summary>
    Private m_history As clsHistory
    ''' <summary>
    ''' Selected cell position. Write it through RowSel, ColSel or ActiveCell so the highlight and
    ''' selection flags follow.
    ''' </summary>
    Private m_RowSel As Integer
    Private m_ColSel As Integer
    Private m_Rows As Integer
    Private m_Cols As Integer
    Private m_RowGroup As Integer
    Private m_ColGroup As Integer
    Private Const m_GridWidth As Integer = 1
    Private Const m_BoxWidth As Integer = 6

    ''' <summary>
    ''' CellChanged fires after the selection moves, ItemChanged after a value or pencil mark
    ''' changes, and PropsChanged forwards a cell's property change.
    ''' </summary>
    Public Event CellChanged()
    Public Event ItemChanged()
    Public Event PropsChanged(ByVal Row As Integer, ByVal Col As Integer, ByVal CellProps As clsCellProperties)
    Public Event CtrlIsDown()
    Public Event CtrlIsUp()

    ''' <summary>
    ''' When True, ChangeCell records each value change for undo.
    ''' </summary>
    Private m_bUndoRunning As Boolean = False
    ''' <summary>
    ''' Set True at the end of InitGrid and back to False by ResetGrid.
    ''' </summary>
    Public IsInitialized As Boolean = False

#End Region

#Region "Contructors/Destructors"
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

#Region "Properties"
    Private m_xScale As Single = 1
    Private m_yScale As Single = 1

    Private m_OrigWidth As Single
    Private m_OrigHeight As Single

    ''' <summary>
    ''' Ctrl state reported by the cells' CtrlIsDown and CtrlIsUp events. CellKey reads it for digit
    ''' keys.
    ''' </summary>
    Private m_CtrlDown As Boolean = False

    Private m_Cells(,) As ctlCell
    ''' <summary>
    ''' Gives direct access to a cell with no bounds check, so an index outside the board throws.
    ''' </summary>
    ReadOnly Default Public Property Item(ByVal Row As Integer, ByVal Col As Integer) As ctlCell
        Get
            Return m_Cells(Row, Col)
        End Get
    End Property

    Public Property UndoRunning() As Boolean
        Get
            Return m_bUndoRunning
        End Get
        Set(ByVal Value As Boolean)
            m_bUndoRunning = Value
        End Set
    End Property

    Public Property RowSel() As Integer
        Get
            Return m_RowSel
        End Get
        Set(ByVal Value As Integer)
            ' Before cells exist, or when the current cell is missing, only the index is stored.
            ' Otherwise the old row/column highlight and selection are cleared first, then the
            ' index changes and the new ones are drawn, so only one cross stays colored. If
            ' indexing throws, the value is still stored, and CellChanged is not raised.
            Try
                If IsNothing(m_Cells) OrElse m_Cells.Length = 0 Then
                    m_RowSel = Value
                    Return
                End If
                If IsNothing(m_Cells(m_RowSel, m_ColSel)) Then
                    m_RowSel = Value
                    Return
                End If
                SetActiveRowColColor(False)
                m_Cells(m_RowSel, m_ColSel).IsSelected = False
                m_RowSel = Value
                m_Cells(m_RowSel, m_ColSel).IsSelected = True
                SetActiveRowColColor(True)
                RaiseEvent CellChanged()
            Catch ex As Exception
                m_RowSel = Value
            End Try
        End Set
    End Property

    Public Property ColSel() As Integer
        Get
            Return m_ColSel
        End Get
        Set(ByVal Value As Integer)
            ' Same steps as RowSel, but moving along the row instead.
            Try
                If IsNothing(m_Cells) OrElse m_Cells.Length = 0 Then
                    m_ColSel = Value
                    Return
                End If
                If IsNothing(m_Cells(m_RowSel, m_ColSel)) Then
                    m_ColSel = Value
                    Return
                End If
                SetActiveRowColColor(False)
                m_Cells(m_RowSel, m_ColSel).IsSelected = False
                m_ColSel = Value
                m_Cells(m_RowSel, m_ColSel).IsSelected = True
                SetActiveRowColColor(True)
                RaiseEvent CellChanged()
            Catch ex As Exception
                m_ColSel = Value
            End Try
        End Set
    End Property

    Public Property ActiveCell() As Point
        Get
            ' X holds the column and Y the row.
            Return New Point(m_ColSel, m_RowSel)
        End Get
        Set(ByVal Value As Point)
            ' Moves both indexes with a single clear and redraw, which MoveToNextCell needs when
            ' it jumps to another row. Here the selection flag is cleared before the highlight,
            ' the reverse of the order in RowSel and ColSel.
            Try
                If IsNothing(m_Cells) OrElse m_Cells.Length = 0 Then
                    m_RowSel = Value.Y
                    m_ColSel = Value.X
                    Return
                End If
                If IsNothing(m_Cells(m_RowSel, m_ColSel)) Then
                    m_RowSel = Value.Y
                    m_ColSel = Value.X
                    Return
                End If
                m_Cells(m_RowSel, m_ColSel).IsSelected = False
                SetActiveRowColColor(False)
                m_RowSel = Value.Y
                m_ColSel = Value.X
                m_Cells(m_RowSel, m_ColSel).IsSelected = True
                SetActiveRowColColor(True)
                RaiseEvent CellChanged()
            Catch ex As Exception
                m_RowSel = Value.Y
                m_ColSel = Value.X
            End Try
        End Set
    End Property

    ''' <summary>
    ''' These plain setters change only the stored numbers. Rows, Cols and the group sizes reach the
    ''' cells only when InitGrid rebuilds the board.
    ''' </summary>
    Public Property Rows() As Integer
        Get
            Return m_Rows
        End Get
        Set(ByVal Value As Integer)
            m_Rows = Value
        End Set
    End Property

    Public Property Cols() As Integer
        Get
            Return m_Cols
        End Get
        Set(ByVal Value As Integer)
            m_Cols = Value
        End Set
    End Property

    Public Property RowGroup() As Integer
        Get
            Return m_RowGroup
        End Get
        Set(ByVal Value As Integer)
            m_RowGroup = Value
        End Set
    End Property

    Public Property ColGroup() As Integer
        Get
            Return m_ColGroup
        End Get
        Set(ByVal Value As Integer)
            m_ColGroup = Value
        End Set
    End Property

#End Region

#Region "Private and Public Methods"
    ''' <summary>
    ''' Paints the selected row and column, skipping the selected cell itself. It uses the active
    ''' color when bOn is True and the normal color when False. Turning on is skipped when
    ''' HighlightRowCol is off, but turning off always runs, so old highlights are cleared either
    ''' way.
    ''' </summary>
    Public Sub SetActiveRowColColor(ByVal bOn As Boolean)
        If Not g_Settings.HighlightRowCol And bOn Then
            Exit Sub
        End If
        Dim aColor As Color
        If bOn Then
            aColor = g_Settings(Enum_ColorTypes.ActiveRowColBack)
        Else
            aColor = g_Settings(Enum_ColorTypes.NormalBack)
        End If
        ' One loop walks both the selected column and the selected row, so it relies on Cols
        ' equaling Rows.
        For r As Integer = 0 To Me.Rows - 1
            If r <> m_RowSel Then
                m_Cells(r, m_ColSel).BgColor = aColor
            End If
            If r <> m_ColSel Then
                m_Cells(m_RowSel, r).BgColor = aColor
            End If
        Next
    End Sub

    ''' <summary>
    ''' Empties the cell array to zero length so the selection setters take their early path. The
    ''' child controls are not removed here.
    ''' </summary>
    Public Sub ResetGrid()
        m_ColSel = 0
        m_RowSel = 0
        ReDim m_Cells(-1, -1)
        IsInitialized = False
    End Sub

    ''' <summary>
    ''' True when both indexes lie inside the board. Example: with 9 rows it accepts 0 through 8 and
    ''' rejects 9 or -1.
    ''' </summary>
    Private Function ValidateRowCol(ByVal Row As Integer, ByVal Col As Integer) As Boolean
        If Row < 0 Or Row >= m_Rows Then
            Return False
        End If
        If Col < 0 Or Col >= m_Cols Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Has no bounds check, unlike CellVal.
    ''' </summary>
    Public Property CellNumType(ByVal row As Integer, ByVal col As Integer) As ctlCell.Enum_NumType
        Get
            Return m_Cells(row, col).NumberType
        End Get
        Set(ByVal Value As ctlCell.Enum_NumType)
            m_Cells(row, col).NumberType = Value
        End Set
    End Property


    ''' <summary>
    ''' Out-of-range positions read as 0, and writes to them are ignored.
    ''' </summary>
    Public Property CellVal(ByVal Row As Integer, ByVal Col As Integer) As Integer
        Get
            If Not ValidateRowCol(Row, Col) Then Return 0

            Return m_Cells(Row, Col).Number
        End Get
        Set(ByVal Value As Integer)
            If Not ValidateRowCol(Row, Col) Then Return

            Dim bChanged As Boolean = (m_Cells(Row, Col).Number <> Value)
            ' Visibility is refreshed even when the value is unchanged. A positive value shows the
            ' number label, and 0 shows the pencil-mark panel instead.
            m_Cells(Row, Col).lblNumber.Visible = (Value > 0)
            m_Cells(Row, Col).CtlAllNums1.Visible = (Value = 0)
            ' Only real changes reach ChangeCell, so writing the same value again creates no undo
            ' entry and raises no ItemChanged.
            If bChanged Then Call ChangeCell(Row, Col, Value)

        End Set
    End Property

    Public Property CellError(ByVal Row As Integer, ByVal Col As Integer) As Boolean
        Get
            If Not ValidateRowCol(Row, Col) Then Return False
            Return m_Cells(Row, Col).CellError
        End Get
        Set(ByVal Value As Boolean)
            m_Cells(Row, Col).CellError = Value
        End Set
    End Property

    Private Sub ChangeCell(ByVal row As Integer, ByVal col As Integer, ByVal Value As Integer)
        ' Repeats CellVal's equality check, so an unchanged value never records history or raises
        ' ItemChanged.
        If m_Cells(row, col).Number = Value Then Exit Sub

        ' History is written only while UndoRunning is True. ProcessUndo clears the flag so that
        ' restoring a value does not push a new entry.
        If UndoRunning Then
            Dim anItem As New clsHistoryItem
            anItem.Col = col
            anItem.Row = row
            anItem.OldVal = m_Cells(row, col).Number
            anItem.NewVal = Value
            m_history.AddItem(anItem)
        End If
        ' The old value is captured above, before this write overwrites it.
        m_Cells(row, col).Number = Value
        RaiseEvent ItemChanged()

    End Sub

    Public Sub SetPossibleNums(ByVal Row As Integer, ByVal Col As Integer, ByVal Index As Integer, ByVal Sym As Integer, ByVal IsPossible As Boolean)
        ' Errors, such as an index outside the board, are written to the debug output and
        ' swallowed.
        Try
            If IsNothing(m_Cells) Then Exit Sub
            m_Cells(Row, Col).SetPossibleNumber(Index, Sym, IsPossible)
        Catch ex As Exception
            Debug.WriteLine("Error in SetPossibleNums " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Must run before any other board method, and it needs a Parent because it resizes it. The
    ''' outset scales a 15-pixel margin by comparing the grid width with 370, which is 400 minus
    ''' both margins. Example: a grid 740 pixels wide gives a scale of 2, so the grid sits 30 pixels
    ''' in and the parent becomes 800 wide.
    ''' </summary>
    Public Function InitGrid(ByVal nRows As Integer, ByVal nCols As Integer, ByVal nRowGroup As Integer, ByVal nColGroup As Integer) As Boolean
        m_Rows = nRows
        m_Cols = nCols
        m_RowGroup = nRowGroup
        m_ColGroup = nColGroup

        Dim aSize As Rectangle = GetGridSize()
        Dim nLeft As Integer = 15
        Dim nScale As Single = aSize.Width / (400 - 2 * nLeft)
        Dim nOutset As Integer = nLeft * nScale
        Me.Left = nOutset
        Me.Top = nOutset
        Me.Width = aSize.Width
        Me.Height = aSize.Height
        Me.Parent.Width = Me.Width + 2 * nOutset
        Me.Parent.Height = Me.Height + 2 * nOutset

        ' The grid size right after layout is kept as the original size.
        m_OrigHeight = Me.Height
        m_OrigWidth = Me.Width
        ' Rebuilding the board discards the undo history and all previous cell controls.
        m_history = New clsHistory
        Dim oldCells(Me.Controls.Count - 1) As Control
        Me.Controls.CopyTo(oldCells, 0)
        Me.Controls.Clear()
        For Each aOldCell As Control In oldCells
            aOldCell.Dispose()
        Next
        ReDim m_Cells(nRows - 1, nCols - 1)

        For row As Integer = 0 To nRows - 1
            For col As Integer = 0 To nCols - 1
                ' Each cell is placed by its own default size, so the board is a plain tiling, and
                ' each cell's events route back to this control's handlers.
                Dim aCell As New ctlCell
                AddHandler aCell.CellClicked, AddressOf CellClicked
                AddHandler aCell.CellKey, AddressOf CellKey
                AddHandler aCell.CellPropsChanged, AddressOf CellPropChanged
                AddHandler aCell.CellItemChanged, AddressOf CellItemChanged
                AddHandler aCell.CtrlIsUp, AddressOf CtrlUpEvent
                AddHandler aCell.CtrlIsDown, AddressOf CtrlDownEvent
                aCell.GridSize = nRows
                aCell.BgColor = g_Settings(Enum_ColorTypes.NormalBack)
                aCell.Row = row
                aCell.Col = col
                ' Names look like Cell2_5 for row 2, column 5.
                aCell.Name = "Cell" & row & "_" & col
                aCell.Left = col * aCell.Width
                aCell.Top = row * aCell.Height
                aCell.CtlAllNums1.ResetPossibles()
                aCell.CellError = False
                SetCellBorders(aCell)
                Me.Controls.Add(aCell)
                m_Cells(row, col) = aCell
            Next
        Next
        IsInitialized = True
        Me.Parent.Invalidate()

    End Function

    ''' <summary>
    ''' Thin lines part the cells; thick lines run round each RowGroup x ColGroup box and round the
    ''' board's edge.
    ''' </summary>
    Private Sub SetCellBorders(ByVal aCell As ctlCell)
        SetOneBorder(aCell, ctlCell.Enum_Side.Left, aCell.Col Mod m_ColGroup = 0)
        SetOneBorder(aCell, ctlCell.Enum_Side.Right, (aCell.Col + 1) Mod m_ColGroup = 0)
        SetOneBorder(aCell, ctlCell.Enum_Side.Top, aCell.Row Mod m_RowGroup = 0)
        SetOneBorder(aCell, ctlCell.Enum_Side.Bottom, (aCell.Row + 1) Mod m_RowGroup = 0)
    End Sub

    Private Sub SetOneBorder(ByVal aCell As ctlCell, ByVal Side As ctlCell.Enum_Side, ByVal IsBoxEdge As Boolean)
        If IsBoxEdge Then
            aCell(Side) = m_BoxWidth
            aCell.BorderColor(Side) = g_Settings(Enum_ColorTypes.BigGridLine)
        Else
            aCell(Side) = m_GridWidth
            aCell.BorderColor(Side) = g_Settings(Enum_ColorTypes.SmallGridLine)
        End If
    End Sub

    ''' <summary>
    ''' Clears the error flag on every cell. InitGrid must have built the array first.
    ''' </summary>
    Public Sub ResetErrors()
        For row As Integer = 0 To m_Rows - 1
            For col As Integer = 0 To m_Cols - 1
                m_Cells(row, col).CellError = False
            Next
        Next
    End Sub


    ''' <summary>
    ''' Tab order: moves one column forward or back, wrapping to the next or previous row, and from
    ''' the last cell to the first. Example on a 9 by 9 board: going back from row 3, column 0 lands
    ''' on row 2, column 8, and going forward from 8, 8 lands on 0, 0. Row changes go through
    ''' ActiveCell so both indexes move in one redraw.
    ''' </summary>
    Public Sub MoveToNextCell(ByVal GoBack As Boolean)
        If GoBack Then
            If ColSel = 0 Then
                If RowSel = 0 Then
                    Me.ActiveCell = New Point(Cols - 1, Rows - 1)
                Else
                    Me.ActiveCell = New Point(Cols - 1, RowSel - 1)
                End If
            Else
                ColSel -= 1
            End If
        Else
            If ColSel = Cols - 1 Then
                If RowSel = Rows - 1 Then
                    Me.ActiveCell = New Point(0, 0)
                Else
                    Me.ActiveCell = New Point(0, RowSel + 1)
                End If
            Else
                ColSel += 1
            End If
        End If
    End Sub


    ''' <summary>
    ''' Handles keys forwarded by the cell at row, col. Any Ctrl combination is handled in the first
    ''' block, which always returns: Ctrl+Z undoes, and digits or letters toggle a pencil mark on
    ''' user cells. Other keys, when Alt is not held, move the selection or set or clear the value
    ''' of a user-type cell. Invalid symbols and edits to other cell types play the error sound.
    ''' </summary>
    Public Sub CellKey(ByVal row As Integer, ByVal col As Integer, ByVal e As KeyEventArgs)
        Dim nNum As Integer
        Dim KeyConverter As New KeysConverter
        Dim keyname As String = KeyConverter.ConvertToString(e.KeyData)
        Dim sNum As String
        If e.Control Then
            Dim nKeyVal As Integer = e.KeyCode
            If nKeyVal = System.Windows.Forms.Keys.Z Then
                ProcessUndo()
            ElseIf nKeyVal >= Keys.NumPad0 AndAlso nKeyVal <= Keys.NumPad9 Then
                nNum = nKeyVal - Keys.NumPad0
                If IsValidSymbol(nNum) Then
                    If CellNumType(row, col) = ctlCell.Enum_NumType.User Then
                        m_Cells(row, col).TogglePossible(GetSymbolIndex(nNum))
                        RaiseEvent ItemChanged()
                    Else
                        ErrorSound()
                    End If
                Else
                    ErrorSound()
                End If
            ElseIf nKeyVal >= Keys.D0 AndAlso nKeyVal <= Keys.D9 Then
                nNum = nKeyVal - Keys.D0
                If IsValidSymbol(nNum) Then
                    If CellNumType(row, col) = ctlCell.Enum_NumType.User And GetSymbolIndex(nNum) > 0 Then
                        m_Cells(row, col).TogglePossible(GetSymbolIndex(nNum))
                        RaiseEvent ItemChanged()
                    End If
                Else
                    ErrorSound()
                End If
            ElseIf nKeyVal >= Asc("A") AndAlso nKeyVal <= Asc("Z") Then
                ' Rebuilds the letter from its key code. Example: 67 gives C.
                sNum = Chr(Asc("A") + (nKeyVal - Asc("A")))
                If IsValidSymbol(sNum) Then
                    If CellNumType(row, col) = ctlCell.Enum_NumType.User And GetSymbolIndex(sNum) > 0 Then
                        m_Cells(row, col).TogglePossible(GetSymbolIndex(sNum))
                        RaiseEvent ItemChanged()
                    End If
                Else
                    ErrorSound()
                End If
            End If
            Exit Sub
        End If


        ' Alt combinations are ignored entirely.
        If e.Alt Then
            Exit Sub
        End If
        Select Case e.KeyCode
            ' Shift+Tab moves backward.
            Case Keys.Tab
                MoveToNextCell(e.Shift)
            Case Keys.Left
                If ColSel > 0 Then
                    ColSel -= 1
                Else
                    Common.ErrorSound()
                End If
            Case Keys.Right
                If ColSel < Me.Cols - 1 Then
                    ColSel += 1
                Else
                    Common.ErrorSound()
                End If
            Case Keys.Up
                If RowSel > 0 Then
                    RowSel -= 1
                Else
                    Common.ErrorSound()
                End If
            ' Enter moves down, just like the Down arrow.
            Case Keys.Down, Keys.Return
                If RowSel < Me.Rows - 1 Then
                    RowSel += 1
                Else
                    ErrorSound()
                End If
            Case Keys.Home
                ColSel = 0
            Case Keys.End
                ColSel = Me.Cols - 1
            Case Keys.PageUp
                RowSel = 0
            Case Keys.PageDown
                RowSel = Me.Rows - 1
            ' Clearing writes 0 through CellVal, which records undo and shows the pencil marks
            ' again.
            Case Keys.Delete, Keys.Back, Keys.Space
                If CellNumType(row, col) = ctlCell.Enum_NumType.User Then
                    CellVal(row, col) = 0
                Else
                    ErrorSound()
                End If
            Case Keys.NumPad0 To Keys.NumPad9  'number pad
                nNum = e.KeyValue - Keys.NumPad0
                Debug.WriteLine("Num Pad .. Ctrl = " & m_CtrlDown)
                Debug.WriteLine("E info " & e.Modifiers & "-" & e.KeyData)

                If IsValidSymbol(nNum) Then
                    If CellNumType(row, col) = ctlCell.Enum_NumType.User Then
                        ' Ctrl combinations already returned above, so here the toggle depends
                        ' only on m_CtrlDown as reported by the cells.
                        If e.Control Or m_CtrlDown Then
                            m_Cells(row, col).TogglePossible(GetSymbolIndex(nNum))
                            RaiseEvent ItemChanged()

                        Else
                            CellVal(row, col) = GetSymbolIndex(nNum)
                        End If
                    Else
                        ErrorSound()
                    End If
                Else
                    ErrorSound()
                End If
            Case Keys.D0 To Keys.D9
                nNum = e.KeyValue - Keys.D0

                If IsValidSymbol(nNum) Then
                    If CellNumType(row, col) = ctlCell.Enum_NumType.User Then
                        If e.Control Or m_CtrlDown Then
                            m_Cells(row, col).TogglePossible(GetSymbolIndex(nNum))
                            RaiseEvent ItemChanged()
                        Else
                            CellVal(row, col) = GetSymbolIndex(nNum)
                        End If
                    Else
                        ErrorSound()
                    End If
                Else
                    ErrorSound()
                End If

            Case Keys.A To Keys.Z
                ' Letters use the KeysConverter name of the key rather than a computed character.
                If IsValidSymbol(keyname) Then
                    If CellNumType(row, col) = ctlCell.Enum_NumType.User Then
                        If e.Control Then
                            m_Cells(row, col).TogglePossible(GetSymbolIndex(keyname))
                            RaiseEvent ItemChanged()
                        Else
                            CellVal(row, col) = GetSymbolIndex(keyname)
                        End If
                    Else
                        ErrorSound()
                    End If
                Else
                    ErrorSound()
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Number of changes that ProcessUndo can still undo.
    ''' </summary>
    Public Function UndoItems() As Integer
        Return m_history.Count
    End Function


    ''' <summary>
    ''' Drops all undo entries without touching the cells.
    ''' </summary>
    Public Sub ResetHistory()
        m_history = New clsHistory
    End Sub

    ''' <summary>
    ''' Measures a new throwaway ctlCell to get the default cell size, then multiplies by Cols and
    ''' Rows. Example: 40 by 40 cells on a 9 by 9 board give 360 by 360. Rows and Cols must be set
    ''' first, as InitGrid does.
    ''' </summary>
    Public Function GetGridSize() As Rectangle
        Dim aCell As New ctlCell
        Dim aRect As New Rectangle
        With aRect
            .X = 0
            .Y = 0
            .Width = aCell.Width * Cols
            .Height = aCell.Height * Rows
        End With
        aCell.Dispose()
        Return aRect
    End Function


    ''' <summary>
    ''' Pops the newest change, writes its old value back and moves the selection there. Recording
    ''' is switched off during the write so the undo itself is not recorded. The saved flag is
    ''' restored afterwards, even after an exception. An empty history plays the error sound.
    ''' </summary>
    Public Sub ProcessUndo()
        Dim oldVal As Boolean = UndoRunning
        Try
            Dim anItem As clsHistoryItem = m_history.GetLastItem(True)
            If IsNothing(anItem) Then
                ErrorSound()
                Exit Sub
            End If
            UndoRunning = False
            CellVal(anItem.Row, anItem.Col) = anItem.OldVal
            ' The column moves first, then the row, and each setter redraws and raises
            ' CellChanged.
            Me.ColSel = anItem.Col
            Me.RowSel = anItem.Row
        Catch ex As Exception
            Debug.WriteLine("Error in ctlGrid.ProcessUndo " & ex.ToString)
        End Try
        UndoRunning = oldVal
    End Sub

    Public Sub CellClicked(ByVal Row As Integer, ByVal Col As Integer)
        ColSel = Col
        RowSel = Row
    End Sub

    ''' <summary>
    ''' Returns the group block holding a cell, with X as its first column and Y as its first row.
    ''' Example with groups of 3: row 4, column 7 gives start row 3 and start column 6, so the
    ''' rectangle is (6, 3, 3, 3).
    ''' </summary>
    Private Function GetLocalAreaByCell(ByVal Row As Integer, ByVal Col As Integer) As Rectangle
        Dim nRow As Integer = (Row \ RowGroup) * RowGroup
        Dim nCol As Integer = (Col \ ColGroup) * ColGroup
        Return New Rectangle(nCol, nRow, ColGroup, RowGroup)
    End Function

    ''' <summary>
    ''' Resets all backgrounds. When sym is 1 or more, it then colors every filled cell plus the
    ''' row, column and group block of each cell holding sym, showing where sym can no longer go. A
    ''' sym below 1 only restores the normal selection highlight.
    ''' </summary>
    Public Sub HighlightSymbol(ByVal sym As Integer)
        For row As Integer = 0 To m_Rows - 1
            For col As Integer = 0 To Me.Cols - 1
                m_Cells(row, col).BgColor = g_Settings(Enum_ColorTypes.NormalBack)
            Next
        Next
        If sym < 1 Then
            ' Assigning the current position runs the ActiveCell setter, which redraws the
            ' row/column highlight and the selection.
            Me.ActiveCell = New Point(ColSel, RowSel)
        Else
            For row As Integer = 0 To m_Rows - 1
                For col As Integer = 0 To m_Cols - 1
                    If m_Cells(row, col).Number > 0 Then m_Cells(row, col).BgColor = g_Settings(Enum_ColorTypes.HighlightBack)

                    If m_Cells(row, col).Number = sym Then
                        ' row1 also indexes the columns of the matching row, which relies on Cols
                        ' equaling Rows.
                        For row1 As Integer = 0 To m_Rows - 1
                            m_Cells(row1, col).BgColor = g_Settings(Enum_ColorTypes.HighlightBack)
                            m_Cells(row, row1).BgColor = g_Settings(Enum_ColorTypes.HighlightBack)
                        Next
                        Dim aRect As Rectangle = GetLocalAreaByCell(row, col)
                        For nrow As Integer = aRect.Y To aRect.Y + aRect.Height - 1
                            For ncol As Integer = aRect.X To aRect.X + aRect.Width - 1
                                m_Cells(nrow, ncol).BgColor = g_Settings(Enum_ColorTypes.HighlightBack)
                            Next
                        Next
                    End If
                Next
            Next
            ' The background pass may have covered the selection look, so the selected cell is
            ' marked again.
            m_Cells(RowSel, ColSel).IsSelected = True
        End If
    End Sub

    ''' <summary>
    ''' Puts every cell back to the normal background and reapplies borders, which also clears any
    ''' row/column or symbol highlight, then repaints at once.
    ''' </summary>
    Public Sub RedrawGrid()
        For row As Integer = 0 To Me.Rows - 1
            For col As Integer = 0 To Me.Cols - 1
                m_Cells(row, col).BgColor = g_Settings(Enum_ColorTypes.NormalBack)
                SetCellBorders(m_Cells(row, col))
            Next
        Next
        Me.Invalidate()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Shows or hides the selection look on the current cell only, without touching the row/column
    ''' colors.
    ''' </summary>
    Public Sub ShowSelect(ByVal bShow As Boolean)
        m_Cells(RowSel, ColSel).IsSelected = bShow
    End Sub

    Private Sub ctlGrid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
    End Sub

    ''' <summary>
    ''' Forwards a cell's property change to the host unchanged.
    ''' </summary>
    Public Sub CellPropChanged(ByVal row As Integer, ByVal Col As Integer, ByVal CellProps As clsCellProperties)
        RaiseEvent PropsChanged(row, Col, CellProps)

    End Sub

    ''' <summary>
    ''' A value entered inside a cell goes through CellVal so that bounds, visibility, undo and
    ''' ItemChanged all apply.
    ''' </summary>
    Public Sub CellItemChanged(ByVal row As Integer, ByVal col As Integer, ByVal Value As Integer)
        Me.CellVal(row, col) = Value
    End Sub

    ''' <summary>
    ''' Keeps the Ctrl state that digit keys in CellKey rely on, and passes it on to the host.
    ''' </summary>
    Public Sub CtrlDownEvent(ByVal Row As Integer, ByVal Col As Integer)
        m_CtrlDown = True
        Debug.WriteLine("Ctrl is down")
        RaiseEvent CtrlIsDown()
    End Sub

    Public Sub CtrlUpEvent(ByVal Row As Integer, ByVal col As Integer)
        m_CtrlDown = False
        Debug.WriteLine("Ctrl is up")
        RaiseEvent CtrlIsUp()
    End Sub

    ''' <summary>
    ''' Draws the grid into a new bitmap that the caller owns. It paints this control first, then
    ''' each child translated to its own location, then each visible grandchild using that child's
    ''' translation. All of them share one PaintEventArgs that covers the whole control.
    ''' </summary>
    Public Function PaintToBitmap() As Bitmap
        ' Supply the image dimensions to our bitmap creator
        Dim returnValue As New Bitmap(Width, Height)

        ' Create our graphics surface for drawing from the bitmap
        Dim g As Graphics = Graphics.FromImage(returnValue)

        ' Prepare for a complete paint of every control (including us as a control)
        Dim rect As New Rectangle(0, 0, Width, Height)
        Dim arguments As New PaintEventArgs(g, rect)

        ' Tell our main control to render everything (children included)
        InvokePaint(Me, arguments)

        Dim fOffset As New Point(0, 0)

        ' Loop through our child controls (FLAT children only!)
        Dim aChild As Control

        For Each aChild In Controls
            ' The transform is reset for each child so the offsets do not add up.
            g.ResetTransform()
            g.TranslateTransform(fOffset.X + aChild.Location.X, fOffset.Y + aChild.Location.Y)
            InvokePaint(aChild, arguments)
            Dim aChildInChild As Control
            For Each aChildInChild In aChild.Controls
                If aChildInChild.Visible Then
                    InvokePaint(aChildInChild, arguments)
                End If
            Next
        Next
        ' Flushing before disposing makes sure the drawing is complete, and the bitmap stays
        ' usable after the Graphics is disposed.
        g.Flush()
        g.Dispose()

        ' All done
        Return returnValue

    End Function

#End Region

End Class
