Partial Class ctlSymolTool
    Inherits System.Windows.Forms.UserControl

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

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CtlOneSymbolBlank As ctlOneSymbol
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CtlOneSymbolBlank = New SuDoku.ctlOneSymbol
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CtlOneSymbolBlank)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(256, 272)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Set Item"
        '
        'CtlOneSymbolBlank
        '
        Me.CtlOneSymbolBlank.ButtonText = "Clear Highlight"
        Me.CtlOneSymbolBlank.Checked = False
        Me.CtlOneSymbolBlank.Index = 0
        Me.CtlOneSymbolBlank.Location = New System.Drawing.Point(8, 16)
        Me.CtlOneSymbolBlank.Name = "CtlOneSymbolBlank"
        Me.CtlOneSymbolBlank.Size = New System.Drawing.Size(176, 24)
        Me.CtlOneSymbolBlank.Symbol = 0
        Me.CtlOneSymbolBlank.TabIndex = 0
        '
        'ctlSymolTool
        '
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "ctlSymolTool"
        Me.Size = New System.Drawing.Size(272, 288)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
