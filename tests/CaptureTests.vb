Imports Screen_Shot

''' <summary>
''' The captures, through the program's default forms as its menu joins them, over windows of the
''' test's own; LayerForm and the mouse hook run on the user32 stand-in.
''' </summary>
Public Class CaptureTests
    Implements IDisposable

    ''' <summary>
    ''' The program's default MenuForm instance, the one ToolBarForm reaches as MenuForm.
    ''' </summary>
    Private ReadOnly menu As MenuForm = Screen_Shot.My.Forms.MenuForm
    Private ReadOnly marker As New Bitmap(1, 1)

    Public Sub New()
        ' A 1x1 marker goes on the clipboard first, so a test can tell that nothing was copied by
        ' finding this very bitmap still there.
        Clipboard.SetImage(marker)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' False keeps a failed unhook from throwing; with no hook set the call returns at once.
        menu.globalMouse.RemoveHook(False)
        ' Copied to a list first, since closing a form changes Application.OpenForms.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Close()
        Next
        Pump(300)
    End Sub

    Private Shared Function ShowWindow(ByVal bounds As Rectangle, ByVal colour As Color) As Form
        ' Borderless and manually placed, so the given bounds are exactly the coloured area on
        ' screen.
        Dim window As New Form With {.FormBorderStyle = FormBorderStyle.None, .BackColor = colour, .StartPosition = FormStartPosition.Manual}
        window.Bounds = bounds
        window.Show()
        Pump(300)
        Return window
    End Function

    Private Function OpenRectangle() As RectangleForm
        menu.RectangleTSB.PerformClick()
        Pump(500)
        Return Screen_Shot.My.Forms.RectangleForm
    End Function

    ' A press on the form itself, where no panel covers it.
    Private Shared Sub OnTheForm(ByVal rectangle As RectangleForm, ByVal actions As String)
        Dim corner As Point = rectangle.PointToScreen(New Point(3, 3))
        Xdotool($"mousemove {corner.X} {corner.Y} {actions}")
        Pump(500)
    End Sub

    Private Sub PickAt(ByVal x As Integer, ByVal y As Integer)
        ' Object installs the global hook and shows LayerForm across the screen; the pointer move
        ' lets it frame the window below.
        menu.ObjectTSB.PerformClick()
        Xdotool($"mousemove {x} {y}")
        Pump(500)
    End Sub

    Private Shared Sub PressAndWait()
        ' The left press is swallowed by the hook, whose handler removes the hook and hides
        ' LayerForm; that hiding is what the wait looks for.
        Xdotool("mousedown 1")
        Pump(300)
        Xdotool("mouseup 1")
        Assert.True(PumpUntil(Function() Not Screen_Shot.My.Forms.LayerForm.Visible))
    End Sub

    <Fact>
    Public Sub RectangleCapture_DoubleClickCopiesTheInsideOfTheOutline()
        ShowWindow(New Rectangle(0, 100, 1280, 900), Color.Blue)
        Dim rectangle As RectangleForm = OpenRectangle()
        Dim toolBar As ToolBarForm = rectangle.OwnedForms(0)
        ' Size's Integer parameters take the label texts by implicit conversion.
        Dim inside As New Size(toolBar.wLabel.Text, toolBar.hLabel.Text)
        Assert.False(menu.ObjectTSB.Enabled)

        ' A double click on the bare form triggers the capture.
        OnTheForm(rectangle, "click --repeat 2 --delay 80 1")

        Assert.True(PumpUntil(Function() rectangle.IsDisposed))
        Assert.Equal(inside, ClipboardImage().Size)
        AssertAllPixels(ClipboardImage(), Color.Blue)
        Assert.True(menu.ObjectTSB.Enabled)
    End Sub

    <Fact>
    Public Sub RectangleForm_DragMovesAndTheLabelsFollowTheSize()
        Dim rectangle As RectangleForm = OpenRectangle()
        Dim toolBar As ToolBarForm = rectangle.OwnedForms(0)
        Dim before As Point = rectangle.Location
        Dim inside As New Size(toolBar.wLabel.Text, toolBar.hLabel.Text)

        OnTheForm(rectangle, "mousedown 1 mousemove_relative 30 20 mouseup 1")
        ' Resizing in code instead of by a drag checks that the labels track the new size.
        rectangle.Size += New Size(20, 10)
        Pump(500)

        Assert.Equal(before + New Size(30, 20), rectangle.Location)
        Assert.Equal(inside + New Size(20, 10), New Size(toolBar.wLabel.Text, toolBar.hLabel.Text))
    End Sub

    <Fact>
    Public Sub RectangleForm_AnEmptyInsideDisablesCapture()
        Dim rectangle As RectangleForm = OpenRectangle()
        Dim toolBar As ToolBarForm = rectangle.OwnedForms(0)
        Assert.True(toolBar.CaptureRectangleTSB.Enabled)

        ' At the minimum size the inside of the outline has no area left.
        rectangle.Size = rectangle.MinimumSize
        Pump(500)

        Assert.False(toolBar.CaptureRectangleTSB.Enabled)
    End Sub

    <Fact>
    Public Sub RectangleForm_CancelClosesWithoutCapture()
        Dim rectangle As RectangleForm = OpenRectangle()

        rectangle.CancelToolStripMenuItem.PerformClick()
        Pump(300)

        Assert.True(rectangle.IsDisposed)
        Assert.Same(marker, ClipboardImage())
    End Sub

    <Fact>
    Public Sub ObjectCapture_CopiesTheWindowUnderTheLeftPress()
        Dim window As Form = ShowWindow(New Rectangle(200, 300, 160, 120), Color.Green)
        menu.Show()
        ' (280, 360) lies inside the green window, which spans 200 to 360 across and 300 to 420
        ' down.
        PickAt(280, 360)
        ' LayerForm frames the window 2 px outside it.
        Assert.Equal(Color.Red.ToArgb(), ScreenShot(New Rectangle(198, 360, 1, 1)).GetPixel(0, 0).ToArgb())

        PressAndWait()

        ' The copy covers GetWindowRect of the window under the press, so its size is the window's
        ' own.
        Assert.Equal(window.Size, ClipboardImage().Size)
        AssertAllPixels(ClipboardImage(), Color.Green)
    End Sub

    <Fact>
    Public Sub ObjectCapture_APressOverTheMenuCopiesNothing()
        menu.Show()
        ' The press lands on the menu, whose root window the handler skips.
        PickAt(menu.Left + menu.Width \ 2, menu.Height \ 2)

        PressAndWait()

        Assert.Same(marker, ClipboardImage())
    End Sub
End Class
