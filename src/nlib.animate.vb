Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Threading

Partial Friend Module nlib
    ''' <summary>
    ''' Timing curves and the two muxers that animate other windows' opacity and position, one
    ''' animation per window, a frame every neffects.animation_fps_timed ms.
    ''' </summary>
    Friend Class lib_animate
        Friend Enum bezier_curve
            easy
            easy_in
            easy_out
            parabole
            reverse_parabole
            reverse_quartic_equivalent_bounce
        End Enum

        ''' <summary>
        ''' The curve's value at t (0 to 1). easy, easy_in, easy_out and parabole go from 0 to 1;
        ''' reverse_parabole and reverse_quartic_equivalent_bounce go from 0 up to 1 and back to 0.
        ''' </summary>
        Friend Shared Function cubic_bezier(ByVal t As Double, ByVal curve As bezier_curve) As Double
            Select Case curve
                Case bezier_curve.easy
                    Return timing(t, 0.25, 0.1, 0.25, 1)
                Case bezier_curve.easy_in
                    Return timing(t, 0.42, 0, 1, 1)
                Case bezier_curve.easy_out
                    Return timing(t, 0, 0, 0.58, 1)
                Case bezier_curve.parabole
                    Return 1 - (1 - t) * (1 - t)
                Case bezier_curve.reverse_parabole
                    Return 4 * t * (1 - t)
                Case Else
                    Return 16 * t * t * (1 - t) * (1 - t)
            End Select
        End Function

        ''' <summary>
        ''' A timing curve from (0, 0) to (1, 1) with control points (x1, y1) and (x2, y2): finds
        ''' s where x(s) = t by halving (x grows with s) and returns y(s).
        ''' </summary>
        Private Shared Function timing(ByVal t As Double, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
            If t <= 0 Then Return 0
            If t >= 1 Then Return 1
            Dim low As Double = 0, high As Double = 1, s As Double
            For i As Integer = 1 To 40
                s = (low + high) / 2
                If bezier_point(s, x1, x2) < t Then low = s Else high = s
            Next
            Return bezier_point(s, y1, y2)
        End Function

        Private Shared Function bezier_point(ByVal s As Double, ByVal p1 As Double, ByVal p2 As Double) As Double
            Return 3 * (1 - s) * (1 - s) * s * p1 + 3 * (1 - s) * s * s * p2 + s * s * s
        End Function

        Friend Shared ReadOnly muxer_opacity As New opacity_muxer
        Friend Shared ReadOnly muxer_position As New position_muxer

        ''' <summary>
        ''' The running animations, one a window, and the timer that draws their frames. The timer
        ''' is armed one frame at a time and only while an animation runs. The lock on running is
        ''' never held while a window is changed or ncore.window_list is locked.
        ''' </summary>
        Friend MustInherit Class muxer
            Protected MustInherit Class animation
                Friend handle As IntPtr
                Friend curve As bezier_curve
                Friend [step], t As Double
                ''' <summary>
                ''' Sets the window to the frame at t.
                ''' </summary>
                Friend MustOverride Sub frame()
                ''' <summary>
                ''' Runs after the last frame, unless another animation replaced this one.
                ''' </summary>
                Friend Overridable Sub ended()
                End Sub
            End Class

            Protected ReadOnly running As New Dictionary(Of IntPtr, animation)
            Private ReadOnly ticker As New System.Threading.Timer(AddressOf tick)
            Private ticking As Boolean

            ''' <summary>
            ''' Starts a (replacing the window's running animation) and the timer if it is idle.
            ''' </summary>
            Protected Sub run(ByVal a As animation)
                SyncLock running
                    running(a.handle) = a
                    If Not ticking Then
                        ticking = True
                        ticker.Change(neffects.animation_fps_timed, Timeout.Infinite)
                    End If
                End SyncLock
            End Sub

            ''' <summary>
            ''' The animation that follows a finished one on the same window; called under the lock.
            ''' </summary>
            Protected Overridable Function [next](ByVal handle As IntPtr) As animation
                Return Nothing
            End Function

            ''' <summary>
            ''' Ends the window's animation where it is; True when one was running.
            ''' </summary>
            Friend Overridable Function drop(ByVal handle As IntPtr) As Boolean
                SyncLock running
                    Return running.Remove(handle)
                End SyncLock
            End Function

            Private Sub tick(ByVal state As Object)
                Dim frames As animation()
                SyncLock running
                    frames = running.Values.ToArray()
                End SyncLock
                For Each a As animation In frames
                    a.t = Math.Min(1, a.t + a.step)
                    a.frame()
                    If a.t >= 1 Then
                        Dim current As animation = Nothing
                        Dim follow As animation
                        SyncLock running
                            If running.TryGetValue(a.handle, current) AndAlso current Is a Then
                                follow = [next](a.handle)
                                If follow Is Nothing Then
                                    running.Remove(a.handle)
                                Else
                                    running(a.handle) = follow
                                End If
                            Else
                                current = Nothing
                            End If
                        End SyncLock
                        If current IsNot Nothing Then a.ended()
                    End If
                Next
                SyncLock running
                    If running.Count = 0 Then
                        ticking = False
                    Else
                        ticker.Change(neffects.animation_fps_timed, Timeout.Infinite)
                    End If
                End SyncLock
            End Sub
        End Class

        Friend Class opacity_muxer
            Inherits muxer

            Private Class opacity_animation
                Inherits animation
                Friend default_opacity, opacity, offset As Integer
                Private value As Integer

                Friend Overrides Sub frame()
                    value = CInt(opacity + offset * cubic_bezier(t, curve))
                    set_transparent(handle, value)
                    Dim window As window_information = Nothing
                    SyncLock ncore.window_list
                        If ncore.window_list.TryGetValue(handle, window) Then window.opacity = value
                    End SyncLock
                End Sub

                ''' <summary>
                ''' A window back at full opacity by default loses the layered style again.
                ''' </summary>
                Friend Overrides Sub ended()
                    If value = 255 AndAlso default_opacity = 255 Then remove_layered(handle)
                End Sub
            End Class

            ''' <summary>
            ''' Fades the window from opacity to opacity + offset along curve, t growing by step
            ''' each frame. The window gets the layered style first if it lacks it.
            ''' </summary>
            Friend Sub add(ByVal handle As IntPtr, ByVal default_opacity As Integer, ByVal opacity As Integer, ByVal offset As Integer, ByVal curve As bezier_curve, ByVal [step] As Double)
                If (GetWindowLongPtr(handle, GWL_EXSTYLE) And WS_EX_LAYERED) = 0 Then set_layered(handle)
                run(New opacity_animation With {.handle = handle, .default_opacity = default_opacity, .opacity = opacity, .offset = offset, .curve = curve, .step = [step]})
            End Sub
        End Class

        Friend Class position_muxer
            Inherits muxer

            ''' <summary>
            ''' Segments waiting behind the running one, per window.
            ''' </summary>
            Private ReadOnly queued As New Dictionary(Of IntPtr, Queue(Of animation))

            Private Class position_animation
                Inherits animation
                Friend left, top, offset_x, offset_y As Integer

                Friend Overrides Sub frame()
                    Dim c As Double = cubic_bezier(t, curve)
                    Dim x As Integer = CInt(left + offset_x * c)
                    Dim y As Integer = CInt(top + offset_y * c)
                    move(handle, x, y)
                    Dim window As window_information = Nothing
                    SyncLock ncore.window_list
                        If ncore.window_list.TryGetValue(handle, window) Then
                            window.position = New Rect(x, y, x + window.position.Width, y + window.position.Height)
                        End If
                    End SyncLock
                End Sub
            End Class

            Private Shared Function segment(ByVal handle As IntPtr, ByVal left As Integer, ByVal top As Integer, ByVal offset_x As Integer, ByVal offset_y As Integer, ByVal curve As bezier_curve, ByVal [step] As Double) As animation
                Return New position_animation With {.handle = handle, .left = left, .top = top, .offset_x = offset_x, .offset_y = offset_y, .curve = curve, .step = [step]}
            End Function

            ''' <summary>
            ''' Moves the window from (left, top) by the offsets along curve, replacing whatever
            ''' runs or waits for that window.
            ''' </summary>
            Friend Sub add(ByVal handle As IntPtr, ByVal left As Integer, ByVal top As Integer, ByVal offset_x As Integer, ByVal offset_y As Integer, ByVal curve As bezier_curve, ByVal [step] As Double)
                SyncLock running
                    queued.Remove(handle)
                    run(segment(handle, left, top, offset_x, offset_y, curve, [step]))
                End SyncLock
            End Sub

            ''' <summary>
            ''' Appends a segment behind the window's queued ones; now() starts them.
            ''' </summary>
            Friend Sub queue(ByVal handle As IntPtr, ByVal left As Integer, ByVal top As Integer, ByVal offset_x As Integer, ByVal offset_y As Integer, ByVal curve As bezier_curve, ByVal [step] As Double)
                SyncLock running
                    Dim segments As Queue(Of animation) = Nothing
                    If Not queued.TryGetValue(handle, segments) Then
                        segments = New Queue(Of animation)
                        queued.Add(handle, segments)
                    End If
                    segments.Enqueue(segment(handle, left, top, offset_x, offset_y, curve, [step]))
                End SyncLock
            End Sub

            ''' <summary>
            ''' Starts the window's queued segments in order, unless an animation already runs.
            ''' </summary>
            Friend Sub now(ByVal handle As IntPtr)
                SyncLock running
                    If Not running.ContainsKey(handle) Then
                        Dim first As animation = [next](handle)
                        If first IsNot Nothing Then run(first)
                    End If
                End SyncLock
            End Sub

            Protected Overrides Function [next](ByVal handle As IntPtr) As animation
                Dim segments As Queue(Of animation) = Nothing
                If Not queued.TryGetValue(handle, segments) Then Return Nothing
                [next] = segments.Dequeue()
                If segments.Count = 0 Then queued.Remove(handle)
            End Function

            ''' <summary>
            ''' Ends the running animation and clears the queue; True when one was running.
            ''' </summary>
            Friend Overrides Function drop(ByVal handle As IntPtr) As Boolean
                SyncLock running
                    queued.Remove(handle)
                    Return MyBase.drop(handle)
                End SyncLock
            End Function
        End Class
    End Class

    ''' <summary>
    ''' A layered, click-through, non-activating tool window that shows a bitmap with per-pixel
    ''' alpha. Used on worker threads without a message loop.
    ''' </summary>
    Friend Class display
        Inherits Form
        Private screen_dc, memory_dc, bitmap_handle, old_bitmap As IntPtr

        Sub New()
            FormBorderStyle = FormBorderStyle.None
            ShowInTaskbar = False
            StartPosition = FormStartPosition.Manual
        End Sub

        Protected Overrides ReadOnly Property ShowWithoutActivation As Boolean
            Get
                Return True
            End Get
        End Property

        Protected Overrides ReadOnly Property CreateParams As CreateParams
            Get
                Dim cp As CreateParams = MyBase.CreateParams
                ' WS_EX_LAYERED Or WS_EX_TRANSPARENT Or WS_EX_TOOLWINDOW Or WS_EX_NOACTIVATE
                cp.ExStyle = cp.ExStyle Or WS_EX_LAYERED Or &H20 Or &H80 Or &H8000000
                Return cp
            End Get
        End Property

        ''' <summary>
        ''' Shows bmp (premultiplied) at the window's position with the overall alpha. With
        ''' update the bitmap of the previous cast is kept and only alpha and position change.
        ''' </summary>
        Friend Sub cast(ByVal bmp As Bitmap, ByVal alpha As Integer, Optional ByVal update As Boolean = False)
            If Not update OrElse memory_dc = IntPtr.Zero Then
                release()
                screen_dc = GetDC(IntPtr.Zero)
                memory_dc = CreateCompatibleDC(screen_dc)
                bitmap_handle = bmp.GetHbitmap(Color.FromArgb(0))
                old_bitmap = SelectObject(memory_dc, bitmap_handle)
            End If
            ' AC_SRC_OVER, AC_SRC_ALPHA
            Dim blend As New BLENDFUNCTION With {.BlendOp = 0, .BlendFlags = 0, .SourceConstantAlpha = CByte(alpha), .AlphaFormat = 1}
            ' ULW_ALPHA
            UpdateLayeredWindow(Handle, screen_dc, New Point(Left, Top), bmp.Size, memory_dc, Point.Empty, 0, blend, 2)
        End Sub

        Private Sub release()
            If memory_dc <> IntPtr.Zero Then
                SelectObject(memory_dc, old_bitmap)
                DeleteObject(bitmap_handle)
                DeleteDC(memory_dc)
                ReleaseDC(IntPtr.Zero, screen_dc)
                memory_dc = IntPtr.Zero
            End If
        End Sub

        ''' <summary>
        ''' The given window goes directly below the display.
        ''' </summary>
        Friend Sub reorderAbove(ByVal handle As IntPtr)
            SetWindowPos(handle, Me.Handle, 0, 0, 0, 0, &H13)
        End Sub

        ''' <summary>
        ''' The display goes directly below the given window.
        ''' </summary>
        Friend Sub reorderBelow(ByVal handle As IntPtr)
            SetWindowPos(Me.Handle, handle, 0, 0, 0, 0, &H13)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            release()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>
    ''' Drawing on a bitmap through System.Drawing.Graphics.
    ''' </summary>
    Friend Class GraphicsPlus
        Implements IDisposable
        Private gfx As Graphics

        Friend Sub fromImage(ByVal bmp As Bitmap)
            gfx = Graphics.FromImage(bmp)
        End Sub

        Friend Sub drawImage(ByVal img As Image, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer)
            gfx.DrawImage(img, x, y, width, height)
        End Sub

        ''' <summary>
        ''' Draws img into dest's size, turned by degrees about dest's centre.
        ''' </summary>
        Friend Sub drawImageRotated(ByVal img As Image, ByVal dest As Rectangle, ByVal degrees As Single)
            gfx.TranslateTransform(dest.X + dest.Width / 2.0F, dest.Y + dest.Height / 2.0F)
            gfx.RotateTransform(degrees)
            gfx.DrawImage(img, -dest.Width / 2.0F, -dest.Height / 2.0F, dest.Width, dest.Height)
            gfx.ResetTransform()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If gfx IsNot Nothing Then gfx.Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' One pixel handed to a software shader: x and y run from 0 to 1, rx is the column. The
    ''' shader sets the colour and the alpha, as da (0 to 1) or a (0 to 255).
    ''' </summary>
    Friend Class pixel
        Public x, y As Double
        Public rx As Integer
        Friend r, g, b As Byte

        Friend Sub rgb(ByVal r As Byte, ByVal g As Byte, ByVal b As Byte)
            Me.r = r
            Me.g = g
            Me.b = b
        End Sub

        Friend Property da As Double

        Friend Property a As Double
            Get
                Return da * 255
            End Get
            Set(ByVal value As Double)
                da = value / 255
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Fills a bitmap pixel by pixel from main().
    ''' </summary>
    Friend MustInherit Class lib_software_shader
        Implements IDisposable
        Public MustOverride Sub main(ByVal uv As pixel)
        Public MustOverride Sub update_helper(ByVal width As Integer, ByVal height As Integer, ByVal sx As Double, ByVal sy As Double)
        Public MustOverride Sub clean()
        Public MustOverride Sub clean_managed()

        ''' <summary>
        ''' Runs update_helper once, main for every pixel and then clean; the results are written
        ''' into bmp premultiplied (Format32bppPArgb).
        ''' </summary>
        Friend Sub update(ByVal bmp As Bitmap)
            Dim width As Integer = bmp.Width, height As Integer = bmp.Height
            Dim data As BitmapData = bmp.LockBits(New Rectangle(0, 0, width, height), ImageLockMode.WriteOnly, PixelFormat.Format32bppPArgb)
            Dim row(width * 4 - 1) As Byte
            Dim uv As New pixel
            Dim alpha As Integer
            update_helper(width, height, 1 / width, 1 / height)
            For y As Integer = 0 To height - 1
                uv.y = y / height
                For x As Integer = 0 To width - 1
                    uv.x = x / width
                    uv.rx = x
                    main(uv)
                    alpha = Math.Max(0, Math.Min(255, CInt(uv.a)))
                    row(x * 4) = CByte(uv.b * alpha \ 255)
                    row(x * 4 + 1) = CByte(uv.g * alpha \ 255)
                    row(x * 4 + 2) = CByte(uv.r * alpha \ 255)
                    row(x * 4 + 3) = CByte(alpha)
                Next
                Marshal.Copy(row, 0, data.Scan0 + y * data.Stride, row.Length)
            Next
            bmp.UnlockBits(data)
            clean()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            clean_managed()
        End Sub
    End Class
End Module
