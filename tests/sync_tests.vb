''' <summary>
''' Sync content exchanges "ef" and "clr" with the account's sync service.
''' </summary>
Public Class sync_tests
    ''' <summary>
    ''' An address on 127.0.0.1 where nothing listens.
    ''' </summary>
    Private Shared Function free_address() As String
        ' Port 0 lets the system pick a free port. Stopping the listener releases it, so nothing
        ' listens there until something binds it.
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = DirectCast(listener.LocalEndpoint, Net.IPEndPoint).Port
        listener.Stop()
        Return "http://127.0.0.1:" & port & "/"
    End Function

    ''' <summary>
    ''' Runs body with the program's sync service setting at address.
    ''' </summary>
    Private Shared Sub with_service(ByVal address As String, ByVal body As Action)
        ' The setting is saved here and restored in Finally, so later tests see the original
        ' service address.
        Dim saved As String = zenderio.My.Settings.sync_service
        zenderio.My.Settings.sync_service = address
        Try
            ui.run(body)
        Finally
            zenderio.My.Settings.sync_service = saved
        End Try
    End Sub

    ''' <summary>
    ''' Clicks the Center's Sync content; hands back the message shown, if any.
    ''' </summary>
    Private Shared Function sync(ByVal core As ncore) As String
        core.open_center()
        Dim text As Func(Of String) = ui.message_box()
        ui.click(Application.OpenForms.OfType(Of ncenter)().Single().b_sync)
        ' text is read after the click, so it returns the message the click raised, or Nothing
        ' when none was shown.
        Return text()
    End Function

    <Fact>
    Public Sub sync_makes_two_databases_of_one_account_alike_and_reloads_effects()
        Dim address As String = free_address()
        ' Using disposes the service when the test ends, also on failure.
        Using service As New syncservice.sync_service(address)
            service.start()
            with_service(address,
                Sub()
                    ' The key of ab@example.org with pässwort.
                    Dim first As nlib.lib_database = nlib.database
                    ' This is the same key the account test derives, so the first database already
                    ' belongs to the account.
                    first.setValue("nid", "ae30189001079e0acb47f5ce6d8f1bb8a6befaa0")
                    first.setValueIntegerArray("ef", {CInt(neffects.effects_available.move_and_resize_pixidust)})
                    first.setValue("clr", CStr(Color.Teal.ToArgb()))
                    Dim core As ncore = ui.start_core()
                    ' Nothing means the sync ended without a message.
                    Assert.Null(sync(core))

                    Dim second As New nlib.lib_database(IO.Path.GetTempFileName())
                    ' From here on, the program reads and writes this empty database.
                    nlib.database = second
                    ' The flag is cleared so that the Teal coming back below can only come from
                    ' sync.
                    nlib.use_custom_color = False
                    ' The list object is kept so its identity can be compared after the sync.
                    Dim effects As Object = center_tests.loaded(core, "effects_moving")
                    ' The second has no key yet: sync asks for the same account first.
                    center_tests.log_in("ab@example.org", "pässwort")
                    ' After the account dialog supplies the key, sync fetches the first database's
                    ' values.
                    Assert.Null(sync(core))
                    For Each name As String In {"nid", "ef", "clr"}
                        Assert.NotNull(second.getValue(name))
                        Assert.Equal(first.getValue(name), second.getValue(name))
                    Next
                    Assert.True(nlib.use_custom_color)
                    Assert.Equal(Color.Teal.ToArgb(), nlib.system_related.color.ToArgb())
                    ' A different list object shows the effects were rebuilt from the synced "ef".
                    Assert.NotSame(effects, center_tests.loaded(core, "effects_moving"))
                    Assert.Single(center_tests.loaded(core, "effects_moving").OfType(Of neffects.effect_move_and_resize_pixidust)())
                    ui.stop_core(core)
                End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub sync_without_service_says_so_and_changes_nothing()
        with_service(free_address(),
            Sub()
                ' With a key already stored, sync goes to the service without asking for an
                ' account.
                nlib.database.setValue("nid", "ae30189001079e0acb47f5ce6d8f1bb8a6befaa0")
                Dim core As ncore = ui.start_core()
                Dim effects As Object = center_tests.loaded(core, "effects_moving")
                ' With nothing listening at the address, sync reports failure.
                Assert.Equal("Couldn't synchronize your settings.", sync(core))
                Assert.Null(nlib.database.getValue("ef"))
                Assert.Null(nlib.database.getValue("clr"))
                ' The same list object shows the effects were not reloaded after the failure.
                Assert.Same(effects, center_tests.loaded(core, "effects_moving"))
                ui.stop_core(core)
            End Sub)
    End Sub
End Class
