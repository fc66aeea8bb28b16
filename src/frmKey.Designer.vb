<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKey
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub
	Friend WithEvents Button1 As System.Windows.Forms.Button
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents txtUser As System.Windows.Forms.TextBox
	Friend WithEvents txtKey As System.Windows.Forms.TextBox

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmKey))
		Me.txtUser = New System.Windows.Forms.TextBox()
		Me.txtKey = New System.Windows.Forms.TextBox()
		Me.Button1 = New System.Windows.Forms.Button()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.SuspendLayout()
		'
		'txtUser
		'
		Me.txtUser.Location = New System.Drawing.Point(48, 24)
		Me.txtUser.Name = "txtUser"
		Me.txtUser.Size = New System.Drawing.Size(176, 20)
		Me.txtUser.TabIndex = 0
		Me.txtUser.Text = ""
		Me.txtUser.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txtKey
		'
		Me.txtKey.Location = New System.Drawing.Point(16, 72)
		Me.txtKey.Name = "txtKey"
		Me.txtKey.Size = New System.Drawing.Size(248, 20)
		Me.txtKey.TabIndex = 1
		Me.txtKey.Text = ""
		Me.txtKey.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'Button1
		'
		Me.Button1.Location = New System.Drawing.Point(16, 104)
		Me.Button1.Name = "Button1"
		Me.Button1.Size = New System.Drawing.Size(248, 23)
		Me.Button1.TabIndex = 2
		Me.Button1.Text = "Validate Key"
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(112, 8)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(56, 16)
		Me.Label1.TabIndex = 3
		Me.Label1.Text = "Username"
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(120, 56)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(40, 16)
		Me.Label2.TabIndex = 4
		Me.Label2.Text = "Serial"
		'
		'Label3
		'
		Me.Label3.Location = New System.Drawing.Point(24, 136)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(232, 40)
		Me.Label3.TabIndex = 5
		Me.Label3.Text = "Enter your username and serial number excactly as it appears in the email sent to " & _
			"you containing your registration information."
		'
		'frmKey
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(280, 184)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Button1)
		Me.Controls.Add(Me.txtKey)
		Me.Controls.Add(Me.txtUser)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.Name = "frmKey"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Key Validator"
		Me.ResumeLayout(False)

	End Sub

End Class
