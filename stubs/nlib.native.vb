' A stand-in for the Windows desktop (user32, gdi32, dwmapi, kernel32), compiled off Windows in
' place of src/nlib.native.vb. It keeps a table of top-level windows in managed code; a handle that
' is a form of this process is read and written through that form. There is no screen: nothing is
' drawn. Tests act as the desktop's user through open_window and send_event.
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Threading

Partial Friend Module nlib
    Friend Delegate Sub WinEventDelegate(ByVal hWinEventHook As IntPtr, ByVal eventType As Integer, ByVal hwnd As IntPtr, ByVal idObject As Integer, ByVal idChild As Integer, ByVal dwEventThread As Integer, ByVal dwmsEventTime As Integer)
    Friend Delegate Function EnumWindowsProc(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Boolean

    <StructLayout(LayoutKind.Sequential)>
    Friend Structure BLENDFUNCTION
        Public BlendOp, BlendFlags, SourceConstantAlpha, AlphaFormat As Byte
    End Structure

    ''' <summary>
    ''' The stand-in desktop's state: the table of windows (also locked for the hooks and the
    ''' z-order), the z-order (first = top) and the WinEvent hooks.
    ''' </summary>
    Private Class desktop
        Friend Const EVENT_OBJECT_DESTROY As Integer = &H8001
        Friend Const EVENT_OBJECT_SHOW As Integer = &H8002
        Friend Const EVENT_OBJECT_HIDE As Integer = &H8003
        Friend Const EVENT_OBJECT_LOCATIONCHANGE As Integer = &H800B
        Friend Const WINEVENT_SKIPOWNPROCESS As Integer = 2
        ''' <summary>The colorization colour (ARGB) of this desktop.</summary>
        Friend Const colorization As Integer = &HC42B78D6

        Friend Class window
            Public bounds As Rect
            Public ex_style As Integer
            Public alpha As Byte
            Public alpha_set As Boolean
            Public visible As Boolean
            Public state As window_state
            ''' <summary>A handle of this process (a form or other control), not another process's window.</summary>
            Public own As Boolean
        End Class

        Friend Class hook
            Public handle As IntPtr
            Public min, max, flags As Integer
            Public proc As WinEventDelegate
            Public context As SynchronizationContext
        End Class

        Friend Shared ReadOnly windows As New Dictionary(Of IntPtr, window)
        Friend Shared ReadOnly z_order As New List(Of IntPtr)
        Friend Shared ReadOnly hooks As New Dictionary(Of IntPtr, hook)
        Private Shared last_handle As Integer = &H10000
        Private Shared ReadOnly update_bounds As MethodInfo = GetType(Control).GetMethod("UpdateBounds", BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {GetType(Integer), GetType(Integer), GetType(Integer), GetType(Integer)}, Nothing)

        Friend Shared Function new_handle() As IntPtr
            Return New IntPtr(Interlocked.Increment(last_handle))
        End Function

        Friend Shared Function form_of(ByVal h As IntPtr) As Form
            Return TryCast(Control.FromHandle(h), Form)
        End Function

        ''' <summary>
        ''' The row of a handle; a control of this process gets one on first touch, on top of the
        ''' z-order, with its own CreateParams' extended style. Nothing for an unknown handle.
        ''' </summary>
        Friend Shared Function row(ByVal h As IntPtr) As window
            Dim w As window = Nothing
            SyncLock windows
                If windows.TryGetValue(h, w) Then Return w
            End SyncLock
            Dim c As Control = Control.FromHandle(h)
            If c Is Nothing Then Return Nothing
            Dim cp As CreateParams = GetType(Control).GetProperty("CreateParams", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(c, Nothing)
            SyncLock windows
                If Not windows.TryGetValue(h, w) Then
                    w = New window With {.own = True, .ex_style = cp.ExStyle}
                    windows(h) = w
                    z_order.Insert(0, h)
                End If
            End SyncLock
            Return w
        End Function

        Friend Shared Function bounds_of(ByVal h As IntPtr) As Rect
            Dim f As Form = form_of(h)
            If f IsNot Nothing Then Return New Rect(f.Bounds)
            SyncLock windows
                Return windows(h).bounds
            End SyncLock
        End Function

        ''' <summary>
        ''' Moves and sizes a window (a form through SetBounds) and, when its bounds changed,
        ''' raises EVENT_OBJECT_LOCATIONCHANGE.
        ''' </summary>
        Friend Shared Sub set_bounds(ByVal h As IntPtr, ByVal r As Rect)
            Dim before As Rect = bounds_of(h)
            Dim f As Form = form_of(h)
            If f IsNot Nothing Then
                f.SetBounds(r.Left, r.Top, r.Width, r.Height)
                ' Off the form's thread Mono moves the window but updates Bounds only when that
                ' thread handles WM_WINDOWPOSCHANGED, which a thread that pumps nothing never does.
                If f.InvokeRequired Then update_bounds.Invoke(f, New Object() {r.Left, r.Top, r.Width, r.Height})
            Else
                SyncLock windows
                    windows(h).bounds = r
                End SyncLock
            End If
            If Not bounds_of(h).Equals(before) Then raise(EVENT_OBJECT_LOCATIONCHANGE, h)
        End Sub

        ''' <summary>
        ''' Gives an event to every hook whose range holds it, through the hooking thread's
        ''' SynchronizationContext when it had one (Windows delivers out-of-context events on the
        ''' hooking thread's message loop), else directly.
        ''' </summary>
        Friend Shared Sub raise(ByVal event_type As Integer, ByVal hwnd As IntPtr)
            Dim w As window = row(hwnd)
            Dim own As Boolean = w IsNot Nothing AndAlso w.own
            Dim targets As hook()
            SyncLock windows
                targets = hooks.Values.Where(Function(k) event_type >= k.min AndAlso event_type <= k.max AndAlso Not (own AndAlso (k.flags And WINEVENT_SKIPOWNPROCESS) <> 0)).ToArray()
            End SyncLock
            Dim time As Integer = Environment.TickCount
            For Each k As hook In targets
                If k.context Is Nothing Then
                    k.proc(k.handle, event_type, hwnd, 0, 0, 0, time)
                Else
                    k.context.Post(Sub(s) k.proc(k.handle, event_type, hwnd, 0, 0, 0, time), Nothing)
                End If
            Next
        End Sub
    End Class

#Region "the desktop's user"
    ''' <summary>
    ''' Opens a visible, normal, non-layered top-level window of another process on top of the
    ''' z-order; raises EVENT_OBJECT_SHOW.
    ''' </summary>
    Friend Function open_window(ByVal bounds As Rectangle) As IntPtr
        Dim h As IntPtr = desktop.new_handle()
        SyncLock desktop.windows
            desktop.windows(h) = New desktop.window With {.bounds = New Rect(bounds), .visible = True}
            desktop.z_order.Insert(0, h)
        End SyncLock
        desktop.raise(desktop.EVENT_OBJECT_SHOW, h)
        Return h
    End Function

    ''' <summary>
    ''' The user's action on a window: show / hide set its visibility, then the event goes to the
    ''' hooks; destroy removes the window afterwards.
    ''' </summary>
    Friend Sub send_event(ByVal event_type As Integer, ByVal hwnd As IntPtr)
        Dim w As desktop.window = desktop.row(hwnd)
        SyncLock desktop.windows
            Select Case event_type
                Case desktop.EVENT_OBJECT_SHOW : If w IsNot Nothing Then w.visible = True
                Case desktop.EVENT_OBJECT_HIDE : If w IsNot Nothing Then w.visible = False
            End Select
        End SyncLock
        desktop.raise(event_type, hwnd)
        If event_type = desktop.EVENT_OBJECT_DESTROY Then
            SyncLock desktop.windows
                desktop.windows.Remove(hwnd)
                desktop.z_order.Remove(hwnd)
            End SyncLock
        End If
    End Sub
#End Region

#Region "user32"
    ''' <summary>
    ''' Moves, sizes and reorders a window. insertAfter: 0 top, or a window that hWnd goes
    ''' directly below.
    ''' </summary>
    Friend Function SetWindowPos(ByVal hWnd As IntPtr, ByVal hWndInsertAfter As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal uFlags As Integer) As Boolean
        If desktop.row(hWnd) Is Nothing Then Return False
        If (uFlags And &H4) = 0 Then
            If hWndInsertAfter <> IntPtr.Zero Then desktop.row(hWndInsertAfter)
            SyncLock desktop.windows
                desktop.z_order.Remove(hWnd)
                desktop.z_order.Insert(If(hWndInsertAfter = IntPtr.Zero, 0, desktop.z_order.IndexOf(hWndInsertAfter) + 1), hWnd)
            End SyncLock
        End If
        Dim r As Rect = desktop.bounds_of(hWnd)
        If (uFlags And &H2) = 0 Then r = New Rect(X, Y, X + r.Width, Y + r.Height)
        If (uFlags And &H1) = 0 Then r = New Rect(r.Left, r.Top, r.Left + cx, r.Top + cy)
        desktop.set_bounds(hWnd, r)
        Return True
    End Function

    ''' <summary>
    ''' Index -20 (GWL_EXSTYLE) only: the extended style.
    ''' </summary>
    Friend Function GetWindowLongPtr(ByVal hWnd As IntPtr, ByVal nIndex As Integer) As Integer
        Dim w As desktop.window = desktop.row(hWnd)
        If w Is Nothing OrElse nIndex <> GWL_EXSTYLE Then Return 0
        SyncLock desktop.windows
            Return w.ex_style
        End SyncLock
    End Function

    Friend Function SetWindowLongPtr(ByVal hWnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
        Dim w As desktop.window = desktop.row(hWnd)
        If w Is Nothing OrElse nIndex <> GWL_EXSTYLE Then Return 0
        SyncLock desktop.windows
            Dim previous As Integer = w.ex_style
            w.ex_style = dwNewLong
            Return previous
        End SyncLock
    End Function

    Friend Function PrintWindow(ByVal hwnd As IntPtr, ByVal hdcBlt As IntPtr, ByVal nFlags As Integer) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Records the alpha (with LWA_ALPHA); fails on a window without WS_EX_LAYERED.
    ''' </summary>
    Friend Function SetLayeredWindowAttributes(ByVal hwnd As IntPtr, ByVal crKey As Integer, ByVal bAlpha As Byte, ByVal dwFlags As Integer) As Boolean
        Dim w As desktop.window = desktop.row(hwnd)
        If w Is Nothing Then Return False
        SyncLock desktop.windows
            If (w.ex_style And WS_EX_LAYERED) = 0 Then Return False
            If (dwFlags And LWA_ALPHA) <> 0 Then
                w.alpha = bAlpha
                w.alpha_set = True
            End If
        End SyncLock
        Return True
    End Function

    Friend Function GetLayeredWindowAttributes(ByVal hwnd As IntPtr, ByRef pcrKey As Integer, ByRef pbAlpha As Byte, ByRef pdwFlags As Integer) As Boolean
        Dim w As desktop.window = desktop.row(hwnd)
        If w Is Nothing Then Return False
        SyncLock desktop.windows
            If Not w.alpha_set Then Return False
            pcrKey = 0
            pbAlpha = w.alpha
            pdwFlags = LWA_ALPHA
        End SyncLock
        Return True
    End Function

    ''' <summary>
    ''' Records the blend's alpha and the bounds pptDst / psize; draws nothing.
    ''' </summary>
    Friend Function UpdateLayeredWindow(ByVal hwnd As IntPtr, ByVal hdcDst As IntPtr, ByRef pptDst As Point, ByRef psize As Size, ByVal hdcSrc As IntPtr, ByRef pptSrc As Point, ByVal crKey As Integer, ByRef pblend As BLENDFUNCTION, ByVal dwFlags As Integer) As Boolean
        Dim w As desktop.window = desktop.row(hwnd)
        If w Is Nothing Then Return False
        SyncLock desktop.windows
            w.alpha = pblend.SourceConstantAlpha
            w.alpha_set = True
        End SyncLock
        desktop.set_bounds(hwnd, New Rect(pptDst.X, pptDst.Y, pptDst.X + psize.Width, pptDst.Y + psize.Height))
        Return True
    End Function

    Friend Function GetDC(ByVal hWnd As IntPtr) As IntPtr
        Return desktop.new_handle()
    End Function

    Friend Function ReleaseDC(ByVal hWnd As IntPtr, ByVal hDC As IntPtr) As Integer
        Return 1
    End Function

    ''' <summary>
    ''' Records the hook and the calling thread's SynchronizationContext.
    ''' </summary>
    Friend Function SetWinEventHook(ByVal eventMin As Integer, ByVal eventMax As Integer, ByVal hmodWinEventProc As IntPtr, ByVal lpfnWinEventProc As WinEventDelegate, ByVal idProcess As Integer, ByVal idThread As Integer, ByVal dwFlags As Integer) As IntPtr
        Dim k As New desktop.hook With {.handle = desktop.new_handle(), .min = eventMin, .max = eventMax, .flags = dwFlags, .proc = lpfnWinEventProc, .context = SynchronizationContext.Current}
        SyncLock desktop.windows
            desktop.hooks(k.handle) = k
        End SyncLock
        Return k.handle
    End Function

    Friend Function UnhookWinEvent(ByVal hWinEventHook As IntPtr) As Boolean
        SyncLock desktop.windows
            Return desktop.hooks.Remove(hWinEventHook)
        End SyncLock
    End Function

    ''' <summary>
    ''' The table's windows in z-order, then this process's open forms.
    ''' </summary>
    Friend Function EnumWindows(ByVal lpEnumFunc As EnumWindowsProc, ByVal lParam As IntPtr) As Boolean
        Dim order As New List(Of IntPtr)
        SyncLock desktop.windows
            order.AddRange(desktop.z_order.Where(Function(h) Not desktop.windows(h).own))
        End SyncLock
        order.AddRange(Application.OpenForms.Cast(Of Form)().ToArray().Select(Function(f) f.Handle))
        For Each h As IntPtr In order
            If Not lpEnumFunc(h, lParam) Then Exit For
        Next
        Return True
    End Function

    Friend Function GetWindowRect(ByVal hWnd As IntPtr, ByRef lpRect As Rect) As Boolean
        If desktop.row(hWnd) Is Nothing Then Return False
        lpRect = desktop.bounds_of(hWnd)
        Return True
    End Function

    Friend Function IsWindowVisible(ByVal hWnd As IntPtr) As Boolean
        Dim f As Form = desktop.form_of(hWnd)
        If f IsNot Nothing Then Return f.Visible
        Dim w As desktop.window = desktop.row(hWnd)
        Return w IsNot Nothing AndAlso w.visible
    End Function

    Friend Function IsIconic(ByVal hWnd As IntPtr) As Boolean
        Dim f As Form = desktop.form_of(hWnd)
        If f IsNot Nothing Then Return f.WindowState = FormWindowState.Minimized
        Dim w As desktop.window = desktop.row(hWnd)
        Return w IsNot Nothing AndAlso w.state = window_state.minimized
    End Function

    Friend Function IsZoomed(ByVal hWnd As IntPtr) As Boolean
        Dim f As Form = desktop.form_of(hWnd)
        If f IsNot Nothing Then Return f.WindowState = FormWindowState.Maximized
        Dim w As desktop.window = desktop.row(hWnd)
        Return w IsNot Nothing AndAlso w.state = window_state.maximized
    End Function

    ''' <summary>
    ''' Every window here is top-level, so it is its own root.
    ''' </summary>
    Friend Function GetAncestor(ByVal hwnd As IntPtr, ByVal gaFlags As Integer) As IntPtr
        Return hwnd
    End Function

    ''' <summary>
    ''' This process's id for its own forms, another process's for the table's windows.
    ''' </summary>
    Friend Function GetWindowThreadProcessId(ByVal hWnd As IntPtr, ByRef lpdwProcessId As Integer) As Integer
        Dim w As desktop.window = desktop.row(hWnd)
        If w Is Nothing Then Return 0
        lpdwProcessId = Process.GetCurrentProcess().Id + If(w.own, 0, 1)
        Return 1
    End Function

    ''' <summary>
    ''' There is no taskbar or shell window here.
    ''' </summary>
    Friend Function FindWindow(ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
        Return IntPtr.Zero
    End Function

    Friend Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
        Return IntPtr.Zero
    End Function
#End Region
#Region "gdi32"
    Friend Function CreateCompatibleDC(ByVal hdc As IntPtr) As IntPtr
        Return desktop.new_handle()
    End Function

    Friend Function SelectObject(ByVal hdc As IntPtr, ByVal hgdiobj As IntPtr) As IntPtr
        Return desktop.new_handle()
    End Function

    Friend Function DeleteObject(ByVal hObject As IntPtr) As Boolean
        Return True
    End Function

    Friend Function DeleteDC(ByVal hdc As IntPtr) As Boolean
        Return True
    End Function
#End Region
#Region "dwmapi"
    Friend Function DwmGetColorizationColor(ByRef pcrColorization As Integer, ByRef pfOpaqueBlend As Boolean) As Integer
        pcrColorization = desktop.colorization
        pfOpaqueBlend = False
        Return 0
    End Function
#End Region
#Region "kernel32"
    Friend Function SetProcessWorkingSetSize(ByVal hProcess As IntPtr, ByVal dwMinimumWorkingSetSize As IntPtr, ByVal dwMaximumWorkingSetSize As IntPtr) As Boolean
        Return True
    End Function
#End Region
End Module
