''' <summary>
''' Shows the same fading, layered license window as windows_license, adding a checkbox that
''' switches the button caption between translated agree and disagree texts; the button closes the
''' dialog with Yes when the box is checked and No otherwise.
''' </summary>
Public Class windows_license_agreement
	Public Sub New()
		InitializeComponent()
	End Sub

	Protected Overrides ReadOnly Property CreateParams As System.Windows.Forms.CreateParams
		Get
			On Error Resume Next
			Dim params As System.Windows.Forms.CreateParams = MyBase.CreateParams
			' Adds this numeric flag to the base extended style; errors while building the
			' parameters are skipped.
			params.ExStyle = params.ExStyle Or 524288
			Return params
		End Get
	End Property
	Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
		Select Case m.Msg
			' Message 32 gets a result of 1 and skips the base handler.
			Case 32
				m.Result = New IntPtr(1)
			Case Else
				MyBase.WndProc(m)
		End Select
	End Sub
	Private Sub ncenter_Shown(sender As Object, e As EventArgs) Handles Me.Shown
		Visible = False
		Visible = True
		nlib.fade_in(Me.Handle, False)
	End Sub
	Private Sub ncenter_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
		nlib.fade_out(Me.Handle, True)
		Visible = False
	End Sub
	Private Sub windows_license_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
		lcs.Text = My.Resources.license
		lcs.Select(0, 0)
	End Sub
	Private Sub dsgrbtn_Click(sender As System.Object, e As System.EventArgs) Handles dsgrbtn.Click
		If ch1.Checked = True Then
			' DialogResult is set before Close so a ShowDialog caller reads Yes or No.
			DialogResult = System.Windows.Forms.DialogResult.Yes
		Else
			DialogResult = System.Windows.Forms.DialogResult.No
		End If
		Close()
	End Sub

	Private Sub ch1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ch1.CheckedChanged
		' Keeps the caption matching the result a click will return.
		If ch1.Checked = True Then
			dsgrbtn.Text = nlib.get_translation("I agree")
		Else
			dsgrbtn.Text = nlib.get_translation("I disagree")
		End If
	End Sub
End Class
