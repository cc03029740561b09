''' <summary>
''' The Info colour is the TransparencyKey, so the panels are see-through and only the form
''' background and the outline show.
''' </summary>
Public Class RectangleForm
    Dim pt As New Point
    Dim tollbarFrm As ToolBarForm
    Private Sub CancelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelToolStripMenuItem.Click
        Me.Close()
    End Sub
    Private Sub Form3_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick
        ' Shares the toolbar button's handler; does nothing while that button is disabled.
        tollbarFrm.CaptureRectangleTSB.PerformClick()
    End Sub
    Private Sub Form2_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MenuForm.ObjectTSB.Enabled = True
    End Sub
    Private Sub Form3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        pt = e.Location
    End Sub
    Private Sub Form2_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseEnter
        Me.Focus()
    End Sub
    Private Sub Form3_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        ' For a Point, Nothing is (0,0); MouseUp resets to it.
        If e.Button = Windows.Forms.MouseButtons.Left AndAlso pt <> Nothing Then
            Me.Left += (e.X - pt.X)
            Me.Top += (e.Y - pt.Y)
        End If
    End Sub
    Private Sub Form3_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        pt = Nothing
    End Sub
    Private Sub RectangleForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Must exist before the first Paint, which writes its labels.
        tollbarFrm = New ToolBarForm
        tollbarFrm.Left = Me.Left - 200
        tollbarFrm.Top = Me.Top
        tollbarFrm.Owner = Me
        tollbarFrm.Show()
        ' Re-enabled in FormClosed.
        MenuForm.ObjectTSB.Enabled = False
    End Sub
    Private Sub rectanglePanel_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles rectanglePanel.Paint
        Dim r As New Rectangle(6, 6, rectanglePanel.Width - 12, rectanglePanel.Height - 12)
        Dim rp As New Pen(My.Settings.PenColor, My.Settings.PenWidth)
        rp.DashStyle = My.Settings.DashStyle
        e.Graphics.DrawRectangle(rp, r)
        rp.Dispose()

        ' Inner size of the outline: panel 230 gives r 218; pen width 2 shows 216.
        tollbarFrm.wLabel.Text = r.Width - My.Settings.PenWidth
        tollbarFrm.hLabel.Text = r.Height - My.Settings.PenWidth

        Me.MinimumSize = New Size(32 + My.Settings.PenWidth, 32 + My.Settings.PenWidth)
        If r.Width - My.Settings.PenWidth > 0 AndAlso r.Height - My.Settings.PenWidth > 0 Then
            tollbarFrm.CaptureRectangleTSB.Enabled = True
        Else
            tollbarFrm.CaptureRectangleTSB.Enabled = False
        End If
    End Sub
End Class
