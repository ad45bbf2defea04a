' Shows a click-through overlay window whose focus rectangle and opacity are animated by
' storyboards. Other threads call set_position and fade; these marshal through Dispatcher.Invoke
' to the UI thread, which stops the running storyboard, retargets its animations and restarts it.
' The animation objects are only fetched from the window resources on Loaded, so positioning or
' fading must wait until then. Closing is refused until request_close sets the shared flag and
' starts a fade to 0.1; when that fade completes, the handler clears the external helper reference
' and closes.
Imports System.Windows
Imports System.Windows.Media.Animation

Partial Public Class XAML_effect_focus
    Inherits Window

    Dim opacityValue As SingleAnimation
    Dim focusLeft, focusTop, focusWidth, focusHeight As DoubleAnimation
    Dim focusAnimation As Storyboard
    Dim WithEvents opacityAnimation As Storyboard

    ''' <summary>
    ''' Shared by every instance, so setting it through one window lets any instance close.
    ''' </summary>
    Friend Shared can_close As Boolean
    Dim handle As IntPtr

    Private Delegate Sub deg_position(ByVal position As nlib.Rect)
    Private Delegate Sub deg_fade(ByVal value As Single)

    Dim safe_deg_position As New deg_position(AddressOf safe_set_position)
    Dim safe_deg_fade As New deg_fade(AddressOf safe_fade)

    Const opacity_visible As Single = 0.8

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub OnSourceInitialized(e As System.EventArgs)
        MyBase.OnSourceInitialized(e)

        'extended window style: no activation, layered, tool window, click-through
        With CType(PresentationSource.FromVisual(Me), System.Windows.Interop.HwndSource)
            handle = .Handle
        End With
        ' Reads the current extended style and ORs in the extra flags, keeping the existing bits;
        ' the handle only exists once the source is initialized.
        nlib.SetWindowLongPtr(handle, nlib.GWL_EXSTYLE, nlib.GetWindowLongPtr(handle, nlib.GWL_EXSTYLE) Or &H8000000 Or nlib.WS_EX_LAYERED Or &H80 Or &H20)

        Media.RenderOptions.SetBitmapScalingMode(Me, Media.BitmapScalingMode.LowQuality)

    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' Any close attempt before request_close is cancelled.
        If Not can_close Then e.Cancel = True
        MyBase.OnClosing(e)
    End Sub

    Private Sub safe_fade(ByVal value As Single)
        'we need to set these delegates so they are accessed only by the owner of the window
        opacityAnimation.Stop()

        opacityValue.To = value
        opacityAnimation.Begin()
    End Sub
    Private Sub safe_set_position(ByVal position As nlib.Rect)
        focusAnimation.Stop()

        focusLeft.To = position.Left
        focusTop.To = position.Top
        focusWidth.To = position.Width
        focusHeight.To = position.Height
        focusAnimation.Begin()
    End Sub

    Friend Sub set_position(ByVal position As nlib.Rect)
        ' Invoke blocks the calling thread until the UI thread has retargeted and restarted the
        ' focus storyboard.
        Dispatcher.Invoke(safe_deg_position, position)
    End Sub
    Friend Sub fade(ByVal value As Single)
        Dispatcher.Invoke(safe_deg_fade, value)
    End Sub

    Friend Sub request_close()
        can_close = True
        ' The flag is set before the fade is queued, so this fade's Completed handler closes the
        ' window; BeginInvoke returns without waiting.
        Dispatcher.BeginInvoke(safe_deg_fade, 0.1F)
    End Sub


    Private Sub XAML_effect_focus_Loaded(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded

        With Resources
            ' Each resource is a BeginStoryboard; only its Storyboard is kept for restarting by
            ' hand.
            focusAnimation = CType(.Item("focusAnimation"), BeginStoryboard).Storyboard
            opacityAnimation = CType(.Item("opacityAnimation"), BeginStoryboard).Storyboard
        End With

        opacityValue = CType(opacityAnimation.Children(0), SingleAnimation)
        ' Child order is relied on: children 0 to 3 must animate left, top, width and height,
        ' matching safe_set_position.
        With focusAnimation
            focusLeft = CType(.Children(0), DoubleAnimation)
            focusTop = CType(.Children(1), DoubleAnimation)
            focusWidth = CType(.Children(2), DoubleAnimation)
            focusHeight = CType(.Children(3), DoubleAnimation)
        End With

        With effect_focus
            ' Offsets the start 50 from the centre, e.g. ActualWidth 800 gives 400 - 50 = 350.
            .Cx = (CLng(Me.ActualWidth) >> 1) - 50
            .Cy = (CLng(Me.ActualHeight) >> 1) - 50
            .Cr = 100
            .Cb = 100
        End With

    End Sub

    Private Sub XAML_effect_focus_SizeChanged(sender As System.Object, e As System.Windows.SizeChangedEventArgs) Handles Me.SizeChanged
        With effect_focus
            .Fw = Me.ActualWidth
            .Fh = Me.ActualHeight
        End With
    End Sub

    Friend Sub toTop()
        'top
        nlib.SetWindowPos(nlib.lib_handles.taskbar, handle, 0, 0, 0, 0, &H13)

    End Sub

    Friend Sub toTopTaskbar()
        'top
        nlib.SetWindowPos(nlib.lib_handles.taskbar, Nothing, 0, 0, 0, 0, &H13)

    End Sub

    Friend Sub setBelow(ByVal under As IntPtr)
        nlib.SetWindowPos(under, handle, 0, 0, 0, 0, &H13)
    End Sub

    Friend Sub setAbove(ByVal above As IntPtr)
        nlib.SetWindowPos(handle, above, 0, 0, 0, 0, &H13)
    End Sub

    Private Sub opacityAnimation_Completed(ByVal sender As Object, ByVal e As System.EventArgs) Handles opacityAnimation.Completed
        If can_close Then
            ' The helper reference is cleared before Close so it no longer points at this closing
            ' window.
            neffects.effect_being_activated_or_moved_or_sized_focus.helper = Nothing

            Me.Close()
        End If
    End Sub

End Class
