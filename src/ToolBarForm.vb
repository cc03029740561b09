''' <summary>
''' The toolbar beside RectangleForm, its owner: the inside size of the outline and the Capture
''' button.
''' </summary>
Public Class ToolBarForm
    ''' <summary>
    ''' Copies the inside of the outline: the panel rectangle that RectangleForm draws less the
    ''' pen, so its size is what wLabel and hLabel show.
    ''' </summary>
    Private Sub CaptureRectangleTSB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CaptureRectangleTSB.Click
        Dim frm As RectangleForm = Me.Owner
        Dim pw As Integer = My.Settings.PenWidth
        Dim inside As New Rectangle(6 + (pw + 1) \ 2, 6 + (pw + 1) \ 2, _
                                    frm.rectanglePanel.Width - 12 - pw, frm.rectanglePanel.Height - 12 - pw)
        inside = frm.rectanglePanel.RectangleToScreen(inside)

        ' Under Mono the see-through panels are painted opaque, so the forms step aside.
        Me.Hide()
        frm.Hide()
        MenuForm.CopyScreenToClipboard(inside)
        frm.Close()
    End Sub
End Class
