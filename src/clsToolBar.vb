' A toolbar user control that gathers its child controls tagged "Button" into a button collection,
' repaints them when a look setting changes, and can be dragged by a grip picture box. Defaults
' are applied on the first size change, and buttons are gathered when the control is created. The
' grip's mouse handlers share the MouseIsDown and Unlocked flags to choose whether the bar is
' pinned to the top of the form or follows the cursor down it.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Public Class clsToolBar
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private clsButtons As New clsToolbarButtons
    ''' <summary>
    ''' Makes the defaults apply only once, on the first OnSizeChanged.
    ''' </summary>
    Private FirstLoad As Boolean = True
    Private MouseIsDown As Boolean
    ''' <summary>
    ''' Becomes True once the cursor drags past TOOLBAR_UNLOCK_BUFFER below the form's top, and
    ''' False again when the bar's Top reaches 0 or less.
    ''' </summary>
    Private Unlocked As Boolean
    Private frmUnlocked As New Form
    Private clsSeparatorColor As Color
    Private clsButtonShadeColor As Color
    Private clsButtonShadeColorOpacity As Integer
    Private clsButtonShadeBorderColor As Color
    Private clsImageShadowColor As Color

    Private clsButtonImageWidth As Integer = 15
    Private clsButtonImageHeight As Integer = 15
    Private clsSeparatorWidth As Integer

    Private Const CONTROLBOX_HEIGHT As Integer = 35
    Private Const TOOLBAR_HEIGHT As Integer = 25
    Private Const TOOLBAR_UNLOCK_BUFFER As Integer = 85

    Public ReadOnly Property [Buttons]() As clsToolbarButtons
        Get
            Return clsButtons
        End Get
    End Property

    Public Property SeparatorWidth() As Integer
        Get
            Return clsSeparatorWidth
        End Get
        Set(ByVal Value As Integer)
            clsSeparatorWidth = Value
            RefreshButtons()
        End Set
    End Property

    Public Property ButtonImageWidth() As Integer
        Get
            Return clsButtonImageWidth
        End Get
        Set(ByVal Value As Integer)
            clsButtonImageWidth = Value
            RefreshButtons()
        End Set
    End Property

    Public Property ButtonImageHeight() As Integer
        Get
            Return clsButtonImageHeight
        End Get
        Set(ByVal Value As Integer)
            clsButtonImageHeight = Value
            RefreshButtons()
        End Set
    End Property

    Public Property ImageShadowColor() As Color
        Get
            Return clsImageShadowColor
        End Get
        Set(ByVal Value As Color)
            clsImageShadowColor = Value
        End Set
    End Property

    Public Property ButtonShadeBorderColor() As Color
        Get
            Return clsButtonShadeBorderColor
        End Get
        Set(ByVal Value As Color)
            clsButtonShadeBorderColor = Value
        End Set
    End Property

    Public Property ButtonShadeColor() As Color
        Get
            Return clsButtonShadeColor
        End Get
        Set(ByVal Value As Color)
            ' Only the RGB of Value is kept; the alpha is the current opacity, so with opacity 50,
            ' Color.Red becomes ARGB(50, 255, 0, 0).
            clsButtonShadeColor = Color.FromArgb(clsButtonShadeColorOpacity, Value.R, Value.G, Value.B)
        End Set
    End Property

    Public Property SeparatorColor() As Color
        Get
            Return clsSeparatorColor
        End Get
        Set(ByVal Value As Color)
            clsSeparatorColor = Value
            RefreshButtons()
        End Set
    End Property

    Public Property ButtonShadeColorOpacity() As Integer
        Get
            Return clsButtonShadeColorOpacity
        End Get
        Set(ByVal Value As Integer)
            ' Out-of-range values show a message and keep the old opacity. Accepted values become
            ' the alpha directly, so the alpha tops out at 100 of the 255 that Color.FromArgb
            ' allows.
            If Value < 0 Or Value > 100 Then
                MsgBox("Opacity must be between 0 and 100")
            Else
                clsButtonShadeColorOpacity = Value
                clsButtonShadeColor = Color.FromArgb(clsButtonShadeColorOpacity, clsButtonShadeColor.R, clsButtonShadeColor.G, clsButtonShadeColor.B)
            End If
        End Set
    End Property

    Private Sub SetDefualtProperties()
        clsButtons.HostControl = Me
        Me.BackColor = Color.LightGray
        Me.Height = TOOLBAR_HEIGHT
        Me.Width = 100
        clsSeparatorColor = Color.DarkGray
        ' The alpha 50 here matches the opacity of 50 set on the next line.
        clsButtonShadeColor = Color.FromArgb(50, 0, 0, 255)
        clsButtonShadeColorOpacity = 50
        clsButtonShadeBorderColor = Color.DarkBlue
        clsImageShadowColor = Color.Black
        clsSeparatorWidth = 5
    End Sub

    Public Sub RefreshButtons()
        Dim cnt As Control
        For Each cnt In Me.Controls
            ' Only children tagged "Button" are refreshed, which skips the untagged grip, so the
            ' grip is refreshed on its own after the loop.
            If cnt.Tag = "Button" Then cnt.Refresh()
        Next
        picSizer.Refresh()
    End Sub

    Private Sub LoadButtons()
        Dim cnt As Control
        Dim Buttons() As Control
        Dim cntButtons As Integer

        For Each cnt In Me.Controls
            If cnt.Tag = "Button" Then
                ' The array grows by one slot for each tagged child, in Controls order.
                ReDim Preserve Buttons(cntButtons)
                Buttons(cntButtons) = cnt
                cntButtons += 1
            End If
        Next

        ' Buttons stays Nothing when no child is tagged, and UBound would fail on it.
        If Not Buttons Is Nothing Then
            For cntButtons = 0 To UBound(Buttons)
                ' Each button is removed before it is added back to the collection.
                clsButtons.Remove(Buttons(cntButtons))
                clsButtons.Add(Buttons(cntButtons))
            Next
        End If

        RefreshButtons()
    End Sub

    Private Sub clsToolBar_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.BackColorChanged
        RefreshButtons()
    End Sub

    Private Sub picSizer_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picSizer.Paint
        ' The grip image is cloned so that MakeTransparent changes only the copy. The copy is then
        ' stretched to the grip's width and the toolbar's height.
        Dim Copy As Image = CType(sender.Image.Clone, Image)
        Dim btmImage As New Bitmap(Copy)
        btmImage.MakeTransparent()
        e.Graphics.Clear(Me.BackColor)
        e.Graphics.DrawImage(btmImage, 0, 0, picSizer.Width, Me.Height)
        btmImage.Dispose()
        Copy.Dispose()
    End Sub

    Private Sub picSizer_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles picSizer.MouseLeave
        Cursor.Current = Cursors.Arrow
    End Sub

    Private Sub picSizer_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picSizer.MouseMove
        Cursor.Current = Cursors.SizeAll
        If MouseIsDown Then
            ' Docking is cleared first so that it does not override the Left and Top set below.
            Me.Dock = DockStyle.None
            ' Screen coordinates are turned into parent coordinates with the grip centred on the
            ' cursor. For example, cursor X 500, form Left 100, grip Left 0 and grip width 10 give
            ' Left 395.
            Me.Left = Cursor.Position.X - Me.ParentForm.Left - picSizer.Left - (picSizer.Width / 2)
            If Me.Top <= 0 And Unlocked Then
                Unlocked = False
            End If
            ' For example, with the form's Top at 200 the bar unlocks once the cursor's Y passes
            ' 285.
            If Cursor.Position.Y > Me.FindForm.Top + TOOLBAR_UNLOCK_BUFFER And Not Unlocked Then
                Unlocked = True
            End If
            If Unlocked Then
                ShowToolBarUnlocked()
            Else
                ' While locked, only horizontal movement takes effect.
                Me.Top = 0
            End If

        End If
    End Sub

    ''' <summary>
    ''' Worked example: cursor Y 300 and form Top 100 give 300 - 100 - 35 - 12.5 = 152.5, which
    ''' rounds to 152 when assigned to Top.
    ''' </summary>
    Private Sub ShowToolBarUnlocked()
        ' The grip's centre follows the cursor down the form, below the form's caption.
        Me.Top = Cursor.Position.Y - Me.ParentForm.Top - CONTROLBOX_HEIGHT - (TOOLBAR_HEIGHT / 2)
    End Sub

    Private Sub picSizer_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picSizer.MouseDown
        ' This flag gates dragging in MouseMove until MouseUp clears it.
        MouseIsDown = True
        Cursor.Current = Cursors.SizeAll
    End Sub

    Private Sub picSizer_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picSizer.MouseUp
        MouseIsDown = False
    End Sub

    Protected Overrides Sub OnSizeChanged(ByVal e As System.EventArgs)
        MyBase.OnSizeChanged(e)
        If FirstLoad Then
            SetDefualtProperties()
            FirstLoad = False
        End If
        ' On every resize the grip is pinned to the left edge at the toolbar's full height, and
        ' then everything is repainted.
        picSizer.Top = 0
        picSizer.Left = 0
        picSizer.Height = Me.Height
        RefreshButtons()
    End Sub

    Protected Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()
        ' Buttons are gathered here, once the control's child controls exist, rather than in the
        ' constructor.
        LoadButtons()
    End Sub

End Class
