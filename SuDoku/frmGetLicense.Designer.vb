<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGetLicense
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents cmdEnterLicense As System.Windows.Forms.Button
	Friend WithEvents cmdPurchaseLicense As System.Windows.Forms.Button
	Friend WithEvents cmdDemo As System.Windows.Forms.Button
	Friend WithEvents txtKey1 As System.Windows.Forms.TextBox
	Friend WithEvents txtKey5 As System.Windows.Forms.TextBox
	Friend WithEvents txtKey4 As System.Windows.Forms.TextBox
	Friend WithEvents txtKey3 As System.Windows.Forms.TextBox
	Friend WithEvents txtKey2 As System.Windows.Forms.TextBox
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents cmdCancel As System.Windows.Forms.Button

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmGetLicense))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdEnterLicense = New System.Windows.Forms.Button()
        Me.cmdPurchaseLicense = New System.Windows.Forms.Button()
        Me.cmdDemo = New System.Windows.Forms.Button()
        Me.txtKey1 = New System.Windows.Forms.TextBox()
        Me.txtKey5 = New System.Windows.Forms.TextBox()
        Me.txtKey4 = New System.Windows.Forms.TextBox()
        Me.txtKey3 = New System.Windows.Forms.TextBox()
        Me.txtKey2 = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(488, 128)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "You must have a valid license to run this product.  You currently do not have one " & _
        "verified. The license key is 5 groups of 5 characters, and is on the back of your" & _
        " CD or was e-mailed to you if you downloaded the product. You may enter a valid " & _
        "license key below, purchase a license from PuzzleSoft PuzzleSoft, " & _
        "or continue in Demo mode."
        '
        'cmdEnterLicense
        '
        Me.cmdEnterLicense.Location = New System.Drawing.Point(376, 31)
        Me.cmdEnterLicense.Name = "cmdEnterLicense"
        Me.cmdEnterLicense.Size = New System.Drawing.Size(96, 23)
        Me.cmdEnterLicense.TabIndex = 5
        Me.cmdEnterLicense.Text = "Verify License"
        '
        'cmdPurchaseLicense
        '
        Me.cmdPurchaseLicense.Location = New System.Drawing.Point(60, 291)
        Me.cmdPurchaseLicense.Name = "cmdPurchaseLicense"
        Me.cmdPurchaseLicense.Size = New System.Drawing.Size(112, 23)
        Me.cmdPurchaseLicense.TabIndex = 2
        Me.cmdPurchaseLicense.Text = "Purchase License"
        '
        'cmdDemo
        '
        Me.cmdDemo.Location = New System.Drawing.Point(180, 291)
        Me.cmdDemo.Name = "cmdDemo"
        Me.cmdDemo.Size = New System.Drawing.Size(152, 23)
        Me.cmdDemo.TabIndex = 3
        Me.cmdDemo.Text = "Continue in Demo Mode"
        '
        'txtKey1
        '
        Me.txtKey1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtKey1.Location = New System.Drawing.Point(16, 32)
        Me.txtKey1.MaxLength = 5
        Me.txtKey1.Name = "txtKey1"
        Me.txtKey1.Size = New System.Drawing.Size(56, 20)
        Me.txtKey1.TabIndex = 0
        Me.txtKey1.Text = ""
        '
        'txtKey5
        '
        Me.txtKey5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtKey5.Location = New System.Drawing.Point(304, 32)
        Me.txtKey5.MaxLength = 5
        Me.txtKey5.Name = "txtKey5"
        Me.txtKey5.Size = New System.Drawing.Size(56, 20)
        Me.txtKey5.TabIndex = 4
        Me.txtKey5.Text = ""
        '
        'txtKey4
        '
        Me.txtKey4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtKey4.Location = New System.Drawing.Point(232, 32)
        Me.txtKey4.MaxLength = 5
        Me.txtKey4.Name = "txtKey4"
        Me.txtKey4.Size = New System.Drawing.Size(56, 20)
        Me.txtKey4.TabIndex = 3
        Me.txtKey4.Text = ""
        '
        'txtKey3
        '
        Me.txtKey3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtKey3.Location = New System.Drawing.Point(160, 32)
        Me.txtKey3.MaxLength = 5
        Me.txtKey3.Name = "txtKey3"
        Me.txtKey3.Size = New System.Drawing.Size(56, 20)
        Me.txtKey3.TabIndex = 2
        Me.txtKey3.Text = ""
        '
        'txtKey2
        '
        Me.txtKey2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtKey2.Location = New System.Drawing.Point(88, 32)
        Me.txtKey2.MaxLength = 5
        Me.txtKey2.Name = "txtKey2"
        Me.txtKey2.Size = New System.Drawing.Size(56, 20)
        Me.txtKey2.TabIndex = 1
        Me.txtKey2.Text = ""
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cmdEnterLicense)
        Me.GroupBox1.Controls.Add(Me.txtKey1)
        Me.GroupBox1.Controls.Add(Me.txtKey3)
        Me.GroupBox1.Controls.Add(Me.txtKey5)
        Me.GroupBox1.Controls.Add(Me.txtKey2)
        Me.GroupBox1.Controls.Add(Me.txtKey4)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 152)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(488, 72)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "SuDoku License"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(147, 32)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(8, 24)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "-"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(219, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(8, 24)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "-"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(292, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(8, 24)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "-"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(76, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(8, 24)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "-"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(16, 234)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(488, 40)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "* Note: A license key contains numbers and upper case letters.  Because of some s" & _
        "imilarities, the letters ""I"", ""O"", ""S"", and ""Z"" are not used.  if it lo" & _
        "oks like you have one of those, use the number 1, 0, 5, and 7 respectively"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(340, 291)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(76, 23)
        Me.cmdCancel.TabIndex = 11
        Me.cmdCancel.Text = "Cancel"
        '
        'frmGetLicense
        '
        Me.AcceptButton = Me.cmdDemo
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(512, 326)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdDemo)
        Me.Controls.Add(Me.cmdPurchaseLicense)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmGetLicense"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PuzzleSoft SuDoku Product License"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
