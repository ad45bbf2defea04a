Imports System.Threading
Imports effects = zenderio.neffects.effects_available

''' <summary>
''' Each effect that runs here, driven through ncore's event handling by the desktop
''' stand-in's user (open windows, send events, drag with SetWindowPos) and read back from it.
''' </summary>
Public Class effect_tests
    Private Const FOREGROUND As Integer = &H3
    Private Const MOVESIZESTART As Integer = &HA
    Private Const MOVESIZEEND As Integer = &HB
    Private Const DESTROY As Integer = &H8001
    Private Const SHOW As Integer = &H8002
    Private Const HIDE As Integer = &H8003
    Private core As ncore

    ''' <summary>
    ''' Opens the windows, stores the effect choice as the Center does, starts ncore and runs body
    ''' with the windows; then ends ncore, also when body fails (a hook left behind would take the
    ''' next test's events), and closes the windows.
    ''' </summary>
    Private Sub run(ByVal chosen As effects, ByVal windows As Rectangle(), ByVal body As Action(Of IntPtr()))
        ui.run(Sub()
                   Dim opened As IntPtr() = windows.Select(Function(r) nlib.open_window(r)).ToArray()
                   nlib.database.setValueIntegerArray("ef", {CInt(chosen)})
                   core = ui.start_core()
                   Try
                       body(opened)
                   Finally
                       ui.stop_core(core)
                       For Each h As IntPtr In opened
                           nlib.send_event(DESTROY, h)
                       Next
                   End Try
               End Sub)
    End Sub

    ''' <summary>
    ''' The window's layered alpha, 255 when it is not layered.
    ''' </summary>
    Private Function alpha(ByVal h As IntPtr) As Integer
        Dim key, flags As Integer
        Dim value As Byte
        If (nlib.GetWindowLongPtr(h, nlib.GWL_EXSTYLE) And nlib.WS_EX_LAYERED) = 0 OrElse Not nlib.GetLayeredWindowAttributes(h, key, value, flags) Then Return 255
        Return value
    End Function

    Private Function rect(ByVal h As IntPtr) As nlib.Rect
        Dim r As nlib.Rect
        nlib.GetWindowRect(h, r)
        Return r
    End Function

    ''' <summary>
    ''' Drags the window to (x, y) as the user's mouse does.
    ''' </summary>
    Private Sub drag(ByVal h As IntPtr, ByVal x As Integer, ByVal y As Integer)
        ' SWP_NOSIZE Or SWP_NOZORDER Or SWP_NOACTIVATE
        nlib.SetWindowPos(h, IntPtr.Zero, x, y, 0, 0, &H15)
    End Sub

    ''' <summary>
    ''' Runs body while another thread notes the first bounds of every display form shown (the
    ''' aurora band shows while the forms' thread is busy, pixidust's stars on their own threads).
    ''' </summary>
    Private Function displays_during(ByVal body As Action) As List(Of Rectangle)
        Dim seen As New Concurrent.ConcurrentDictionary(Of Form, Rectangle)
        Dim done As New ManualResetEventSlim
        Dim watcher As New Thread(Sub()
                                      Do
                                          Try
                                              For Each d As Form In Application.OpenForms.OfType(Of nlib.display)().ToArray()
                                                  If d.Visible Then seen.TryAdd(d, d.Bounds)
                                              Next
                                          Catch ex As Exception
                                          End Try
                                      Loop Until done.Wait(5)
                                  End Sub)
        watcher.Start()
        body()
        done.Set()
        watcher.Join()
        Return seen.Values.ToList()
    End Function

    <Fact>
    Public Sub visibility_fade_fades_shown_window_in_and_hidden_window_out()
        run(effects.visibility_fade, {}, Sub()
                                             Dim h As IntPtr = nlib.open_window(New Rectangle(100, 100, 300, 200))
                                             Dim lowest As Integer = 255
                                             Assert.True(ui.wait_for(Function()
                                                                         lowest = Math.Min(lowest, alpha(h))
                                                                         Return lowest < 255 AndAlso alpha(h) = 255
                                                                     End Function))
                                             Assert.InRange(lowest, 1, 50)
                                             nlib.send_event(HIDE, h)
                                             Assert.True(ui.wait_for(Function() alpha(h) = 1))
                                             ' Shown again with no visibility effect loaded, it gets its alpha back.
                                             nlib.database.setValueIntegerArray("ef", {})
                                             core.load_effects()
                                             nlib.send_event(SHOW, h)
                                             Assert.True(ui.wait_for(Function() alpha(h) = 255))
                                             nlib.send_event(DESTROY, h)
                                         End Sub)
    End Sub

    <Fact>
    Public Sub visibility_fade_aurora_shows_band_while_big_window_fades_out()
        run(effects.visibility_fade_aurora, {New Rectangle(200, 300, 400, 300)},
            Sub(w)
                Dim band As List(Of Rectangle) = displays_during(Sub()
                                                                     nlib.send_event(HIDE, w(0))
                                                                     Assert.True(ui.wait_for(Function() alpha(w(0)) = 1))
                                                                 End Sub)
                ' The band spans the window and 25 px beyond each side.
                Dim r As Rectangle = Assert.Single(band)
                Assert.Equal({175, 450, 291}, {r.Left, r.Width, r.Height})
            End Sub)
    End Sub

    <Fact>
    Public Sub move_and_resize_fade_dims_dragged_window_to_half_and_restores_it()
        run(effects.move_and_resize_fade, {New Rectangle(100, 100, 300, 200)},
            Sub(w)
                nlib.send_event(MOVESIZESTART, w(0))
                Assert.True(ui.wait_for(Function() alpha(w(0)) = 128))
                nlib.send_event(MOVESIZEEND, w(0))
                Assert.True(ui.wait_for(Function() alpha(w(0)) = 255))
            End Sub)
    End Sub

    <Fact>
    Public Sub pixidust_spawns_stars_behind_the_trailing_edge()
        run(effects.move_and_resize_pixidust, {New Rectangle(300, 300, 300, 200)},
            Sub(w)
                Dim stars As List(Of Rectangle) = displays_during(Sub()
                                                                      nlib.send_event(MOVESIZESTART, w(0))
                                                                      For x As Integer = 320 To 380 Step 20
                                                                          drag(w(0), x, 300)
                                                                          ui.pump(50)
                                                                      Next
                                                                      nlib.send_event(MOVESIZEEND, w(0))
                                                                      ' Each star lives about 640 ms on its own thread.
                                                                      ui.wait_for(Function() Not Application.OpenForms.OfType(Of nlib.display)().Any(), 5000)
                                                                  End Sub)
                Assert.NotEmpty(stars)
                ' Dragged right: the stars sit left of the window, beside its height.
                For Each s As Rectangle In stars
                    Assert.InRange(s.Right, 280, 365)
                    Assert.InRange(s.Top + s.Height \ 2, 300, 500)
                Next
            End Sub)
    End Sub

    <Fact>
    Public Sub kinesis_pushes_the_neighbour_in_the_drag_path()
        ' The dragged window, its neighbour on the right, and a window in the swept strip but
        ' below the dragged window's height, which stays.
        run(effects.move_and_resize_kinesis, {New Rectangle(100, 100, 400, 300), New Rectangle(510, 150, 200, 200), New Rectangle(510, 600, 200, 200)},
            Sub(w)
                nlib.send_event(MOVESIZESTART, w(0))
                drag(w(0), 130, 100)
                Assert.True(ui.wait_for(Function() rect(w(1)).Left = 540))
                nlib.send_event(MOVESIZEEND, w(0))
                Assert.Equal(150, rect(w(1)).Top)
                Assert.Equal(510, rect(w(2)).Left)
            End Sub)
    End Sub

    <Fact>
    Public Sub kinetic_flings_released_window_on_and_stops_it_inside_the_screen()
        run(effects.move_and_resize_kinetic, {New Rectangle(900, 300, 200, 200)},
            Sub(w)
                ' Dragged 100 px right and released at once: flung about 200 px more, which
                ' would pass the screen's right edge (1280).
                nlib.send_event(MOVESIZESTART, w(0))
                drag(w(0), 1000, 300)
                nlib.send_event(MOVESIZEEND, w(0))
                Assert.True(ui.wait_for(Function() rect(w(0)).Left > 1000))
                ' Settled once it stays put for 300 ms.
                Dim last As nlib.Rect
                For i As Integer = 1 To 10
                    last = rect(w(0))
                    ui.pump(300)
                    If rect(w(0)).Equals(last) Then Exit For
                Next
                Assert.InRange(last.Left, 1001, 1280 - 200)
                Assert.Equal(300, last.Top)
            End Sub)
    End Sub

    <Fact>
    Public Sub window_shift_pushes_overlapping_neighbour_away_and_back()
        ' The activated window, one overlapping its right edge by 100 px, and one inside it.
        run(effects.being_activated_window_shift, {New Rectangle(300, 300, 400, 300), New Rectangle(600, 350, 300, 200), New Rectangle(350, 350, 100, 100)},
            Sub(w)
                nlib.send_event(FOREGROUND, w(0))
                Assert.True(ui.wait_for(Function() rect(w(1)).Left >= 690))
                Assert.True(ui.wait_for(Function() rect(w(1)).Left = 600))
                Assert.Equal(350, rect(w(1)).Top)
                Assert.Equal(350, rect(w(2)).Left)
                Assert.Equal(300, rect(w(0)).Left)
            End Sub)
    End Sub

    <Fact>
    Public Sub fade_inactive_dims_previous_window_and_restores_the_active_one()
        run(effects.being_activated_fade_inactive, {New Rectangle(100, 100, 300, 200), New Rectangle(500, 100, 300, 200)},
            Sub(w)
                nlib.send_event(FOREGROUND, w(0))
                nlib.send_event(FOREGROUND, w(1))
                Assert.True(ui.wait_for(Function() alpha(w(0)) = 127))
                Assert.Equal(255, alpha(w(1)))
                nlib.send_event(FOREGROUND, w(0))
                Assert.True(ui.wait_for(Function() alpha(w(0)) = 255 AndAlso alpha(w(1)) = 127))
            End Sub)
    End Sub

    <Fact>
    Public Sub bounce_lifts_activated_window_25_px_and_back()
        run(effects.being_activated_bounce, {New Rectangle(300, 300, 400, 300)},
            Sub(w)
                nlib.send_event(FOREGROUND, w(0))
                Dim highest As Integer = 300
                Assert.True(ui.wait_for(Function()
                                            highest = Math.Min(highest, rect(w(0)).Top)
                                            Return highest < 300 AndAlso rect(w(0)).Top = 300
                                        End Function))
                Assert.InRange(highest, 275, 280)
                Assert.Equal(300, rect(w(0)).Left)
            End Sub)
    End Sub
End Class
