' Outlines in red the window under the mouse pointer, polling on a timer that runs only while this
' form is visible. Each tick finds the pointer's window and its top-level root, activates that
' root, raises this form above it, and stores the window's screen bounds, padded a few pixels, in
' rec. The paint handler draws rec unchanged, and a repaint is requested only when rec differs
' from the previous tick's prec.
Option Strict Off
Option Explicit On

Public Class LayerForm
    Friend Declare Function WindowFromPoint Lib "user32" (ByVal xPoint As Integer, ByVal yPoint As Integer) As IntPtr
    ''' <summary>
    ''' RECT is a class, so the call receives a pointer to r and fills its fields in place.
    ''' </summary>
    Friend Declare Function GetWindowRect Lib "user32" (ByVal hwnd As IntPtr, ByVal lpRect As RECT) As Integer

    Private Declare Function GetForegroundWindow Lib "user32" () As IntPtr

    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential)> _
    Public Class RECT
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Class

    Friend Declare Function GetAncestor Lib "user32" (ByVal hwnd As IntPtr, _
                ByVal gaFlags As Integer) As IntPtr

    Private Const GA_PARENT As Integer = 1
    Friend Const GA_ROOT As Integer = 2
    Private Const GA_ROOTOWNER As Integer = 3
    Private Declare Function SetForegroundWindow Lib "user32" (ByVal hwnd As IntPtr) As Boolean
    Private Declare Function BringWindowToTop Lib "user32" (ByVal hwnd As IntPtr) As Boolean

    Private rec As New Rectangle
    Private prec As New Rectangle

    Private Sub LayerForm_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Dim mypen As New Pen(Color.Red, 3)
        e.Graphics.DrawRectangle(mypen, rec.X, rec.Y, rec.Width, rec.Height)
        mypen.Dispose()

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim hwndMouse As IntPtr = IntPtr.Zero
        Dim hwndRoot As IntPtr = IntPtr.Zero
        Dim r As New RECT

        hwndMouse = WindowFromPoint(Control.MousePosition.X, Control.MousePosition.Y)

        hwndRoot = GetAncestor(hwndMouse, GA_ROOT)

        If hwndRoot <> Me.Handle AndAlso hwndRoot <> GetForegroundWindow() Then
            SetForegroundWindow(hwndRoot)
        End If

        ' Lifts this form above the activated window so the outline stays visible over it.
        If hwndRoot <> MenuForm.Handle AndAlso hwndRoot <> Me.Handle Then
            BringWindowToTop(Me.Handle)
        End If

        If hwndRoot <> IntPtr.Zero AndAlso hwndRoot <> MenuForm.Handle Then
            GetWindowRect(hwndMouse, r)

            ' Example: Left 100 and Right 300 give X 98 and Width 203, so the 3-pixel pen sits
            ' just outside the window's edge.
            rec.X = r.Left - 2
            rec.Y = r.Top - 2
            rec.Width = (r.Right - r.Left) + 3
            rec.Height = (r.Bottom - r.Top) + 3
        Else
            ' With no window, or the pointer over MenuForm, an empty rectangle leaves no outline.
            rec = Rectangle.Empty
        End If

        ' Skipping Refresh when nothing moved avoids repainting every tick.
        If prec <> rec Then
            Refresh()
        End If

        prec = rec
    End Sub

    Private Sub LayerForm_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If Visible Then
            Timer1.Enabled = True
        Else
            Timer1.Enabled = False
        End If
    End Sub
End Class
