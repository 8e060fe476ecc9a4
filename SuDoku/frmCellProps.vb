Public Class frmCellProps

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub


#End Region

    ''' <summary>
    ''' Holds the cell passed to InitForm; IsPossible and SaveInfo both read it, so InitForm must
    ''' run before either.
    ''' </summary>
    Private m_CellProps As clsCellProperties
    ''' <summary>
    ''' Stays False until OK is pressed, so after the dialog closes the caller can tell whether the
    ''' cell was written back.
    ''' </summary>
    Public bSaved As Boolean


    ''' <summary>
    ''' Lays checkboxes out column by column, four per column, 53 pixels apart horizontally; e.g.
    ''' SymNo 6 becomes 5, giving column 1 and row 1, so Left = 5 + 53 = 58 and Top = 15 + (Height +
    ''' 3).
    ''' </summary>
    Private Sub SetcbSize(ByVal acb As CheckBox, ByVal SymNo As Integer)
        acb.Width = 50
        SymNo -= 1
        Dim HowMany As Integer
        HowMany = SymNo \ 4
        Dim HowManyRows As Integer
        HowManyRows = SymNo Mod 4
        acb.Left = 5 + (acb.Width + 3) * HowMany
        acb.Top = 15 + (acb.Height + 3) * HowManyRows
    End Sub

    ''' <summary>
    ''' Linear search of the cell's possibility list; a missing or empty list means no symbol is
    ''' possible.
    ''' </summary>
    Private Function IsPossible(ByVal aSymNo As Integer) As Boolean
        Dim SymNo As Integer
        If IsNothing(m_CellProps.MyPossibilities) Then
            Return False
        End If
        ' An upper bound of -1 is the empty array SaveInfo creates when no box is checked.
        If UBound(m_CellProps.MyPossibilities) < 0 Then
            Return False
        End If
        For Each SymNo In m_CellProps.MyPossibilities
            If SymNo = aSymNo Then
                Return True
            End If
        Next

        Return False
    End Function

    Public Sub InitForm(ByVal CellProps As clsCellProperties)
        Dim alabel As CheckBox
        Dim i As Integer
        Try
            bSaved = False
            m_CellProps = CellProps
            ' Symbols are numbered from 1, and each box is named cbSym plus that number, which is
            ' the prefix SaveInfo filters on.
            For i = 1 To g_Symbols.NumSyms
                alabel = New CheckBox
                SetcbSize(alabel, i)
                alabel.Text = GetSymbolText(i)
                alabel.Name = "cbSym" & i
                alabel.Checked = IsPossible(i)
                gbSymbols.Controls.Add(alabel)
            Next
            If IsNothing(CellProps.Comment) Then
                txtComment.Text = ""
            Else
                txtComment.Text = CellProps.Comment
            End If
        Catch ex As Exception
            ' Errors are only logged, so the form still opens with whatever boxes were added
            ' before the failure.
            Debug.WriteLine("Error in frmCellProps.InitForm " & ex.ToString)
        End Try
    End Sub

    Private Sub SaveInfo()
        Dim aCtrl As Control
        Dim acb As CheckBox
        Dim SymsChosen As Integer
        SymsChosen = 0
        For Each aCtrl In gbSymbols.Controls
            If aCtrl.Name.StartsWith("cbSym") Then
                acb = CType(aCtrl, CheckBox)
                If acb.Checked Then
                    SymsChosen += 1
                End If
            End If
        Next
        ' Two passes: the first sizes the array, so with nothing checked the bound becomes -1.
        ReDim m_CellProps.MyPossibilities(SymsChosen - 1)
        If SymsChosen > 0 Then
            SymsChosen = 0
            For Each aCtrl In gbSymbols.Controls
                If aCtrl.Name.StartsWith("cbSym") Then
                    acb = CType(aCtrl, CheckBox)
                    If acb.Checked Then
                        ' The stored index is looked up from the box's caption, not its name.
                        m_CellProps.MyPossibilities(SymsChosen) = GetSymbolIndex(acb.Text)
                        SymsChosen += 1
                    End If
                End If
            Next
        End If
        m_CellProps.Comment = txtComment.Text
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        bSaved = False
        ' The designer also sets this button's DialogResult to Cancel.
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Saves before flagging and closing, so bSaved is True only after the cell has been
        ' written.
        SaveInfo()
        bSaved = True
        Me.Close()
    End Sub
End Class
