Option Explicit On
Option Strict On
''' <summary>
''' Nine 12-pixel labels fill a 36-by-36 square in three columns: lbl1 to lbl3 run down the left
''' column, lbl4 to lbl6 down the middle and lbl7 to lbl9 down the right. Each public member acts
''' either on all nine labels or on one label picked by its number.
''' </summary>
Public Class ctlAllNums

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' None of these events carries the label or the cell position, so a handler must already know
    ''' which cell's control it is listening to.
    ''' </summary>
    Public Event AllNumClicked()
    Public Event AllNumRightClicked()
    Public Event AllNumKey(ByVal e As System.Windows.Forms.KeyEventArgs)
    Public Event AllNumMouseEnter()
    Public Event AllNumMouseLeave()
    Public Event AllNumDoubleClick()

#Region " Routines - Public "

    ''' <summary>
    ''' Every label gets the one colour read from g_Settings. Until this runs, the labels keep the
    ''' ControlDarkDark colour set in InitializeComponent.
    ''' </summary>
    Public Sub ResetColors()
        lbl1.ForeColor = g_Settings(Enum_ColorTypes.PossibleSymFore)
        lbl2.ForeColor = g_Settings(Enum_ColorTypes.PossibleSymFore)
        lbl3.ForeColor = g_Settings(Enum_ColorTypes.PossibleSymFore)
        lbl4.ForeColor = g_Settings(Enum_ColorTypes.PossibleSymFore)
        lbl5.ForeColor = g_Settings(Enum_ColorTypes.PossibleSymFore)
        lbl6.ForeColor = g_Settings(Enum_ColorTypes.PossibleSymFore)
        lbl7.ForeColor = g_Settings(Enum_ColorTypes.PossibleSymFore)
        lbl8.ForeColor = g_Settings(Enum_ColorTypes.PossibleSymFore)
        lbl9.ForeColor = g_Settings(Enum_ColorTypes.PossibleSymFore)
    End Sub

    ''' <summary>
    ''' Hides the nine candidate labels and gives them the possible-text colour of the settings.
    ''' </summary>
    Public Sub ResetPossibles()
        For Each lbl As Control In Controls
            lbl.Visible = False
        Next
        ResetColors()
    End Sub

    ''' <summary>
    ''' The tip goes on each label rather than on the control, because the visible labels cover the
    ''' control's whole surface. Calling this again with the same ToolTip replaces the earlier text.
    ''' </summary>
    Public Sub SetHoverTip(ByVal att As ToolTip, ByVal Comment As String)
        att.SetToolTip(lbl1, Comment)
        att.SetToolTip(lbl2, Comment)
        att.SetToolTip(lbl3, Comment)
        att.SetToolTip(lbl4, Comment)
        att.SetToolTip(lbl5, Comment)
        att.SetToolTip(lbl6, Comment)
        att.SetToolTip(lbl7, Comment)
        att.SetToolTip(lbl8, Comment)
        att.SetToolTip(lbl9, Comment)
    End Sub

#End Region    '  Routines - Public

#Region " Properties "

    ''' <summary>
    ''' As the default property, it lets a caller write ctl(5, sym) = True. num picks a label in the
    ''' column order described above, and sym is read only by the setter.
    ''' </summary>
    Default Property NumVisible(ByVal num As Int32, ByVal sym As Int32) As Boolean
        Get
            ' When num is outside 1 to 9, no case matches and the getter returns False.
            Select Case num
                Case 1 : Return lbl1.Visible
                Case 2 : Return lbl2.Visible
                Case 3 : Return lbl3.Visible
                Case 4 : Return lbl4.Visible
                Case 5 : Return lbl5.Visible
                Case 6 : Return lbl6.Visible
                Case 7 : Return lbl7.Visible
                Case 8 : Return lbl8.Visible
                Case 9 : Return lbl9.Visible
            End Select
        End Get
        Set(ByVal Value As Boolean)
            ' The setter writes both visibility and text, so hiding a candidate still relabels it
            ' with GetSymbolText(sym). A num outside 1 to 9 changes nothing.
            Select Case num
                Case 1 : lbl1.Visible = Value : lbl1.Text = Common.GetSymbolText(sym)
                Case 2 : lbl2.Visible = Value : lbl2.Text = Common.GetSymbolText(sym)
                Case 3 : lbl3.Visible = Value : lbl3.Text = Common.GetSymbolText(sym)
                Case 4 : lbl4.Visible = Value : lbl4.Text = Common.GetSymbolText(sym)
                Case 5 : lbl5.Visible = Value : lbl5.Text = Common.GetSymbolText(sym)
                Case 6 : lbl6.Visible = Value : lbl6.Text = Common.GetSymbolText(sym)
                Case 7 : lbl7.Visible = Value : lbl7.Text = Common.GetSymbolText(sym)
                Case 8 : lbl8.Visible = Value : lbl8.Text = Common.GetSymbolText(sym)
                Case 9 : lbl9.Visible = Value : lbl9.Text = Common.GetSymbolText(sym)
            End Select
        End Set
    End Property

#End Region    '  Properties

#Region " Routines - Events "

    ''' <summary>
    ''' Labels cannot take focus, so keys arrive only while the control itself has focus. The
    ''' KeyEventArgs are passed on unchanged.
    ''' </summary>
    Private Sub ctlAllNums_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        RaiseEvent AllNumKey(e)
    End Sub

    ''' <summary>
    ''' A click by the mouse is reported by the labels' MouseUp handler below, so only other clicks
    ''' are passed on here.
    ''' </summary>
    Private Sub Label_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl9.Click, lbl8.Click, lbl7.Click, lbl6.Click, lbl5.Click, lbl4.Click, lbl3.Click, lbl2.Click, lbl1.Click
        If Not TypeOf e Is MouseEventArgs Then RaiseEvent AllNumClicked()
    End Sub

    Private Sub label_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl9.MouseEnter, lbl8.MouseEnter, lbl7.MouseEnter, lbl6.MouseEnter, lbl5.MouseEnter, lbl4.MouseEnter, lbl3.MouseEnter, lbl2.MouseEnter, lbl1.MouseEnter
        RaiseEvent AllNumMouseEnter()
    End Sub

    Private Sub lable_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl9.MouseLeave, lbl8.MouseLeave, lbl7.MouseLeave, lbl6.MouseLeave, lbl5.MouseLeave, lbl4.MouseLeave, lbl3.MouseLeave, lbl2.MouseLeave, lbl1.MouseLeave
        RaiseEvent AllNumMouseLeave()
    End Sub

    ''' <summary>
    ''' Hidden labels take no mouse input, so a click on a cleared candidate position lands here
    ''' instead. Buttons other than left and right are ignored.
    ''' </summary>
    Private Sub ctlAllNums_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                RaiseEvent AllNumClicked()
            Case Windows.Forms.MouseButtons.Right
                RaiseEvent AllNumRightClicked()
        End Select
    End Sub

    ''' <summary>
    ''' All nine labels share this handler, with the same left and right mapping as the
    ''' control-level one. The board therefore sees the same events whether or not the candidate
    ''' under the pointer is visible.
    ''' </summary>
    Private Sub lbl1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbl1.MouseUp, lbl2.MouseUp, lbl3.MouseUp, lbl4.MouseUp, lbl5.MouseUp, lbl6.MouseUp, lbl7.MouseUp, lbl8.MouseUp, lbl9.MouseUp
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                RaiseEvent AllNumClicked()
            Case Windows.Forms.MouseButtons.Right
                RaiseEvent AllNumRightClicked()
        End Select
    End Sub

    Private Sub lbl1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl1.DoubleClick, lbl2.DoubleClick, lbl3.DoubleClick, lbl4.DoubleClick, lbl5.DoubleClick, lbl6.DoubleClick, lbl7.DoubleClick, lbl8.DoubleClick, lbl9.DoubleClick
        RaiseEvent AllNumDoubleClick()
    End Sub

#End Region    '  Routines - Events

End Class
