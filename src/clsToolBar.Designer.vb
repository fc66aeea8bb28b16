Partial Class clsToolBar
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents picSizer As System.Windows.Forms.PictureBox
    <DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(clsToolBar))
        Me.picSizer = New System.Windows.Forms.PictureBox
        Me.SuspendLayout()
        '
        'picSizer
        '
        Me.picSizer.Image = CType(resources.GetObject("picSizer.Image"), System.Drawing.Bitmap)
        Me.picSizer.Location = New System.Drawing.Point(1, 0)
        Me.picSizer.Name = "picSizer"
        Me.picSizer.Size = New System.Drawing.Size(5, 25)
        Me.picSizer.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picSizer.TabIndex = 0
        Me.picSizer.TabStop = False
        '
        'clsToolBar
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.picSizer})
        Me.Name = "clsToolBar"
        Me.Size = New System.Drawing.Size(568, 25)
        Me.ResumeLayout(False)

    End Sub

End Class
