' Shows a live picture of another window, captured by handle, inside a borderless WPF window that
' is wider than the capture by a quarter of its height on each side so an effect can skew the
' image. The constructor fixes the size and position from the given area, and update re-captures
' the window into a PNG that backs the displayed image. Transform and opacity changes are
' marshalled to the dispatcher, and transform calls share one pending operation. Closing is
' refused until ForceClose is called.
Imports System.ComponentModel, System.IO, System.Windows, System.Windows.Controls, System.Windows.Interop, System.Windows.Media, System.Windows.Media.Effects, System.Windows.Media.Imaging, System.Windows.Threading
Imports System.Drawing.Imaging, System.Drawing.Drawing2D

Public Class XAML_thumbnail
    ''' <summary>
    ''' Window captured by update through PrintWindow; only the area constructor sets it.
    ''' </summary>
    Private handle As IntPtr
	''' <summary>
	''' Stays False until ForceClose, so OnClosing cancels every other close request.
	''' </summary>
	Private can_close As Boolean
	''' <summary>
	''' Holds the PNG bytes behind the image currently shown, and is replaced on each update.
	''' </summary>
	Private stream As MemoryStream
	Public max_transform As Integer
	Private thumbnail_width, thumbnail_height As Integer

	Private safe_close As New System.Windows.Forms.MethodInvoker(AddressOf Close)
	''' <summary>
	''' Latest queued transform, kept so that no more than one transform waits on the dispatcher.
	''' </summary>
	Private transform_operation As DispatcherOperation
	Private safe_deg_transform As New deg_transform(AddressOf safe_transform)
	Private safe_deg_transform_single As New deg_transform_single(AddressOf safe_transform_single)
	Private safe_deg_opacity As New deg_fade(AddressOf safe_opacity)
	Private Delegate Sub deg_fade(v As Double)
	Private Delegate Sub deg_transform(l0 As Double, l1 As Double, l2 As Double, l3 As Double)
	Private Delegate Sub deg_transform_single(v As Double)
	Private Sub safe_opacity(v As Double)
		Opacity = v
	End Sub
	Private Sub safe_transform(l0 As Double, l1 As Double, l2 As Double, l3 As Double)
		With effect_transform
			.L0 = l0
			.L1 = l1
			.L2 = l2
			.L3 = l3
			.R0 = -l0
			.R1 = -l1
			.R2 = -l2
			.R3 = -l3
		End With
	End Sub
	Private Sub safe_transform_single(v As Double)
		With effect_transform
			.L3 = v
			.R3 = -v
		End With
	End Sub
	''' <summary>
	''' Queues the values at ContextIdle. If an earlier transform is still pending, it is aborted
	''' and these values are dropped, so the next call queues afresh. The single-value overload
	''' below follows the same rule.
	''' </summary>
	Public Sub transform(l0 As Double, l1 As Double, l2 As Double, l3 As Double)
		If transform_operation Is Nothing Then
			transform_operation = Dispatcher.BeginInvoke(safe_deg_transform, DispatcherPriority.ContextIdle, l0, l1, l2, l3)
		Else
			Select Case transform_operation.Status
				Case DispatcherOperationStatus.Aborted, DispatcherOperationStatus.Completed
					transform_operation = Dispatcher.BeginInvoke(safe_deg_transform, DispatcherPriority.ContextIdle, l0, l1, l2, l3)
				Case DispatcherOperationStatus.Pending
					transform_operation.Abort()
			End Select
		End If
	End Sub
	Public Sub transform(v As Double)
		If transform_operation Is Nothing Then
			transform_operation = Dispatcher.BeginInvoke(safe_deg_transform_single, DispatcherPriority.ContextIdle, v)
		Else
			Select Case transform_operation.Status
				Case DispatcherOperationStatus.Aborted, DispatcherOperationStatus.Completed
					transform_operation = Dispatcher.BeginInvoke(safe_deg_transform_single, DispatcherPriority.ContextIdle, v)
				Case DispatcherOperationStatus.Pending
					transform_operation.Abort()
			End Select
		End If
	End Sub
	Public Sub setOpacity(v As Double)
		' Invoke blocks the caller until the opacity has been set on the UI thread.
		Dispatcher.Invoke(safe_deg_opacity, v)
	End Sub

	Friend Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	Friend Sub New(value As IntPtr, area As nlib.Rect)
		MyBase.New()
		InitializeComponent()
		handle = value


		thumbnail_width = area.Width
		thumbnail_height = area.Height
		' For a 400 by 300 area, max_transform is 300 >> 2 = 75, the window is 400 + 150 = 550
		' wide, and it starts 75 pixels left of the area.
		max_transform = thumbnail_height >> 2

		Dim x As Integer = thumbnail_width + (max_transform << 1)
		Width = x
		MaxWidth = x
		MinWidth = x
		x = thumbnail_height
		Height = x
		MaxHeight = x
		MinHeight = x

		Left = area.Left - max_transform
		Top = area.Top
		thumbnail.Margin = New Thickness(max_transform, 0, max_transform, 0)

		' Margin expressed as a fraction of the full width, 75 / 550 in the example above.
		effect_transform.M = (max_transform / Width)
	End Sub
	Friend Sub dispose()
		Try
			If stream IsNot Nothing Then
				stream.Dispose()
				stream = Nothing
			End If
		Catch ex As Exception
		End Try
	End Sub


	Protected Overrides Sub OnSourceInitialized(e As EventArgs)
		MyBase.OnSourceInitialized(e)
		Try
			Dim s As HwndSource = TryCast(PresentationSource.FromVisual(Me), HwndSource)
			If s IsNot Nothing Then
				Dim w As IntPtr = s.Handle
				' Adds extended styles, including layered, to the window's existing ones; any
				' failure is ignored.
				nlib.SetWindowLongPtr(w, nlib.GWL_EXSTYLE, nlib.GetWindowLongPtr(w, nlib.GWL_EXSTYLE) Or 134217728 Or 128 Or nlib.WS_EX_LAYERED Or 32)
			End If
		Catch ex As Exception
		End Try
		RenderOptions.SetBitmapScalingMode(Me, BitmapScalingMode.NearestNeighbor)
		RenderOptions.SetBitmapScalingMode(thumbnail, BitmapScalingMode.NearestNeighbor)
	End Sub

	Friend Sub ForceClose()
		can_close = True
		Dispatcher.Invoke(safe_close)
	End Sub
	Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)
		If can_close = False Then e.Cancel = True
		MyBase.OnClosing(e)
	End Sub

	Public Sub update()
		With thumbnail
			Dim bitmap_source As New BitmapImage()
			Using bitmap As New System.Drawing.Bitmap(thumbnail_width, thumbnail_height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
				Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bitmap)
					With g
						' The device context is released before the fills below, because GDI+
						' cannot draw while it is held.
						Dim hdc As IntPtr = .GetHdc()
						nlib.PrintWindow(handle, hdc, 0)
						.ReleaseHdc(hdc)

						'Make the two top corners transparent.
						.CompositingMode = CompositingMode.SourceCopy
						' SourceCopy lets the transparent brush replace pixels rather than blend
						' over them, which would leave them unchanged.
						.FillRectangle(System.Drawing.Brushes.Transparent, 0, 0, 3, 1)
						.FillRectangle(System.Drawing.Brushes.Transparent, 2, 0, 1, 1)

						.FillRectangle(System.Drawing.Brushes.Transparent, 0, 0, 1, 3)


						.FillRectangle(System.Drawing.Brushes.Transparent, thumbnail_width - 3, 0, 3, 1)
						.FillRectangle(System.Drawing.Brushes.Transparent, thumbnail_width - 2, 0, 1, 1)

						.FillRectangle(System.Drawing.Brushes.Transparent, thumbnail_width - 1, 0, 1, 3)
					End With
				End Using

				'Free resources from previous source image.
				Try
					If stream IsNot Nothing Then stream.Dispose()
				Catch ex As Exception
				End Try
				' A fresh stream is used each time, because the image keeps reading from the
				' stream given to it.
				stream = New MemoryStream()
				'Create new bitmapsource.
				With bitmap_source
					.BeginInit()
					bitmap.Save(stream, ImageFormat.Png)
					' Rewinds after the save so decoding starts at the PNG header.
					stream.Position = 0
					' With no caching, the image reads from the stream on demand, so the stream
					' stays in the field until it is replaced.
					.CacheOption = BitmapCacheOption.None
					.StreamSource = stream
					.EndInit()
				End With
				'Update bitmapsource.
				.Source = bitmap_source
			End Using
		End With
	End Sub

End Class
