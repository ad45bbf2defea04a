' Implements window animation effects that react to a window being moved or resized, activated, or
' shown and hidden, along with the constants and data types they share. Three abstract bases fix
' the effect_type of each effect and declare its callbacks, and the concrete classes work through
' muxer_opacity, muxer_position, move, lib_thumbnail thumbnails, small display windows or a shared
' XAML_effect_focus overlay. The moving or sizing effects rely on call order: start_changing arms
' the effect for one window, changing then arrives for each position update with the previous
' rectangle, and stopped_changing finishes the gesture. Some effects sleep frame by frame on the
' calling thread, while others use timers or background threads, and several lock
' ncore.window_list while walking it.
Imports System.Drawing.Imaging
Imports System.Threading
Imports System.Threading.Thread
Imports System.Math
Imports nlib
Imports nlib.lib_animate

Friend Module neffects
    ''' <summary>
    ''' Frame delay in milliseconds for every Sleep-driven loop in this module and the tick interval
    ''' of the jelly timer.
    ''' </summary>
    Friend Const animation_fps_timed As Int32 = 40
    ''' <summary>
    ''' Ten frames of animation_fps_timed (10 × 40 = 400); hid returns it as the time the caller
    ''' should wait while a hide fade runs.
    ''' </summary>
    Private Const animation_fps_time_10_frames As Int32 = 400
    Private Const animation_fade_time As Int32 = 800
    Private Const animation_fade_step As Int32 = 32
    ''' <summary>
    ''' Category stored in type_effect.type, so a caller can tell which callback set an effect
    ''' implements.
    ''' </summary>
    Public Enum effect_type
        moving_or_sizing
        being_activated
        visibility_changed
        load
    End Enum
    ''' <summary>
    ''' Root of every effect; type is assigned by the constructor of each abstract base below, so a
    ''' concrete effect's category follows from the base it inherits.
    ''' </summary>
    MustInherit Class type_effect
        Public type As effect_type
        Public removes_others As Boolean
    End Class
    Enum effects_available
        visibility_fade = 1001
        visibility_fade_aurora = 1002
        move_and_resize_fade = 1003
        move_and_resize_pixidust = 1004
        move_and_resize_kinesis = 1005
        move_and_resize_kinetic = 1006
        move_and_resize_warp = 10007
        move_and_resize_jelly_windows = 1008
        being_activated_window_shift = 1009
        being_activated_fade_inactive = 1010
        being_activated_bounce = 10011
        being_activated_or_moved_or_sized_focus = 1012
        being_activated_or_moved_or_sized_focus_helper = 10121
    End Enum
#Region "main"
#Region "type_moving_or_sizing"
    ''' <summary>
    ''' Base for effects driven by a drag or resize gesture; concrete classes keep per-gesture state
    ''' between start_changing, changing and stopped_changing.
    ''' </summary>
    MustInherit Class type_effect_moving_or_sizing
        Inherits type_effect
        Sub New()
            MyBase.type = effect_type.moving_or_sizing
        End Sub
        Public MustOverride Sub start_changing(ByRef window As window_information)
        ''' <summary>
        ''' size is True when the change is a resize; the effects below either ignore resizes or
        ''' reset their state on them.
        ''' </summary>
        Public MustOverride Sub stopped_changing(ByRef window As window_information, ByRef previous_position As Rect, ByVal size As Boolean)
        Public MustOverride Sub changing(ByRef window As window_information, ByRef previous_position As Rect, ByVal size As Boolean)
    End Class
#End Region
#Region "type_being_activated"
    MustInherit Class type_effect_being_activated
        Inherits type_effect
        Sub New()
            MyBase.type = effect_type.being_activated
        End Sub
        ''' <summary>
        ''' previous_window can be Nothing, so overrides that use it test it first.
        ''' </summary>
        Public MustOverride Sub activated(ByRef window As window_information, ByRef previous_window As window_information)
        Public MustOverride Sub lost_focus(ByRef previous_window As window_information)
    End Class
#End Region
#Region "type_visibility_changed"
    MustInherit Class type_effect_visibility_changed
        Inherits type_effect
        Sub New()
            MyBase.type = effect_type.visibility_changed
        End Sub
        Public MustOverride Sub show(ByRef window As window_information)
        'Returns in miliseconds how much the application needs to wait before further processing
        Public MustOverride Function hid(ByRef window As window_information) As Int32
    End Class
#End Region
#End Region
#Region "visibility_fade"
    ''' <summary>
    ''' Plain opacity fade: the visible flag is flipped before animating, so a repeated hide or show
    ''' call does nothing.
    ''' </summary>
    Class effect_visibility_fade
        Inherits type_effect_visibility_changed
        Public Overrides Function hid(ByRef window As window_information) As Integer
            If window.visible Then
                window.visible = False
                With window
                    ' The offset 1 - opacity ends the fade at opacity 1, e.g. 255 + (-254) = 1;
                    ' the returned 400 ms equals ten 40 ms frames.
                    muxer_opacity.add(.handle, .default_opacity, .opacity, 1 - .opacity, bezier_curve.easy_out, 0.1)
                End With
                Return animation_fps_time_10_frames
            Else
                Return 0
            End If
        End Function
        Public Overrides Sub show(ByRef window As window_information)
            If Not window.visible Then
                window.visible = True
                With window
                    ' The offset default_opacity - opacity ends the fade at the default, e.g. from
                    ' 1 to 230 is +229.
                    muxer_opacity.add(.handle, .default_opacity, .opacity, .default_opacity - .opacity, bezier_curve.easy_in, 0.1)
                End With
            End If
        End Sub
    End Class
#End Region
#Region "visibility_fade_aurora"
    ''' <summary>
    ''' Hides or shows a window with a band of coloured light that sweeps across it in a separate
    ''' display window while the window fades; windows too small for the band get a plain fade.
    ''' </summary>
    Class effect_visibility_fade_aurora
        Inherits type_effect_visibility_changed
        Private Const field_width = 259
        Private Const field_height = 291
        ''' <summary>
        ''' 291 &gt;&gt; 1 = 145, the half height by which the band is centred on the window's top
        ''' or bottom edge.
        ''' </summary>
        Private Const field_height_half = field_height >> 1
        ''' <summary>
        ''' Shader output, rebuilt by update_shader whenever the system colorization changes;
        ''' animate_thread locks it while tiling it.
        ''' </summary>
        Private field As Bitmap
        ''' <summary>
        ''' Runs synchronously on the caller's thread: the frame loop takes 17 steps of 40 ms, so
        ''' hid and show block for about 680 ms on top of the drawing.
        ''' </summary>
        Private Sub animate_thread(ByVal data As animation_data)
            Dim alpha, last_alpha As Integer
            ' 50 px wider than the window, so the band overhangs by 25 px on each side (the bounds
            ' below start at Left - 25).
            Dim aur_width As Integer = data.position.Width + 50
            Using bmp As New Bitmap(aur_width, field_height, PixelFormat.Format32bppPArgb)
                Dim x_loop, x_offset, x_position As Integer
                ' Tiles field across the band: with a 600 px window, aur_width is 650, x_loop
                ' becomes 650 \ 259 = 2 and the remainder is not zero, so x_offset = (650 - 259) \
                ' 2 = 195 and three overlapping tiles land at 0, 195 and 390.
                x_loop = aur_width \ field_width
                If aur_width Mod field_width <> 0 Then
                    ' hid and show only call this when Width >= 259, so aur_width is at least 309
                    ' and x_loop is at least 1 here.
                    x_offset = (aur_width - field_width) \ x_loop
                    x_loop += 1
                Else
                    ' When the width divides evenly, the tiles sit edge to edge.
                    x_offset = field_width
                End If
                Using gfx As New GraphicsPlus
                    With gfx
                        .fromImage(bmp)
                        ' Held while tiling so the bitmap is not drawn from in the middle of a
                        ' replacement.
                        System.Threading.Monitor.Enter(field)
                        Try
                            x_position = 0
                            For i As Integer = 1 To x_loop
                                .drawImage(field, x_position, 0, field_width, field_height)
                                x_position += x_offset
                            Next
                        Finally
                            System.Threading.Monitor.Exit(field)
                        End Try
                    End With
                End Using
                Using disp As New display
                    With disp
                        ' x_offset is reused as the vertical travel distance, the window height;
                        ' when showing (topbottom) the band starts centred on the top edge and
                        ' moves down, when hiding it starts on the bottom edge and moves up.
                        x_offset = data.position.Height
                        If data.topbottom Then
                            .Bounds = New System.Drawing.Rectangle(data.position.Left - 25, data.position.Top - field_height_half, aur_width, field_height)
                        Else
                            .Bounds = New System.Drawing.Rectangle(data.position.Left - 25, data.position.Bottom - field_height_half, aur_width, field_height)
                            x_offset = -x_offset
                        End If
                        ' x_position is reused to keep the band's starting Top for the frame loop.
                        x_position = .Top
                        .Show()
                        .reorderAbove(data.handle)
                        ' First cast at alpha 0, so the display is in place but invisible before
                        ' the sweep starts.
                        .cast(bmp, 0)
                        If data.topbottom Then
                            ' The window's own fade runs through muxer_opacity alongside the
                            ' sweep, with the curve chosen by direction.
                            muxer_opacity.add(data.handle, data.default_opacity, data.opacity, data.offset, bezier_curve.easy_in, 0.05)
                        Else
                            muxer_opacity.add(data.handle, data.default_opacity, data.opacity, data.offset, bezier_curve.easy_out, 0.05)
                        End If
                        ' Step 0.0625 is exact in binary, giving 17 frames from 0 to 1; alpha
                        ' rises over the first frames (i = 0.0625 gives CInt(159.375) = 159),
                        ' stays at 255 and falls after 0.8 (i = 0.875 gives 159, i = 0.9375 gives
                        ' 80, i = 1 gives 0).
                        For i As Double = 0 To 1 Step 0.0625
                            Select Case i
                                Case Is < 0.1
                                    alpha = CInt(255 * i / 0.1)
                                Case Is > 0.8
                                    alpha = CInt(255 * (1 - i) / 0.2)
                                Case Else
                                    alpha = 255
                            End Select
                            ' Band offset follows i linearly: for a 400 px window it has moved 200
                            ' px at i = 0.5.
                            .Top = x_position + CInt(x_offset * i)
                            ' Frames with unchanged alpha only move the display, which skips a
                            ' redraw of the bitmap.
                            If alpha <> last_alpha Then
                                last_alpha = alpha
                                .cast(bmp, alpha, True)
                            End If
                            Sleep(animation_fps_timed)
                        Next
                    End With
                End Using
            End Using
        End Sub
        Public Overrides Function hid(ByRef window As window_information) As Integer
            With window
                If .visible Then
                    .visible = False
                    ' The sweep needs a window at least as wide as one tile (259) and at least 145
                    ' - 20 = 125 px high.
                    If .position.Width >= field_width AndAlso .position.Height >= field_height_half - 20 Then
                        With window
                            ' topbottom False makes the band rise from the bottom edge; the offset
                            ' 1 - opacity fades the window down to 1.
                            Dim anima As New animation_data(.handle, .position, .default_opacity, window.opacity, 1 - .opacity, bezier_curve.easy, False)
                            animate_thread(anima)
                        End With
                    Else
                        muxer_opacity.add(.handle, .default_opacity, .opacity, 1 - .opacity, bezier_curve.easy_out, 0.0625)
                    End If
                    ' Returned after the blocking sweep or after queuing the plain fade, in both
                    ' cases 400.
                    Return animation_fps_time_10_frames
                Else
                    Return 0
                End If
            End With
        End Function
        Public Overrides Sub show(ByRef window As window_information)
            With window
                If Not .visible Then
                    .visible = True
                    If .position.Width >= field_width AndAlso .position.Height >= field_height_half - 20 Then
                        With window
                            ' topbottom True makes the band descend from the top edge while the
                            ' window fades back to its default opacity.
                            Dim anima As New animation_data(.handle, .position, .default_opacity, window.opacity, .default_opacity - .opacity, bezier_curve.easy_in, True)
                            animate_thread(anima)
                        End With
                    Else
                        muxer_opacity.add(.handle, .default_opacity, .opacity, .default_opacity - .opacity, bezier_curve.easy_in, 0.0625)
                    End If
                End If
            End With
        End Sub
        ''' <summary>
        ''' Replaces field with a fresh render in the current system colour; the constructor also
        ''' subscribes this to colorization_changed, so the band follows colour changes.
        ''' </summary>
        Private Sub update_shader()
            Using sd As New shader_aurora
                If field IsNot Nothing Then field.Dispose()
                field = New Bitmap(field_width, field_height, PixelFormat.Format32bppPArgb)
                With sd
                    .color(system_related.color)
                    .update(field)
                End With
            End Using
        End Sub
        Sub New()
            Call update_shader()
            AddHandler system_related.colorization_changed, AddressOf update_shader
        End Sub
        ''' <summary>
        ''' Software shader for the band: update_helper precomputes per-column tables, and main
        ''' colours one pixel from them.
        ''' </summary>
        Private Class shader_aurora
            Inherits lib_software_shader
            Dim a, mx, mxn As Double
            Dim val1 As Double()
            Dim val2 As Double()
            Dim cr As Byte = 207
            Dim cg As Byte = 126
            Dim cb As Byte = 228
            Public Overrides Sub main(uv As pixel)
                ' main treats uv.y and uv.x as fractions and uv.rx as a column index into the
                ' tables; (1 - y) * y is zero at the top and bottom rows, e.g. y = 0.5 with val1 =
                ' 0 gives 0.25 * 2 = 0.5.
                a = (1 - uv.y) * uv.y * (4 * uv.y + val1(uv.rx))
                If a > 0 Then
                    ' val2 lies between 0 and 0.2, so only lit pixels are brightened by up to a
                    ' fifth.
                    a += a * val2(uv.rx)
                End If
                uv.rgb(cr, cg, cb)
                uv.da = a
                Select Case uv.x
                    ' Fades the first 25 px: mx is 25 / width, so a pixel at x = mx / 2 keeps half
                    ' its alpha.
                    Case Is < mx
                        uv.a *= uv.x / mx
                    Case Is > mxn
                        ' Right-hand fade over the last 25 px: a runs from 1 down to 0 as x
                        ' approaches 1, and values outside that range are clamped to 0 or 255.
                        a = (1.0 - uv.x) / mx
                        Select Case a
                            Case Is < 0.0         'fade left
                                uv.a = 0
                            Case Is > 1.0
                                uv.a = 255
                            Case Else
                                uv.a *= a
                        End Select
                End Select
            End Sub
            ''' <summary>
            ''' Fills the column tables for a bitmap of width columns, advancing the phase a by sx
            ''' per column from its initial 0.
            ''' </summary>
            Public Overrides Sub update_helper(ByVal width As Integer, ByVal height As Integer, ByVal sx As Double, ByVal sy As Double)
                Dim smul1, smul2, smul3 As Double
                Const time_spread = 400
                Dim v1 As Double
                Dim a As Double
                Dim x As Integer
                ' Frequencies scale with width / 400: for 259 columns the base is 0.6475, giving
                ' 19.425, 6.475 and 32.375.
                smul1 = width / time_spread
                smul2 = 30 * smul1
                smul3 = 10 * smul1
                smul1 = 50 * smul1
                ' Fraction of the width covered by 25 px, about 0.0965 for a 259 px field, used by
                ' main for both edge fades.
                mx = 25 / width
                mxn = 1 - mx
                ' Arrays are sized width + 1; the loop fills indices 0 to width - 1 and the last
                ' entry stays 0.
                ReDim val1(width), val2(width)
                For x = 0 To width - 1
                    v1 = Math.Sin(a * smul2)
                    ' Negative lobes of the main wave are replaced by its magnitude times a slower
                    ' wave, so val1 can still go below zero, which lowers a in main.
                    If v1 < 0.0 Then
                        v1 = -v1 * Math.Sin(a * smul3)
                    End If
                    val1(x) = v1
                    val2(x) = Math.Abs(Math.Sin((a + 0.2) * smul1)) / 5
                    a += sx
                Next
            End Sub
            ''' <summary>
            ''' Overrides the built-in colour bytes with the system colour before update renders the
            ''' field.
            ''' </summary>
            Public Sub color(ByVal color As Color)
                cr = color.R
                cg = color.G
                cb = color.B
            End Sub
            ''' <summary>
            ''' Drops the column tables after rendering; update_helper rebuilds them on the next
            ''' update.
            ''' </summary>
            Public Overrides Sub clean()
                val1 = Nothing
                val2 = Nothing
            End Sub
            Public Overrides Sub clean_managed()
            End Sub
        End Class
        ''' <summary>
        ''' Snapshot of a window's handle, rectangle and opacities passed by value into
        ''' animate_thread, so later changes to window_information do not affect a running sweep.
        ''' </summary>
        Public Structure animation_data
            Dim position As Rect
            Dim handle As IntPtr
            Dim topbottom As Boolean
            Dim opacity, default_opacity, offset As Integer
            Dim curve_shape As bezier_curve
            Sub New(ByVal handle As IntPtr, ByVal position As Rect, ByVal default_opacity As Integer, ByVal opacity As Integer, ByVal offset As Integer, ByVal curve_shape As bezier_curve, ByVal topbottom As Boolean)
                Me.handle = handle
                Me.position = position
                Me.topbottom = topbottom
                Me.curve_shape = curve_shape
                Me.opacity = opacity
                Me.default_opacity = default_opacity
                Me.offset = offset
            End Sub
        End Structure
    End Class
#End Region
#Region "move_and_resize_fade"
    ''' <summary>
    ''' Halves a window's opacity while it is dragged or resized and fades it back to its default
    ''' when the gesture ends.
    ''' </summary>
    Class effect_move_and_resize_fade
        Inherits type_effect_moving_or_sizing
        ''' <summary>
        ''' Shared flag set to True when an instance is created.
        ''' </summary>
        Friend Shared enabled As Boolean
        Public Overrides Sub start_changing(ByRef window As window_information)
            With window
                If .visible Then
                    ' Offset -(opacity >> 1): 255 becomes 255 - 127 = 128.
                    muxer_opacity.add(.handle, .default_opacity, .opacity, -(window.opacity >> 1), bezier_curve.easy_in, 0.1)
                End If
            End With
        End Sub
        Public Overrides Sub stopped_changing(ByRef window As window_information, ByRef previous_position As Rect, ByVal size As Boolean)
            With window
                ' Restores only a window that is partly transparent and away from its default,
                ' which skips windows whose fade never started.
                If .visible AndAlso .opacity < 255 AndAlso .opacity <> .default_opacity Then
                    muxer_opacity.add(.handle, .default_opacity, .opacity, window.default_opacity - window.opacity, bezier_curve.easy_out, 0.1)
                End If
            End With
        End Sub
        Public Overrides Sub changing(ByRef window As window_information, ByRef previous_position As Rect, ByVal size As Boolean)

        End Sub
        Sub New()
            enabled = True
        End Sub
    End Class
#End Region
#Region "move_and_resize_pixidust"
    ''' <summary>
    ''' While a window is dragged (not resized), spawns star sprites on its trailing side, at most
    ''' one per 25 ms per window, each fading in and out on its own background thread.
    ''' </summary>
    Class effect_move_and_resize_pixidust
        Inherits type_effect_moving_or_sizing
        ''' <summary>
        ''' Per-window stopwatch that throttles star creation; removed together with the count entry
        ''' when the last star of a window finishes.
        ''' </summary>
        Private starsWatch As New Dictionary(Of IntPtr, Stopwatch)
        ''' <summary>
        ''' Number of star threads still running for each window.
        ''' </summary>
        Private starsCount As New Dictionary(Of IntPtr, Int32)
        ''' <summary>
        ''' 40 × 40 source sprite shared by all star threads, locked during the rotated draw.
        ''' </summary>
        Private star As Bitmap
        Public Structure starInformation
            Dim size As Int32
            Dim x As Int32
            Dim y As Int32
            Dim handle As IntPtr
        End Structure
        Private Sub starThread(ByVal data As starInformation)
            Dim count As Int32
            Using disp As New display
                ' This local bitmap shadows the field, so the code below refers to the shared
                ' sprite as Me.star.
                Using star As New Bitmap(data.size, data.size, PixelFormat.Format32bppPArgb)
                    Dim halfSize As Int32 = data.size >> 1
                    Using gfx As New GraphicsPlus
                        With gfx
                            .fromImage(star)
                            SyncLock Me.star
                                ' Each star gets its own random rotation from random.Next(-80, 80)
                                ' and is scaled to data.size.
                                .drawImageRotated(Me.star, New System.Drawing.Rectangle(0, 0, data.size, data.size), random.Next(-80, 80))
                            End SyncLock
                        End With
                    End Using
                    With disp
                        .SetBounds(data.x - halfSize, data.y - halfSize, data.size, data.size)
                        .Show()
                        ' The star is placed below the dragged window in the z-order.
                        .reorderBelow(data.handle)
                        .cast(star, 0)
                        ' Eight fade-in frames (0 to 224 in steps of 32) and eight fade-out frames
                        ' (255 down to 31) make each star last 16 × 40 = 640 ms.
                        For i As Int32 = 0 To 255 Step 32
                            .cast(star, i, True)
                            Sleep(animation_fps_timed)
                        Next
                        For i As Int32 = 255 To 0 Step -32
                            .cast(star, i, True)
                            Sleep(animation_fps_timed)
                        Next
                    End With
                End Using
            End Using
            ' Locked in the order changing takes them: starsWatch, then starsCount.
            SyncLock starsWatch
                SyncLock starsCount
                    ' When the count drops to zero both entries go, so the next drag of that
                    ' window starts a new stopwatch.
                    If starsCount.TryGetValue(data.handle, count) Then
                        count -= 1
                        If count = 0 Then
                            starsWatch.Remove(data.handle)
                            starsCount.Remove(data.handle)
                        Else
                            starsCount(data.handle) = count
                        End If
                    End If
                End SyncLock
            End SyncLock
            memory_release()
        End Sub
        Public Overrides Sub changing(ByRef window As window_information, ByRef previous_position As Rect, ByVal size As Boolean)
            ' Resizing produces no stars.
            If size Then
                Exit Sub
            End If
            Dim sw As Stopwatch
            Dim check As Boolean
            SyncLock starsWatch
                check = starsWatch.TryGetValue(window.handle, sw)
                ' A window seen for the first time, or one whose last star is more than 25 ms old,
                ' gets a new star; the stopwatch restarts each time.
                If Not check OrElse sw.ElapsedMilliseconds > 25 Then
                    If check Then
                        sw.Reset()
                        sw.Start()
                        SyncLock starsCount
                            ' starsCount is taken inside starsWatch here, the same order
                            ' starThread uses.
                            starsCount(window.handle) += 1
                        End SyncLock
                    Else
                        sw = New Stopwatch
                        sw.Start()
                        starsWatch.Add(window.handle, sw)
                        SyncLock starsCount
                            starsCount.Add(window.handle, 1)
                        End SyncLock
                    End If
                    Dim star As New starInformation
                    With star
                        .handle = window.handle
                        ' Star size between 30 and 70 px, also used as the margin outside the
                        ' window where the star is placed.
                        .size = random.Next(30, 70)
                        ' Moving right with no vertical change puts the star one size left of the
                        ' window, at a random height within it.
                        If previous_position.Left < window.position.Left Then
                            If previous_position.Top = window.position.Top Then
                                .x = window.position.Left - .size
                                .y = random.Next(window.position.Top, window.position.Bottom)
                            Else
                                ' Diagonal right move: x falls somewhere from Left - size to
                                ' Right; if the star lies over the window horizontally it goes
                                ' beyond the trailing top or bottom edge, otherwise it sits in the
                                ' left strip at a height stretched toward the trailing side.
                                .x = random.Next(window.position.Left - .size, window.position.Right)
                                If .x > window.position.Left Then
                                    ' previous Top greater than the new Top means the window moved
                                    ' up, so the trailing edge is the bottom.
                                    If previous_position.Top > window.position.Top Then
                                        .y = random.Next(window.position.Bottom, window.position.Bottom + .size)
                                    Else
                                        .y = random.Next(window.position.Top - .size, window.position.Top)
                                    End If
                                Else
                                    If previous_position.Top > window.position.Top Then
                                        .y = random.Next(window.position.Top, window.position.Bottom + .size)
                                    Else
                                        .y = random.Next(window.position.Top - .size, window.position.Bottom)
                                    End If
                                End If
                            End If
                        ElseIf previous_position.Left > window.position.Left Then
                            If previous_position.Top = window.position.Top Then
                                .x = window.position.Right
                                .y = random.Next(window.position.Top, window.position.Bottom)
                            Else
                                .x = random.Next(window.position.Left - .size, window.position.Right)
                                If .x < window.position.Right Then
                                    If previous_position.Top > window.position.Top Then
                                        .y = random.Next(window.position.Bottom, window.position.Bottom + .size)
                                    Else
                                        .y = random.Next(window.position.Top - .size, window.position.Top)
                                    End If
                                Else
                                    If previous_position.Top > window.position.Top Then
                                        .y = random.Next(window.position.Top, window.position.Bottom + .size)
                                    Else
                                        .y = random.Next(window.position.Top - .size, window.position.Bottom)
                                    End If
                                End If
                            End If
                        Else
                            ' Purely vertical move: the star is one size beyond the trailing top
                            ' or bottom edge, at a random x across the window.
                            .x = random.Next(window.position.Left, window.position.Right)
                            If previous_position.Top > window.position.Top Then
                                .y = window.position.Bottom + .size
                            Else
                                .y = window.position.Top - .size
                            End If
                        End If
                    End With
                    ' Lowest-priority background thread, so stars do not compete with the drag or
                    ' keep the process alive.
                    With New Thread(AddressOf starThread)
                        .Priority = ThreadPriority.Lowest
                        .IsBackground = True
                        .Start(star)
                    End With
                End If
            End SyncLock
        End Sub
        Public Overrides Sub start_changing(ByRef window As window_information)

        End Sub
        Public Overrides Sub stopped_changing(ByRef window As window_information, ByRef previous_position As Rect, ByVal size As Boolean)

        End Sub
        Sub New()
            ' Takes a 40 × 40 crop of the resource in premultiplied ARGB, the format the star
            ' bitmaps use.
            star = My.Resources.Resources.effect_pixidust.Clone(New Rectangle(0, 0, 40, 40), PixelFormat.Format32bppPArgb)
        End Sub
    End Class
#End Region
#Region "move_and_resize_jelly_windows"
    ''' <summary>
    ''' Makes a dragged window wobble: a lib_thumbnail copy follows the window and is skewed in
    ''' proportion to recent horizontal movement, then a timer springs it back to rest.
    ''' </summary>
    Class effect_move_and_resize_jelly_windows
        Inherits type_effect_moving_or_sizing
        Friend Shared enabled As Boolean
        Private jelly_ratio As Double
        ''' <summary>
        ''' Window armed by start_changing; changing ignores every other window until clear resets
        ''' this.
        ''' </summary>
        Private current_window As IntPtr
        ''' <summary>
        ''' check marks an armed gesture whose first non-resize change has not arrived yet; is_busy
        ''' marks one with a live thumbnail; is_timer mirrors whether the timer runs; recalculate
        ''' tells position_calculate to jump to a new target.
        ''' </summary>
        Private is_busy, is_timer, check, recalculate As Boolean
        Private thumbnail As lib_thumbnail.thumbnail
        ''' <summary>
        ''' position_to_calculate is the target set by changing, position_current the displacement
        ''' drawn each tick, and position_to the value position_current relaxes toward.
        ''' </summary>
        Private position_to_calculate, position_to, position_current, position_diff As Int32
        ''' <summary>
        ''' 40 ms ticks on a System.Timers.Timer, which raise Elapsed on thread-pool threads and
        ''' repeat until stopped.
        ''' </summary>
        Private WithEvents timer As New Timers.Timer(animation_fps_timed)
        ''' <summary>
        ''' Ends a gesture; unless quick, it blocks the caller until the spring-back reaches zero,
        ''' 40 ms per step, before disposing the thumbnail.
        ''' </summary>
        Private Sub clear(Optional ByVal quick As Boolean = False)
            If is_busy Then
                is_busy = False
                If is_timer Then
                    SyncLock timer
                        timer.Stop()
                        is_timer = False
                    End SyncLock
                End If
                If Not quick Then
                    While position_current <> 0
                        position_calculate()
                        Sleep(animation_fps_timed)
                    End While
                End If
                position_to_calculate = 0
                position_to = 0
                thumbnail.Dispose()
                thumbnail = Nothing
                current_window = Nothing
            End If
        End Sub
        ''' <summary>
        ''' One animation step: after a new target is clamped to ±max_transform and adopted, the
        ''' thumbnail is skewed by position_current * jelly_ratio, a value in -1..1.
        ''' </summary>
        Private Sub position_calculate()
            If recalculate Then
                recalculate = False
                If position_to_calculate > thumbnail.max_transform Then
                    position_to_calculate = thumbnail.max_transform
                ElseIf position_to_calculate < -thumbnail.max_transform Then
                    position_to_calculate = -thumbnail.max_transform
                End If
                position_current = position_to_calculate
            End If
            thumbnail.transform(position_current * jelly_ratio)
            ' position_to is 0 after every assignment in this class, so each step moves
            ' position_current a quarter of the way back to 0, at least 1: 40, 30, 23, 18, 14 and
            ' so on; -40 goes to -30 the same way.
            If position_to > position_current Then
                position_diff = (position_to - position_current) >> 2
                If position_diff < 1 Then position_diff = 1
                position_current += position_diff
                If position_current <= position_to Then position_to = 0
            Else
                position_diff = (position_current - position_to) >> 2
                If position_diff < 1 Then position_diff = 1
                position_current -= position_diff
                If position_current >= position_to Then position_to = 0
            End If
        End Sub
        ''' <summary>
        ''' Stops the timer once the displacement and the target are both zero; any exception during
        ''' a tick ends the whole gesture through clear.
        ''' </summary>
        Private Sub timer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles timer.Elapsed
            Try
                Call position_calculate()
                If position_current = 0 AndAlso position_to = 0 Then
                    thumbnail.transform(0)
                    If is_timer Then
                        SyncLock timer
                            timer.Stop()
                            is_timer = False
                        End SyncLock
                    End If
                End If
            Catch ex As System.Exception
                Call clear()
            End Try
        End Sub
        Public Overrides Sub changing(ByRef window As window_information, ByRef previous_position As Rect, ByVal size As Boolean)
            ' Only the window armed by start_changing is animated.
            If current_window.Equals(window.handle) Then
                If is_busy Then
                    ' A resize changes the captured image, so the spring is reset and the
                    ' thumbnail is recreated at the new size.
                    If size Then
                        If is_timer Then
                            SyncLock timer
                                timer.Stop()
                                is_timer = False
                            End SyncLock
                        End If
                        position_to_calculate = 0
                        position_to = 0
                        position_current = 0
                        SyncLock thumbnail
                            thumbnail.Dispose()
                            thumbnail = lib_thumbnail.create(current_window, True, True)
                            jelly_ratio = 1 / thumbnail.max_transform
                        End SyncLock
                    Else
                        ' The thumbnail follows the window on every move.
                        thumbnail.set_position(window.position.Left, window.position.Top)
                        If window.position.Left <> previous_position.Left Then
                            ' Target is the current displacement minus twice the horizontal step:
                            ' a 15 px move right from rest gives -30, before clamping to
                            ' ±max_transform.
                            position_to_calculate = position_current - ((window.position.Left - previous_position.Left) << 1)
                            recalculate = True
                            If Not is_timer Then
                                is_timer = True
                                timer.Start()
                            End If
                        End If
                    End If
                ElseIf check AndAlso Not size Then
                    check = False
                    is_busy = True
                    If muxer_opacity.drop(current_window) Then
                        With window
                            .opacity = .default_opacity
                            If .opacity = 255 Then
                                ' Fully opaque windows lose the layered style; others keep it with
                                ' their default opacity.
                                remove_layered(.handle)
                            Else
                                set_transparent(.handle, .opacity)
                            End If
                        End With
                    End If
                    thumbnail = lib_thumbnail.create(current_window, True, True)
                    ' Scales positions so that max_transform maps to a transform of 1.
                    jelly_ratio = 1 / thumbnail.max_transform
                End If
            End If
        End Sub
        Public Overrides Sub start_changing(ByRef window As window_information)
            If Not is_busy Then
                check = True
                current_window = window.handle
            End If
        End Sub
        Public Overrides Sub stopped_changing(ByRef window As window_information, ByRef previous_position As Rect, ByVal size As Boolean)
            If current_window.Equals(window.handle) Then
                ' A gesture that ends in a resize clears at once, without the spring-back.
                clear(size)
            End If
        End Sub
        Sub New()
            enabled = True
            lib_thumbnail.prepare()
        End Sub
    End Class
#End Region
#Region "being_activated_window_shift"
    ''' <summary>
    ''' When a non-maximised window is activated, each visible normal window that overlaps it is
    ''' pushed out by the depth of the overlap and brought back by a reverse_parabole position
    ''' animation.
    ''' </summary>
    Class effect_being_activated_window_shift
        Inherits type_effect_being_activated
        Private Const shift_time = 1.0
        Private Const step_value = 0.04
        Public Overrides Sub activated(ByRef window As window_information, ByRef previous_window As window_information)
            Dim moveX, moveY As Integer
            If window.state <> window_state.maximized Then
                SyncLock ncore.window_list
                    For Each entry In ncore.window_list
                        With entry.Value
                            ' Skips the activated window itself, windows that are not in the
                            ' normal state, and windows for which is_inside is true or
                            ' is_intersection is false.
                            If .visible AndAlso .state = window_state.normal AndAlso Not .handle.Equals(window.handle) AndAlso Not window.position.is_inside(.position) AndAlso window.position.is_intersection(.position) Then
                                With .position
                                    ' Other window straddling the left edge: moveX is the negative
                                    ' overlap, e.g. window Left 100 and other Right 150 give -50;
                                    ' straddling the right edge instead gives a positive push,
                                    ' e.g. Right 400 and other Left 300 give 100.
                                    If .Left < window.position.Left AndAlso .Right > window.position.Left Then
                                        moveX = window.position.Left - .Right
                                    ElseIf .Left < window.position.Right AndAlso .Right > window.position.Right Then
                                        moveX = window.position.Right - .Left
                                    Else
                                        moveX = 0
                                    End If
                                    ' Same rule vertically against the activated window's top and
                                    ' bottom edges, 0 when neither edge is straddled.
                                    If .Top < window.position.Top AndAlso .Bottom > window.position.Top Then
                                        moveY = window.position.Top - .Bottom
                                    ElseIf .Top < window.position.Bottom AndAlso .Bottom > window.position.Bottom Then
                                        moveY = window.position.Bottom - .Top
                                    Else
                                        moveY = 0
                                    End If
                                    muxer_position.add(entry.Value.handle, .Left, .Top, moveX, moveY, bezier_curve.reverse_parabole, step_value)
                                End With
                            End If
                        End With
                    Next
                End SyncLock
            End If
        End Sub
        Public Overrides Sub lost_focus(ByRef previous_window As window_information)

        End Sub
    End Class
#End Region
#Region "move_and_resize_kinesis"
    ''' <summary>
    ''' Pushes neighbouring windows along when a window is moved or resized: any window whose facing
    ''' edge lies in the strip the moved edge swept, and which overlaps the old position on the
    ''' other axis, is moved by the same delta.
    ''' </summary>
    Class effect_move_and_resize_kinesis
        Inherits type_effect_moving_or_sizing
        ''' <summary>
        ''' Returns True when the vertical spans overlap or touch, e.g. 0..100 against 100..200 is
        ''' True and 250..300 against 100..200 is False.
        ''' </summary>
        Private Function compare_Y(ByVal compare_with As Rect, ByVal compared As Rect) As Boolean
            Select Case compare_with.Top
                Case Is < compared.Top
                    If compare_with.Bottom >= compared.Top Then Return True
                Case Is <= compared.Bottom
                    If compare_with.Bottom >= compared.Bottom OrElse compare_with.Top >= compared.Top Then Return True
            End Select
            Return False
        End Function
        ''' <summary>
        ''' Horizontal counterpart of compare_Y, with the same overlap rule on Left and Right.
        ''' </summary>
        Private Function compare_X(ByVal compare_with As Rect, ByVal compared As Rect) As Boolean
            Select Case compare_with.Left
                Case Is < compared.Left
                    If compare_with.Right >= compared.Left Then Return True
                Case Is <= compared.Right
                    If compare_with.Right >= compared.Right OrElse compare_with.Left >= compared.Left Then Return True
            End Select
            Return False
        End Function
        Public Overrides Sub changing(ByRef window As window_information, ByRef previous_position As Rect, ByVal size As Boolean)
            Dim moveX, moveY As Integer
            Dim moveHorizontal, moveHorizontalHelper, moveVertical, moveVerticalHelper As Boolean
            If size Then
                ' For a resize, the delta comes from whichever edge moved: an unchanged left edge
                ' means the right edge moved, and the same for top and bottom.
                If window.position.Left = previous_position.Left Then
                    moveX = window.position.Right - previous_position.Right
                Else
                    moveX = window.position.Left - previous_position.Left
                End If
                If window.position.Top = previous_position.Top Then
                    moveY = window.position.Bottom - previous_position.Bottom
                Else
                    moveY = window.position.Top - previous_position.Top
                End If
            Else
                moveX = window.position.Left - previous_position.Left
                moveY = window.position.Top - previous_position.Top
            End If
            ' moveHorizontal marks any horizontal motion, and the Helper flag marks motion to the
            ' left; the vertical pair works the same way for up.
            If moveX > 0 Then
                moveHorizontal = True
            ElseIf moveX < 0 Then
                moveHorizontal = True
                moveHorizontalHelper = True
            End If
            If moveY > 0 Then
                moveVertical = True
            ElseIf moveY < 0 Then
                moveVertical = True
                moveVerticalHelper = True
            End If
            Dim executeMove As Boolean
            Dim pwin As window_information
            SyncLock ncore.window_list
                For Each pwin In ncore.window_list.Values
                    With pwin
                        If moveVertical Then
                            If moveVerticalHelper Then
                                ' Moving up pushes windows whose Bottom lies between the new Top
                                ' and the old Top, e.g. old Top 300, new Top 280 and neighbour
                                ' Bottom 290 moves the neighbour up by 20.
                                If .position.Bottom >= window.position.Top AndAlso .position.Bottom <= previous_position.Top AndAlso compare_X(pwin.position, previous_position) Then
                                    executeMove = True
                                    .position.Top += moveY
                                    .position.Bottom += moveY
                                End If
                            ' Moving down pushes windows whose Top lies between the old Bottom and
                            ' the new Bottom.
                            ElseIf .position.Top <= window.position.Bottom AndAlso .position.Top >= previous_position.Bottom AndAlso compare_X(pwin.position, previous_position) Then
                                executeMove = True
                                .position.Top += moveY
                                .position.Bottom += moveY
                            End If
                        End If
                        If moveHorizontal Then
                            If moveHorizontalHelper Then
                                If .position.Right >= window.position.Left AndAlso .position.Right <= previous_position.Left AndAlso compare_Y(pwin.position, previous_position) Then
                                    executeMove = True
                                    .position.Left += moveX
                                    .position.Right += moveX
                                End If
                            ElseIf .position.Left <= window.position.Right AndAlso .position.Left >= previous_position.Right AndAlso compare_Y(pwin.position, previous_position) Then
                                executeMove = True
                                .position.Left += moveX
                                .position.Right += moveX
                            End If
                        End If
                        ' executeMove is reset per window, so move is called once with both axis
                        ' shifts applied.
                        If executeMove Then
                            executeMove = False
                            move(pwin.handle, .position.Left, .position.Top)
                        End If
                    End With
                Next
            End SyncLock
        End Sub
        Public Overrides Sub start_changing(ByRef window As window_information)

        End Sub
        Public Overrides Sub stopped_changing(ByRef window As window_information, ByRef previous_position As Rect, ByVal size As Boolean)

        End Sub
    End Class
#End Region
#Region "move_and_resize_kinetic"
    ''' <summary>
    ''' Throws a window when a drag is released: the faster the drag ended, the further it travels
    ''' in its last direction, bouncing back a little off the screen edge.
    ''' </summary>
    Class effect_move_and_resize_kinetic
        Inherits type_effect_moving_or_sizing
        ''' <summary>
        ''' Cancels any running position animation, queues the throw clipped to the screen that
        ''' holds the window plus shrinking bounce-back moves, then starts them with now.
        ''' </summary>
        Friend Sub kinetic_move(ByVal handle As IntPtr, ByVal position As Rect, ByVal offset_x As Integer, ByVal offset_y As Integer)
            If offset_x <> 0 OrElse offset_y <> 0 Then
                Dim bounds As Rect
                Dim minX, minY As Integer
                Dim windowPosition_new As Rect
                With muxer_position
                    .drop(handle)
                    Do
                        bounds = New Rect(System.Windows.Forms.Screen.FromHandle(handle).Bounds)
                        windowPosition_new = New Rect(position.Left + offset_x, position.Top + offset_y, position.Right + offset_x, position.Bottom + offset_y)
                        minX = 0
                        minY = 0
                        Select Case offset_x
                            Case Is < 0
                                ' minX or minY is the correction that stops the window at the
                                ' screen edge, zero when it stays inside.
                                If windowPosition_new.Left < bounds.Left Then minX = bounds.Left - windowPosition_new.Left
                            Case Is > 0
                                If windowPosition_new.Right > bounds.Right Then minX = -(windowPosition_new.Right - bounds.Right)
                        End Select
                        Select Case offset_y
                            Case Is < 0
                                If windowPosition_new.Top < bounds.Top Then minY = bounds.Top - windowPosition_new.Top
                            Case Is > 0
                                If windowPosition_new.Bottom > bounds.Bottom Then minY = -(windowPosition_new.Bottom - bounds.Bottom)
                        End Select
                        offset_x += minX
                        offset_y += minY
                        .queue(handle, position.Left, position.Top, offset_x, offset_y, bezier_curve.parabole, 0.05)
                        position.Offset(offset_x, offset_y)
                        ' The next leg is a quarter of the overshoot in the opposite direction: a
                        ' 600 px throw to the right that would pass the edge by 200 queues 400 px,
                        ' then -200 >> 2 = -50 px, then stops because the next leg fits.
                        offset_x = minX >> 2
                        offset_y = minY >> 2
                    Loop While offset_x <> 0 OrElse offset_y <> 0
                    .now(handle)
                End With
            End If
        End Sub
        Public Overrides Sub changing(ByRef window As window_information, ByRef previous_position As Rect, ByVal size As Boolean)
            ' Each move during a drag resets acceleration to 10 and restarts the 25 ms countdown,
            ' so acceleration measures how recently the window last moved.
            If is_busy AndAlso Not size Then
                With deaccelerate
                    .Stop()
                    acceleration = 10
                    .Start()
                End With
            End If
        End Sub
        ''' <summary>
        ''' Window Left and Top at the start of the drag, replaced by the throw distances in
        ''' stopped_changing.
        ''' </summary>
        Dim startX, startY As Integer
        Public Overrides Sub start_changing(ByRef window As window_information)
            If Not is_busy Then
                is_busy = True
                With window
                    startX = .position.Left
                    startY = .position.Top
                End With
                current_handle = window.handle
            End If
        End Sub
        WithEvents deaccelerate As New System.Timers.Timer(25)
        Dim is_busy As Boolean
        Dim acceleration As Int32
        Dim current_handle As IntPtr
        ''' <summary>
        ''' Throw distance is twice the total drag at full acceleration: from Left 100 to 400 gives
        ''' (100 - 400) * 10 \ 5 = -600, then the sign flips to match the last step's direction,
        ''' giving +600.
        ''' </summary>
        Public Overrides Sub stopped_changing(ByRef window As window_information, ByRef previous_position As Rect, ByVal size As Boolean)
            If is_busy AndAlso current_handle.Equals(window.handle) Then
                If Not size Then
                    deaccelerate.Stop()
                    With window
                        With .position
                            startX = (startX - .Left) * acceleration \ 5
                            startY = (startY - .Top) * acceleration \ 5
                            ' A zero distance, e.g. after a pause of 250 ms or more that brought
                            ' acceleration to 0, leaves kinetic_move doing nothing.
                            If ((.Left > previous_position.Left AndAlso startX < 0) OrElse (.Left < previous_position.Left AndAlso startX > 0)) Then startX = -startX
                            If ((.Top > previous_position.Top AndAlso startY < 0) OrElse (.Top < previous_position.Top AndAlso startY > 0)) Then startY = -startY
                        End With
                        kinetic_move(.handle, .position, startX, startY)
                    End With
                End If
                is_busy = False
            End If
        End Sub
        ''' <summary>
        ''' Counts acceleration down once per 25 ms and stops at zero.
        ''' </summary>
        Private Sub deaccelerate_Elapsed(ByVal sender As Object, ByVal e As Timers.ElapsedEventArgs) Handles deaccelerate.Elapsed
            acceleration -= 1
            If acceleration = 0 Then deaccelerate.Stop()
        End Sub
    End Class
#End Region
#Region "being_activated_or_moved_or_sized_focus"
    ''' <summary>
    ''' Repositions the shared focus overlay when the window it marks is dragged or resized, at most
    ''' once per 500 ms.
    ''' </summary>
    Class effect_being_activated_or_moved_or_sized_focus_helper
        Inherits type_effect_moving_or_sizing
        Private current_handle As IntPtr
        Private is_busy, is_timer As Boolean
        Private position As Rect
        ''' <summary>
        ''' One-shot 500 ms timer (AutoReset False); changing starts it only when it is not already
        ''' pending.
        ''' </summary>
        Private WithEvents timer As New Timers.Timer(500) With {.AutoReset = False}
        Public Overrides Sub changing(ByRef window As window_information, ByRef previous_position As Rect, ByVal size As Boolean)
            If is_busy AndAlso current_handle.Equals(window.handle) Then
                ' Keeps only the latest position; the timer applies whatever position holds when
                ' it fires.
                position = window.position
                If Not is_timer Then
                    is_timer = True
                    timer.Start()
                End If
            End If
        End Sub
        Public Overrides Sub stopped_changing(ByRef window As window_information, ByRef previous_position As Rect, ByVal size As Boolean)
            If is_busy AndAlso current_handle.Equals(window.handle) Then
                is_busy = False
            End If
        End Sub
        Private Sub timer_Elapsed(ByVal sender As Object, ByVal e As Timers.ElapsedEventArgs) Handles timer.Elapsed
            ' The overlay moves only if this window is still the active one, since focus may have
            ' moved during the 500 ms.
            If effect_being_activated_or_moved_or_sized_focus.active.Equals(current_handle) Then
                effect_being_activated_or_moved_or_sized_focus.helper.set_position(position)
            End If
            is_timer = False
        End Sub
        Public Overrides Sub start_changing(ByRef window As window_information)
            If Not is_busy Then
                is_busy = True
                current_handle = window.handle
            End If
        End Sub
    End Class
    ''' <summary>
    ''' Shows one overlay window across all instances that marks the active window: activation moves
    ''' it over the new window and fades it in, and losing focus fades it out behind the previous
    ''' window.
    ''' </summary>
    Class effect_being_activated_or_moved_or_sized_focus
        Inherits type_effect_being_activated
        ''' <summary>
        ''' Created and shown once by the first constructor, then shared by every instance and by
        ''' the helper effect.
        ''' </summary>
        Friend Shared helper As XAML_effect_focus
        ''' <summary>
        ''' Tracks whether the overlay has been faded in, so fade is only called when the state
        ''' changes.
        ''' </summary>
        Friend Shared visible As Boolean
        Friend Shared active As IntPtr
        Private Const opacity_hidden = 0.0F
        Private Const opacity_visible = 0.8F
        Public Sub New()
            XAML_effect_focus.can_close = False
            If helper Is Nothing Then
                helper = New XAML_effect_focus
                helper.Show()
            End If
        End Sub
        Public Overrides Sub activated(ByRef window As window_information, ByRef previous_window As window_information)
            ' Reactivating the already active window does nothing.
            If Not window.handle.Equals(active) Then
                active = window.handle
                If Not visible Then
                    helper.fade(opacity_visible)
                    visible = True
                End If
                helper.set_position(window.position)
                helper.setAbove(window.handle)
            End If
        End Sub
        Public Overrides Sub lost_focus(ByRef previous_window As window_information)
            ' Clearing active also stops the move helper from repositioning the overlay.
            active = Nothing
            If visible Then
                If previous_window IsNot Nothing Then helper.setBelow(previous_window.handle)
                helper.fade(opacity_hidden)
                visible = False
            End If
        End Sub
    End Class
#End Region
#Region "being_activated_fade_inactive"
    ''' <summary>
    ''' Dims the window that lost activation to half its default opacity and brings the newly
    ''' activated window back to its default.
    ''' </summary>
    Class effect_being_activated_fade_inactive
        Inherits type_effect_being_activated
        Public Overrides Sub activated(ByRef window As window_information, ByRef previous_window As window_information)
            If previous_window IsNot Nothing Then
                With previous_window
                    Dim min_opacity As Int32
                    With previous_window
                        ' Half the default opacity: 255 >> 1 = 127.
                        min_opacity = .default_opacity >> 1
                    End With
                    If .visible AndAlso min_opacity < .opacity Then
                        ' A fully opaque window may have had its layered style removed (the jelly
                        ' and warp effects do this), so it is made layered again before its
                        ' opacity is animated.
                        If .default_opacity = 255 AndAlso .opacity = 255 Then set_layered(.handle)
                        muxer_opacity.add(.handle, .default_opacity, .opacity, min_opacity - .opacity, bezier_curve.easy_in, 0.1)
                    End If
                End With
            End If
            ' Only runs when the activated window is away from its default opacity.
            If window.default_opacity <> window.opacity Then
                With window
                    muxer_opacity.add(.handle, .default_opacity, .opacity, .default_opacity - .opacity, bezier_curve.easy_in, 0.1)
                End With
            End If
        End Sub
        ''' <summary>
        ''' Same dimming as in activated, without re-adding the layered style.
        ''' </summary>
        Public Overrides Sub lost_focus(ByRef previous_window As window_information)
            If previous_window IsNot Nothing Then
                With previous_window
                    Dim min_opacity As Int32
                    With previous_window
                        min_opacity = .default_opacity >> 1
                    End With
                    If .visible AndAlso min_opacity < .opacity Then
                        muxer_opacity.add(.handle, .default_opacity, .opacity, min_opacity - .opacity, bezier_curve.easy_in, 0.1)
                    End If
                End With
            End If
        End Sub
    End Class
#End Region
#Region "being_activated_bounce"
    ''' <summary>
    ''' Gives a freshly activated normal window a small 25 px upward bounce, unless it is large
    ''' (1024 px wide or 1280 px high or more) or is being moved.
    ''' </summary>
    Class effect_being_activated_bounce
        Inherits type_effect_being_activated
        Private Const bounce_time = 0.8
        Private Const precision = 2
        Private Const max_window_height = 1280
        Private Const max_window_width = 1024
        Private Const precision_helper = 100
        Private Const bounce_value = 0.03
        Public Overrides Sub activated(ByRef window As window_information, ByRef previous_window As window_information)
            If window.visible AndAlso window.state = window_state.normal _
        AndAlso window.position.Height < max_window_height _
        AndAlso window.position.Width < max_window_width _
        AndAlso Not ncore.is_window_moving(window.handle) Then
                With window
                    ' Offset (0, -25) paired with a bounce curve; step 0.03 comes from
                    ' bounce_value.
                    muxer_position.add(.handle, .position.Left, .position.Top, 0, -25, bezier_curve.reverse_quartic_equivalent_bounce, bounce_value)
                End With
            End If
        End Sub
        Public Overrides Sub lost_focus(ByRef previous_window As window_information)

        End Sub
    End Class
#End Region
#Region "move_and_resize_warp"
    Partial Class effect_move_and_resize_warp
        Inherits type_effect_moving_or_sizing
        ''' <summary>
        ''' bounds is the area the window wraps around, and limit is the remaining visible width
        ''' below which a release wraps the window to the other side instead of pulling it back.
        ''' </summary>
        Dim bounds As Rect
        Dim is_busy, check, is_thumbnail_hidden As Boolean
        Dim current_window As IntPtr
        Dim limit As Int32
        ''' <summary>
        ''' Window opacity as a fraction of 255, applied to the thumbnail whenever it is shown.
        ''' </summary>
        Dim default_opacity As Double
        Dim thumbnail As lib_thumbnail.thumbnail

        ''' <summary>
        ''' On release after a plain move with the wrap copy visible, animates the window and the
        ''' mouse cursor to finish the wrap or to slide back inside bounds, then always clears the
        ''' gesture.
        ''' </summary>
        Public Overrides Sub stopped_changing(ByRef window As window_information, ByRef previous_position As Rect, ByVal size As Boolean)
            If is_busy AndAlso current_window.Equals(window.handle) Then
                If Not is_thumbnail_hidden AndAlso Not size Then
                    Dim modifier As Boolean
                    Dim ixl, ixt, cursor_x As Int32
                    Dim incx, incx_r, ncx, real_positionX As Integer
                    If window.position.Left < bounds.Left Then
                        ' ncx is where the copy sits on the opposite side: bounds.Right plus the
                        ' amount the window hangs past bounds.Left.
                        ncx = bounds.Right + window.position.Left - bounds.Left
                        ' Less than limit pixels still inside means wrap: with bounds 0..1920 and
                        ' a 400 px window at Left -300, incx = 100, the copy is at 1620 and the
                        ' window ends at 1920 - 400 = 1520.
                        If bounds.Left > window.position.Right - limit Then
                            incx = window.position.Right - bounds.Left
                            real_positionX = bounds.Right - window.position.Width
                        Else
                            ' Otherwise the window slides back: incx is negative and the window
                            ' ends flush with bounds.Left.
                            incx = window.position.Left - bounds.Left
                            real_positionX = bounds.Left
                        End If
                    ElseIf window.position.Right > bounds.Right Then
                        ' Mirror case for a window hanging past the right edge, with the copy
                        ' placed the same distance past bounds.Left.
                        ncx = bounds.Left + window.position.Left - bounds.Right
                        If bounds.Right < window.position.Left + limit Then
                            real_positionX = bounds.Left
                            incx = window.position.Left - bounds.Right
                        Else
                            real_positionX = bounds.Right - window.position.Width
                            incx = window.position.Right - bounds.Right
                        End If
                    End If
                    ' Cursor offset inside the window, kept constant so the pointer stays on the
                    ' same spot of the window as it moves.
                    Dim pos_corrector As Int32 = Cursor.Position.X - window.position.Left
                    ' Steps i in tenths along an easy_out curve; each frame the window and its
                    ' copy both shift by the eased part of incx.
                    For i As Double = 0 To 1 Step 0.1
                        incx_r = CInt(incx * cubic_bezier(i, bezier_curve.easy_out))
                        ixl = window.position.Left - incx_r
                        ixt = ncx - incx_r
                        ' The cursor follows the window until it would leave bounds, then switches
                        ' to the copy for the rest of the animation, so it appears to wrap with
                        ' the window.
                        If modifier Then
                            cursor_x = ixt + pos_corrector
                        Else
                            cursor_x = ixl + pos_corrector
                            If cursor_x < bounds.Left OrElse cursor_x > bounds.Right Then
                                modifier = True
                                cursor_x = ixt + pos_corrector
                            End If
                        End If
                        Cursor.Position = New Point(cursor_x, Cursor.Position.Y)
                        move(window.handle, ixl, window.position.Top)
                        thumbnail.set_position(ncx - incx_r, window.position.Top)
                        Sleep(animation_fps_timed)
                    Next
                    ' Final snap to the exact target, since the eased steps round to whole pixels.
                    Cursor.Position = New Point(real_positionX + pos_corrector, Cursor.Position.Y)
                    move(window.handle, real_positionX, window.position.Top)
                End If
                Call clear()
            End If
        End Sub
        ''' <summary>
        ''' Ends the gesture and releases the thumbnail; resetting current_window lets
        ''' start_changing arm a new gesture.
        ''' </summary>
        Private Sub clear()
            If is_busy Then
                bounds = Nothing
                is_busy = False
                thumbnail.Dispose()
                thumbnail = Nothing
                current_window = Nothing
            End If
        End Sub
        ''' <summary>
        ''' Shows the copy on the far side of bounds while the window hangs past either horizontal
        ''' edge and hides it by setting opacity to 0 while the window is fully inside.
        ''' </summary>
        Public Overrides Sub changing(ByRef window As window_information, ByRef previous_position As Rect, ByVal size As Boolean)
            If current_window.Equals(window.handle) Then
                If is_busy Then
                    If size Then
                        ' A resize invalidates the captured image, so the thumbnail is rebuilt
                        ' through update_data.
                        thumbnail.Dispose()
                        update_data(window)
                    ElseIf window.position.Left < bounds.Left Then
                        If is_thumbnail_hidden Then
                            is_thumbnail_hidden = False
                            thumbnail.opacity(default_opacity)
                        End If
                        ' Copy placed past the right edge by as much as the window hangs past the
                        ' left edge, so the two pieces together show one whole window.
                        thumbnail.set_position(bounds.Right + window.position.Left - bounds.Left, window.position.Top)
                    ElseIf window.position.Right > bounds.Right Then
                        If is_thumbnail_hidden Then
                            is_thumbnail_hidden = False
                            thumbnail.opacity(default_opacity)
                        End If
                        thumbnail.set_position(bounds.Left + window.position.Left - bounds.Right, window.position.Top)
                    Else
                        If Not is_thumbnail_hidden Then
                            is_thumbnail_hidden = True
                            thumbnail.opacity(0)
                        End If
                    End If
                ElseIf check AndAlso Not size Then
                    check = False
                    is_busy = True
                    If muxer_opacity.drop(window.handle) Then
                        With window
                            .opacity = .default_opacity
                            If .opacity = 255 Then
                                remove_layered(.handle)
                            Else
                                set_transparent(.handle, .opacity)
                            End If
                        End With
                    End If
                    ' Thumbnail opacity is a fraction, e.g. 204 / 255 = 0.8.
                    default_opacity = window.opacity / 255
                    update_data(window)
                End If
            End If
        End Sub
        Public Overrides Sub start_changing(ByRef window As window_information)
            If Not is_busy Then
                check = True
                current_window = window.handle
            End If
        End Sub
        Public Sub New()
            lib_thumbnail.prepare()
        End Sub
    End Class
#End Region
End Module
