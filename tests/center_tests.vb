Imports System.Reflection

''' <summary>
''' The Center's effect choice, its option rules, the account key and the
''' effects' colour.
''' </summary>
Public Class center_tests
    ''' <summary>
    ''' Runs setup, starts ncore, opens the Center as the tray does and runs body; then lets the
    ''' countdown end, since its worker calls into the Center.
    ''' </summary>
    Private Shared Sub with_center(ByVal body As Action(Of ncore, ncenter), Optional ByVal setup As Action = Nothing)
        ' Setup runs before ncore starts, so anything it writes to the database is already there
        ' when ncore loads its effects at start. The aurora test depends on this.
        ui.run(Sub()
                   If setup IsNot Nothing Then setup()
                   Dim core As ncore = ui.start_core()
                   core.open_center()
                   ' Single throws unless exactly one Center form is open, so a test stops here if
                   ' open_center opened none or two.
                   Dim center As ncenter = Application.OpenForms.OfType(Of ncenter)().Single()
                   Try
                       body(core, center)
                   Finally
                       ' This wait sits in Finally, so it also runs when body fails, and a running
                       ' countdown ends before ncore is stopped. Its result is not asserted, so a
                       ' countdown that outlasts 5000 ms does not fail the test by itself.
                       ui.wait_for(Function() Not center.pb_reload.Visible, 5000)
                       ui.stop_core(core)
                   End Try
               End Sub)
    End Sub

    ''' <summary>
    ''' One of ncore's private lists of loaded effects.
    ''' </summary>
    Friend Shared Function loaded(ByVal core As ncore, ByVal list As String) As IList
        ' GetField returns Nothing for a name that matches no private instance field. A misspelt
        ' list name therefore fails with a NullReferenceException rather than an assertion.
        Return DirectCast(GetType(ncore).GetField(list, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(core), IList)
    End Function

    <Fact>
    Public Sub chosen_effects_are_saved_after_the_quiet_countdown_and_reloaded()
        with_center(Sub(core, center)
                        center.cb_kinesis.Checked = True
                        ' One second is less than the 2 s countdown, so the next change lands
                        ' inside the countdown the first change started.
                        ui.pump(1000)
                        center.cb_pixidust.Checked = True
                        ' Closing while the countdown runs is refused.
                        Dim text As Func(Of String) = ui.message_box()
                        ' The message hook is armed on the line before, so text() reads the
                        ' refusal this Close raises.
                        center.Close()
                        Assert.Equal("Application is currently busy, please wait.", text())
                        Assert.False(center.IsDisposed)
                        ' The second change restarted the 2 s countdown.
                        ui.pump(1500)
                        ' By now 2.5 s have passed since the first change but only 1.5 s since the
                        ' second. A countdown still timed from the first change would already have
                        ' saved "ef", so Nothing here shows it restarted.
                        Assert.Null(nlib.database.getValue("ef"))
                        Assert.True(ui.wait_for(Function() nlib.database.getValue("ef") IsNot Nothing))
                        ' Assert.Equal on arrays compares element by element. The stored order,
                        ' kinesis before pixidust, matters as well as the members.
                        Assert.Equal({CInt(neffects.effects_available.move_and_resize_kinesis), CInt(neffects.effects_available.move_and_resize_pixidust)},
                                     nlib.database.getValueIntegerArray("ef", Nothing))
                        ' Single fails on a missing effect and on a duplicate, so each chosen
                        ' effect is loaded exactly once after the save.
                        Assert.Single(loaded(core, "effects_moving").OfType(Of neffects.effect_move_and_resize_pixidust)())
                        Assert.Single(loaded(core, "effects_moving").OfType(Of neffects.effect_move_and_resize_kinesis)())
                        ' A change just after the bar hides gets one countdown of its own: saved 2 s later.
                        Dim watch As Stopwatch = Nothing
                        ' Only the first VisibleChanged after this handler is added does anything;
                        ' the watch guard skips the rest. BeginInvoke posts the uncheck to run
                        ' after the handler returns, and the stopwatch times from that change to
                        ' the save.
                        AddHandler center.pb_reload.VisibleChanged, Sub()
                                                                  If watch IsNot Nothing Then Exit Sub
                                                                  watch = Stopwatch.StartNew()
                                                                  center.BeginInvoke(Sub() center.cb_pixidust.Checked = False)
                                                              End Sub
                        ' Unchecking pixidust leaves only kinesis, so a one-element array means
                        ' the later change was saved.
                        Assert.True(ui.wait_for(Function() nlib.database.getValueIntegerArray("ef", Nothing).Length = 1, 5000))
                        ' The lower bound leaves 100 ms of timing slack under the 2000 ms
                        ' countdown.
                        Assert.InRange(watch.ElapsedMilliseconds, 1900, 5000)
                        Assert.True(ui.wait_for(Function() Not center.pb_reload.Visible))
                        ' With no countdown running, Close goes through and disposes the Center,
                        ' unlike the refused Close above.
                        center.Close()
                        Assert.True(center.IsDisposed)
                    End Sub)
    End Sub

    <Fact>
    Public Sub option_rules_jelly_locks_kinetic_kinesis_fade_inactive_and_warp_kinetic_lock_each_other()
        with_center(Sub(core, center)
                        With center
                            ' Kinetic and warp lock each other in both directions. Clearing
                            ' kinetic frees warp, and choosing the none option for moving or
                            ' sizing frees kinetic.
                            .cb_kinetic.Checked = True
                            Assert.False(.rb_warp.Enabled)
                            .cb_kinetic.Checked = False
                            Assert.True(.rb_warp.Enabled)
                            .rb_warp.Checked = True
                            Assert.False(.cb_kinetic.Enabled)
                            .rb_moving_or_sizing_none.Checked = True
                            Assert.True(.cb_kinetic.Enabled)
                            ' Fade inactive locks jelly.
                            .rb_fade_inactive.Checked = True
                            Assert.False(.rb_jelly_windows.Enabled)
                            ' Kinesis and kinetic are set here so that choosing jelly next has
                            ' something to clear.
                            .cb_kinesis.Checked = True
                            .cb_kinetic.Checked = True
                            ' Jelly set as a stored list loads it: it clears and locks the three.
                            .rb_jelly_windows.Checked = True
                            Assert.False(.cb_kinesis.Checked OrElse .cb_kinetic.Checked OrElse .rb_fade_inactive.Checked)
                            Assert.False(.cb_kinesis.Enabled OrElse .cb_kinetic.Enabled OrElse .rb_fade_inactive.Enabled)
                            ' Clearing fade inactive moves the being-activated group to its none
                            ' option, while jelly stays enabled.
                            Assert.True(.rb_being_activated_none.Checked AndAlso .rb_jelly_windows.Enabled)
                            ' Choosing any other moving effect releases all three options that
                            ' jelly locked.
                            .rb_move_and_resize_fade.Checked = True
                            Assert.True(.cb_kinesis.Enabled AndAlso .cb_kinetic.Enabled AndAlso .rb_fade_inactive.Enabled)
                        End With
                    End Sub)
    End Sub

    ''' <summary>
    ''' Answers the next account dialog: types e-mail and password (Nothing leaves it untouched)
    ''' and presses Generate key; if the dialog stays open, cancels it. Hands back the message shown.
    ''' </summary>
    Friend Shared Function log_in(ByVal email As String, ByVal password As String) As Func(Of String)
        ' Until the dialog appears, text returns Nothing, so a caller reading the message early
        ' gets Nothing.
        Dim text As Func(Of String) = Function() Nothing
        ui.answer(Function(f) TypeOf f Is IxratecHelloLogin,
                  Sub(f)
                      With DirectCast(f, IxratecHelloLogin)
                          .tb_email.Text = email
                          If password IsNot Nothing Then .tb_password.Text = password
                          ' The message hook is armed before the click, so it catches whatever
                          ' message Generate key raises. text is reassigned inside this closure.
                          text = ui.message_box()
                          .b_generate_key.PerformClick()
                          ' When the key is refused, the dialog stays open. Cancelling it keeps
                          ' the form from blocking the test.
                          If .Visible Then .b_cancel.PerformClick()
                      End With
                  End Sub)
        ' The wrapper reads text when it is called. Returning text itself would hand back the
        ' placeholder, because the variable is replaced only once the dialog shows.
        Return Function() text()
    End Function

    <Fact>
    Public Sub account_key_is_sha1_of_email_and_password()
        with_center(Sub(core, center)
                        ' log_in only arms the answer; the menu click on the next line opens the
                        ' dialog. The returned message is not needed here.
                        log_in("ab@example.org", "pässwort")
                        center.menustrip_other_change_account.PerformClick()
                        ' This is the fixed key for this e-mail and password pair. The sync tests
                        ' store the same value as an account that already has a key.
                        Assert.Equal("ae30189001079e0acb47f5ce6d8f1bb8a6befaa0", nlib.database.getValue("nid"))
                    End Sub)
    End Sub

    <Fact>
    Public Sub account_refuses_short_email_and_untouched_password()
        with_center(Sub(core, center)
                        ' Nothing leaves the password box as the dialog filled it, and the dialog
                        ' refuses that.
                        Dim text As Func(Of String) = log_in("ab@example.org", Nothing)
                        center.menustrip_other_change_account.PerformClick()
                        Assert.Equal("Password format not accepted.", text())
                        text = log_in("a@example.org", "secret")
                        center.menustrip_other_change_account.PerformClick()
                        ' The e-mail differs from the accepted one only by having a single
                        ' character before the at sign.
                        Assert.Equal("E-mail address format not accepted.", text())
                        ' Neither refused attempt stores a key.
                        Assert.Null(nlib.database.getValue("nid"))
                    End Sub)
    End Sub

    ''' <summary>
    ''' Answers the next colour dialog (Mono's DialogForm) with its button of the given text.
    ''' </summary>
    Private Shared Sub answer_color(ByVal button As String)
        ' The dialog is matched by its type name because the type itself is not referenced here.
        ' First throws if no button has the given text.
        ui.answer(Function(f) f.GetType().Name = "DialogForm",
                  Sub(f) f.Controls.OfType(Of Button)().First(Function(b) b.Text = button).PerformClick())
    End Sub

    <Fact>
    Public Sub effects_color_cancel_goes_back_to_system_and_ok_stores_it_and_recolours_aurora()
        with_center(Sub(core, center)
                        ' Aurora is loaded only because setup stored it in "ef" before ncore
                        ' started.
                        Dim aurora As Object = loaded(core, "effects_visibility").OfType(Of neffects.effect_visibility_fade_aurora)().Single()
                        ' The private field "field" holds what aurora draws. The NotSame check at
                        ' the end shows that a colour change rebuilds it.
                        Dim field As FieldInfo = aurora.GetType().GetField("field", BindingFlags.NonPublic Or BindingFlags.Instance)
                        Dim drawn As Object = field.GetValue(aurora)
                        Dim changes As Integer
                        ' This counts raises of a shared event. The handler is removed in Finally
                        ' so that later tests do not add to the count.
                        Dim counter As nlib.system_related.colorization_changedEventHandler = Sub() changes += 1
                        AddHandler nlib.system_related.colorization_changed, counter
                        Try
                            ' Cancel gives up the custom Teal: "clr" is dropped, the colour falls
                            ' back to the system one, and the change event is raised once.
                            answer_color("Cancel")
                            center.menustrip_other_change_color.PerformClick()
                            Assert.Null(nlib.database.getValue("clr"))
                            Assert.False(nlib.use_custom_color)
                            Assert.NotEqual(Color.Teal.ToArgb(), nlib.system_related.color.ToArgb())
                            Assert.Equal(1, changes)
                            ' The colour in use after Cancel is the one OK is expected to store.
                            Dim chosen As Color = nlib.system_related.color
                            answer_color("OK")
                            center.menustrip_other_change_color.PerformClick()
                            ' The colour is stored as its ARGB integer in decimal text, the same
                            ' form setup writes for Teal.
                            Assert.Equal(CStr(chosen.ToArgb()), nlib.database.getValue("clr"))
                            Assert.True(nlib.use_custom_color)
                            Assert.Equal(2, changes)
                            Assert.NotSame(drawn, field.GetValue(aurora))
                        Finally
                            RemoveHandler nlib.system_related.colorization_changed, counter
                        End Try
                    End Sub,
                    Sub()
                        ' Aurora loaded, a custom colour in use.
                        nlib.database.setValueIntegerArray("ef", {CInt(neffects.effects_available.visibility_fade_aurora)})
                        nlib.database.setValue("clr", CStr(Color.Teal.ToArgb()))
                    End Sub)
    End Sub
End Class
