Public Class clsToolbarButtons
    Inherits System.Collections.CollectionBase

    '----------------
    'Constants
    Private Const FIRST_BUTTON_LEFT As Integer = 7
    Private Const BUTTONBORDER_BUFFER As Integer = 0
    Private Const BUTTON_MOVEMENT As Integer = 2
    '-----------------------------------------------
    ' Graphics E.G Brushes,colours,strings etc

    ' The Button Prototypes (Basic Buttons & Seperators)
    ' ClsButtons Types are Added through the CollectionBase Class
    Private WithEvents clsNewButton As ToolBarButton
    Public Event ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
    ' This Control is Used to host our Buttons
    Private clsHostControl As UserControl = New UserControl

    ''' <summary>
    ''' Set only while Add runs, so OnInsertComplete does not call AddButton a second time for the
    ''' same button.
    ''' </summary>
    Private AddedThroughCode As Boolean

    Private ImageWidth As Integer = 15  ' Dimensions for the button
    Private ImageHeight As Integer = 15
    ''' <summary>
    ''' Four pixels on each side, so the default 15-pixel image gives a 23-pixel button.
    ''' SetButtonDimensions recomputes this from the toolbar on every paint.
    ''' </summary>
    Private ButtonWidth As Integer = ImageWidth + 8 ' We will use 4 Pixel borders all round
    Private SeparatorWidth As Integer

    Private ShadeRectTop As Single  ' Top and Left of the rectangle which is drawn over the buttons
    Private ShadeRectLeft As Single
    Private ShadeRect As Rectangle

    Private myPen As New Pen(Color.Black)  ' We need this to get access to the picturebox.graphics.DrawRectangle(myPen, myRect) funct
    ''' <summary>
    ''' Set by Click and cleared by the next MouseEnter. That MouseEnter runs from MouseUp, which
    ''' WinForms raises after Click, so a finished click repaints plainly instead of showing the
    ''' hover shade.
    ''' </summary>
    Private ButtonIsClicked As Boolean  ' If we click the button & don't move the mouse we have to remember its state




    ''' <description>Our Event Mechanism</description>
    Sub HandleButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)

        ButtonIsClicked = True
        ' The flag is set before the event is raised, so the MouseUp that follows finds it.
        RaiseEvent ButtonClick(sender, e)

    End Sub

    ''' <summary>This simply re-paints the button on mouse up,
    ''' So if the user has dragged the mouse from one to another its back
    ''' To looking like a non-selected button</summary>
    Private Sub HandleButtonMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Reuses the hover drawing, so a button released under the mouse looks highlighted again.
        ' After a click, the flag makes it a plain refresh instead.
        HandleButtonMouseEnter(sender, e)
    End Sub

    Private LastPositionedImageWidth As Integer
    ''' <summary>
    ''' We always have to resize to give each button a dark outline
    ''' Images have to have their color set to some solid color in order to be transparent
    ''' Image dimensions are actually (ImageWidth + (2x4)) 
    ''' We draw all Buttons according to these (generally Greater dimensions)
    ''' </summary>
    Private Sub HandleButtonPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        'If the Separatorcolor property changes and we are repainting
        myPen.Color = CType(HostControl, clsToolBar).SeparatorColor

        ' Sender is late-bound, so this handler only works for ToolBarButton instances.
        If sender.ButtonType = ButtonTypes.Seperator Then
            'We have to constantly set the sender,otherwise it will only 
            'remember its First pre-Paint width value !! (Whyyyyyy ???)
            SeparatorWidth = CType(HostControl, clsToolBar).SeparatorWidth
            sender.Width = SeparatorWidth
            e.Graphics.Clear(clsHostControl.BackColor)
            ' The line sits at the middle of the separator. CInt rounds halves to even, so a width
            ' of 7 puts it at x=4 and a width of 5 puts it at x=2.
            e.Graphics.DrawLine(myPen, CInt(SeparatorWidth / 2), 1, CInt(SeparatorWidth / 2), sender.height - 3)
        Else
            SetButtonDimensions(sender)
            If sender.image Is Nothing Then
                DrawImage(sender, e.Graphics, ImageDrawState.Empty)
            Else
                ' Redraw non selected button 
                DrawImage(sender, e.Graphics, ImageDrawState.Normal)
            End If
        End If

        ' Layout is redone only once per image-width change, when the last button paints. By then
        ' the buttons before it already have their new widths.
        If LastPositionedImageWidth <> ImageWidth And sender.name = List(List.Count - 1).name Then
            LastPositionedImageWidth = ImageWidth
            SetButtonPositions()
        End If
    End Sub


    ''' <param name="Sender">Button in which to draw the Image</param>
    ''' <param name="G">Graphics we are attaching it to</param>
    ''' <param name="ImageState">Necessary so we know how to draw the button</param>
    ''' <remarks>
    ''' Resizing of Image's Destroys the transparency
    '''  we have to set a transparent color
    '''  Alternatively we could always use smaller images
    ''' </remarks>
    Private Sub DrawImage(ByVal Sender As PictureBox, ByVal G As Graphics, ByVal ImageState As ImageDrawState, Optional ByVal AsShadow As Boolean = False)
        Dim I As Image
        ' Find the Center of the Button
        Dim ImageCenterY As Single = Sender.Height / 2 - ImageHeight / 2
        ' This centres on ButtonWidth, not on the control width. With a 23-pixel height and a
        ' 15-pixel image, the image starts at 4,4.
        Dim ImageCenterX As Single = ButtonWidth / 2 - ImageWidth / 2
        ' We actually have to specify the Destination for the image as a rectangle
        Dim destinationImg As Rectangle

        Select Case ImageState
            Case ImageDrawState.Up
                'Move the Image Up 2 if the button is up
                destinationImg = New Rectangle(ImageCenterX - BUTTON_MOVEMENT, ImageCenterY - BUTTON_MOVEMENT, ImageWidth, ImageHeight)
            Case ImageDrawState.Down
                'If the 'mouse up' has occured,move it back to the original position
                destinationImg = New Rectangle(ImageCenterX, ImageCenterY, ImageWidth, ImageHeight)
            Case Else
                ' Initial Drawing or Redraw Paint
                ' This is if we draw the Button for the first time 
                ' We are in down state and nothing has changed 
                destinationImg = New Rectangle(ImageCenterX, ImageCenterY, ImageWidth, ImageHeight)
                ' A shadow pass must not clear, or it would wipe what the hover code has already
                ' drawn.
                If AsShadow = False Then G.Clear(Me.clsHostControl.BackColor)
        End Select

        If ImageState <> ImageDrawState.Empty And Sender.Image IsNot Nothing Then
            If AsShadow Then
                ' The image is cloned so that recolouring never alters the button's own Image.
                Dim Copy As Image = DirectCast(Sender.Image.Clone, Image)
                I = MakeShadow(Copy, CType(HostControl, clsToolBar).ImageShadowColor)
                Copy.Dispose()
            Else
                I = Sender.Image.Clone
            End If
            Dim BMP As New Bitmap(I)
            ' Only the bitmap's default transparent colour becomes transparent, so images need a
            ' solid background colour to show through.
            BMP.MakeTransparent()
            G.DrawImage(BMP, destinationImg)
            BMP.Dispose()
            I.Dispose()
        Else
            'If there is no image a rectangle is drawn 
            G.DrawRectangle(myPen, destinationImg)
        End If

    End Sub


    ''' <summary>
    ''' This sub makes any image have a solid colored shadow
    ''' </summary>
    ''' <param name="I">Image passed to sub </param>
    ''' <param name="C">Color of image</param>
    ''' <returns>Returns the image with its colors changed to passed color ...</returns>
    Private Function MakeShadow(ByVal I As Image, ByVal C As Color) As Image
        Dim outPutImage As Bitmap = New Bitmap(I)
        Dim c2 As New Color
        outPutImage.MakeTransparent()

        For y As Integer = 0 To outPutImage.Height - 1  'loop through each pixel of the image
            For x As Integer = 0 To outPutImage.Width - 1
                c2 = outPutImage.GetPixel(x, y)  ' Get the color at x,y coordinates
                ' Only fully transparent pixels are kept. Every other pixel, including partly
                ' transparent ones, becomes C, giving a solid silhouette.
                If c2.A <> 0 Then ' make sure it has a color 
                    outPutImage.SetPixel(x, y, C)
                End If
            Next
        Next

        Return outPutImage  'return the new image 
    End Function

    ''' <summary>
    ''' If we simply ' leave ' the control we refresh 
    ''' If you were really doing this you may want to optimize this
    ''' </summary>
    Private Sub HandleButtonMouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The hover drawing was made with CreateGraphics, so a refresh and the Paint it causes are
        ' what remove it.
        sender.refresh() 'we can't update the region so we have to refresh
    End Sub

    ''' <summary>
    ''' Draws if the mouse enters the control
    ''' </summary>
    Private Sub HandleButtonMouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Separators never react to hover or press.
        If sender.ButtonType = ButtonTypes.Seperator Then
            Exit Sub
        End If
        '  In the event that we just clicked & released the button,but have not moved the mouse
        If ButtonIsClicked = True Then
            ButtonIsClicked = False
            sender.refresh()
            Exit Sub
        End If

        'Exit the Sub if necessary 
        '-------------------------
        Dim G As Graphics = sender.creategraphics()
        Dim BrushShading As New SolidBrush(CType(HostControl, clsToolBar).ButtonShadeColor)
        Dim PenRect As New Pen(CType(HostControl, clsToolBar).ButtonShadeBorderColor)

        ' Instead of drawing onto the reallife button we draw onto the offsreen image 'G' 
        ShadeRectTop = (sender.Height / 2 - ImageHeight / 2) - 4
        ' The shade box extends 4 pixels beyond the image on every side. For a 23x23 button with a
        ' 15x15 image, it is 23x23 at 0,0.
        ShadeRectLeft = (sender.Width / 2 - ImageWidth / 2) - 4
        ShadeRect = New Rectangle(CInt(ShadeRectLeft), CInt(ShadeRectTop), ImageWidth + 8, ImageHeight + 8)
        G.Clear(clsHostControl.BackColor)
        DrawImage(sender, G, ImageDrawState.Normal, True)
        ' Draw the rectangle in which the image resides
        G.FillRectangle(BrushShading, ShadeRect)
        ' Width and height are reduced by 1 because DrawRectangle covers one extra pixel, which
        ' would leave the outline outside the filled box.
        G.DrawRectangle(PenRect, New Rectangle(CInt(ShadeRectLeft), CInt(ShadeRectTop), ShadeRect.Width - 1, ShadeRect.Height - 1))


        ' Redraw the button 
        DrawImage(sender, G, ImageDrawState.Up)
        G.Dispose()
        BrushShading.Dispose()
        PenRect.Dispose()
    End Sub

    Private Sub SetButtonDimensions(ByVal Sender As ToolBarButton)
        ' We set the Width and Height of both the host control itself &
        ' its buttons at this point - constantly setting the values just makes life easier
        ImageWidth = CType(HostControl, clsToolBar).ButtonImageWidth
        ImageHeight = CType(HostControl, clsToolBar).ButtonImageHeight
        ButtonWidth = ImageWidth + 8
        ' The toolbar's image size is read every time, so a property change takes effect on the
        ' next paint.
        Sender.Width = ButtonWidth

        If clsHostControl.Height < (ImageHeight + 8) Then
            ' The host is only ever made taller here, never shorter.
            clsHostControl.Height = ImageHeight + 8
        End If
    End Sub

    ''' <summary>
    ''' Every time a Button is added or the application re-sizes
    ''' We have to reset the positions of the Buttons
    ''' We do not allow usercontrols to re-calculate button positions
    ''' Firstly because it doesn't handle all cases yet
    ''' Secondly because the user shouldn't have direct access !
    ''' </summary>
    Private Sub SetButtonPositions()
        ' All this is necessary if the user inserted a Button into a certain place ?

        ' Loop and re-set the left,top,width&Tops
        For x As Integer = 0 To List.Count - 1
            ' Buttons are laid out left to right in list order. For example, a 23-pixel button at
            ' 7 puts a following separator at 30, and with SeparatorWidth 6 the next button goes
            ' at 36.
            If x > 0 Then
                ' SeparatorWidth holds the value from the most recent separator paint, not the
                ' toolbar property itself.
                If List.Item(x - 1).ButtonType() = ButtonTypes.Seperator Then
                    ' The Height of a button is Overwritten 
                    ' By the resize event of the host
                    List.Item(x).left = List.Item(x - 1).left + SeparatorWidth + BUTTONBORDER_BUFFER
                Else
                    List.Item(x).left = (List.Item(x - 1).left + List.Item(x - 1).width) + BUTTONBORDER_BUFFER
                End If
            Else
                List.Item(x).left = FIRST_BUTTON_LEFT
            End If
            ' All Buttons have the same dimensions
            List.Item(x).height = clsHostControl.Height
            List.Item(x).top = 0
        Next

    End Sub

    Enum ButtonTypes
        RegularButton
        Seperator
    End Enum

    ''' <summary>
    ''' Class Representing a Single ToolbarButton
    ''' </summary>
    ''' <remarks>NB All Buttons have the same dimensions</remarks>
    Public Class ToolBarButton
        Inherits PictureBox
        Private clsButtonType As ButtonTypes
        Public Property ButtonType() As ButtonTypes
            Get
                Return clsButtonType
            End Get
            Set(ByVal value As ButtonTypes)
                clsButtonType = value
                ' Refresh makes Paint switch between separator and button rendering immediately.
                Refresh()
            End Set
        End Property

    End Class

    'Indexer allows retrieval of the users Collection by index,also allowing for 'read only'
    Default Public ReadOnly Property Item(ByVal Index As Integer) As ToolBarButton
        Get
            Return CType(Me.List.Item(Index), ToolBarButton)
        End Get
    End Property

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The stored value must be a clsToolBar, because the handlers cast it. The setter throws
    ''' InvalidCastException for anything that is not a UserControl.
    ''' </summary>
    Public Property HostControl() As Object
        Get
            Return clsHostControl
        End Get
        Set(ByVal value As Object)
            clsHostControl = CType(value, UserControl)
        End Set
    End Property

    Private Sub AddButtonEvents(ByVal Button As ToolBarButton)

        ' Adds Hot tracking events
        RemoveHandler Button.Click, AddressOf HandleButtonClick
        RemoveHandler Button.MouseEnter, AddressOf HandleButtonMouseEnter
        RemoveHandler Button.MouseLeave, AddressOf HandleButtonMouseLeave
        RemoveHandler Button.Paint, AddressOf HandleButtonPaint
        RemoveHandler Button.MouseDown, AddressOf HandleButtonMouseDown
        RemoveHandler Button.MouseUp, AddressOf HandleButtonMouseUp

        AddHandler Button.Click, AddressOf HandleButtonClick
        AddHandler Button.MouseEnter, AddressOf HandleButtonMouseEnter
        AddHandler Button.MouseLeave, AddressOf HandleButtonMouseLeave
        AddHandler Button.Paint, AddressOf HandleButtonPaint
        AddHandler Button.MouseDown, AddressOf HandleButtonMouseDown
        AddHandler Button.MouseUp, AddressOf HandleButtonMouseUp

    End Sub

    ''' <summary>
    ''' Adds a Button to the List Collection, then to the Host
    ''' We first of all add our events to this button although
    ''' And Different Buttons receive different events in different situations
    ''' </summary>
    ''' <param name="Button">Button to add</param>
    Private Sub AddButton(ByVal Button As ToolBarButton)

        ' A Tag allows us to check if the Referenced Button probably existed before this code was run !
        Button.Tag = "Button"

        AddButtonEvents(Button)
        clsHostControl.Controls.Add(Button)
        Button.Height = clsHostControl.Height / 2
        Button.Top = clsHostControl.Height - clsHostControl.Height / 4
        ' Anchoring all sides makes buttons follow the host when it resizes.
        Button.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
        ' Matches the host so the areas cleared with the host colour blend in.
        Button.BackColor = clsHostControl.BackColor
        ' Remove the Button if it is already in the List! (i.e some else added it before we added it to the usercontrol)

        For Each Listed As ToolBarButton In New System.Collections.ArrayList(Me.List)
            ' Remove any button which existed before the controls Addbutton method was reached
            If Listed.Tag <> "Button" Then
                List.Remove(Listed)
            End If

        Next

        Me.SetButtonDimensions(Button)
        Me.SetButtonPositions()
    End Sub


    ''' <summary>
    ''' Adds Events to the button
    ''' </summary>
    Public Sub Add(ByVal Button As ToolBarButton)
        AddedThroughCode = True
        Me.List.Add(Button)
        AddButton(Button)
        AddedThroughCode = False
    End Sub

    Private Sub HandleButtonMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If sender.ButtonType = ButtonTypes.Seperator Then
            Exit Sub
        End If

        Dim G As Graphics = sender.creategraphics()
        Dim PenRect As New Pen(Color.DarkBlue)
        ' This uses fixed colours rather than the toolbar's shade properties. An alpha of 90 out
        ' of 255 is about 35% opacity.
        Dim BrushShading As New SolidBrush(Color.FromArgb(90, 0, 0, 150))

        ' Instead of drawing onto the reallife button we draw onto the offsreen image 'G' 
        ShadeRectTop = (sender.Height / 2 - ImageHeight / 2) - 4
        ShadeRectLeft = (sender.Width / 2 - ImageWidth / 2) - 4
        ShadeRect = New Rectangle(CInt(ShadeRectLeft), CInt(ShadeRectTop), ImageWidth + 8, ImageHeight + 8)
        'Clear the graphics area before repainting
        G.Clear(sender.backcolor)
        '           Draw The Rectangle First
        G.FillRectangle(BrushShading, ShadeRect)
        ' Draw Around it
        G.DrawRectangle(PenRect, New Rectangle(CInt(ShadeRectLeft), CInt(ShadeRectTop), ShadeRect.Width - 1, ShadeRect.Height - 1))
        ' Press the button down
        ' Draw the Image 
        DrawImage(sender, G, ImageDrawState.Down)
        G.Dispose()
        PenRect.Dispose()
        BrushShading.Dispose()
    End Sub

    Enum ImageDrawState
        Up
        Normal
        Down
        Empty
    End Enum

    ''' <summary>
    ''' Remove a Button from the List
    ''' </summary>
    Public Sub Remove(ByVal Button As ToolBarButton)
        ' Buttons not in the list are ignored. Removal takes the button off both the host and the
        ' list.
        If List.Contains(Button) Then
            clsHostControl.Controls.Remove(Button)
            List.Remove(Button)
        End If
    End Sub

    ''' <summary>
    ''' This catches insertions that bypass Add, for example through the collection's IList
    ''' interface.
    ''' </summary>
    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        ' We don't want any extra button 
        If AddedThroughCode Then Exit Sub

        Me.AddButton(DirectCast(value, ToolBarButton))
    End Sub

End Class
