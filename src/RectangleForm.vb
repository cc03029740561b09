''' <summary>
''' Provides a movable window whose panel shows a rectangle outline drawn with the pen color, width
''' and dash style from My.Settings, paired with an owned ToolBarForm created on Load. Dragging with
''' the left button moves the window: MouseDown records the grab point, MouseMove shifts the form by
''' the offset from it, and MouseUp clears it. Each Paint reports the outline's size to the
''' toolbar's labels and enables its capture button only for a positive size. While the form is open
''' MenuForm.ObjectTSB stays disabled, and closing re-enables it.
''' </summary>
Public Class RectangleForm
    ''' <summary>
    ''' Nothing for a Point is its default (0,0), which MouseMove treats as "not dragging".
    ''' </summary>
    Dim pt As New Point
    ''' <summary>
    ''' Created in Load, so Paint and DoubleClick depend on Load having run first.
    ''' </summary>
    Dim toolBarFrm As ToolBarForm
    Private Sub CancelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelToolStripMenuItem.Click
        Me.Close()
    End Sub
    Private Sub RectangleForm_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick
        toolBarFrm.CaptureRectangleTSB.PerformClick()
    End Sub
    Private Sub RectangleForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MenuForm.ObjectTSB.Enabled = True
    End Sub
    Private Sub RectangleForm_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        pt = e.Location
    End Sub
    Private Sub RectangleForm_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseEnter
        Me.Focus()
    End Sub
    Private Sub RectangleForm_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        ' Shifting the form by the cursor's offset from the grab point keeps the same spot under
        ' the cursor, e.g. grab at (10,10) and move to (15,12) moves the form 5 right and 2 down.
        If e.Button = Windows.Forms.MouseButtons.Left AndAlso pt <> Nothing Then
            Me.Left += (e.X - pt.X)
            Me.Top += (e.Y - pt.Y)
        End If
    End Sub
    Private Sub RectangleForm_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        pt = Nothing
    End Sub
    Private Sub RectangleForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        toolBarFrm = New ToolBarForm
        toolBarFrm.Left = Me.Left - 200
        toolBarFrm.Top = Me.Top
        ' As an owned form the toolbar stays above this form and closes with it.
        toolBarFrm.Owner = Me
        toolBarFrm.Show()
        MenuForm.ObjectTSB.Enabled = False
    End Sub
    Private Sub rectanglePanel_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles rectanglePanel.Paint
        ' A 6-pixel inset on each side, e.g. a 100x80 panel gives an 88x68 rectangle.
        Dim r As New Rectangle(6, 6, rectanglePanel.Width - 12, rectanglePanel.Height - 12)
        Dim rp As New Pen(My.Settings.PenColor, My.Settings.PenWidth)
        rp.DashStyle = My.Settings.DashStyle
        e.Graphics.DrawRectangle(rp, r)
        rp.Dispose()

        ' The pen width is subtracted, e.g. 88 with width 2 shows 86.
        toolBarFrm.wLabel.Text = r.Width - My.Settings.PenWidth
        toolBarFrm.hLabel.Text = r.Height - My.Settings.PenWidth

        ' A wider pen raises the minimum form size.
        Me.MinimumSize = New Size(32 + My.Settings.PenWidth, 32 + My.Settings.PenWidth)
        If r.Width - My.Settings.PenWidth > 0 AndAlso r.Height - My.Settings.PenWidth > 0 Then
            toolBarFrm.CaptureRectangleTSB.Enabled = True
        Else
            toolBarFrm.CaptureRectangleTSB.Enabled = False
        End If
    End Sub
End Class
