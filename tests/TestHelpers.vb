Imports System.Reflection

' One test at a time, on the one thread that owns the forms they show.
<Assembly: CollectionBehavior(DisableTestParallelization:=True, MaxParallelThreads:=1)>

Friend Module TestHelpers
    ''' <summary>Runs the message loop for a while, as the program's own loop would.</summary>
    Sub Pump(ByVal milliseconds As Integer)
        Dim until As Date = Now.AddMilliseconds(milliseconds)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While Now < until
    End Sub

    Function PumpUntil(ByVal condition As Func(Of Boolean)) As Boolean
        Dim until As Date = Now.AddSeconds(30)
        Do Until condition()
            If Now > until Then Return False
            Pump(50)
        Loop
        Return True
    End Function

    Function Xdotool(ByVal arguments As String) As String
        Dim psi As New ProcessStartInfo("xdotool", arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p As Process = Process.Start(psi)
            Return p.StandardOutput.ReadToEnd()
        End Using
    End Function

    ''' <summary>
    ''' The image on the clipboard. Mono's X11 clipboard keeps it in its own store but hands no
    ''' image out through X, so Clipboard.GetImage can't read it back.
    ''' </summary>
    Function ClipboardImage() As Bitmap
        Dim any As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic
        Dim x11 As Type = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUIX11")
        Dim store As Object = x11.GetField("Clipboard", any Or BindingFlags.Static).GetValue(Nothing)
        Return store.GetType().GetField("image_source", any Or BindingFlags.Instance).GetValue(store)
    End Function

    Function ScreenShot(ByVal area As Rectangle) As Bitmap
        ScreenShot = New Bitmap(area.Width, area.Height)
        Graphics.FromImage(ScreenShot).CopyFromScreen(area.Location, Point.Empty, area.Size)
    End Function

    Sub AssertAllPixels(ByVal image As Bitmap, ByVal colour As Color)
        For y As Integer = 0 To image.Height - 1
            For x As Integer = 0 To image.Width - 1
                Assert.Equal(colour.ToArgb(), image.GetPixel(x, y).ToArgb())
            Next
        Next
    End Sub
End Module
