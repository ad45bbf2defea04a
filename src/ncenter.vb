''' <summary>
''' Lets the user pick window effects from three rows of radio buttons and check boxes, stores the
''' chosen set under the "ef" key and then asks the owning ncore form to reload its effects. Every
''' option change goes through update_start, which resets the shared ticks counter and starts one
''' background worker if none is running. progress_thread counts ticks every 40 ms and marshals each
''' progress bar update and the save onto the UI thread with Invoke. The working flag mutes
''' update_start while effects are loaded or saved, and is_thread blocks closing until the countdown
''' has finished. The form must be shown with an ncore Owner for the reload to happen.
''' </summary>
Public Class ncenter
    Private Const total_time_ok As Integer = 1000
    Private Const total_time_prepare As Integer = 1000
    Private Const total_time_action As Integer = 300
    Private Const total_time_cool_off As Integer = 200
    Private Const total_time As Integer = 2500

    ''' <summary>
    ''' With the 40 ms sleep per tick, 62 ticks take about 2.5 s, near total_time. The bar turns
    ''' yellow at tick 25 (about 1 s), turns red and saves at tick 50 (about 2 s), turns green at 57
    ''' and hides at 62.
    ''' </summary>
    Private Const total_ticks As Integer = 62
    Private Const total_ticks_prepare As Integer = 25
    Private Const total_ticks_action As Integer = 50
    Private Const total_ticks_cool_off As Integer = 57

    ''' <summary>
    ''' ticks is written by both threads: update_start sets it to 0 on the UI thread and the worker
    ''' increments it, so a reset restarts the countdown without a new thread.
    ''' </summary>
    Private ticks As Integer
    ''' <summary>
    ''' is_thread is set from worker start until progress_hide runs. working is set while controls
    ''' are loaded or saved, so the CheckedChanged events raised by code do not start a countdown.
    ''' </summary>
    Private is_thread, working As Boolean

    ''' <summary>
    ''' Kept as fields so the worker can pass the same delegates to Invoke; controls are only
    ''' touched on the UI thread.
    ''' </summary>
    Private safe_save_loaded_effects As MethodInvoker = AddressOf save_loaded_effects
    Private safe_progress_update As MethodInvoker = AddressOf progress_update
    Private safe_progress_change_state As New deg_progress_change_state(AddressOf progress_change_state)
    Private safe_progress_hide As MethodInvoker = AddressOf progress_hide

    ''' <summary>
    ''' Needed because MethodInvoker takes no argument and the state must travel through Invoke.
    ''' </summary>
    Private Delegate Sub deg_progress_change_state(ByVal state As zenderio.Controls.ProgressBar.state)

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            On Error Resume Next
            Dim cp As CreateParams = MyBase.CreateParams
            ' The layered extended style lets the window take window-wide transparency, which the
            ' fade calls made with Handle work on.
            cp.ExStyle = cp.ExStyle Or nlib.WS_EX_LAYERED
            Return cp
        End Get
    End Property

    ''' <summary>
    ''' Jelly excludes kinetic, kinesis and fade inactive. Those are cleared and disabled while jelly
    ''' is checked.
    ''' </summary>
    Private Sub rb_jelly_windows_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_jelly_windows.CheckedChanged
        Try
            ' Unchecking jelly re-enables kinesis, kinetic and fade inactive but does not restore
            ' their earlier checks.
            Dim state As Boolean = Not rb_jelly_windows.Checked
            Me.cb_kinesis.Enabled = state
            Me.cb_kinetic.Enabled = state
            If Not state Then
                Me.cb_kinesis.Checked = False
                Me.cb_kinetic.Checked = False
                ' Radio buttons are exclusive within their parent panel. Checking the row's none
                ' option clears fade inactive.
                If Me.rb_fade_inactive.Checked Then Me.rb_being_activated_none.Checked = True
                Me.rb_fade_inactive.Enabled = False
            Else
                Me.rb_fade_inactive.Enabled = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub rb_fade_inactive_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_fade_inactive.CheckedChanged
        Try
            Dim state As Boolean = Not rb_fade_inactive.Checked
            ' Checking the row's none option clears jelly.
            If Not state AndAlso Me.rb_jelly_windows.Checked Then Me.rb_moving_or_sizing_none.Checked = True
            ' Together with the jelly handler, this keeps jelly and fade inactive from both being
            ' checked.
            Me.rb_jelly_windows.Enabled = state
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' While warp is checked, kinetic is disabled. Warp is a RadioButton in its row, so checking it
    ''' also clears move and resize fade, jelly and the row's none option.
    ''' </summary>
    Private Sub rb_warp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_warp.CheckedChanged
        Try
            ' is_warp holds True when warp is unchecked.
            Dim is_warp As Boolean = Not rb_warp.Checked
            If is_warp Then Me.cb_kinetic.Checked = False
            ' Kinetic is enabled exactly when warp is unchecked.
            Me.cb_kinetic.Enabled = is_warp
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' While kinetic is checked, warp is disabled.
    ''' </summary>
    Private Sub cb_kinetic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_kinetic.CheckedChanged
        Try
            Dim is_kinetic As Boolean = Not cb_kinetic.Checked
            If is_kinetic Then Me.rb_warp.Checked = False
            ' Warp is enabled exactly when kinetic is unchecked.
            Me.rb_warp.Enabled = is_kinetic
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sets the caption, tooltips, menu labels and the engine button note through
    ''' nlib.get_translation. Load calls it only outside design mode.
    ''' </summary>
    Friend Sub update_translation()
        Me.Text = nlib.get_translation("Ixratec Center")

        With Me.tt_buttons
            .SetToolTip(Me.b_sync, nlib.get_translation("Sync content"))
            .SetToolTip(Me.b_more, nlib.get_translation("More"))
            .SetToolTip(Me.b_engine, nlib.get_translation("Emergency mode"))
            .SetToolTip(Me.pb_reload, nlib.get_translation("Reload progress"))

            Me.menustrip_other_development_force_emergency_mode.Text = nlib.get_translation("Force emergency mode")
            Me.menustrip_other_change.Text = nlib.get_translation("Change")
            Me.menustrip_other_event_detection.Text = nlib.get_translation("Events detection")
            Me.menustrip_other_change_color.Text = nlib.get_translation("Effects default color")
            Me.menustrip_other_change_account.Text = nlib.get_translation("Account")
        End With

        Me.b_engine.note = nlib.get_translation("emergency!")
    End Sub

    Private Sub update_loaded_effects()
        ' Each Checked assignment below still runs the exclusion handlers; only update_start is
        ' muted.
        working = True
        Dim l As neffects.effects_available()
        Try
            ' With no stored "ef" value the default Nothing is returned and the controls keep
            ' their designer state.
            l = nlib.database.getValueIntegerArray("ef", Nothing)
            If l IsNot Nothing Then
                Me.rb_fade_inactive.Checked = l.Contains(neffects.effects_available.being_activated_fade_inactive)
                Me.rb_focus.Checked = l.Contains(neffects.effects_available.being_activated_or_moved_or_sized_focus)
                Me.cb_bounce.Checked = l.Contains(neffects.effects_available.being_activated_bounce)
                Me.cb_window_shift.Checked = l.Contains(neffects.effects_available.being_activated_window_shift)
                Me.rb_move_and_resize_fade.Checked = l.Contains(neffects.effects_available.move_and_resize_fade)
                ' Order matters: jelly is set after kinetic and kinesis, so a stored jelly clears
                ' and disables both, whatever the stored list says about them.
                Me.cb_kinetic.Checked = l.Contains(neffects.effects_available.move_and_resize_kinetic)
                Me.cb_kinesis.Checked = l.Contains(neffects.effects_available.move_and_resize_kinesis)
                Me.rb_jelly_windows.Checked = l.Contains(neffects.effects_available.move_and_resize_jelly_windows)
                Me.cb_pixidust.Checked = l.Contains(neffects.effects_available.move_and_resize_pixidust)
                Me.rb_warp.Checked = l.Contains(neffects.effects_available.move_and_resize_warp)
                ' In emergency mode the visibility row is not loaded; a save keeps the stored
                ' visibility effects.
                If Not nlib.is_emergency_mode Then
                    Me.rb_visibility_fade.Checked = l.Contains(neffects.effects_available.visibility_fade)
                    Me.rb_visibility_fade_aurora.Checked = l.Contains(neffects.effects_available.visibility_fade_aurora)
                End If
            End If
        Catch
        Finally
            ' Runs after any exception as well, so a failed load never leaves update_start muted.
            working = False
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread, reached only through Invoke at tick 50. It rebuilds the whole "ef"
    ''' list from the controls and replaces the stored one.
    ''' </summary>
    Private Sub save_loaded_effects()
        Dim l As New List(Of neffects.effects_available)
        working = True
        Dim loaded As neffects.effects_available()
        Try
            If Me.rb_fade_inactive.Checked Then l.Add(neffects.effects_available.being_activated_fade_inactive)
            If Me.rb_focus.Checked Then l.Add(neffects.effects_available.being_activated_or_moved_or_sized_focus)
            If Me.cb_bounce.Checked Then l.Add(neffects.effects_available.being_activated_bounce)
            If Me.cb_window_shift.Checked Then l.Add(neffects.effects_available.being_activated_window_shift)
            If Me.rb_move_and_resize_fade.Checked Then l.Add(neffects.effects_available.move_and_resize_fade)
            If Me.cb_kinetic.Checked Then l.Add(neffects.effects_available.move_and_resize_kinetic)
            If Me.cb_kinesis.Checked Then l.Add(neffects.effects_available.move_and_resize_kinesis)
            If Me.rb_jelly_windows.Checked Then l.Add(neffects.effects_available.move_and_resize_jelly_windows)
            If Me.cb_pixidust.Checked Then l.Add(neffects.effects_available.move_and_resize_pixidust)
            If Me.rb_warp.Checked Then l.Add(neffects.effects_available.move_and_resize_warp)
            If Not nlib.is_emergency_mode Then
                If Me.rb_visibility_fade.Checked Then l.Add(neffects.effects_available.visibility_fade)
                If Me.rb_visibility_fade_aurora.Checked Then l.Add(neffects.effects_available.visibility_fade_aurora)
            Else
                ' In emergency mode the visibility row is disabled, so only the stored visibility
                ' entries are carried over. Example: stored {visibility_fade,
                ' move_and_resize_warp} with only bounce checked saves {bounce, visibility_fade}.
                ' A missing key gives the empty default and nothing is kept.
                l.AddRange(CType(nlib.database.getValueIntegerArray("ef", {}), neffects.effects_available()).Where(Function(e) e = neffects.effects_available.visibility_fade OrElse e = neffects.effects_available.visibility_fade_aurora))
            End If

            loaded = l.ToArray
            ' Written and persisted before the owner is told, so the stored list is already
            ' updated if the reload below throws.
            nlib.database.setValueIntegerArray("ef", loaded)
            nlib.database.save()

            ' DirectCast fails when Owner is not an ncore or is Nothing. The empty Catch then
            ' swallows that, and effects are not reloaded until some later load.
            DirectCast(Me.Owner, ncore).load_effects()
        Catch
        Finally
            working = False
        End Try
    End Sub

    ''' <summary>
    ''' Covers only the direct children of panel. Each call adds one more handler per control, so it
    ''' must run once, or update_start would fire several times per change.
    ''' </summary>
    Private Sub update_event_handlers_helper(ByVal panel As Control)
        Dim cntrl As Control
        Try
            For Each cntrl In panel.Controls
                If TypeOf cntrl Is RadioButton Then
                    ' RadioButton and CheckBox each declare their own CheckedChanged, hence the
                    ' two separate casts.
                    AddHandler DirectCast(cntrl, RadioButton).CheckedChanged, AddressOf update_start
                ElseIf TypeOf cntrl Is CheckBox Then
                    AddHandler DirectCast(cntrl, CheckBox).CheckedChanged, AddressOf update_start
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub update_event_handlers()
        ' Runs in Load before update_loaded_effects, which is why that load sets working to keep
        ' these handlers quiet.
        Me.update_event_handlers_helper(Me.fp_being_activated)
        Me.update_event_handlers_helper(Me.fp_moving_or_sizing)
        Me.update_event_handlers_helper(Me.fp_visibility_changed)
    End Sub

    Private Sub progress_change_state(ByVal state As zenderio.Controls.ProgressBar.state)
        Me.pb_reload.SetProgressState(state)
    End Sub

    ''' <summary>
    ''' Runs on the UI thread. Clearing is_thread here means update_start, which also runs there,
    ''' sees the worker as finished only once the bar is hidden.
    ''' </summary>
    Private Sub progress_hide()
        With Me.pb_reload
            .Visible = False
        End With
        is_thread = False
    End Sub

    Private Sub progress_update()
        With Me.pb_reload
            .Value = ticks
        End With
    End Sub

    Private Sub progress_thread()
        ' ticks can drop back to 0 at any time from update_start, so each phase case fires again
        ' after a reset. Example: a change at tick 30 sends ticks to 0, and the bar is yellow
        ' again at 25 and saves at 50, counted from that change.
        Do Until ticks = total_ticks
            ticks += 1
            ' Invoke blocks the worker until the UI thread has run the delegate, so a save
            ' finishes before counting goes on.
            Me.Invoke(Me.safe_progress_update)
            Select Case ticks
                Case total_ticks_prepare
                    Me.Invoke(Me.safe_progress_change_state, zenderio.Controls.ProgressBar.state.paused_yellow)
                Case total_ticks_action
                    Me.Invoke(Me.safe_progress_change_state, zenderio.Controls.ProgressBar.state.error_red)
                    Me.Invoke(Me.safe_save_loaded_effects)
                Case total_ticks_cool_off
                    Me.Invoke(Me.safe_progress_change_state, zenderio.Controls.ProgressBar.state.normal_green)
                Case total_ticks
                    ' The hide call clears is_thread on the UI thread, after which the worker
                    ' stops touching the form.
                    Me.Invoke(Me.safe_progress_hide)
                    ' is_thread is clear now: a change from here on starts a worker of its own.
                    Exit Do
            End Select
            System.Threading.Thread.Sleep(40)
        Loop
    End Sub

    ''' <summary>
    ''' Shared handler for every option in the three rows. Each change sets ticks back to 0, so the
    ''' save only happens 50 quiet ticks after the last change. A second worker is never started
    ''' while is_thread is set.
    ''' </summary>
    Private Sub update_start(sender As System.Object, e As System.EventArgs)
        ' Skips changes raised while controls are being loaded or saved.
        If Me.working Then Exit Sub
        ticks = 0
        If Me.is_thread Then
            ' A worker is already counting. Setting the bar back to green undoes a yellow or red
            ' phase, and the reset ticks make that worker count from 0 again.
            progress_change_state(zenderio.Controls.ProgressBar.state.normal_green)
        Else
            is_thread = True

            With Me.pb_reload
                .Maximum = total_ticks
                .SetProgressState(zenderio.Controls.ProgressBar.state.normal_green)
                .Value = 0
                .Visible = True
            End With

            With New System.Threading.Thread(AddressOf progress_thread)
                ' Background so the thread does not keep the process alive; lowest priority
                ' because it only sleeps and invokes.
                .IsBackground = True
                .Priority = Threading.ThreadPriority.Lowest
                .SetApartmentState(Threading.ApartmentState.STA)
                .Start()
            End With
        End If
    End Sub

    Private Sub ncenter_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Try
            update_event_handlers()
            update_loaded_effects()

            ' Emergency mode shows the engine button and locks the visibility row, which matches
            ' the load and save paths leaving visibility effects as stored.
            If nlib.is_emergency_mode Then
                Me.b_engine.Visible = True
                Me.fp_visibility_changed.Enabled = False
            End If

            Me.menustrip_other_development_force_emergency_mode.Checked = nlib.database.getValueBoolean("fem", False)

            If Not Me.DesignMode Then
                ' Minimum width is 600 client pixels plus the frame, e.g. 616 for a 16 pixel
                ' frame. Minimum height fits lpnl and the first row panel plus the frame.
                Me.MinimumSize = New System.Drawing.Size(600 + (Me.Width - Me.ClientSize.Width), Me.lpnl.Height + Me.fp_being_activated.Height + (Me.Height - Me.ClientSize.Height))
                update_translation()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Sub New()
        InitializeComponent()
        ' Double buffering cuts flicker when the form repaints.
        SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        UpdateStyles()
    End Sub

    Private Sub ncenter_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Visible = False
        Me.Visible = True
        nlib.fade_in(Me.Handle, False)
    End Sub

    Private Sub ncenter_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing is refused while the countdown runs, so the pending save at tick 50 is not lost
        ' and the worker's Invoke calls still have a live form.
        If is_thread Then
            MsgBox(nlib.get_translation("Application is currently busy, please wait."), MsgBoxStyle.Exclamation, nlib.get_translation("Works in progress"))
            e.Cancel = True
        Else
            nlib.fade_out(Me.Handle, True)
            Me.Visible = False
        End If
    End Sub

    Private Sub b_sync_Click(sender As System.Object, e As System.EventArgs) Handles b_sync.Click
        nsync.ShowDialog()
    End Sub

    Private Sub b_more_Click(sender As System.Object, e As System.EventArgs) Handles b_more.Click
        ' The menu opens 12 pixels right of and below the button's corner.
        Try : Me.menu_other.Show(Me.b_more, New System.Drawing.Point(12, 12))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub menustrip_other_change_account_Click(sender As System.Object, e As System.EventArgs) Handles menustrip_other_change_account.Click
        Try
            Using a As New IxratecHelloLogin()
                a.ShowDialog()
            End Using
        Catch ex As Exception
        End Try
    End Sub

    Private Sub menustrip_other_change_color_Click(sender As Object, e As System.EventArgs) Handles menustrip_other_change_color.Click
        Try
            Using cd As New System.Windows.Forms.ColorDialog()
                With cd
                    .AnyColor = True
                    .Color = nlib.system_related.color
                    .SolidColorOnly = True
                    ' OK stores a custom color. Cancel while a custom color is in use drops the
                    ' stored "clr" value and returns to the system color; Cancel otherwise changes
                    ' nothing.
                    If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                        nlib.use_custom_color = True
                        nlib.system_related.change_color(.Color)
                    ElseIf nlib.use_custom_color Then
                        With nlib.database
                            .dropValue("clr")
                            .save()
                        End With
                        nlib.use_custom_color = False
                        nlib.system_related.update_color(True)
                    End If
                End With
            End Using
        Catch ex As Exception
        End Try
    End Sub

    Private Sub menustrip_other_force_emergency_mode_Click(sender As Object, e As System.EventArgs) Handles menustrip_other_development_force_emergency_mode.Click
        Try
            ' Toggles the stored flag. It is written as the string form of the Boolean and read
            ' back with getValueBoolean.
            Dim forced As Boolean = Not nlib.database.getValueBoolean("fem", False)
            With nlib.database
                .setValue("fem", CStr(forced))
                .save()
            End With
            ' The check is updated only after the save succeeded; on failure the Catch reports it
            ' and the menu keeps its old state.
            Me.menustrip_other_development_force_emergency_mode.Checked = forced
            MsgBox(nlib.get_translation("Changes will be applied after application restart."), MsgBoxStyle.Information, nlib.get_translation("Application restart required."))
        Catch ex As Exception
            MsgBox(nlib.get_translation("Error occured preventing application from changing settings."), MsgBoxStyle.Exclamation, nlib.get_translation("Settings could not be changed"))
        End Try
    End Sub

    Private Sub b_engine_Click(sender As Object, e As System.EventArgs) Handles b_engine.Click
        ' b_engine is shown only in emergency mode (see Load), so this runs only there.
        nlib.emergency_mode_information(False)
    End Sub

End Class
