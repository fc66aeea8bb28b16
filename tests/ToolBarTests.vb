''' <summary>The main window's toolbar, as frmMain holds it.</summary>
Public Class ToolBarTests
    Inherits ProgramTest

    Private Shared Function Bar() As clsToolBar
        Return Part(Of clsToolBar)(Strt.ofrmMain, "clstlbMain")
    End Function

    Private Shared Function Shade(ByVal button As String) As Color
        Dim target = Part(Of Control)(Strt.ofrmMain, button)
        ' Integer halves give the control's centre, converted to a screen point.
        Dim centre = target.PointToScreen(New Point(target.Width \ 2, target.Height \ 2))
        Using shot As New Bitmap(1, 1)
            Using g = Graphics.FromImage(shot)
                ' A single screen pixel is copied, so the result is what was actually painted.
                ' That needs the window shown and uncovered.
                g.CopyFromScreen(centre, Point.Empty, New Size(1, 1))
            End Using
            Return shot.GetPixel(0, 0)
        End Using
    End Function

    ''' <summary>Continue, then let the main window paint: the bar lays its buttons out again as they paint.</summary>
    Private Shared Sub ShowPainted()
        ContinueToMain()
        ' Twenty passes of 10 ms give the bar time to repaint and lay its buttons out again.
        For pass = 1 To 20
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Next
    End Sub

    <Fact>
    Public Sub AfterLoadTheButtonsSitInDesignerOrderFromTheLeft()
        Run(Sub()
                ShowPainted()
                Dim buttons = Bar().Buttons.Cast(Of clsToolbarButtons.ToolBarButton)()
                Assert.Equal({"btnAddTask", "btnDeleteTask", "ToolBarButton1", "btnExport", "ToolBarButton4", "btnWebsite", "btnHelp", "btnExit"}, buttons.Select(Function(b) b.Name))
                ' Each button starts where the previous one ends: 7+43=50, 50+43=93, 93+5=98,
                ' 98+43=141, 141+5=146, then 189 and 232.
                Assert.Equal({7, 50, 93, 98, 141, 146, 189, 232}, buttons.Select(Function(b) b.Left))
                Assert.Equal({43, 43, 5, 43, 5, 43, 43, 43}, buttons.Select(Function(b) b.Width))
                Assert.All(buttons, Sub(b) Assert.Equal(Bar().Height, b.Height))
                ' A resize of the bar raises its Resize, and the buttons, anchored on all sides, follow its height.
                Dim resized = 0
                AddHandler Bar().Resize, Sub() resized += 1
                ' Ten pixels are added so the Resize count and the new button heights can be
                ' checked.
                Bar().Height += 10
                Assert.Equal(1, resized)
                Assert.All(buttons, Sub(b) Assert.Equal(Bar().Height, b.Height))
                ' A button put in through the list interface is sized and placed like the rest.
                Dim inserted As New clsToolbarButtons.ToolBarButton
                ' The button is inserted after btnAddTask, so btnDeleteTask moves to index 2 at
                ' 7+43+43=93.
                CType(Bar().Buttons, System.Collections.IList).Insert(1, inserted)
                Assert.Equal({43, 93}, {inserted.Width, Bar().Buttons(2).Left})
                ' A listed button that has lost its tag leaves the list when the next one is added.
                Bar().Buttons(3).Tag = Nothing
                Bar().Buttons.Add(New clsToolbarButtons.ToolBarButton)
                ' Eight buttons, plus one inserted and one added, minus the untagged one, leave
                ' nine.
                Assert.Equal(9, Bar().Buttons.Count)
                Assert.DoesNotContain(Part(Of Control)(Strt.ofrmMain, "ToolBarButton1"), Bar().Buttons.Cast(Of Control)())
            End Sub)
    End Sub

    <Fact>
    Public Sub AClickRaisesButtonClickWithItsButtonAndASeparatorDoesNothing()
        Run(Sub()
                ShowPainted()
                Dim clicked As New List(Of Object)
                AddHandler Bar().Buttons.ButtonClick, Sub(button, e) clicked.Add(button)
                ' Help opens one message box, which the timer answers with OK.
                Assert.Equal(1, Dialogs(Sub() Toolbar("btnHelp")).Length)
                Assert.Equal({Part(Of Control)(Strt.ofrmMain, "btnHelp")}, clicked)
                ' The separator's shade is sampled before any mouse event, for comparison
                ' afterwards.
                Dim separator = Shade("ToolBarButton1")
                Assert.Equal(Bar().BackColor.ToArgb(), Shade("btnExport").ToArgb())
                For Each button In {"ToolBarButton1", "btnExport"}
                    ' MouseEnter followed by a left MouseDown reproduces a hover and press. The
                    ' separator must not change shade, but btnExport must.
                    Raise(Part(Of Control)(Strt.ofrmMain, button), "MouseEnter", EventArgs.Empty)
                    Raise(Part(Of Control)(Strt.ofrmMain, button), "MouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
                Next
                Assert.Equal(separator, Shade("ToolBarButton1"))
                Assert.NotEqual(Bar().BackColor.ToArgb(), Shade("btnExport").ToArgb())
            End Sub)
    End Sub

    <Fact>
    Public Sub DraggingTheGripMovesTheBarAndUnlocksItPastTheBuffer()
        Run(Sub()
                Dim form = ContinueToMain()
                Dim grip = Part(Of PictureBox)(form, "picSizer")
                ' The real cursor is moved, since the grip's MouseMove is raised with zero
                ' coordinates. Positions are measured from the form's top-left corner.
                Dim dragTo = Sub(x As Integer, y As Integer)
                                 Cursor.Position = New Point(form.Left + x, form.Top + y)
                                 Raise(grip, "MouseMove", New MouseEventArgs(MouseButtons.Left, 0, 0, 0, 0))
                             End Sub
                Raise(grip, "MouseDown", New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))
                dragTo(60, 20)
                ' The bar's Left follows the cursor minus half the grip's width, within half a
                ' pixel for rounding.
                Assert.InRange(Bar().Left, 60 - grip.Width / 2 - 0.5, 60 - grip.Width / 2 + 0.5)
                ' A drop of 20 pixels is within the buffer, so the bar stays at the top.
                Assert.Equal(0, Bar().Top)
                dragTo(60, 200)
                Dim unlocked = Bar().Top
                Assert.True(unlocked > 0)
                dragTo(60, 250)
                ' Once unlocked, moving 50 pixels further down moves the bar by the same 50.
                Assert.Equal(unlocked + 50, Bar().Top)
                dragTo(60, 10)
                ' After a return to 10, a move to 60 leaves the bar at 0, showing it locked to the
                ' top again.
                dragTo(60, 60)
                Assert.Equal(0, Bar().Top)
                Raise(grip, "MouseUp", New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))
            End Sub)
    End Sub

    <Fact>
    Public Sub AnOpacityOutsideZeroToHundredKeepsTheOldValueAndShade()
        Run(Sub()
                ContinueToMain()
                Dim shadeBefore = Bar().ButtonShadeColor
                ' 101 lies past 100, so the setter shows its message instead of taking the value.
                Assert.Equal({"Opacity must be between 0 and 100"}, Dialogs(Sub() Bar().ButtonShadeColorOpacity = 101))
                ' The earlier opacity of 30 is kept.
                Assert.Equal(30, Bar().ButtonShadeColorOpacity)
                Assert.Equal(shadeBefore, Bar().ButtonShadeColor)
            End Sub)
    End Sub
End Class
