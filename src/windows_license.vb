''' <summary>
''' Shows the license text from resources in a layered WinForms window that fades in when shown and
''' fades out as it closes.
''' </summary>
Public Class windows_license
	Public Sub New()
		InitializeComponent()
	End Sub
	Protected Overrides ReadOnly Property CreateParams As System.Windows.Forms.CreateParams
		Get
			On Error Resume Next
			Dim params As System.Windows.Forms.CreateParams = MyBase.CreateParams
			params.ExStyle = params.ExStyle Or nlib.WS_EX_LAYERED
			Return params
		End Get
	End Property
	Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
		Select Case m.Msg
			' Message 32 is answered with 1 and not passed on, while every other message goes to
			' the base handler.
			Case 32
				m.Result = New IntPtr(1)
			Case Else
				MyBase.WndProc(m)
		End Select
	End Sub
	Private Sub windows_license_Shown(sender As Object, e As EventArgs) Handles Me.Shown
		Visible = False
		Visible = True
		nlib.fade_in(Me.Handle, False)
	End Sub
	Private Sub windows_license_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
		nlib.fade_out(Me.Handle, True)
		Visible = False
	End Sub
	Private Sub windows_license_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
		lcs.Text = My.Resources.license
		' Puts the caret at the start with nothing selected.
		lcs.Select(0, 0)
	End Sub
End Class
