Partial Class frmPrintOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
    Friend WithEvents rbStandard As System.Windows.Forms.RadioButton
    Friend WithEvents rbFit As System.Windows.Forms.RadioButton
    Friend WithEvents rbScale As System.Windows.Forms.RadioButton
    Friend WithEvents txtScale As System.Windows.Forms.TextBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rbStandard = New System.Windows.Forms.RadioButton
        Me.rbFit = New System.Windows.Forms.RadioButton
        Me.rbScale = New System.Windows.Forms.RadioButton
        Me.txtScale = New System.Windows.Forms.TextBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbStandard)
        Me.GroupBox1.Controls.Add(Me.rbFit)
        Me.GroupBox1.Controls.Add(Me.rbScale)
        Me.GroupBox1.Controls.Add(Me.txtScale)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(248, 112)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Print Options"
        '
        'rbStandard
        '
        Me.rbStandard.Location = New System.Drawing.Point(8, 16)
        Me.rbStandard.Name = "rbStandard"
        Me.rbStandard.Size = New System.Drawing.Size(104, 24)
        Me.rbStandard.TabIndex = 0
        Me.rbStandard.Text = "As Is"
        '
        'rbFit
        '
        Me.rbFit.Location = New System.Drawing.Point(8, 48)
        Me.rbFit.Name = "rbFit"
        Me.rbFit.Size = New System.Drawing.Size(104, 24)
        Me.rbFit.TabIndex = 1
        Me.rbFit.Text = "Fit To Page"
        '
        'rbScale
        '
        Me.rbScale.Location = New System.Drawing.Point(8, 80)
        Me.rbScale.Name = "rbScale"
        Me.rbScale.Size = New System.Drawing.Size(112, 24)
        Me.rbScale.TabIndex = 2
        Me.rbScale.Text = "Manual Scale  %"
        '
        'txtScale
        '
        Me.txtScale.Location = New System.Drawing.Point(120, 80)
        Me.txtScale.Name = "txtScale"
        Me.txtScale.Size = New System.Drawing.Size(40, 20)
        Me.txtScale.TabIndex = 3
        Me.txtScale.Text = "100"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(48, 128)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(136, 128)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Cancel"
        '
        'frmPrintOptions
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(264, 160)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPrintOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Print Grid"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
