''' <summary>
''' Every event this control raises carries Row and Col, so the grid can tell which cell it came
''' from without keeping a reference to the control.
''' </summary>
Public Class ctlCell

    Private m_Number As Integer


    Public CellType As Integer          'tells me whether this is a label, textbox, etc.
    Public Row As Integer
    Public Col As Integer
    ''' <summary>
    ''' xScale and yScale multiply the stored border widths when pens are made: left and right
    ''' borders use xScale, top and bottom use yScale. For example, width 2 with yScale 1.5 gives a
    ''' 3-pixel top pen.
    ''' </summary>
    Public xScale As Single = 1
    Public yScale As Single = 1
    Public GridSize As Integer = 9

    Private Class clsBorder
        Public Width As Single
        Public Color As Color
    End Class


    ''' <summary>
    ''' Indexed by Enum_Side (0 left, 1 right, 2 top, 3 bottom); every slot is filled by InitBorders
    ''' before any paint can read it.
    ''' </summary>
    Private m_Borders(3) As clsBorder
    ''' <summary>
    ''' m_Color is the background currently applied; m_OrigColor holds the color that BgColor last
    ''' replaced, which deselection restores.
    ''' </summary>
    Private m_Color As Color = g_Settings(Enum_ColorTypes.NormalBack)
    Private m_OrigColor As Color = g_Settings(Enum_ColorTypes.NormalBack)

    Public Event ClickHighlight()
    Public Event CellClicked(ByVal Row As Integer, ByVal Col As Integer)
    Public Event CellKey(ByVal row As Integer, ByVal Col As Integer, ByVal e As System.Windows.Forms.KeyEventArgs)
    Public Event CellPropsChanged(ByVal Row As Integer, ByVal Col As Integer, ByVal CellProps As clsCellProperties)
    Public Event CellItemChanged(ByVal Row As Integer, ByVal Col As Integer, ByVal Value As Integer)
    Public Event CtrlIsDown(ByVal Row As Integer, ByVal Col As Integer)
    Public Event CtrlIsUp(ByVal Row As Integer, ByVal Col As Integer)

    Private m_IsSelected As Boolean
    Private m_numType As Enum_NumType
    Private m_bError As Boolean

    Public CellProps As clsCellProperties

    Private m_ToolTip As System.Windows.Forms.ToolTip

    ''' <summary>
    ''' Latch that keeps CtrlIsDown from being raised again while Ctrl auto-repeats; a Ctrl key-up
    ''' on this cell or on CtlAllNums1 clears it.
    ''' </summary>
    Private m_CtrlDown As Boolean = False

    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call


        CellProps = New clsCellProperties

        ' The tooltip is created once and reused for all three surfaces by DoMouseEnter.
        m_ToolTip = New System.Windows.Forms.ToolTip
        m_ToolTip.ShowAlways = True

        ' Runs after InitializeComponent because it sets the child controls' colors; new borders
        ' start with width 0, so none are drawn until a width is set.
        Call InitBorders()

    End Sub

    Public Property NumberType() As Enum_NumType
        Get
            Return m_numType
        End Get
        Set(ByVal Value As Enum_NumType)
            ' Repaints only on a real change; the fore color is chosen inside PaintBorders, so the
            ' new type shows only after this repaint.
            Dim bChanged As Boolean = (m_numType <> Value)
            m_numType = Value
            If (bChanged) Then
                Invalidate()
                Refresh()
            End If
        End Set
    End Property
    Public Property IsSelected() As Boolean
        Get
            Return m_IsSelected
        End Get
        Set(ByVal Value As Boolean)
            Dim bWasSelected As Boolean = m_IsSelected
            m_IsSelected = Value

            ' Selecting takes keyboard focus so KeyDown and KeyUp reach this cell and are
            ' forwarded with its Row and Col. Deselecting a cell that is not selected keeps the
            ' color it has.
            If (m_IsSelected) Then
                Focus()

                'turn bgcolor into the active color
                BgColor = g_Settings(Enum_ColorTypes.ActiveBack)

            ElseIf bWasSelected Then
                BgColor = m_OrigColor

            End If

            Invalidate()
            Refresh()

        End Set
    End Property

    Public Property BgColor() As Color
        Get
            Return m_Color
        End Get
        Set(ByVal Value As Color)
            ' The replaced color is remembered, so a select followed by a deselect puts back the
            ' color that was in place before the select.
            m_OrigColor = m_Color
            m_Color = Value
            BackColor = Value
            lblNumber.BackColor = Value
            CtlAllNums1.BackColor = Value
        End Set
    End Property
    Public Property CellError() As Boolean
        Get
            Return m_bError
        End Get
        Set(ByVal Value As Boolean)

            ' As with NumberType, an error state overrides the symbol color at the next paint, so
            ' the repaint is forced only when the flag flips.
            Dim bChanged As Boolean = (m_bError <> Value)
            m_bError = Value
            If (bChanged) Then
                Invalidate()
                Refresh()
            End If
        End Set
    End Property

    Private Sub InitBorders()

        Dim i As Integer

        For i = 0 To 3
            '0=left, 1=right, 2=top, 3=bottom
            m_Borders(i) = New clsBorder
        Next i

        lblNumber.BackColor = g_Settings(Enum_ColorTypes.NormalBack)
        If (Not (IsNothing(CtlAllNums1))) Then
            CtlAllNums1.BackColor = g_Settings(Enum_ColorTypes.NormalBack)
        End If


    End Sub

    Enum Enum_Side
        Left = 0
        Right = 1
        Top = 2
        Bottom = 3
    End Enum

    ''' <summary>
    ''' Default property, so a caller can write cell(Enum_Side.Top) = 2. Setting a width or color
    ''' does not repaint; the change appears at the next paint.
    ''' </summary>
    Default Public Property BorderWid(ByVal Side As Enum_Side) As Single
        Get
            Return m_Borders(Side).Width
        End Get
        Set(ByVal Value As Single)
            m_Borders(Side).Width = Value
        End Set
    End Property

    Public Property BorderColor(ByVal Side As Enum_Side) As Color
        Get
            Return m_Borders(Side).Color
        End Get
        Set(ByVal Value As Color)
            m_Borders(Side).Color = Value
        End Set
    End Property


    Public Enum Enum_NumType
        Base
        User
        Test
    End Enum

    ''' <summary>
    ''' The stored value is the symbol index; the label shows the text that GetSymbolText maps it
    ''' to.
    ''' </summary>
    Public Property Number(Optional ByVal IsBase As Boolean = False) As Integer
        Get
            Return m_Number
        End Get
        Set(ByVal Value As Integer)

            m_Number = Value
            lblNumber.Text = GetSymbolText(Value)

        End Set
    End Property


    ''' <summary>
    ''' Shows or hides candidate label Index with the text of symbol Sym.
    ''' </summary>
    Public Sub SetPossibleNumber(ByVal Index As Integer, ByVal Sym As Integer, ByVal IsPossible As Boolean)
        CtlAllNums1(Index, Sym) = IsPossible
    End Sub

    ''' <summary>
    ''' Called from the paint of both the label and the control itself, because the label docks to
    ''' Fill and covers the whole cell. Each line runs along an edge of the control, so the pen is
    ''' centered on that edge and only its inner half falls inside.
    ''' </summary>
    Private Sub PaintBorders(ByVal actl As Control, ByVal e As PaintEventArgs)

        Dim bColor As Color
        Dim p As Pen

        With (actl)

            ' An error state wins over the number type; Test and any other type fall through to
            ' dark gray.
            If (m_bError) Then
                actl.ForeColor = g_Settings(Enum_ColorTypes.ErrorSymFore)
            Else
                Select Case m_numType
                    Case Enum_NumType.Base
                        actl.ForeColor = g_Settings(Enum_ColorTypes.BaseSymFore)
                    Case Enum_NumType.User
                        actl.ForeColor = g_Settings(Enum_ColorTypes.UserSymFore)
                    Case Else
                        actl.ForeColor = Color.DarkGray
                End Select
            End If

            '2=top, 3= bottom
            If (m_Borders(2).Width > 0) Then
                'top  
                If (m_IsSelected) Then
                    bColor = g_Settings(Enum_ColorTypes.ActiveBorder)
                Else
                    bColor = m_Borders(2).Color
                End If
                p = New Pen(bColor, m_Borders(2).Width * yScale)
                e.Graphics.DrawLine(p, 0, 0, Me.Width, 0)
                p.Dispose()
            End If
            If (m_Borders(3).Width > 0) Then
                'bottom
                If (m_IsSelected) Then
                    bColor = g_Settings(Enum_ColorTypes.ActiveBorder)
                Else
                    bColor = m_Borders(3).Color
                End If

                p = New Pen(bColor, m_Borders(3).Width * yScale)
                e.Graphics.DrawLine(p, 0, Me.Height, Me.Width, Me.Height)
                p.Dispose()
            End If

            'left
            If (m_Borders(0).Width > 0) Then
                If (m_IsSelected) Then
                    bColor = g_Settings(Enum_ColorTypes.ActiveBorder)
                Else
                    bColor = m_Borders(0).Color
                End If
                p = New Pen(bColor, m_Borders(0).Width * xScale)
                e.Graphics.DrawLine(p, 0, 0, 0, Me.Height)
                p.Dispose()
            End If


            'right

            If (m_Borders(1).Width > 0) Then
                If (m_IsSelected) Then
                    bColor = g_Settings(Enum_ColorTypes.ActiveBorder)
                Else
                    bColor = m_Borders(1).Color
                End If
                p = New Pen(bColor, m_Borders(1).Width * xScale)
                e.Graphics.DrawLine(p, Me.Width, 0, Me.Width, Me.Height)
                p.Dispose()
            End If

        End With

    End Sub

    Private Sub lblNumber_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles lblNumber.Paint

        Call PaintBorders(lblNumber, e)

    End Sub

    Private Sub CtlAllNums1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles CtlAllNums1.Paint

    End Sub

    Private Sub ctlCell_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

        Call PaintBorders(Me, e)

    End Sub
    Private Sub DoCellProps()

        ' The same CellProps instance is handed to the dialog and to the event; the event fires
        ' only when the dialog reports a save.
        Dim f As New frmCellProps

        f.InitForm(CellProps)

        f.ShowDialog()

        If (f.bSaved) Then
            RaiseEvent CellPropsChanged(Row, Col, CellProps)
        End If

        f.Dispose()
    End Sub

    Private Sub SetNumber(ByVal IsBase As Boolean)

        ' Base cells hold the given puzzle symbols and cannot be changed from here.
        If (m_numType = Enum_NumType.Base) Then
            Exit Sub
        End If

        Dim f As New frmSetNumber

        ' The dialog is centered horizontally on the cell's top-left corner and placed just below
        ' it. For example, a cell at screen (200,100) with height 42 and a 120-wide dialog gives
        ' Left 140, Top 142.
        Dim pos As Point = Me.PointToScreen(New Point(0, 0))
        f.Left = pos.X - (f.Width / 2)
        f.Top = pos.Y + Me.Height
        f.InitForm()
        f.cboNums.Text = GetSymbolText(Number(IsBase))
        f.ShowDialog()

        ' The cell's own Number is not changed here; only the symbol index carried by
        ' CellItemChanged reports the choice.
        If (f.bSaved) Then
            RaiseEvent CellItemChanged(Row, Col, GetSymbolIndex(f.cboNums.Text))
        End If

        f.Dispose()

    End Sub

    Private Sub lblNumber_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblNumber.DoubleClick

        Call DoCellProps()

    End Sub

    ''' <summary>
    ''' Hover color is painted on all three surfaces so the whole square lights up, whichever child
    ''' has the mouse.
    ''' </summary>
    Private Sub DoMouseEnter()

        BackColor = g_Settings(Enum_ColorTypes.MouseOverBack)
        lblNumber.BackColor = g_Settings(Enum_ColorTypes.MouseOverBack)
        CtlAllNums1.BackColor = g_Settings(Enum_ColorTypes.MouseOverBack)

        If (IsNothing(CellProps)) Then
            Exit Sub
        End If

        If (IsNothing(CellProps.Comment)) Then
            Exit Sub
        End If

        ' Tooltips are set only when there is a nonempty comment; a missing CellProps or comment
        ' leaves just the hover color.
        If (CellProps.Comment.Length = 0) Then
            Exit Sub
        End If

        m_ToolTip.SetToolTip(Me, CellProps.Comment)
        m_ToolTip.SetToolTip(lblNumber, CellProps.Comment)
        m_ToolTip.SetToolTip(CtlAllNums1, CellProps.Comment)
        CtlAllNums1.SetHoverTip(m_ToolTip, CellProps.Comment)

    End Sub
    Private Sub DoMouseLeave()

        ' Restores m_Color rather than the normal color, so a selected cell goes back to its
        ' active color when the mouse leaves.
        BackColor = m_Color
        lblNumber.BackColor = m_Color
        CtlAllNums1.BackColor = m_Color
    End Sub

    Private Sub DoRightClick()

        ' Base cells get no context menu, which keeps both Set Symbol and Enter Possibilities off
        ' given cells.
        If (m_numType = Enum_NumType.Base) Then
            Exit Sub
        End If
        ContextMenu1.Show(Me, New Point(1, 1))

    End Sub

    Private Sub lblNumber_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblNumber.MouseEnter

        Call DoMouseEnter()
    End Sub

    Private Sub lblNumber_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblNumber.MouseLeave
        Call DoMouseLeave()
    End Sub


    Private Sub mnuSetNumber_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSetNumber.Click

        Call SetNumber(False)

    End Sub

    Private Sub MenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        RaiseEvent ClickHighlight()

    End Sub

    Private Sub ctlCell_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp

        RaiseEvent CellKey(Row, Col, e)
        If (e.KeyCode = Keys.ControlKey) Then
            RaiseEvent CtrlIsUp(Row, Col)
            m_CtrlDown = False
        End If

    End Sub

    Private Sub CtlAllNums1_AllNumClicked() Handles CtlAllNums1.AllNumClicked
        RaiseEvent CellClicked(Row, Col)
    End Sub

    Private Sub CtlAllNums1_AllNumKey(ByVal e As System.Windows.Forms.KeyEventArgs) Handles CtlAllNums1.AllNumKey
        RaiseEvent CellKey(Row, Col, e)
    End Sub

    Private Sub CtlAllNums1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles CtlAllNums1.DoubleClick
        Call DoCellProps()
    End Sub

    Private Sub CtlAllNums1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CtlAllNums1.MouseEnter
        Call DoMouseEnter()
    End Sub

    Private Sub CtlAllNums1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CtlAllNums1.MouseLeave
        Call DoMouseLeave()
    End Sub


    Private Sub CtlAllNums1_AllNumMouseEnter() Handles CtlAllNums1.AllNumMouseEnter
        Call DoMouseEnter()
    End Sub

    Private Sub CtlAllNums1_AllNumMouseLeave() Handles CtlAllNums1.AllNumMouseLeave
        Call DoMouseLeave()
    End Sub

    Private Sub CtlAllNums1_AllNumRightClicked() Handles CtlAllNums1.AllNumRightClicked
        RaiseEvent CellClicked(Row, Col)
        Call DoRightClick()
    End Sub

    Private Sub mnuEnterPossibles_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEnterPossibles.Click
        Call DoCellProps()
    End Sub

    Private Sub lblNumber_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblNumber.MouseUp

        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                RaiseEvent CellClicked(Row, Col)
            Case Windows.Forms.MouseButtons.Right
                ' CellClicked is raised before the menu opens, so the grid can select this cell
                ' first and the menu acts on the cell the user sees as current.
                RaiseEvent CellClicked(Row, Col)

                DoRightClick()
        End Select


    End Sub

    Private Sub ctlCell_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp

        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                RaiseEvent CellClicked(Row, Col)

            Case Windows.Forms.MouseButtons.Right
                RaiseEvent CellClicked(Row, Col)
                DoRightClick()
        End Select

    End Sub

    Private Sub ctlCell_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DoubleClick

        Call DoCellProps()

    End Sub


    Private Sub CtlAllNums1_AllNumDoubleClick() Handles CtlAllNums1.AllNumDoubleClick
        Call DoCellProps()
    End Sub

    Private Sub ctlCell_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
        MyBase.KeyDown

        ' Only the first Ctrl press is reported; later KeyDowns while the latch is set are
        ' ignored, including other keys.
        If (Not (m_CtrlDown)) Then
            m_CtrlDown = (e.KeyCode = Keys.ControlKey)
            If (m_CtrlDown) Then
                RaiseEvent CtrlIsDown(Row, Col)
            End If
        End If


    End Sub

    Private Sub CtlAllNums1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CtlAllNums1.KeyDown

        If (Not (m_CtrlDown)) Then

            m_CtrlDown = (e.KeyCode = Keys.ControlKey)
            If (m_CtrlDown) Then
                RaiseEvent CtrlIsDown(Row, Col)
            End If
        End If

    End Sub
    Private Sub CtlAllNums1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CtlAllNums1.KeyUp

        ' Clears the latch so the next Ctrl press raises CtrlIsDown again.
        If (e.KeyCode = Keys.ControlKey) Then
            RaiseEvent CtrlIsUp(Row, Col)
            m_CtrlDown = False
        End If
    End Sub

    ''' <summary>
    ''' Adds pNum to the candidate list if absent, or removes it if present. MyPossibilities must
    ''' not be Nothing, since both UBound and For Each fail on a null array; an empty list has upper
    ''' bound -1.
    ''' </summary>
    Public Sub TogglePossible(ByVal pNum As Integer)

        'generates new possibles array

        Dim iPos As Integer = -1
        Dim i As Integer
        i = 0
        Dim iOrigUbound As Integer = UBound(CellProps.MyPossibilities)

        Dim iNumber As Integer

        ' iPos ends as the index of the first match, or stays -1 when pNum is not in the list.
        For Each iNumber In CellProps.MyPossibilities
            If (iNumber = pNum) Then
                iPos = i            'this will be the position to remove
                Exit For
            End If

            i += 1
        Next


        If (iPos >= 0) Then

            'remove the number
            If (iOrigUbound > 0) Then

                ' Copy with the match skipped. For {2,5,7} and pNum 5: iPos is 1 and the buffer
                ' holds two slots, i=0 copies 2, i=1 is skipped, and i=2 copies 7 into slot 1,
                ' giving {2,7}.
                Dim iBuff(iOrigUbound - 1) As Integer

                For i = 0 To iOrigUbound
                    If (i < iPos) Then
                        iBuff(i) = CellProps.MyPossibilities(i)
                    ElseIf (i > iPos) Then
                        'from there on
                        iBuff(i - 1) = CellProps.MyPossibilities(i)
                    End If
                Next i

                ReDim CellProps.MyPossibilities(iOrigUbound - 1)
                For i = 0 To (iOrigUbound - 1)
                    CellProps.MyPossibilities(i) = iBuff(i)
                Next i
            Else
                ' Removing the only candidate leaves a zero-length array (upper bound -1), which
                ' the add branch below handles on the next toggle.
                ReDim CellProps.MyPossibilities(-1)
            End If


        Else

            ' Adding appends at the end and then sorts, keeping the list ascending. For example,
            ' toggling 4 on {2,7} gives {2,7,4} and then {2,4,7}.
            If (iOrigUbound >= 0) Then
                'add the number
                ReDim Preserve CellProps.MyPossibilities(iOrigUbound + 1)
                CellProps.MyPossibilities(iOrigUbound + 1) = pNum
                Array.Sort(CellProps.MyPossibilities)
            Else
                ReDim CellProps.MyPossibilities(0)
                CellProps.MyPossibilities(0) = pNum
            End If
        End If

    End Sub

End Class
