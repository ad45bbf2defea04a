Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Threading

''' <summary>
''' The program's library: settings, translation, form fades, window types, colour and small
''' window helpers. Animation, thumbnails and the Windows declarations stand in the other nlib
''' files.
''' </summary>
Partial Friend Module nlib
    Friend Const usedFont As String = "Segoe UI"
    Friend Const GWL_EXSTYLE As Integer = -20
    Friend Const WS_EX_LAYERED As Integer = &H80000
    Friend Const LWA_ALPHA As Integer = 2
    Private Const fade_frames As Integer = 6

    Friend database As New lib_database(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "zenderio", "settings.ini"))
    Friend random As New Random
    Friend is_emergency_mode As Boolean
    Friend use_custom_color As Boolean

    ''' <summary>
    ''' No translations ship, so every text is its own translation.
    ''' </summary>
    Friend Function get_translation(ByVal text As String) As String
        Return text
    End Function

#Region "database"
    ''' <summary>
    ''' The settings store: one "name=value" line a setting, read when created and written by
    ''' save(). Integer arrays are kept comma separated.
    ''' </summary>
    Friend Class lib_database
        Private ReadOnly path As String
        Private ReadOnly values As New Dictionary(Of String, String)

        Friend Sub New(ByVal path As String)
            Me.path = path
            If File.Exists(path) Then
                For Each line As String In File.ReadAllLines(path)
                    Dim i As Integer = line.IndexOf("="c)
                    If i > 0 Then values(line.Substring(0, i)) = line.Substring(i + 1)
                Next
            End If
        End Sub

        Friend Function getValue(ByVal name As String) As String
            Dim value As String = Nothing
            SyncLock values
                values.TryGetValue(name, value)
            End SyncLock
            Return value
        End Function

        Friend Sub setValue(ByVal name As String, ByVal value As String)
            SyncLock values
                values(name) = value
            End SyncLock
        End Sub

        Friend Sub dropValue(ByVal name As String)
            SyncLock values
                values.Remove(name)
            End SyncLock
        End Sub

        Friend Function getValueBoolean(ByVal name As String, ByVal [default] As Boolean) As Boolean
            Dim result As Boolean
            If Boolean.TryParse(getValue(name), result) Then Return result
            Return [default]
        End Function

        Friend Function getValueIntegerArray(ByVal name As String, ByVal [default] As Integer()) As Integer()
            Dim value As String = getValue(name)
            If value Is Nothing Then Return [default]
            Try
                Return value.Split({","c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(v) Integer.Parse(v)).ToArray()
            Catch ex As FormatException
                Return [default]
            End Try
        End Function

        Friend Sub setValueIntegerArray(ByVal name As String, ByVal value As Integer())
            setValue(name, String.Join(",", value))
        End Sub

        Friend Sub save()
            Directory.CreateDirectory(System.IO.Path.GetDirectoryName(path))
            SyncLock values
                File.WriteAllLines(path, values.Select(Function(v) v.Key & "=" & v.Value))
            End SyncLock
        End Sub
    End Class
#End Region

#Region "fades"
    ''' <summary>
    ''' The forms set WS_EX_LAYERED, so they show only once their alpha is set: this ramps it from
    ''' 0 to 255, on a worker thread unless wait is set.
    ''' </summary>
    Friend Sub fade_in(ByVal handle As IntPtr, ByVal wait As Boolean)
        fade(handle, 0, 255, wait)
    End Sub

    ''' <summary>
    ''' Ramps the alpha to 0; with wait set it returns once the form is fully transparent.
    ''' </summary>
    Friend Sub fade_out(ByVal handle As IntPtr, ByVal wait As Boolean)
        fade(handle, 255, 0, wait)
    End Sub

    Private Sub fade(ByVal handle As IntPtr, ByVal from As Integer, ByVal [to] As Integer, ByVal wait As Boolean)
        Dim run As ThreadStart =
            Sub()
                For i As Integer = 0 To fade_frames
                    SetLayeredWindowAttributes(handle, 0, CByte(from + ([to] - from) * i \ fade_frames), LWA_ALPHA)
                    If i < fade_frames Then Thread.Sleep(neffects.animation_fps_timed)
                Next
            End Sub
        If wait Then
            run()
        Else
            With New Thread(run)
                .IsBackground = True
                .Start()
            End With
        End If
    End Sub
#End Region

#Region "windows"
    ''' <summary>
    ''' A window's rectangle in screen pixels; also the RECT of GetWindowRect.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Friend Structure Rect
        Public Left, Top, Right, Bottom As Integer

        Sub New(ByVal left As Integer, ByVal top As Integer, ByVal right As Integer, ByVal bottom As Integer)
            Me.Left = left
            Me.Top = top
            Me.Right = right
            Me.Bottom = bottom
        End Sub

        Sub New(ByVal r As Rectangle)
            Me.New(r.Left, r.Top, r.Right, r.Bottom)
        End Sub

        ReadOnly Property Width As Integer
            Get
                Return Right - Left
            End Get
        End Property

        ReadOnly Property Height As Integer
            Get
                Return Bottom - Top
            End Get
        End Property

        ''' <summary>
        ''' True when other lies wholly inside this rectangle.
        ''' </summary>
        Function is_inside(ByVal other As Rect) As Boolean
            Return other.Left >= Left AndAlso other.Right <= Right AndAlso other.Top >= Top AndAlso other.Bottom <= Bottom
        End Function

        ''' <summary>
        ''' True when the two rectangles share some area.
        ''' </summary>
        Function is_intersection(ByVal other As Rect) As Boolean
            Return other.Left < Right AndAlso Left < other.Right AndAlso other.Top < Bottom AndAlso Top < other.Bottom
        End Function

        Sub Offset(ByVal dx As Integer, ByVal dy As Integer)
            Left += dx
            Right += dx
            Top += dy
            Bottom += dy
        End Sub
    End Structure

    Friend Enum window_state
        normal
        minimized
        maximized
    End Enum

    ''' <summary>
    ''' What ncore knows of a top-level window. Opacities run from 0 to 255.
    ''' </summary>
    Friend Class window_information
        Public handle As IntPtr
        Public position As Rect
        Public visible As Boolean
        Public opacity As Integer
        Public default_opacity As Integer
        Public state As window_state
    End Class

    Friend Class lib_handles
        Friend Shared ReadOnly taskbar As IntPtr = FindWindow("Shell_TrayWnd", Nothing)
    End Class

    Friend Sub memory_release()
        GC.Collect()
        Try
            SetProcessWorkingSetSize(Process.GetCurrentProcess().Handle, New IntPtr(-1), New IntPtr(-1))
        Catch ex As Exception
        End Try
    End Sub

    Friend Sub move(ByVal handle As IntPtr, ByVal x As Integer, ByVal y As Integer)
        ' SWP_NOSIZE Or SWP_NOZORDER Or SWP_NOACTIVATE
        SetWindowPos(handle, IntPtr.Zero, x, y, 0, 0, &H15)
    End Sub

    ''' <summary>
    ''' Adds the layered style at full alpha, so the window stays visible until it is faded.
    ''' </summary>
    Friend Sub set_layered(ByVal handle As IntPtr)
        SetWindowLongPtr(handle, GWL_EXSTYLE, GetWindowLongPtr(handle, GWL_EXSTYLE) Or WS_EX_LAYERED)
        SetLayeredWindowAttributes(handle, 0, 255, LWA_ALPHA)
    End Sub

    Friend Sub remove_layered(ByVal handle As IntPtr)
        SetWindowLongPtr(handle, GWL_EXSTYLE, GetWindowLongPtr(handle, GWL_EXSTYLE) And Not WS_EX_LAYERED)
    End Sub

    Friend Sub set_transparent(ByVal handle As IntPtr, ByVal opacity As Integer)
        SetLayeredWindowAttributes(handle, 0, CByte(Math.Max(0, Math.Min(255, opacity))), LWA_ALPHA)
    End Sub
#End Region

#Region "colour and emergency mode"
    Friend Class system_related
        ''' <summary>
        ''' The effects' colour: the custom one, else the system's colorization colour.
        ''' </summary>
        Friend Shared color As Color = Color.FromArgb(207, 126, 228)
        Friend Shared Event colorization_changed()

        ''' <summary>
        ''' Uses a custom colour: stores it as "clr" and tells the effects.
        ''' </summary>
        Friend Shared Sub change_color(ByVal c As Color)
            color = c
            database.setValue("clr", CStr(c.ToArgb()))
            database.save()
            RaiseEvent colorization_changed()
        End Sub

        ''' <summary>
        ''' Reads the system colour unless a custom one is used, and tells the effects when it
        ''' changed or when forced.
        ''' </summary>
        Friend Shared Sub update_color(ByVal force As Boolean)
            Dim changed As Boolean
            If Not use_custom_color Then
                Dim argb As Integer, opaque As Boolean
                Try
                    If DwmGetColorizationColor(argb, opaque) = 0 Then
                        Dim c As Color = Color.FromArgb(255, Color.FromArgb(argb))
                        changed = c.ToArgb() <> color.ToArgb()
                        color = c
                    End If
                Catch ex As Exception
                End Try
            End If
            If changed OrElse force Then RaiseEvent colorization_changed()
        End Sub
    End Class

    ''' <summary>
    ''' Says why the program is in emergency mode. At start it speaks only when the show and hide
    ''' detection failed, not when the mode was forced.
    ''' </summary>
    Friend Sub emergency_mode_information(ByVal startup As Boolean)
        Dim forced As Boolean = database.getValueBoolean("fem", False)
        If startup AndAlso (forced OrElse Not is_emergency_mode) Then Exit Sub
        MsgBox(If(forced, get_translation("Emergency mode was forced in Events detection."), get_translation("Windows being shown or hidden could not be detected.")) & vbCrLf &
               get_translation("Visibility effects are off while the program is in emergency mode."), MsgBoxStyle.Information, get_translation("Emergency mode"))
    End Sub
#End Region
End Module
