Imports System.Threading
Imports System.Windows.Threading

Partial Friend Module nlib
    ''' <summary>
    ''' Captured copies of windows (XAML_thumbnail), all living on one STA thread that runs the WPF
    ''' dispatcher.
    ''' </summary>
    Friend Class lib_thumbnail
        Private Shared thumbnail_dispatcher As Dispatcher
        Private Shared ReadOnly dispatcher_lock As New Object

        ''' <summary>
        ''' Starts the thumbnails' thread once and returns when its dispatcher is ready.
        ''' </summary>
        Friend Shared Sub prepare()
            SyncLock dispatcher_lock
                If thumbnail_dispatcher IsNot Nothing Then Exit Sub
                Using ready As New ManualResetEvent(False)
                    Dim worker As New Thread(
                        Sub()
                            thumbnail_dispatcher = Dispatcher.CurrentDispatcher
                            ready.Set()
                            Dispatcher.Run()
                        End Sub)
                    worker.SetApartmentState(ApartmentState.STA)
                    worker.IsBackground = True
                    worker.Start()
                    ready.WaitOne()
                End Using
            End SyncLock
        End Sub

        ''' <summary>
        ''' Makes a copy over the window's rectangle; update captures the window into it, show
        ''' shows it without activating it.
        ''' </summary>
        Friend Shared Function create(ByVal handle As IntPtr, ByVal update As Boolean, ByVal show As Boolean) As thumbnail
            Dim area As Rect
            GetWindowRect(handle, area)
            Return New thumbnail(thumbnail_dispatcher.Invoke(New Func(Of XAML_thumbnail)(
                Function()
                    Dim window As New XAML_thumbnail(handle, area)
                    ' The effect may draw into the side margins, where the copy leans.
                    window.effect_transform.set_padding(window.max_transform)
                    If update Then window.update()
                    If show Then
                        ' Activating the copy would take the activation from the window being
                        ' dragged.
                        window.ShowActivated = False
                        window.Show()
                    End If
                    Return window
                End Function)))
        End Function

        ''' <summary>
        ''' A copy made by create; every member hands over to its XAML_thumbnail.
        ''' </summary>
        Friend Class thumbnail
            Implements IDisposable
            Private ReadOnly window As XAML_thumbnail

            Friend Sub New(ByVal window As XAML_thumbnail)
                Me.window = window
            End Sub

            ''' <summary>
            ''' The side margin of the copy in pixels: the most it can lean.
            ''' </summary>
            Friend ReadOnly Property max_transform As Integer
                Get
                    Return window.max_transform
                End Get
            End Property

            ''' <summary>
            ''' Leans the bottom of the copy by v (-1..1) times max_transform.
            ''' </summary>
            Friend Sub transform(ByVal v As Double)
                window.transform(v)
            End Sub

            ''' <summary>
            ''' Places the copy over a window whose top-left corner is at x, y.
            ''' </summary>
            Friend Sub set_position(ByVal x As Integer, ByVal y As Integer)
                window.Dispatcher.Invoke(New Action(
                    Sub()
                        window.Left = x - window.max_transform
                        window.Top = y
                    End Sub))
            End Sub

            Friend Sub opacity(ByVal v As Double)
                window.setOpacity(v)
            End Sub

            Public Sub Dispose() Implements IDisposable.Dispose
                window.dispose()
                window.ForceClose()
            End Sub
        End Class
    End Class
End Module
