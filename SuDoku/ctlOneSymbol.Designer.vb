Partial Class ctlOneSymbol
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

    Friend WithEvents cmdHighlight As System.Windows.Forms.Button
    Friend WithEvents rbSetItem As System.Windows.Forms.RadioButton
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cmdHighlight = New System.Windows.Forms.Button
        Me.rbSetItem = New System.Windows.Forms.RadioButton
        Me.SuspendLayout()
        '
        'cmdHighlight
        '
        Me.cmdHighlight.Location = New System.Drawing.Point(71, 0)
        Me.cmdHighlight.Name = "cmdHighlight"
        Me.cmdHighlight.Size = New System.Drawing.Size(90, 24)
        Me.cmdHighlight.TabIndex = 12
        Me.cmdHighlight.Text = "Highlight"
        '
        'rbSetItem
        '
        Me.rbSetItem.Location = New System.Drawing.Point(7, 0)
        Me.rbSetItem.Name = "rbSetItem"
        Me.rbSetItem.Size = New System.Drawing.Size(56, 24)
        Me.rbSetItem.TabIndex = 11
        Me.rbSetItem.Text = "1"
        '
        'ctlOneSymbol
        '
        Me.Controls.Add(Me.cmdHighlight)
        Me.Controls.Add(Me.rbSetItem)
        Me.Name = "ctlOneSymbol"
        Me.Size = New System.Drawing.Size(176, 24)
        Me.ResumeLayout(False)

    End Sub

End Class
