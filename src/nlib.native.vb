Imports System.Runtime.InteropServices

''' <summary>
''' Every Windows call of the program (user32, gdi32, dwmapi, kernel32). Off Windows the build
''' compiles stubs/nlib.native.vb in place of this file.
''' </summary>
Partial Friend Module nlib
    ''' <summary>
    ''' Signature of the callback SetWinEventHook takes; the delegate handed over must stay
    ''' referenced for as long as the hook is installed, or the collector may free it while Windows
    ''' still calls it.
    ''' </summary>
    Friend Delegate Sub WinEventDelegate(ByVal hWinEventHook As IntPtr, ByVal eventType As Integer, ByVal hwnd As IntPtr, ByVal idObject As Integer, ByVal idChild As Integer, ByVal dwEventThread As Integer, ByVal dwmsEventTime As Integer)
    ''' <summary>
    ''' Returning False stops EnumWindows early; True moves on to the next top-level window.
    ''' </summary>
    Friend Delegate Function EnumWindowsProc(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Boolean

    <StructLayout(LayoutKind.Sequential)>
    Friend Structure BLENDFUNCTION
        ''' <summary>
        ''' Four bytes in the native order; display.cast sets AlphaFormat to 1, so the selected
        ''' bitmap must be premultiplied.
        ''' </summary>
        Public BlendOp, BlendFlags, SourceConstantAlpha, AlphaFormat As Byte
    End Structure

#Region "user32"
    Friend Declare Function SetWindowPos Lib "user32" (ByVal hWnd As IntPtr, ByVal hWndInsertAfter As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal uFlags As Integer) As Boolean
    ' The extended style fits 32 bits on both platforms, so the plain entry points serve.
    Friend Declare Auto Function GetWindowLongPtr Lib "user32" Alias "GetWindowLong" (ByVal hWnd As IntPtr, ByVal nIndex As Integer) As Integer
    ''' <summary>
    ''' Returns the previous style, so set_layered and remove_layered read it first and write it
    ''' back with one bit changed.
    ''' </summary>
    Friend Declare Auto Function SetWindowLongPtr Lib "user32" Alias "SetWindowLong" (ByVal hWnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
    Friend Declare Function PrintWindow Lib "user32" (ByVal hwnd As IntPtr, ByVal hdcBlt As IntPtr, ByVal nFlags As Integer) As Boolean
    ''' <summary>
    ''' With LWA_ALPHA (2) only bAlpha is used and crKey is ignored; set_transparent clamps bAlpha
    ''' to 0..255 before calling.
    ''' </summary>
    Friend Declare Function SetLayeredWindowAttributes Lib "user32" (ByVal hwnd As IntPtr, ByVal crKey As Integer, ByVal bAlpha As Byte, ByVal dwFlags As Integer) As Boolean
    Friend Declare Function GetLayeredWindowAttributes Lib "user32" (ByVal hwnd As IntPtr, ByRef pcrKey As Integer, ByRef pbAlpha As Byte, ByRef pdwFlags As Integer) As Boolean
    ''' <summary>
    ''' The ByRef structures go as pointers; with ULW_ALPHA (2) crKey is ignored and pblend's alpha
    ''' is applied over each pixel's own alpha.
    ''' </summary>
    Friend Declare Function UpdateLayeredWindow Lib "user32" (ByVal hwnd As IntPtr, ByVal hdcDst As IntPtr, ByRef pptDst As Point, ByRef psize As Size, ByVal hdcSrc As IntPtr, ByRef pptSrc As Point, ByVal crKey As Integer, ByRef pblend As BLENDFUNCTION, ByVal dwFlags As Integer) As Boolean
    ''' <summary>
    ''' Each GetDC needs a ReleaseDC with the same hWnd; display.release pairs them with
    ''' IntPtr.Zero, the whole screen.
    ''' </summary>
    Friend Declare Function GetDC Lib "user32" (ByVal hWnd As IntPtr) As IntPtr
    Friend Declare Function ReleaseDC Lib "user32" (ByVal hWnd As IntPtr, ByVal hDC As IntPtr) As Integer
    ''' <summary>
    ''' Returns IntPtr.Zero on failure; a nonzero hook stays active until it is passed to
    ''' UnhookWinEvent.
    ''' </summary>
    Friend Declare Function SetWinEventHook Lib "user32" (ByVal eventMin As Integer, ByVal eventMax As Integer, ByVal hmodWinEventProc As IntPtr, ByVal lpfnWinEventProc As WinEventDelegate, ByVal idProcess As Integer, ByVal idThread As Integer, ByVal dwFlags As Integer) As IntPtr
    Friend Declare Function UnhookWinEvent Lib "user32" (ByVal hWinEventHook As IntPtr) As Boolean
    Friend Declare Function EnumWindows Lib "user32" (ByVal lpEnumFunc As EnumWindowsProc, ByVal lParam As IntPtr) As Boolean
    ''' <summary>
    ''' Rect is laid out sequentially as Left, Top, Right, Bottom, matching RECT, so it can be
    ''' filled in place.
    ''' </summary>
    Friend Declare Function GetWindowRect Lib "user32" (ByVal hWnd As IntPtr, ByRef lpRect As Rect) As Boolean
    Friend Declare Function IsWindowVisible Lib "user32" (ByVal hWnd As IntPtr) As Boolean
    Friend Declare Function IsIconic Lib "user32" (ByVal hWnd As IntPtr) As Boolean
    Friend Declare Function IsZoomed Lib "user32" (ByVal hWnd As IntPtr) As Boolean
    Friend Declare Function GetAncestor Lib "user32" (ByVal hwnd As IntPtr, ByVal gaFlags As Integer) As IntPtr
    ''' <summary>
    ''' The return value is the thread id; the process id comes back through lpdwProcessId.
    ''' </summary>
    Friend Declare Function GetWindowThreadProcessId Lib "user32" (ByVal hWnd As IntPtr, ByRef lpdwProcessId As Integer) As Integer
    ''' <summary>
    ''' Nothing for lpWindowName matches any title, so lib_handles.taskbar finds the window by class
    ''' name alone.
    ''' </summary>
    Friend Declare Auto Function FindWindow Lib "user32" (ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
    Friend Declare Auto Function SendMessage Lib "user32" (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
#End Region
#Region "gdi32"
    Friend Declare Function CreateCompatibleDC Lib "gdi32" (ByVal hdc As IntPtr) As IntPtr
    ''' <summary>
    ''' Returns the object that was selected before; display.release selects it back before
    ''' DeleteObject and DeleteDC.
    ''' </summary>
    Friend Declare Function SelectObject Lib "gdi32" (ByVal hdc As IntPtr, ByVal hgdiobj As IntPtr) As IntPtr
    Friend Declare Function DeleteObject Lib "gdi32" (ByVal hObject As IntPtr) As Boolean
    Friend Declare Function DeleteDC Lib "gdi32" (ByVal hdc As IntPtr) As Boolean
#End Region
#Region "dwmapi"
    ''' <summary>
    ''' Returns an HRESULT; update_color uses the colour only when the result is 0.
    ''' </summary>
    Friend Declare Function DwmGetColorizationColor Lib "dwmapi" (ByRef pcrColorization As Integer, ByRef pfOpaqueBlend As Boolean) As Integer
#End Region
#Region "kernel32"
    ''' <summary>
    ''' Passing -1 as both sizes, as memory_release does, asks Windows to trim the working set as
    ''' far as it can.
    ''' </summary>
    Friend Declare Function SetProcessWorkingSetSize Lib "kernel32" (ByVal hProcess As IntPtr, ByVal dwMinimumWorkingSetSize As IntPtr, ByVal dwMaximumWorkingSetSize As IntPtr) As Boolean
#End Region
End Module
