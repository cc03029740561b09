''' <summary>
''' A global low-level mouse hook (WH_MOUSE_LL): MouseDown is raised for each button press
''' anywhere on the screen, with its screen position, and the left press goes no further.
''' </summary>
Public Class GlobalMouseHook
    ''' <summary>
    ''' Matches the callback that SetWindowsHookExA calls: nCode below zero means the call must be
    ''' passed on, wParam holds the mouse message and lParam points to an MSLLHOOKSTRUCT.
    ''' </summary>
    Private Delegate Function LowLevelMouseProc(ByVal nCode As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr

    Private Declare Function SetWindowsHookExA Lib "user32" (ByVal idHook As Integer, ByVal lpfn As LowLevelMouseProc, _
                ByVal hMod As IntPtr, ByVal dwThreadId As Integer) As IntPtr
    Private Declare Function UnhookWindowsHookEx Lib "user32" (ByVal hhk As IntPtr) As Boolean
    Private Declare Function CallNextHookEx Lib "user32" (ByVal hhk As IntPtr, ByVal nCode As Integer, _
                ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr

    ''' <summary>
    ''' Sequential layout makes the fields line up in order with the structure Windows hands over; X
    ''' and Y are the pointer's screen coordinates.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Private Structure MSLLHOOKSTRUCT
        Public X As Integer
        Public Y As Integer
        Public mouseData As Integer
        Public flags As Integer
        Public time As Integer
        Public dwExtraInfo As IntPtr
    End Structure

    Private Const WH_MOUSE_LL As Integer = 14
    Private Const WM_LBUTTONDOWN As Integer = &H201
    Private Const WM_RBUTTONDOWN As Integer = &H204

    Public Event MouseDown As MouseEventHandler

    ''' <summary>
    ''' Zero while no hook is installed; RemoveHook checks it, and HookProc passes it to
    ''' CallNextHookEx.
    ''' </summary>
    Private hHook As IntPtr = IntPtr.Zero
    ' Kept in a field so the collector doesn't free the delegate while Windows still calls it.
    Private hookProcDelegate As LowLevelMouseProc

    Public Sub SetHook()
        hookProcDelegate = AddressOf HookProc
        ' Thread id 0 asks for the mouse input of all threads on the desktop, given this module's
        ' instance handle.
        hHook = SetWindowsHookExA(WH_MOUSE_LL, hookProcDelegate, _
                    Marshal.GetHINSTANCE(GetType(GlobalMouseHook).Module), 0)
        If hHook = IntPtr.Zero Then
            Throw New Win32Exception(Marshal.GetLastWin32Error())
        End If
    End Sub

    Public Sub RemoveHook(ByVal throwExceptions As Boolean)
        If hHook = IntPtr.Zero Then Return

        Dim unhooked As Boolean = UnhookWindowsHookEx(hHook)
        ' Cleared before any throw, so a later call returns at once even when unhooking failed.
        hHook = IntPtr.Zero
        If Not unhooked AndAlso throwExceptions Then
            Throw New Win32Exception(Marshal.GetLastWin32Error())
        End If
    End Sub

    Private Function HookProc(ByVal nCode As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
        Dim message As Integer = wParam.ToInt32()
        If nCode >= 0 AndAlso (message = WM_LBUTTONDOWN OrElse message = WM_RBUTTONDOWN) Then
            Dim info As MSLLHOOKSTRUCT = Marshal.PtrToStructure(lParam, GetType(MSLLHOOKSTRUCT))
            Dim button As MouseButtons = If(message = WM_LBUTTONDOWN, MouseButtons.Left, MouseButtons.Right)
            RaiseEvent MouseDown(Me, New MouseEventArgs(button, 1, info.X, info.Y, 0))

            ' A nonzero return without calling CallNextHookEx stops the left press here, after the
            ' MouseDown handlers have run; right presses go on to the next hook.
            If button = MouseButtons.Left Then Return New IntPtr(1)
        End If
        Return CallNextHookEx(hHook, nCode, wParam, lParam)
    End Function
End Class
