<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegister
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

	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents cmdContinue As System.Windows.Forms.Button
	Friend WithEvents cmdEnterKey As System.Windows.Forms.Button
	Friend WithEvents cmdBuyNow As System.Windows.Forms.Button
	Friend WithEvents cmdCancel As System.Windows.Forms.Button
	Friend WithEvents Timer1 As System.Windows.Forms.Timer
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmRegister))
		Me.Label1 = New System.Windows.Forms.Label
		Me.PictureBox1 = New System.Windows.Forms.PictureBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
		Me.Label3 = New System.Windows.Forms.Label
		Me.cmdContinue = New System.Windows.Forms.Button
		Me.cmdEnterKey = New System.Windows.Forms.Button
		Me.cmdBuyNow = New System.Windows.Forms.Button
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.Location = New System.Drawing.Point(88, 16)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(208, 40)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "Task List Basic"
		'
		'PictureBox1
		'
		Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
		Me.PictureBox1.Location = New System.Drawing.Point(16, 16)
		Me.PictureBox1.Name = "PictureBox1"
		Me.PictureBox1.Size = New System.Drawing.Size(56, 56)
		Me.PictureBox1.TabIndex = 1
		Me.PictureBox1.TabStop = False
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(16, 72)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(304, 80)
		Me.Label2.TabIndex = 2
		Me.Label2.Text = "This program is not free.  It is a limited evaluation version of copyrighted soft" & _
			"ware and will expire after 15 days.  To remove all limitations you are welcome t" & _
			"o register at any time and immediately experience the full power and effectivene" & _
			"ss ""TaskList Basic"" has to offer.  We hope you enjoy your evaluation!"
		'
		'ProgressBar1
		'
		Me.ProgressBar1.Location = New System.Drawing.Point(16, 168)
		Me.ProgressBar1.Name = "ProgressBar1"
		Me.ProgressBar1.Size = New System.Drawing.Size(296, 16)
		Me.ProgressBar1.TabIndex = 3
		'
		'Label3
		'
		Me.Label3.Location = New System.Drawing.Point(24, 192)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(160, 16)
		Me.Label3.TabIndex = 4
		Me.Label3.Text = "15 day(s) remaining"
		'
		'cmdContinue
		'
		Me.cmdContinue.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.cmdContinue.Location = New System.Drawing.Point(8, 216)
		Me.cmdContinue.Name = "cmdContinue"
		Me.cmdContinue.TabIndex = 5
		Me.cmdContinue.Text = "Continue"
		'
		'cmdEnterKey
		'
		Me.cmdEnterKey.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.cmdEnterKey.Location = New System.Drawing.Point(88, 216)
		Me.cmdEnterKey.Name = "cmdEnterKey"
		Me.cmdEnterKey.TabIndex = 6
		Me.cmdEnterKey.Text = "Enter Key"
		'
		'cmdBuyNow
		'
		Me.cmdBuyNow.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.cmdBuyNow.Location = New System.Drawing.Point(168, 216)
		Me.cmdBuyNow.Name = "cmdBuyNow"
		Me.cmdBuyNow.TabIndex = 7
		Me.cmdBuyNow.Text = "Buy Now"
		'
		'cmdCancel
		'
		Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.cmdCancel.Location = New System.Drawing.Point(248, 216)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.TabIndex = 8
		Me.cmdCancel.Text = "Cancel"
		'
		'frmRegister
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(336, 246)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdBuyNow)
		Me.Controls.Add(Me.cmdEnterKey)
		Me.Controls.Add(Me.cmdContinue)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.ProgressBar1)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.PictureBox1)
		Me.Controls.Add(Me.Label1)
		Me.Name = "frmRegister"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Registration Message"
		Me.ResumeLayout(False)

	End Sub

End Class
