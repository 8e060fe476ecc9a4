Partial Class ctlCell
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents lblNumber As System.Windows.Forms.Label
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuSetNumber As System.Windows.Forms.MenuItem
    Friend WithEvents CtlAllNums1 As SuDoku.ctlAllNums
    Friend WithEvents mnuEnterPossibles As System.Windows.Forms.MenuItem
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblNumber = New System.Windows.Forms.Label
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.mnuSetNumber = New System.Windows.Forms.MenuItem
        Me.mnuEnterPossibles = New System.Windows.Forms.MenuItem
        Me.CtlAllNums1 = New SuDoku.ctlAllNums
        Me.SuspendLayout()
        '
        'lblNumber
        '
        Me.lblNumber.BackColor = System.Drawing.SystemColors.Control
        Me.lblNumber.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumber.Location = New System.Drawing.Point(0, 0)
        Me.lblNumber.Name = "lblNumber"
        Me.lblNumber.Size = New System.Drawing.Size(42, 42)
        Me.lblNumber.TabIndex = 1
        Me.lblNumber.Text = "1"
        Me.lblNumber.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSetNumber, Me.mnuEnterPossibles})
        '
        'mnuSetNumber
        '
        Me.mnuSetNumber.Index = 0
        Me.mnuSetNumber.Text = "Set Symbol"
        '
        'mnuEnterPossibles
        '
        Me.mnuEnterPossibles.Index = 1
        Me.mnuEnterPossibles.Text = "Enter Possibilities"
        '
        'CtlAllNums1
        '
        Me.CtlAllNums1.Location = New System.Drawing.Point(3, 3)
        Me.CtlAllNums1.Name = "CtlAllNums1"
        Me.CtlAllNums1.Size = New System.Drawing.Size(36, 36)
        Me.CtlAllNums1.TabIndex = 2
        '
        'ctlCell
        '
        Me.Controls.Add(Me.lblNumber)
        Me.Controls.Add(Me.CtlAllNums1)
        Me.Name = "ctlCell"
        Me.Size = New System.Drawing.Size(42, 42)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
