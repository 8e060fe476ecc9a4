Option Explicit On
Option Strict On
Partial Class ctlAllNums
    Inherits System.Windows.Forms.UserControl

    'ctlAllNums overrides dispose to clean up the component list.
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
    Friend WithEvents lbl9 As System.Windows.Forms.Label
    Friend WithEvents lbl3 As System.Windows.Forms.Label
    Friend WithEvents lbl4 As System.Windows.Forms.Label
    Friend WithEvents lbl5 As System.Windows.Forms.Label
    Friend WithEvents lbl6 As System.Windows.Forms.Label
    Friend WithEvents lbl7 As System.Windows.Forms.Label
    Friend WithEvents lbl8 As System.Windows.Forms.Label
    Friend WithEvents lbl1 As System.Windows.Forms.Label
    Friend WithEvents lbl2 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lbl9 = New System.Windows.Forms.Label()
        Me.lbl3 = New System.Windows.Forms.Label()
        Me.lbl4 = New System.Windows.Forms.Label()
        Me.lbl5 = New System.Windows.Forms.Label()
        Me.lbl6 = New System.Windows.Forms.Label()
        Me.lbl7 = New System.Windows.Forms.Label()
        Me.lbl8 = New System.Windows.Forms.Label()
        Me.lbl1 = New System.Windows.Forms.Label()
        Me.lbl2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lbl9
        '
        Me.lbl9.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl9.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl9.Location = New System.Drawing.Point(24, 24)
        Me.lbl9.Name = "lbl9"
        Me.lbl9.Size = New System.Drawing.Size(12, 12)
        Me.lbl9.TabIndex = 0
        Me.lbl9.Text = "9"
        '
        'lbl3
        '
        Me.lbl3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl3.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl3.Location = New System.Drawing.Point(0, 24)
        Me.lbl3.Name = "lbl3"
        Me.lbl3.Size = New System.Drawing.Size(12, 12)
        Me.lbl3.TabIndex = 1
        Me.lbl3.Text = "3"
        '
        'lbl4
        '
        Me.lbl4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl4.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl4.Location = New System.Drawing.Point(12, 0)
        Me.lbl4.Name = "lbl4"
        Me.lbl4.Size = New System.Drawing.Size(12, 12)
        Me.lbl4.TabIndex = 2
        Me.lbl4.Text = "4"
        '
        'lbl5
        '
        Me.lbl5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl5.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl5.Location = New System.Drawing.Point(12, 12)
        Me.lbl5.Name = "lbl5"
        Me.lbl5.Size = New System.Drawing.Size(12, 12)
        Me.lbl5.TabIndex = 3
        Me.lbl5.Text = "5"
        '
        'lbl6
        '
        Me.lbl6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl6.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl6.Location = New System.Drawing.Point(12, 24)
        Me.lbl6.Name = "lbl6"
        Me.lbl6.Size = New System.Drawing.Size(12, 12)
        Me.lbl6.TabIndex = 4
        Me.lbl6.Text = "6"
        '
        'lbl7
        '
        Me.lbl7.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl7.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl7.Location = New System.Drawing.Point(24, 0)
        Me.lbl7.Name = "lbl7"
        Me.lbl7.Size = New System.Drawing.Size(12, 12)
        Me.lbl7.TabIndex = 5
        Me.lbl7.Text = "7"
        '
        'lbl8
        '
        Me.lbl8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl8.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl8.Location = New System.Drawing.Point(24, 12)
        Me.lbl8.Name = "lbl8"
        Me.lbl8.Size = New System.Drawing.Size(12, 12)
        Me.lbl8.TabIndex = 6
        Me.lbl8.Text = "8"
        '
        'lbl1
        '
        Me.lbl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl1.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl1.Location = New System.Drawing.Point(0, 0)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(12, 12)
        Me.lbl1.TabIndex = 7
        Me.lbl1.Text = "1"
        '
        'lbl2
        '
        Me.lbl2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl2.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lbl2.Location = New System.Drawing.Point(0, 12)
        Me.lbl2.Name = "lbl2"
        Me.lbl2.Size = New System.Drawing.Size(12, 12)
        Me.lbl2.TabIndex = 8
        Me.lbl2.Text = "2"
        '
        'ctlAllNums
        '
        Me.Controls.Add(Me.lbl9)
        Me.Controls.Add(Me.lbl3)
        Me.Controls.Add(Me.lbl4)
        Me.Controls.Add(Me.lbl5)
        Me.Controls.Add(Me.lbl6)
        Me.Controls.Add(Me.lbl7)
        Me.Controls.Add(Me.lbl8)
        Me.Controls.Add(Me.lbl1)
        Me.Controls.Add(Me.lbl2)
        Me.Name = "ctlAllNums"
        Me.Size = New System.Drawing.Size(36, 36)
        Me.ResumeLayout(False)

    End Sub

End Class
