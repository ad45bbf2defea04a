Imports nlib
Imports neffects

''' <summary>
''' The main form: stays hidden with a tray icon, follows every top-level window of the desktop
''' and hands window events to the loaded effects.
''' </summary>
Public Class ncore
    Private Const EVENT_SYSTEM_FOREGROUND As Integer = &H3
    Private Const EVENT_SYSTEM_MOVESIZESTART As Integer = &HA
    Private Const EVENT_SYSTEM_MOVESIZEEND As Integer = &HB
    Private Const EVENT_OBJECT_DESTROY As Integer = &H8001
    Private Const EVENT_OBJECT_SHOW As Integer = &H8002
    Private Const EVENT_OBJECT_HIDE As Integer = &H8003
    Private Const EVENT_OBJECT_LOCATIONCHANGE As Integer = &H800B
    ' WINEVENT_OUTOFCONTEXT Or WINEVENT_SKIPOWNPROCESS
    Private Const hook_flags As Integer = 0 Or 2
    Private Const WM_DWMCOLORIZATIONCOLORCHANGED As Integer = &H320
    Private Const licence_setting As String = "lic"

    ''' <summary>
    ''' Every tracked top-level window. Shared, because the effects read it from timer and worker
    ''' threads; SyncLock it when changing it.
    ''' </summary>
    Friend Shared window_list As New Dictionary(Of IntPtr, window_information)
    Private Shared moving_handle As IntPtr

    Private started As Boolean
    Private center As ncenter
    ' The delegate stays in a field so it is not collected while Windows calls it.
    Private ReadOnly hook_procedure As WinEventDelegate = AddressOf hook_event
    Private hooks(2) As IntPtr
    Private moving_start, moving_previous As Rect
    Private previous_foreground As window_information

    Private effects_moving As New List(Of type_effect_moving_or_sizing)
    Private effects_activated As New List(Of type_effect_being_activated)
    Private effects_visibility As New List(Of type_effect_visibility_changed)

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' True from the window's move/size start until its end.
    ''' </summary>
    Friend Shared Function is_window_moving(ByVal handle As IntPtr) As Boolean
        Return handle <> IntPtr.Zero AndAlso handle = moving_handle
    End Function

#Region "start"
    ''' <summary>
    ''' The first request to show the form runs the start; the form itself stays hidden. Both
    ''' Application.Run and Show() come this way.
    ''' </summary>
    Protected Overrides Sub SetVisibleCore(ByVal value As Boolean)
        If Not started Then
            started = True
            CreateHandle()
            start()
        End If
        MyBase.SetVisibleCore(False)
    End Sub

    Private Sub start()
        If Not database.getValueBoolean(licence_setting, False) Then
            Using agreement As New windows_license_agreement
                If agreement.ShowDialog() <> DialogResult.Yes Then
                    ' With ShutdownMode AfterMainFormCloses, closing the main form ends the program.
                    BeginInvoke(New MethodInvoker(AddressOf Close))
                    Exit Sub
                End If
            End Using
            database.setValue(licence_setting, CStr(True))
            database.save()
        End If

        Dim color As String = database.getValue("clr")
        If color IsNot Nothing Then
            use_custom_color = True
            system_related.color = System.Drawing.Color.FromArgb(CInt(color))
        Else
            system_related.update_color(False)
        End If

        EnumWindows(AddressOf enum_window, IntPtr.Zero)

        hooks(0) = SetWinEventHook(EVENT_SYSTEM_FOREGROUND, EVENT_SYSTEM_MOVESIZEEND, IntPtr.Zero, hook_procedure, 0, 0, hook_flags)
        hooks(1) = SetWinEventHook(EVENT_OBJECT_DESTROY, EVENT_OBJECT_HIDE, IntPtr.Zero, hook_procedure, 0, 0, hook_flags)
        hooks(2) = SetWinEventHook(EVENT_OBJECT_LOCATIONCHANGE, EVENT_OBJECT_LOCATIONCHANGE, IntPtr.Zero, hook_procedure, 0, 0, hook_flags)
        ' Without the show and hide hook the visibility effects cannot work.
        is_emergency_mode = database.getValueBoolean("fem", False) OrElse hooks(1) = IntPtr.Zero
        If is_emergency_mode Then emergency_mode_information(True)

        load_effects()

        menu_tray_center.Text = get_translation("Center")
        menu_tray_license.Text = get_translation("License")
        menu_tray_exit.Text = get_translation("Exit")
        tray.Visible = True
    End Sub

    ''' <summary>
    ''' Adds each visible top-level window of other processes to window_list.
    ''' </summary>
    Private Function enum_window(ByVal handle As IntPtr, ByVal parameter As IntPtr) As Boolean
        Dim process_id As Integer
        GetWindowThreadProcessId(handle, process_id)
        If IsWindowVisible(handle) AndAlso process_id <> Process.GetCurrentProcess().Id Then
            SyncLock window_list
                window_list(handle) = read_window(handle)
            End SyncLock
        End If
        Return True
    End Function
#End Region

#Region "tray"
    ''' <summary>
    ''' Opens the Center, or brings the open one forward. Called by the tray menu and by a second
    ''' start of the program.
    ''' </summary>
    Friend Sub open_center()
        If InvokeRequired Then
            BeginInvoke(New MethodInvoker(AddressOf open_center))
        ElseIf center IsNot Nothing AndAlso Not center.IsDisposed Then
            center.Activate()
        Else
            center = New ncenter
            center.Owner = Me
            center.Show()
        End If
    End Sub

    Private Sub menu_tray_center_Click(sender As Object, e As EventArgs) Handles menu_tray_center.Click
        open_center()
    End Sub

    Private Sub menu_tray_license_Click(sender As Object, e As EventArgs) Handles menu_tray_license.Click
        Using license As New windows_license
            license.ShowDialog()
        End Using
    End Sub

    Private Sub menu_tray_exit_Click(sender As Object, e As EventArgs) Handles menu_tray_exit.Click
        Close()
    End Sub

    ''' <summary>
    ''' Unhooks and hides the tray icon once the close went through: an owned form (the Center
    ''' during its countdown) may refuse it.
    ''' </summary>
    Private Sub ncore_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        For Each hook As IntPtr In hooks
            If hook <> IntPtr.Zero Then UnhookWinEvent(hook)
        Next
        tray.Visible = False
    End Sub
#End Region

#Region "effects"
    ''' <summary>
    ''' Each effect's class. Every creation is a lambda of its own, so an effect whose class cannot
    ''' load (jelly, warp and focus need WPF) fails alone, inside load_effects' Try.
    ''' </summary>
    Private Shared ReadOnly effect_classes As New Dictionary(Of effects_available, Func(Of type_effect)) From {
        {effects_available.visibility_fade, Function() New effect_visibility_fade},
        {effects_available.visibility_fade_aurora, Function() New effect_visibility_fade_aurora},
        {effects_available.move_and_resize_fade, Function() New effect_move_and_resize_fade},
        {effects_available.move_and_resize_pixidust, Function() New effect_move_and_resize_pixidust},
        {effects_available.move_and_resize_kinesis, Function() New effect_move_and_resize_kinesis},
        {effects_available.move_and_resize_kinetic, Function() New effect_move_and_resize_kinetic},
        {effects_available.move_and_resize_warp, Function() New effect_move_and_resize_warp},
        {effects_available.move_and_resize_jelly_windows, Function() New effect_move_and_resize_jelly_windows},
        {effects_available.being_activated_window_shift, Function() New effect_being_activated_window_shift},
        {effects_available.being_activated_fade_inactive, Function() New effect_being_activated_fade_inactive},
        {effects_available.being_activated_bounce, Function() New effect_being_activated_bounce},
        {effects_available.being_activated_or_moved_or_sized_focus, Function() New effect_being_activated_or_moved_or_sized_focus},
        {effects_available.being_activated_or_moved_or_sized_focus_helper, Function() New effect_being_activated_or_moved_or_sized_focus_helper}
    }

    ''' <summary>
    ''' Rebuilds the loaded effects from the stored "ef" list; visibility effects only outside
    ''' emergency mode. An effect that cannot be created is skipped.
    ''' </summary>
    Friend Sub load_effects()
        Dim effects As New List(Of type_effect)
        Dim focus As Boolean
        For Each value As Integer In If(database.getValueIntegerArray("ef", Nothing), New Integer() {})
            Dim available As effects_available = CType(value, effects_available)
            If is_emergency_mode AndAlso (available = effects_available.visibility_fade OrElse available = effects_available.visibility_fade_aurora) Then Continue For
            Try
                effects.Add(effect_classes(available)())
                If available = effects_available.being_activated_or_moved_or_sized_focus Then
                    focus = True
                    ' Focus follows moves and sizes through its helper.
                    effects.Add(effect_classes(effects_available.being_activated_or_moved_or_sized_focus_helper)())
                End If
            Catch ex As Exception
            End Try
        Next
        If Not focus Then
            Try
                close_focus()
            Catch ex As Exception
            End Try
        End If
        ' The lists are swapped whole, so an event being handled meanwhile keeps the old ones.
        effects_moving = effects.OfType(Of type_effect_moving_or_sizing).ToList()
        effects_activated = effects.OfType(Of type_effect_being_activated).ToList()
        effects_visibility = effects.OfType(Of type_effect_visibility_changed).ToList()
    End Sub

    ''' <summary>
    ''' Closes the shared focus highlight once focus is no longer loaded. Kept apart from
    ''' load_effects because it touches a WPF window.
    ''' </summary>
    Private Shared Sub close_focus()
        If effect_being_activated_or_moved_or_sized_focus.helper IsNot Nothing Then
            effect_being_activated_or_moved_or_sized_focus.helper.request_close()
            effect_being_activated_or_moved_or_sized_focus.helper = Nothing
            effect_being_activated_or_moved_or_sized_focus.visible = False
            effect_being_activated_or_moved_or_sized_focus.active = IntPtr.Zero
        End If
    End Sub
#End Region

#Region "events detection"
    Private Shared Function read_state(ByVal handle As IntPtr) As window_state
        If IsIconic(handle) Then Return window_state.minimized
        If IsZoomed(handle) Then Return window_state.maximized
        Return window_state.normal
    End Function

    ''' <summary>
    ''' The window's layered alpha, or 255 when it has none.
    ''' </summary>
    Private Shared Function read_opacity(ByVal handle As IntPtr) As Integer
        Dim key, flags As Integer
        Dim alpha As Byte
        If (GetWindowLongPtr(handle, GWL_EXSTYLE) And WS_EX_LAYERED) <> 0 AndAlso GetLayeredWindowAttributes(handle, key, alpha, flags) AndAlso (flags And LWA_ALPHA) <> 0 Then
            Return alpha
        End If
        Return 255
    End Function

    Private Shared Function read_window(ByVal handle As IntPtr) As window_information
        Dim window As New window_information
        With window
            .handle = handle
            GetWindowRect(handle, .position)
            .visible = IsWindowVisible(handle)
            .state = read_state(handle)
            .opacity = read_opacity(handle)
            .default_opacity = .opacity
        End With
        Return window
    End Function

    ''' <summary>
    ''' The window's entry in window_list, created when it has none yet.
    ''' </summary>
    Private Shared Function get_window(ByVal handle As IntPtr) As window_information
        Dim window As window_information = Nothing
        SyncLock window_list
            If Not window_list.TryGetValue(handle, window) Then
                window = read_window(handle)
                window_list.Add(handle, window)
            End If
        End SyncLock
        Return window
    End Function

    Private Sub hook_event(ByVal hook As IntPtr, ByVal event_type As Integer, ByVal handle As IntPtr, ByVal id_object As Integer, ByVal id_child As Integer, ByVal event_thread As Integer, ByVal event_time As Integer)
        ' Only whole windows (OBJID_WINDOW, CHILDID_SELF).
        If id_object <> 0 OrElse id_child <> 0 Then Exit Sub
        If event_type = EVENT_OBJECT_DESTROY Then
            ' A destroyed window has no ancestor any more, so it is looked up as it is.
            SyncLock window_list
                window_list.Remove(handle)
            End SyncLock
            muxer_opacity.drop(handle)
            muxer_position.drop(handle)
            Exit Sub
        End If
        If is_emergency_mode AndAlso (event_type = EVENT_OBJECT_SHOW OrElse event_type = EVENT_OBJECT_HIDE) Then Exit Sub
        ' GA_ROOT: only top-level windows.
        Dim top_level As Boolean = handle <> IntPtr.Zero AndAlso GetAncestor(handle, 2) = handle
        If event_type = EVENT_SYSTEM_FOREGROUND Then
            foreground_changed(If(top_level, get_window(handle), Nothing))
            Exit Sub
        End If
        If Not top_level Then Exit Sub
        Select Case event_type
            Case EVENT_SYSTEM_MOVESIZESTART
                move_started(get_window(handle))
            Case EVENT_OBJECT_LOCATIONCHANGE
                location_changed(get_window(handle))
            Case EVENT_SYSTEM_MOVESIZEEND
                move_ended(get_window(handle))
            Case EVENT_OBJECT_SHOW
                window_shown(handle)
            Case EVENT_OBJECT_HIDE
                window_hidden(get_window(handle))
        End Select
    End Sub

    ''' <summary>
    ''' Hands an event to each effect; one failing effect does not stop the others.
    ''' </summary>
    Private Shared Sub each_effect(Of T)(ByVal effects As List(Of T), ByVal call_effect As Action(Of T))
        For Each effect As T In effects
            Try
                call_effect(effect)
            Catch ex As Exception
            End Try
        Next
    End Sub

    Private Sub move_started(ByVal window As window_information)
        moving_handle = window.handle
        moving_start = window.position
        moving_previous = window.position
        each_effect(effects_moving, Sub(effect) effect.start_changing(window))
    End Sub

    ''' <summary>
    ''' Stores the window's new rectangle; during a move or size the effects get the change.
    ''' </summary>
    Private Sub location_changed(ByVal window As window_information)
        Dim position, previous As Rect
        GetWindowRect(window.handle, position)
        SyncLock window_list
            previous = window.position
            If position.Equals(previous) Then Exit Sub
            window.position = position
        End SyncLock
        window.state = read_state(window.handle)
        If is_window_moving(window.handle) Then
            Dim size As Boolean = position.Width <> previous.Width OrElse position.Height <> previous.Height
            moving_previous = previous
            each_effect(effects_moving, Sub(effect) effect.changing(window, previous, size))
        End If
    End Sub

    Private Sub move_ended(ByVal window As window_information)
        If Not is_window_moving(window.handle) Then Exit Sub
        Dim previous As Rect = moving_previous
        Dim size As Boolean = window.position.Width <> moving_start.Width OrElse window.position.Height <> moving_start.Height
        each_effect(effects_moving, Sub(effect) effect.stopped_changing(window, previous, size))
        moving_handle = IntPtr.Zero
    End Sub

    ''' <summary>
    ''' A tracked window became the foreground window, or (window Nothing) none of them is.
    ''' </summary>
    Private Sub foreground_changed(ByVal window As window_information)
        Dim previous As window_information = previous_foreground
        If window IsNot Nothing Then
            each_effect(effects_activated, Sub(effect) effect.activated(window, previous))
        Else
            each_effect(effects_activated, Sub(effect) effect.lost_focus(previous))
        End If
        previous_foreground = window
    End Sub

    ''' <summary>
    ''' A window being shown is made transparent first, so the visibility effects fade it in.
    ''' </summary>
    Private Sub window_shown(ByVal handle As IntPtr)
        Dim window As window_information = Nothing
        SyncLock window_list
            If Not window_list.TryGetValue(handle, window) Then
                ' A window first seen while being shown was not visible before.
                window = read_window(handle)
                window.visible = False
                window_list.Add(handle, window)
            End If
        End SyncLock
        If window.visible Then Exit Sub
        Dim effects As List(Of type_effect_visibility_changed) = effects_visibility
        If effects.Count = 0 Then
            window.visible = True
            ' A window a visibility effect faded out gets its default opacity back.
            If window.opacity <> window.default_opacity Then
                window.opacity = window.default_opacity
                If window.opacity = 255 Then remove_layered(handle) Else set_transparent(handle, window.opacity)
            End If
            Exit Sub
        End If
        If window.opacity = window.default_opacity Then
            set_layered(handle)
            set_transparent(handle, 1)
            window.opacity = 1
        End If
        each_effect(effects, Sub(effect) effect.show(window))
    End Sub

    ''' <summary>
    ''' The visibility effects fade the window out; this waits as long as the longest of them asks.
    ''' </summary>
    Private Sub window_hidden(ByVal window As window_information)
        Dim wait As Integer
        each_effect(effects_visibility, Sub(effect) wait = Math.Max(wait, effect.hid(window)))
        If wait > 0 Then Threading.Thread.Sleep(wait)
        window.visible = False
    End Sub
#End Region

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = WM_DWMCOLORIZATIONCOLORCHANGED Then system_related.update_color(False)
        MyBase.WndProc(m)
    End Sub
End Class
