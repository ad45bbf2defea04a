''' <summary>
''' The start, the tray menu and emergency mode.
''' </summary>
Public Class start_tests
    <Fact>
    Public Sub first_start_agreed_runs_hidden_with_tray()
        ui.run(Sub()
                   ' start_core's argument answers the first-start agreement. Agreeing stores
                   ' "lic" as True.
                   Dim core As ncore = ui.start_core(True)
                   Assert.True(nlib.database.getValueBoolean("lic", False))
                   ' The main form stays hidden, and only the tray icon shows.
                   Assert.False(core.Visible)
                   Assert.True(core.tray.Visible)
                   ui.stop_core(core)
               End Sub)
    End Sub

    <Fact>
    Public Sub first_start_refused_ends_the_program()
        ui.run(Sub()
                   Dim core As ncore = ui.start_core(False)
                   ' Refusing disposes ncore and leaves "lic" unset.
                   Assert.True(ui.wait_for(Function() core.IsDisposed))
                   Assert.False(nlib.database.getValueBoolean("lic", False))
               End Sub)
    End Sub

    <Fact>
    Public Sub tray_menu_opens_center_and_license_and_exits()
        ui.run(Sub()
                   Dim core As ncore = ui.start_core()
                   core.menu_tray_center.PerformClick()
                   Dim center As ncenter = Application.OpenForms.OfType(Of ncenter)().Single()
                   ' The Center is owned by ncore, the form that opened it.
                   Assert.Same(core, center.Owner)
                   ' A second start asks the running program for the Center again: still one.
                   core.open_center()
                   ' Asking again reuses the open Center instead of opening a second one.
                   Assert.Single(Application.OpenForms.OfType(Of ncenter)())
                   Dim license_shown As Boolean
                   ui.answer(Function(f) TypeOf f Is windows_license, Sub(f)
                                                                          ' The dialog counts as shown only if its text equals
                                                                          ' the license resource. It is closed so the click
                                                                          ' returns.
                                                                          license_shown = DirectCast(f, windows_license).lcs.Text = zenderio.My.Resources.license
                                                                          f.Close()
                                                                      End Sub)
                   core.menu_tray_license.PerformClick()
                   Assert.True(license_shown)
                   ' A refused Exit (on Windows the Center refuses during its countdown; Mono asks
                   ' no owned form, so the refusal is made here) leaves the tray and the hooks.
                   Dim refuse As FormClosingEventHandler = Sub(s, e) e.Cancel = True
                   ' This handler cancels the close. It is removed right after the click so the
                   ' second Exit can go through.
                   AddHandler core.FormClosing, refuse
                   core.menu_tray_exit.PerformClick()
                   RemoveHandler core.FormClosing, refuse
                   Assert.True(core.tray.Visible)
                   Dim h As IntPtr = nlib.open_window(New Rectangle(10, 10, 100, 100))
                   ' The new window reaching window_list shows that event handling still runs
                   ' after the refused Exit.
                   Assert.True(ui.wait_for(Function() ncore.window_list.ContainsKey(h)))
                   ' This sends the same &H8001 event the effect tests name DESTROY, for the
                   ' window opened above.
                   nlib.send_event(&H8001, h)
                   core.menu_tray_exit.PerformClick()
                   Assert.True(core.IsDisposed)
               End Sub)
    End Sub

    <Fact>
    Public Sub forced_emergency_mode_applies_after_restart_and_is_explained()
        ui.run(Sub()
                   Dim core As ncore = ui.start_core()
                   core.open_center()
                   Dim center As ncenter = Application.OpenForms.OfType(Of ncenter)().Single()
                   ' The engine button is hidden outside emergency mode.
                   Assert.False(center.b_engine.Visible)
                   ' The hook catches the message that the force item raises; its text is not
                   ' checked.
                   ui.message_box()
                   center.menustrip_other_development_force_emergency_mode.PerformClick()
                   Assert.True(nlib.database.getValueBoolean("fem", False))
                   ' The flag is only stored here, and the mode is not applied until the next
                   ' start.
                   Assert.False(nlib.is_emergency_mode)
                   center.Dispose()
                   ui.stop_core(core)
                   ' "ef" is written between the runs, so the second start has a visibility effect
                   ' stored while in emergency mode.
                   nlib.database.setValueIntegerArray("ef", {CInt(neffects.effects_available.visibility_fade)})

                   core = ui.start_core()
                   Assert.True(nlib.is_emergency_mode)
                   core.open_center()
                   center = Application.OpenForms.OfType(Of ncenter)().Single()
                   Assert.True(center.b_engine.Visible)
                   ' In emergency mode the visibility panel is disabled.
                   Assert.False(center.fp_visibility_changed.Enabled)
                   Dim text As Func(Of String) = ui.message_box()
                   ui.click(center.b_engine)
                   ' This pump gives the engine button's message time to show before its text is
                   ' read.
                   ui.pump(100)
                   Assert.Contains("emergency mode", text())
                   ' A change saved there keeps the stored visibility effect.
                   center.cb_pixidust.Checked = True
                   Assert.True(ui.wait_for(Function() nlib.database.getValueIntegerArray("ef", Nothing).Contains(CInt(neffects.effects_available.move_and_resize_pixidust))))
                   ' The visibility effect, whose panel is disabled, stays in "ef" beside the new
                   ' choice.
                   Assert.Contains(CInt(neffects.effects_available.visibility_fade), nlib.database.getValueIntegerArray("ef", Nothing))
                   Assert.True(ui.wait_for(Function() Not center.pb_reload.Visible))
                   ui.stop_core(core)
               End Sub)
    End Sub
End Class
