''' <summary>
''' The menu bar that hangs from the top edge of the screen. Once the pointer has left it, Timer1
''' slides it up until only a thin strip shows; pointing at the strip brings it back.
''' </summary>
Public Class MenuForm
    Friend InstantMenu As Boolean
    Friend WithEvents globalMouse As New GlobalMouseHook

    ' What stays on screen of the hidden menu, and the radius of its bottom corners.
    Private Const StripHeight As Integer = 3
    Private Const CornerRadius As Integer = 6

    Private Sub MenuForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Location = New Point((Screen.PrimaryScreen.Bounds.Width - Me.Width) \ 2, 0)
        ' The menu hangs from the top edge, so only its bottom corners are rounded.
        Me.Region = Shape.RoundedRegion(Me.Size, CornerRadius, True, True)
    End Sub
    Private Sub MenuForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Timer1.Enabled = InstantMenu
    End Sub
    Private Sub MenuForm_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim gp As Drawing2D.GraphicsPath = Shape.RoundedRectangle(New Rectangle(0, 0, Me.Width - 1, Me.Height - 1), CornerRadius, True, True)
        e.Graphics.DrawPath(SystemPens.ControlDark, gp)
        gp.Dispose()
    End Sub
    Private Sub MenuForm_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave, ToolStrip1.MouseLeave
        Timer1.Enabled = True
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If Me.Bounds.Contains(Control.MousePosition) Then
            Me.Top = 0
        ElseIf Me.Top > StripHeight - Me.Height Then
            Me.Top -= 1
        End If
    End Sub

    Private Sub ObjectTSB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ObjectTSB.Click
        globalMouse.SetHook()
        ' LayerForm paints its frame in screen coordinates.
        LayerForm.Bounds = Screen.PrimaryScreen.Bounds
        LayerForm.Show()
    End Sub
    Private Sub RectangleTSB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RectangleTSB.Click
        RectangleForm.Show()
    End Sub
    Private Sub ExitTSB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitTSB.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Ends the picking that ObjectTSB started. A left press copies the window under it, as
    ''' LayerForm frames it; over the menu, where LayerForm draws no frame, nothing is copied.
    ''' </summary>
    Private Sub globalMouse_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles globalMouse.MouseDown
        If e.Button <> Windows.Forms.MouseButtons.Left Then Return

        globalMouse.RemoveHook(True)
        LayerForm.Hide()

        Dim hwnd As IntPtr = LayerForm.WindowFromPoint(e.X, e.Y)
        Dim hwndRoot As IntPtr = LayerForm.GetAncestor(hwnd, LayerForm.GA_ROOT)
        If hwndRoot <> IntPtr.Zero AndAlso hwndRoot <> Me.Handle Then
            Dim r As New LayerForm.RECT
            LayerForm.GetWindowRect(hwnd, r)
            CopyScreenToClipboard(Rectangle.FromLTRB(r.Left, r.Top, r.Right, r.Bottom))
        End If
    End Sub

    ''' <summary>
    ''' Puts an image of the screen area on the clipboard. The caller hides the forms that cover
    ''' it; the pause gives the windows below time to repaint, this program's own among them.
    ''' </summary>
    Friend Sub CopyScreenToClipboard(ByVal area As Rectangle)
        Application.DoEvents()
        Threading.Thread.Sleep(200)
        Application.DoEvents()

        Dim bmp As New Bitmap(area.Width, area.Height)
        Dim g As Graphics = Graphics.FromImage(bmp)
        g.CopyFromScreen(area.Location, Point.Empty, area.Size)
        g.Dispose()
        Clipboard.SetImage(bmp)
    End Sub
End Class
