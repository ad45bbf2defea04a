Imports System.Collections.Concurrent
Imports System.Threading

''' <summary>
''' The tests' forms all live on one thread: under Mono, WinEvents posted to a hooking form reach
''' the thread that made the process's first control.
''' </summary>
Friend Module ui
    Private ReadOnly work As New BlockingCollection(Of Action)
    Private ReadOnly worker As Thread = start_worker()
    Private ReadOnly answers As New List(Of Windows.Forms.Timer)
    Private ReadOnly cores As New List(Of ncore)

    Private Function start_worker() As Thread
        Dim t As New Thread(Sub()
                                For Each body As Action In work.GetConsumingEnumerable()
                                    body()
                                Next
                            End Sub)
        t.IsBackground = True
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        Return t
    End Function

    ''' <summary>
    ''' Runs body on the forms' thread with a settings database of its own, and rethrows what it
    ''' throws.
    ''' </summary>
    Friend Sub run(ByVal body As Action)
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim
            work.Add(Sub()
                         Try
                             nlib.database = New nlib.lib_database(IO.Path.GetTempFileName())
                             nlib.is_emergency_mode = False
                             nlib.use_custom_color = False
                             body()
                         Catch ex As Exception
                             failure = ex
                         Finally
                             For Each timer As Windows.Forms.Timer In answers
                                 timer.Dispose()
                             Next
                             answers.Clear()
                             ' A core left by a failed test would still receive the hooks' events.
                             For Each core As ncore In cores
                                 stop_core(core)
                             Next
                             cores.Clear()
                             For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                 f.Dispose()
                             Next
                             SyncLock ncore.window_list
                                 ncore.window_list.Clear()
                             End SyncLock
                             done.Set()
                         End Try
                     End Sub)
            If Not done.Wait(120000) Then Throw New TimeoutException()
        End Using
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ''' <summary>
    ''' Lets the forms' thread handle its messages for the given milliseconds.
    ''' </summary>
    Friend Sub pump(ByVal milliseconds As Integer)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Do
            Application.DoEvents()
            Thread.Sleep(5)
        Loop While watch.ElapsedMilliseconds < milliseconds
    End Sub

    ''' <summary>
    ''' Pumps until condition holds or the time runs out; returns the condition.
    ''' </summary>
    Friend Function wait_for(ByVal condition As Func(Of Boolean), Optional ByVal milliseconds As Integer = 3000) As Boolean
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Do Until condition()
            If watch.ElapsedMilliseconds > milliseconds Then Return False
            pump(10)
        Loop
        Return True
    End Function

    ''' <summary>
    ''' Answers the next shown form that fits (a modal dialog, from inside its loop) with answer.
    ''' </summary>
    Friend Sub answer(ByVal fits As Func(Of Form, Boolean), ByVal answer As Action(Of Form))
        Dim timer As New Windows.Forms.Timer With {.Interval = 50}
        answers.Add(timer)
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If f.Visible AndAlso fits(f) Then
                                           timer.Stop()
                                           timer.Dispose()
                                           answer(f)
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>
    ''' Closes the next message box and hands back its text once it was shown.
    ''' </summary>
    Friend Function message_box() As Func(Of String)
        Dim text As String = Nothing
        answer(Function(f) f.GetType().Name = "MessageBoxForm",
               Sub(f)
                   text = CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
                   f.Close()
               End Sub)
        Return Function() text
    End Function

    ''' <summary>
    ''' Clicks a control that has no PerformClick, as the mouse would.
    ''' </summary>
    Friend Sub click(ByVal control As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Starts ncore as My.Application does, answering the licence agreement with agree.
    ''' </summary>
    Friend Function start_core(Optional ByVal agree As Boolean = True) As ncore
        answer(Function(f) TypeOf f Is windows_license_agreement,
               Sub(f)
                   With DirectCast(f, windows_license_agreement)
                       .ch1.Checked = agree
                       .dsgrbtn.PerformClick()
                   End With
               End Sub)
        Dim core As New ncore
        cores.Add(core)
        core.Show()
        pump(50)
        Return core
    End Function

    ''' <summary>
    ''' Ends ncore through its tray menu's Exit, which unhooks it.
    ''' </summary>
    Friend Sub stop_core(ByVal core As ncore)
        If Not core.IsDisposed Then core.menu_tray_exit.PerformClick()
    End Sub
End Module
