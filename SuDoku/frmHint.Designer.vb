<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHint
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents cmdWhere As System.Windows.Forms.Button
    Friend WithEvents txtWhere As System.Windows.Forms.TextBox
    Friend WithEvents cmdWhat As System.Windows.Forms.Button
    Friend WithEvents txtWhat As System.Windows.Forms.TextBox
    Friend WithEvents cmdWhy As System.Windows.Forms.Button
    Friend WithEvents txtWhy As System.Windows.Forms.TextBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmHint))
        Me.cmdWhere = New System.Windows.Forms.Button
        Me.txtWhere = New System.Windows.Forms.TextBox
        Me.cmdWhat = New System.Windows.Forms.Button
        Me.txtWhat = New System.Windows.Forms.TextBox
        Me.cmdWhy = New System.Windows.Forms.Button
        Me.txtWhy = New System.Windows.Forms.TextBox
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'cmdWhere
        '
        Me.cmdWhere.Location = New System.Drawing.Point(8, 16)
        Me.cmdWhere.Name = "cmdWhere"
        Me.cmdWhere.Size = New System.Drawing.Size(128, 23)
        Me.cmdWhere.TabIndex = 0
        Me.cmdWhere.Text = "Where should I look?"
        '
        'txtWhere
        '
        Me.txtWhere.Location = New System.Drawing.Point(152, 16)
        Me.txtWhere.Name = "txtWhere"
        Me.txtWhere.ReadOnly = True
        Me.txtWhere.Size = New System.Drawing.Size(120, 20)
        Me.txtWhere.TabIndex = 1
        Me.txtWhere.Text = ""
        '
        'cmdWhat
        '
        Me.cmdWhat.Enabled = False
        Me.cmdWhat.Location = New System.Drawing.Point(8, 56)
        Me.cmdWhat.Name = "cmdWhat"
        Me.cmdWhat.Size = New System.Drawing.Size(128, 23)
        Me.cmdWhat.TabIndex = 2
        Me.cmdWhat.Text = "What should it be?"
        '
        'txtWhat
        '
        Me.txtWhat.Location = New System.Drawing.Point(152, 56)
        Me.txtWhat.Name = "txtWhat"
        Me.txtWhat.ReadOnly = True
        Me.txtWhat.Size = New System.Drawing.Size(32, 20)
        Me.txtWhat.TabIndex = 3
        Me.txtWhat.Text = ""
        '
        'cmdWhy
        '
        Me.cmdWhy.Enabled = False
        Me.cmdWhy.Location = New System.Drawing.Point(8, 96)
        Me.cmdWhy.Name = "cmdWhy"
        Me.cmdWhy.Size = New System.Drawing.Size(128, 23)
        Me.cmdWhy.TabIndex = 4
        Me.cmdWhy.Text = "Why?"
        '
        'txtWhy
        '
        Me.txtWhy.Location = New System.Drawing.Point(8, 128)
        Me.txtWhy.Multiline = True
        Me.txtWhy.Name = "txtWhy"
        Me.txtWhy.ReadOnly = True
        Me.txtWhy.Size = New System.Drawing.Size(336, 200)
        Me.txtWhy.TabIndex = 5
        Me.txtWhy.Text = ""
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancel.Location = New System.Drawing.Point(188, 344)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(72, 23)
        Me.cmdCancel.TabIndex = 8
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdOK
        '
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOK.Location = New System.Drawing.Point(92, 344)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(88, 23)
        Me.cmdOK.TabIndex = 7
        Me.cmdOK.Text = "Make It So"
        Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmHint
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(352, 374)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.txtWhy)
        Me.Controls.Add(Me.cmdWhy)
        Me.Controls.Add(Me.txtWhat)
        Me.Controls.Add(Me.cmdWhat)
        Me.Controls.Add(Me.txtWhere)
        Me.Controls.Add(Me.cmdWhere)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmHint"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Sudoku Hint"
        Me.ResumeLayout(False)

    End Sub

End Class
