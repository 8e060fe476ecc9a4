Public Class frmHint
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The Windows Form Designer calls InitializeComponent here to create the Where, What and Why
    ''' buttons, their text boxes, and the OK and Cancel buttons.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    ''' <summary>
    ''' m_Grid is the board the hints are searched on and explained from; m_Solution is read only by
    ''' DoAGuess, to supply the value for a guessed square.
    ''' </summary>
    Private m_Grid As clsGrid
    Private m_Solution As clsGrid
    ''' <summary>
    ''' One clsHint object is created per IntiForm and reused by every search, so each Where click
    ''' overwrites the previous hint's fields.
    ''' </summary>
    Private m_Hint As clsHint
    Private m_ApplyHint As Boolean
    Private m_GotHint As Boolean

    ''' <summary>
    ''' The caller reads the found hint through this property after the dialog closes, and applies
    ''' it only when ApplyHint is True.
    ''' </summary>
    Public ReadOnly Property Hint() As clsHint
        Get
            Return m_Hint
        End Get
    End Property

    Public ReadOnly Property ApplyHint() As Boolean
        Get
            Return m_ApplyHint
        End Get
    End Property
    ''' <summary>
    ''' IntiForm must run before the dialog is shown, because every search and explanation
    ''' dereferences m_Grid and m_Hint. It does not reset m_ApplyHint.
    ''' </summary>
    Public Sub IntiForm(ByVal aGrid As clsGrid, ByVal Solution As clsGrid)
        m_Grid = aGrid
        m_Solution = Solution
        m_Hint = New clsHint
        m_GotHint = False
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        m_ApplyHint = False
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        m_ApplyHint = m_GotHint
        Me.Close()
    End Sub
    ''' <summary>
    ''' Scans row by row and stops at the first unassigned square whose Possibilities array holds
    ''' exactly one value. For example, Possibilities = {7} has UBound 0, so the hint is 7. Squares
    ''' whose Possibilities is Nothing are skipped.
    ''' </summary>
    Private Sub GetSingleOption()
        Dim Row As Integer
        Dim Col As Integer

        For Row = 0 To m_Grid.Rows - 1
            For Col = 0 To m_Grid.Cols - 1
                If Not m_Grid.Items(Row, Col).Assigned And Not IsNothing(m_Grid.Items(Row, Col).Possibilities) Then
                    If UBound(m_Grid.Items(Row, Col).Possibilities) = 0 Then
                        m_GotHint = True
                        m_Hint.Row = Row
                        m_Hint.Col = Col
                        m_Hint.Num = m_Grid.Items(Row, Col).Possibilities(0)
                        m_Hint.HintType = Enum_HintType.SingleOption
                        Exit Sub
                    End If
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' The grid's own area check does the work here; a Nothing result leaves m_GotHint as it was,
    ''' so the caller can fall through to the next strategy.
    ''' </summary>
    Private Sub GetAreaOptions()
        Dim Result As clsHint

        Result = m_Grid.CheckAllAreasHint
        If Not IsNothing(Result) Then
            m_GotHint = True
            m_Hint.Row = Result.Row
            m_Hint.Col = Result.Col
            m_Hint.Num = Result.Num
            m_Hint.HintType = Result.HintType
        End If
    End Sub
    ''' <summary>
    ''' Among unassigned squares that still have Possibilities and whose solution square is
    ''' assigned, this picks the one with the fewest possibilities and takes its value from the
    ''' solution. UBound is one less than the count, and the limit starts at Rows. On a 9-row grid,
    ''' even a square with all 9 values (UBound 8) qualifies. The strict &lt; keeps the first square
    ''' in row-major order on ties.
    ''' </summary>
    Private Sub DoAGuess()
        Dim Row As Integer
        Dim Col As Integer
        Dim NumPossibilities As Integer
        Dim LeastNumPossibilities As Integer = m_Grid.Rows

        For Row = 0 To m_Grid.Rows - 1
            For Col = 0 To m_Grid.Cols - 1
                If Not m_Grid.Items(Row, Col).Assigned And Not IsNothing(m_Grid.Items(Row, Col).Possibilities) And m_Solution.Items(Row, Col).Assigned Then
                    NumPossibilities = UBound(m_Grid.Items(Row, Col).Possibilities)
                    If NumPossibilities < LeastNumPossibilities Then
                        LeastNumPossibilities = NumPossibilities
                        m_GotHint = True
                        m_Hint.Row = Row
                        m_Hint.Col = Col
                        m_Hint.Num = m_Solution.Items(Row, Col).Num
                        m_Hint.HintType = Enum_HintType.Guess
                    End If
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Strategies are tried cheapest first: single option, then area checks. Next, after
    ''' m_Grid.CheckForMusts(False), both are retried with UseMust set. A guess from the solution
    ''' comes last. UseMust is recorded so WhyNotaNum can word its fallback reason.
    ''' </summary>
    Private Sub GetNextHint()
        m_Hint.UseMust = False
        m_GotHint = False
        GetSingleOption()
        If Not m_GotHint Then
            GetAreaOptions()
        End If

        If Not m_GotHint Then
            m_Hint.UseMust = True
            m_Grid.CheckForMusts(False)
            GetSingleOption()
            If Not m_GotHint Then
                GetAreaOptions()
            End If
        End If

        If Not m_GotHint Then
            DoAGuess()
            If m_GotHint Then
                MsgBox("No logical move left, you have to make a guess")
            End If
        End If

        If m_GotHint Then
            cmdWhat.Enabled = True
            ' + binds tighter than &, so the zero-based index is shifted before joining; Row 0,
            ' Col 4 shows "Row 1, Column 5".
            txtWhere.Text = "Row " & m_Hint.Row + 1 & ", Column " & m_Hint.Col + 1
        Else
            cmdWhat.Enabled = False
            txtWhere.Text = "I have no hint at this time"
        End If
    End Sub
    Private Sub cmdWhere_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdWhere.Click
        ' GetNextHint may disable this button again when no hint is found, so the enable here is
        ' only provisional. The previous hint's value and reason are cleared, and Why waits for What.
        cmdWhat.Enabled = True
        cmdWhy.Enabled = False
        txtWhat.Text = ""
        txtWhy.Text = ""
        GetNextHint()
    End Sub

    Private Sub cmdWhat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdWhat.Click
        cmdWhy.Enabled = True
        ' Revealing the value unlocks Why, which keeps the Where → What → Why order the buttons
        ' start in.
        txtWhat.Text = GetSymbolText(m_Hint.Num)
    End Sub
    ''' <summary>
    ''' Returns the first reason found, checking in order: the square already holds a value, then
    ''' another square in its row, then its column, then its box holds Num. If none applies, the
    ''' wording depends on whether the hint needed the must check.
    ''' </summary>
    Private Function WhyNotaNum(ByVal Row As Integer, ByVal Col As Integer, ByVal Num As Integer) As String
        Dim Answer As String = "Row " & Row + 1 & ", Column " & Col + 1 & " cannot be a " & GetSymbolText(Num) & " because "
        Dim r As Integer
        Dim c As Integer
        Dim i As Integer
        Dim j As Integer
        With m_Grid
            If .Items(Row, Col).Assigned Then
                Return Answer & " it is already a " & GetSymbolText(.Items(Row, Col).Num) & "."
            Else
                'First check row 
                For c = 0 To .Cols - 1
                    If c <> Col Then
                        If .Items(Row, c).Assigned Then
                            If .Items(Row, c).Num = Num Then
                                Return Answer & "Row " & Row + 1 & " Column " & c + 1 & " is a " & GetSymbolText(Num) & "."
                            End If
                        End If
                    End If
                Next c
                'then check column
                For r = 0 To .Rows - 1
                    If r <> Row Then
                        If .Items(r, Col).Assigned Then
                            If .Items(r, Col).Num = Num Then
                                Return Answer & "Row " & r + 1 & " Column " & Col + 1 & " is a " & GetSymbolText(Num) & "."
                            End If
                        End If
                    End If
                Next
                'then box
                Dim BoxArea As Rectangle = .GetLocalAreaByCell(Row, Col)
                For i = BoxArea.Y To BoxArea.Y + BoxArea.Height - 1
                    For j = BoxArea.X To BoxArea.X + BoxArea.Width - 1
                        If .Items(i, j).Assigned Then
                            If .Items(i, j).Num = Num Then
                                Return Answer & "Row " & i + 1 & " Column " & j + 1 & " is a " & GetSymbolText(Num) & "."
                            End If
                        End If
                    Next
                Next
                'Not sure
                If m_Hint.UseMust Then
                    Return Answer & " it must be used in another box (sorry - more exact details in a future update)."
                Else
                    Return Answer & " I'm not sure (sorry - more exact details in a future update)."
                End If
            End If
        End With

    End Function
    ''' <summary>
    ''' Builds m_Hint.Reason according to the hint type, explaining each ruled-out alternative with
    ''' WhyNotaNum.
    ''' </summary>
    Private Sub GetWhyText()

        Dim BoxArea As Rectangle = m_Grid.GetLocalAreaByCell(m_Hint.Row, m_Hint.Col)
        Dim r As Integer
        Dim c As Integer
        Dim i As Integer
        Dim j As Integer

        Select Case m_Hint.HintType
            Case Enum_HintType.SingleOption
                m_Hint.Reason = "Row " & m_Hint.Row + 1 & ", Column " & m_Hint.Col + 1 & " is a " & GetSymbolText(m_Hint.Num)
                m_Hint.Reason = m_Hint.Reason & " because the only possible option for that square is a " & GetSymbolText(m_Hint.Num) & ":" & vbCrLf
                ' Values are taken to run from 1 to Rows. With 9 rows and Num 4, this adds eight
                ' lines, one each for 1–3 and 5–9.
                For i = 1 To m_Grid.Rows
                    If i <> m_Hint.Num Then
                        m_Hint.Reason = m_Hint.Reason & vbCrLf & WhyNotaNum(m_Hint.Row, m_Hint.Col, i)
                    End If
                Next i
            Case Enum_HintType.AreaRow
                m_Hint.Reason = "Row " & m_Hint.Row + 1 & ", Column " & m_Hint.Col + 1 & " is a " & GetSymbolText(m_Hint.Num)
                m_Hint.Reason = m_Hint.Reason & " because it is the only square in row " & m_Hint.Row + 1 & " that can be a " & GetSymbolText(m_Hint.Num) & ":" & vbCrLf
                ' For a row hint, the same Num is explained away for every other square in that
                ' row.
                For c = 0 To m_Grid.Cols - 1
                    If c <> m_Hint.Col Then
                        m_Hint.Reason = m_Hint.Reason & vbCrLf & WhyNotaNum(m_Hint.Row, c, m_Hint.Num)
                    End If
                Next
            Case Enum_HintType.AreaCol
                m_Hint.Reason = "Row " & m_Hint.Row + 1 & ", Column " & m_Hint.Col + 1 & " is a " & GetSymbolText(m_Hint.Num)
                m_Hint.Reason = m_Hint.Reason & " because it is the only square in column " & m_Hint.Col + 1 & " that can be a " & GetSymbolText(m_Hint.Num) & ":" & vbCrLf
                For r = 0 To m_Grid.Rows - 1
                    If r <> m_Hint.Row Then
                        m_Hint.Reason = m_Hint.Reason & vbCrLf & WhyNotaNum(r, m_Hint.Col, m_Hint.Num)
                    End If
                Next
            Case Enum_HintType.AreaBox
                m_Hint.Reason = "Row " & m_Hint.Row + 1 & ", Column " & m_Hint.Col + 1 & " is a " & GetSymbolText(m_Hint.Num)
                m_Hint.Reason = m_Hint.Reason & " because it is the only square in that box than can be a " & GetSymbolText(m_Hint.Num) & ":" & vbCrLf
                For i = BoxArea.Y To BoxArea.Y + BoxArea.Height - 1
                    For j = BoxArea.X To BoxArea.X + BoxArea.Width - 1
                        ' The Or skips only the hint square itself; other squares sharing its row
                        ' or column inside the box are still explained.
                        If i <> m_Hint.Row Or j <> m_Hint.Col Then
                            m_Hint.Reason = m_Hint.Reason & vbCrLf & WhyNotaNum(i, j, m_Hint.Num)
                        End If
                    Next
                Next
            Case Enum_HintType.Guess
                m_Hint.Reason = "Row " & m_Hint.Row + 1 & ", Column " & m_Hint.Col + 1 & " is a " & GetSymbolText(m_Hint.Num)
                ' A guess has no deduction behind it, so no per-value explanation is added.
                m_Hint.Reason = m_Hint.Reason & vbCrLf & "This is a guess"
            Case Else
                m_Hint.Reason = m_Hint.HintType.ToString
        End Select
    End Sub
    Private Sub cmdWhy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdWhy.Click
        ' The reason is rebuilt on each click from the current m_Hint.
        GetWhyText()
        txtWhy.Text = m_Hint.Reason
    End Sub
End Class
''' <summary>
''' This is a plain carrier for one hint. Row and Col are zero-based, Num is the value to place, and
''' Reason stays empty until Why is pressed.
''' </summary>
Public Class clsHint
    Public Row As Integer
    Public Col As Integer
    Public Num As Integer
    Public HintType As Enum_HintType
    Public Reason As String
    ''' <summary>
    ''' UseMust is set when the hint was only found after CheckForMusts.
    ''' </summary>
    Public UseMust As Boolean
End Class
