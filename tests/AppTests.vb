Imports System.IO

''' <summary>The program started with Mono as its users start it, in a home of the test's own.</summary>
Public Class AppTests
    Implements IDisposable

    ''' <summary>
    ''' A fresh directory for each test instance, passed to the program as HOME so its settings and
    ''' error report land where the test can read and delete them.
    ''' </summary>
    Private ReadOnly home As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly started As New List(Of Process)

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(home, "Desktop"))
        ' The Desktop folder is where the error report is later read from, and the pointer starts
        ' well below the top edge, away from the menu.
        Xdotool("mousemove 640 700")
    End Sub

    ''' <summary>
    ''' Kills any program still running, waits for every one to end, then removes the whole home
    ''' tree.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each p As Process In started
            If Not p.HasExited Then p.Kill()
            p.WaitForExit()
        Next
        Directory.Delete(home, True)
    End Sub

    Private Function Start(Optional ByVal withUser32 As Boolean = True) As Process
        Dim psi As New ProcessStartInfo("mono", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ScreenShot.exe")) With {.UseShellExecute = False}
        psi.EnvironmentVariables("HOME") = home
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        ' The child otherwise inherits the test's environment, LD_LIBRARY_PATH included.
        If Not withUser32 Then psi.EnvironmentVariables.Remove("LD_LIBRARY_PATH")
        started.Add(Process.Start(psi))
        Return started.Last()
    End Function

    ''' <summary>The menu's window as X has it, once there is one.</summary>
    Private Shared Function MenuBounds() As Rectangle
        Dim v As New Dictionary(Of String, Integer)
        ' With --shell, xdotool prints KEY=VALUE lines; only lines that split into exactly two
        ' parts are kept, and a later window with the same title overwrites an earlier one's
        ' values.
        For Each pair As String() In From line In Xdotool("search --name ""^Screen Shot$"" getwindowgeometry --shell").Split(ChrW(10)) Select line.Split("="c)
            If pair.Length = 2 Then v(pair(0)) = CInt(pair(1))
        Next
        Assert.True(v.ContainsKey("X"), "no menu")
        Return New Rectangle(v("X"), v("Y"), v("WIDTH"), v("HEIGHT"))
    End Function

    Private Shared Function MenuTopBecomes(ByVal top As Func(Of Integer, Boolean)) As Boolean
        ' The search is checked first because MenuBounds fails the test when there is no window
        ' yet; PumpUntil gives up after 30 seconds.
        Return PumpUntil(Function() Xdotool("search --name ""^Screen Shot$""") <> "" AndAlso top(MenuBounds().Y))
    End Function

    ''' <summary>Clicks a menu button where a menu of the test's own, shown the same way, has it.</summary>
    Private Shared Sub ClickMenuButton(ByVal button As Func(Of Screen_Shot.MenuForm, ToolStripItem))
        Dim centre As Point
        Using own As New Screen_Shot.MenuForm
            own.Show()
            Dim b As Rectangle = button(own).Bounds
            ' The button's centre within the form is the ToolStrip offset plus half the item's
            ' bounds, so an item at (40, 2, 24, 22) in a strip at (0, 0) gives (52, 13).
            centre = own.ToolStrip1.Location + New Size(b.X + b.Width \ 2, b.Y + b.Height \ 2)
        End Using
        Pump(300)
        Assert.True(MenuTopBecomes(Function(top) top = 0))
        ' The offset only holds once the real menu is fully down, so its screen location is added
        ' after it reaches top 0.
        centre += MenuBounds().Location
        Xdotool($"mousemove {centre.X} {centre.Y} sleep 0.3 click 1")
    End Sub

    Private Sub StartAndExit()
        Dim app As Process = Start()
        ClickMenuButton(Function(m) m.ExitTSB)
        Assert.True(app.WaitForExit(30000))
        Assert.Equal(0, app.ExitCode)
    End Sub

    <Fact>
    Public Sub Start_ShowsTheRoundedMenuAtTheTopEdge()
        Start()
        Assert.True(MenuTopBecomes(Function(top) top = 0))
        Dim menu As Rectangle = MenuBounds()
        ' Zero when the menu is centred: a 400 wide menu on a 1280 wide screen sits at X 440, and
        ' 880 + 400 - 1280 = 0; the slack covers integer halving.
        Assert.InRange(menu.X * 2 + menu.Width - Screen.PrimaryScreen.Bounds.Width, -2, 2)

        ' Square at the top edge, rounded off below, and outlined.
        ' A first start may take a while to paint.
        Assert.True(PumpUntil(Function() ScreenShot(menu).GetPixel(0, 0).ToArgb() = SystemColors.ControlDark.ToArgb()))
        Dim shot As Bitmap = ScreenShot(menu)
        ' The bottom-left pixel lies outside the rounded corner, so what shows is whatever is
        ' behind the menu, expected black; the middle of the bottom row lies on the outline.
        Assert.Equal(Color.Black.ToArgb(), shot.GetPixel(0, menu.Height - 1).ToArgb())
        Assert.Equal(SystemColors.ControlDark.ToArgb(), shot.GetPixel(menu.Width \ 2, menu.Height - 1).ToArgb())
    End Sub

    <Fact>
    Public Sub SecondLaunch_EndsAtOnceAndBringsTheMenuBack()
        Start()
        Assert.True(MenuTopBecomes(Function(top) top = 0))
        ' Once the pointer has left the menu, it slides up.
        Xdotool($"mousemove {MenuBounds().X + 20} 10 sleep 0.3 mousemove 640 700")
        Assert.True(MenuTopBecomes(Function(top) top < 0))

        Dim second As Process = Start()
        Assert.True(second.WaitForExit(30000))
        Assert.Equal(0, second.ExitCode)
        Assert.True(MenuTopBecomes(Function(top) top = 0))
        ' The menu must stay down, not just pass through top 0 on its way up.
        Pump(1000)
        Assert.Equal(0, MenuBounds().Y)
    End Sub

    <Fact>
    Public Sub Exit_EndsTheProgramAndSavesTheSettings()
        StartAndExit()

        Assert.Single(Directory.GetFiles(home, "user.config", SearchOption.AllDirectories))
    End Sub

    <Fact>
    Public Sub InstantMenu_SlidesTheMenuUpRightAfterStart()
        StartAndExit()
        ' Replaces the saved settings with InstantMenu alone set, so the next start enables Timer1
        ' as soon as the menu is shown.
        File.WriteAllText(Directory.GetFiles(home, "user.config", SearchOption.AllDirectories)(0),
                          "<configuration><userSettings><Screen_Shot.My.MySettings><setting name=""InstantMenu"" " &
                          "serializeAs=""String""><value>True</value></setting></Screen_Shot.My.MySettings></userSettings></configuration>")
        Xdotool("mousemove 640 700")

        Start()
        ' Timer1 stops moving the menu once three pixels, the StripHeight, remain on screen.
        Assert.True(MenuTopBecomes(Function(top) top = 3 - MenuBounds().Height))
        ' Pointing at the strip brings it back.
        Xdotool($"mousemove {MenuBounds().X + 20} 1")
        Assert.True(MenuTopBecomes(Function(top) top = 0))
    End Sub

    <Fact>
    Public Sub UnhandledException_ShowsTheErrorWritesTheReportAndEnds()
        ' Without the user32 stand-in, the Object button's first call throws.
        Dim app As Process = Start(withUser32:=False)
        ClickMenuButton(Function(m) m.ObjectTSB)

        Assert.True(PumpUntil(Function() Xdotool("search --name ""^Screen Shot Error$""") <> ""))
        ' Return dismisses the error dialog, after which the test waits for the program to end.
        Xdotool("search --name ""^Screen Shot Error$"" windowfocus --sync key Return")
        Assert.True(app.WaitForExit(30000))
        Dim report As String = File.ReadAllText(Path.Combine(home, "Desktop", "ErrorReport.txt"))
        Assert.Contains("Screen Shot Error Report", report)
        Assert.Contains("SetWindowsHookExA", report)
    End Sub
End Class
