Partial Class frmMain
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

    Friend WithEvents listTask As System.Windows.Forms.CheckedListBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents clstlbMain As clsToolBar
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend btnAddTask As clsToolbarButtons.ToolBarButton
    Friend ToolBarButton1 As clsToolbarButtons.ToolBarButton
    Friend btnExport As clsToolbarButtons.ToolBarButton
    Friend btnWebsite As clsToolbarButtons.ToolBarButton
    Friend btnHelp As clsToolbarButtons.ToolBarButton
    Friend btnExit As clsToolbarButtons.ToolBarButton
    Friend ToolBarButton4 As clsToolbarButtons.ToolBarButton
    Friend btnDeleteTask As clsToolbarButtons.ToolBarButton
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Me.listTask = New System.Windows.Forms.CheckedListBox
        Me.clstlbMain = New clsToolBar
        Me.btnAddTask = New clsToolbarButtons.ToolBarButton
        Me.btnDeleteTask = New clsToolbarButtons.ToolBarButton
        Me.ToolBarButton1 = New clsToolbarButtons.ToolBarButton
        Me.btnExport = New clsToolbarButtons.ToolBarButton
        Me.ToolBarButton4 = New clsToolbarButtons.ToolBarButton
        Me.btnWebsite = New clsToolbarButtons.ToolBarButton
        Me.btnHelp = New clsToolbarButtons.ToolBarButton
        Me.btnExit = New clsToolbarButtons.ToolBarButton
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.clstlbMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'listTask
        '
        Me.listTask.BackColor = System.Drawing.Color.White
        Me.listTask.Location = New System.Drawing.Point(0, 40)
        Me.listTask.Name = "listTask"
        Me.listTask.Size = New System.Drawing.Size(280, 379)
        Me.listTask.TabIndex = 0
        '
        'clstlbMain
        '
        Me.clstlbMain.BackColor = System.Drawing.Color.LightGray
        Me.clstlbMain.ButtonImageHeight = 30
        Me.clstlbMain.ButtonImageWidth = 35
        Me.clstlbMain.ButtonShadeBorderColor = System.Drawing.Color.DarkBlue
        Me.clstlbMain.ButtonShadeColor = System.Drawing.Color.FromArgb(CType(30, Byte), CType(0, Byte), CType(0, Byte), CType(255, Byte))
        Me.clstlbMain.ButtonShadeColorOpacity = 30
        Me.clstlbMain.Controls.Add(Me.btnAddTask)
        Me.clstlbMain.Controls.Add(Me.btnDeleteTask)
        Me.clstlbMain.Controls.Add(Me.ToolBarButton1)
        Me.clstlbMain.Controls.Add(Me.btnExport)
        Me.clstlbMain.Controls.Add(Me.ToolBarButton4)
        Me.clstlbMain.Controls.Add(Me.btnWebsite)
        Me.clstlbMain.Controls.Add(Me.btnHelp)
        Me.clstlbMain.Controls.Add(Me.btnExit)
        Me.clstlbMain.ImageShadowColor = System.Drawing.Color.Gray
        Me.clstlbMain.Location = New System.Drawing.Point(0, 0)
        Me.clstlbMain.Name = "clstlbMain"
        Me.clstlbMain.SeparatorColor = System.Drawing.Color.DarkGray
        Me.clstlbMain.SeparatorWidth = 5
        Me.clstlbMain.Size = New System.Drawing.Size(280, 38)
        Me.clstlbMain.TabIndex = 1
        '
        'btnAddTask
        '
        Me.btnAddTask.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddTask.BackColor = System.Drawing.Color.LightGray
        Me.btnAddTask.ButtonType = clsToolbarButtons.ButtonTypes.RegularButton
        Me.btnAddTask.Image = CType(resources.GetObject("btnAddTask.Image"), System.Drawing.Image)
        Me.btnAddTask.Location = New System.Drawing.Point(7, 0)
        Me.btnAddTask.Name = "btnAddTask"
        Me.btnAddTask.Size = New System.Drawing.Size(43, 38)
        Me.btnAddTask.TabIndex = 1
        Me.btnAddTask.TabStop = False
        Me.btnAddTask.Tag = "Button"
        '
        'btnDeleteTask
        '
        Me.btnDeleteTask.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDeleteTask.BackColor = System.Drawing.Color.LightGray
        Me.btnDeleteTask.ButtonType = clsToolbarButtons.ButtonTypes.RegularButton
        Me.btnDeleteTask.Image = CType(resources.GetObject("btnDeleteTask.Image"), System.Drawing.Image)
        Me.btnDeleteTask.Location = New System.Drawing.Point(50, 0)
        Me.btnDeleteTask.Name = "btnDeleteTask"
        Me.btnDeleteTask.Size = New System.Drawing.Size(43, 38)
        Me.btnDeleteTask.TabIndex = 2
        Me.btnDeleteTask.TabStop = False
        Me.btnDeleteTask.Tag = "Button"
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ToolBarButton1.BackColor = System.Drawing.Color.LightGray
        Me.ToolBarButton1.ButtonType = clsToolbarButtons.ButtonTypes.Seperator
        Me.ToolBarButton1.Location = New System.Drawing.Point(93, 0)
        Me.ToolBarButton1.Name = "ToolBarButton1"
        Me.ToolBarButton1.Size = New System.Drawing.Size(5, 38)
        Me.ToolBarButton1.TabIndex = 3
        Me.ToolBarButton1.TabStop = False
        Me.ToolBarButton1.Tag = "Button"
        '
        'btnExport
        '
        Me.btnExport.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExport.BackColor = System.Drawing.Color.LightGray
        Me.btnExport.ButtonType = clsToolbarButtons.ButtonTypes.RegularButton
        Me.btnExport.Image = CType(resources.GetObject("btnExport.Image"), System.Drawing.Image)
        Me.btnExport.Location = New System.Drawing.Point(98, 0)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(43, 38)
        Me.btnExport.TabIndex = 6
        Me.btnExport.TabStop = False
        Me.btnExport.Tag = "Button"
        '
        'ToolBarButton4
        '
        Me.ToolBarButton4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ToolBarButton4.BackColor = System.Drawing.Color.LightGray
        Me.ToolBarButton4.ButtonType = clsToolbarButtons.ButtonTypes.Seperator
        Me.ToolBarButton4.Location = New System.Drawing.Point(141, 0)
        Me.ToolBarButton4.Name = "ToolBarButton4"
        Me.ToolBarButton4.Size = New System.Drawing.Size(5, 38)
        Me.ToolBarButton4.TabIndex = 12
        Me.ToolBarButton4.TabStop = False
        Me.ToolBarButton4.Tag = "Button"
        '
        'btnWebsite
        '
        Me.btnWebsite.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnWebsite.BackColor = System.Drawing.Color.LightGray
        Me.btnWebsite.ButtonType = clsToolbarButtons.ButtonTypes.RegularButton
        Me.btnWebsite.Image = CType(resources.GetObject("btnWebsite.Image"), System.Drawing.Image)
        Me.btnWebsite.Location = New System.Drawing.Point(146, 0)
        Me.btnWebsite.Name = "btnWebsite"
        Me.btnWebsite.Size = New System.Drawing.Size(43, 38)
        Me.btnWebsite.TabIndex = 8
        Me.btnWebsite.TabStop = False
        Me.btnWebsite.Tag = "Button"
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.BackColor = System.Drawing.Color.LightGray
        Me.btnHelp.ButtonType = clsToolbarButtons.ButtonTypes.RegularButton
        Me.btnHelp.Image = CType(resources.GetObject("btnHelp.Image"), System.Drawing.Image)
        Me.btnHelp.Location = New System.Drawing.Point(189, 0)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(43, 38)
        Me.btnHelp.TabIndex = 9
        Me.btnHelp.TabStop = False
        Me.btnHelp.Tag = "Button"
        '
        'btnExit
        '
        Me.btnExit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.BackColor = System.Drawing.Color.LightGray
        Me.btnExit.ButtonType = clsToolbarButtons.ButtonTypes.RegularButton
        Me.btnExit.Image = CType(resources.GetObject("btnExit.Image"), System.Drawing.Image)
        Me.btnExit.Location = New System.Drawing.Point(232, 0)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(43, 38)
        Me.btnExit.TabIndex = 10
        Me.btnExit.TabStop = False
        Me.btnExit.Tag = "Button"
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(280, 430)
        Me.Controls.Add(Me.clstlbMain)
        Me.Controls.Add(Me.listTask)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Task List - Basic 1.0"
        Me.clstlbMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
