Imports System.Security.Cryptography
Imports System.Text

Public Class IxratecHelloLogin

    ''' <summary>
    ''' One hash object is shared by every SHA1 call on this form, and each call passes it a
    ''' complete byte array.
    ''' </summary>
    Dim sha1o As New SHA1CryptoServiceProvider
    Protected Overrides ReadOnly Property CreateParams As System.Windows.Forms.CreateParams
        Get
            On Error Resume Next
            Dim cp = MyBase.CreateParams
            ' Adds WS_EX_LAYERED to the extended style used when the window handle is created, the
            ' style Windows requires before a window's opacity can be varied.
            cp.ExStyle = cp.ExStyle Or WS_EX_LAYERED
            Return cp
        End Get
    End Property
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Select Case m.Msg
            ' Setting a nonzero result and returning before the base handler marks WM_SETCURSOR as
            ' handled, so the default cursor processing never runs for this form.
            Case &H20 'WM_SETCURSOR
                m.Result = 1
                Return
        End Select
        MyBase.WndProc(m)
    End Sub

    Private Sub IxratecHelloLogin_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        fade_in(Me.Handle, False)
    End Sub

    Private Sub IxratecHelloLogin_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        fade_out(Me.Handle, True)
    End Sub

    ''' <summary>
    ''' Encodes the text as UTF-8, hashes it, and appends each byte as two lowercase hex digits,
    ''' giving 40 characters for the 20-byte digest; a byte of 10 becomes "0a".
    ''' </summary>
    Private Function SHA1(ByVal str As String) As String
        Dim byteResult() As Byte = Encoding.UTF8.GetBytes(str)
        byteResult = sha1o.ComputeHash(byteResult)
        Dim lpLoop As Integer
        Dim lpAns As String = ""
        For lpLoop = 0 To byteResult.Length - 1
            lpAns += byteResult(lpLoop).ToString("x2")
        Next
        Return lpAns
    End Function

    ''' <summary>
    ''' The placeholder is the translated label itself drawn in ControlLight; on focus it is cleared
    ''' and the normal text colour restored, while typed text is left alone.
    ''' </summary>
    Private Sub tb_email_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_email.GotFocus
        With tb_email
            If .Text = get_translation("E-mail address") Then
                .Text = ""
                .ForeColor = Drawing.SystemColors.WindowText
            End If
        End With
    End Sub

    Private Sub tb_email_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_email.LostFocus
        With tb_email
            ' Leaving the field empty puts the translated placeholder back in the faint colour,
            ' which is also how b_generate_key_Click recognises an untouched field.
            If .Text = "" OrElse .Text = get_translation("E-mail address") Then
                .Text = get_translation("E-mail address")
                .ForeColor = Drawing.SystemColors.ControlLight
            End If
        End With
    End Sub

    Private Sub tb_password_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_password.GotFocus
        With tb_password
            If .Text = get_translation("Password") Then
                .Text = ""
                .ForeColor = Drawing.SystemColors.WindowText
            End If
        End With
    End Sub

    Private Sub tb_password_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_password.LostFocus
        With tb_password
            If .Text = "" OrElse .Text = get_translation("Password") Then
                .Text = get_translation("Password")
                .ForeColor = Drawing.SystemColors.ControlLight
            End If
        End With
    End Sub

    Protected Overrides Sub OnShown(ByVal e As System.EventArgs)
        ' Fixing both the minimum and maximum to the current size stops the user resizing the
        ' form; the Load handler applies the same limits earlier.
        Me.MaximumSize = Me.Size
        Me.MinimumSize = Me.Size
        MyBase.OnShown(e)
    End Sub

    Protected Overrides Sub OnFormClosing(ByVal e As System.Windows.Forms.FormClosingEventArgs)
        MyBase.OnFormClosing(e)
    End Sub

    Private Sub lb_register_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lb_register.Click
        Process.Start("http://accounts.example/Auth/")
    End Sub

    Private Sub b_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub IxratecHelloLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.MaximumSize = Me.Size
        Me.MinimumSize = Me.Size
    End Sub

    Private Sub b_generate_key_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b_generate_key.Click
        Dim password As String = tb_password.Text
        ' A password that equals the translated placeholder text is rejected as well, since it
        ' cannot be told apart from an untouched field.
        If tb_password.Text = get_translation("Password") Then
            MsgBox(get_translation("Password format not accepted."), MsgBoxStyle.Exclamation, get_translation("Invalid password format"))
            Exit Sub
        End If
        Dim email As String = tb_email.Text
        ' IndexOf gives -1 when there is no "@", so this requires an "@" at index 2 or later:
        ' "ab@x" passes, "a@x" fails.
        If email = get_translation("E-mail address") OrElse email.IndexOf("@") < 2 Then
            MsgBox(get_translation("E-mail address format not accepted."), MsgBoxStyle.Exclamation, get_translation("Invalid e-mail format"))
            Exit Sub
        End If
        Try
            ' The key is the SHA-1 hex of the e-mail and password joined with no separator, so
            ' "ab@c" with "de" and "ab@cd" with "e" both hash "ab@cde".
            database.setValue("nid", SHA1(email + password))
            database.save()
            ' Yes tells the caller a key was stored; any exception from setValue or save skips
            ' this and leaves the form open behind an error box.
            Me.DialogResult = Windows.Forms.DialogResult.Yes
            Me.Close()
        Catch ex As Exception
            MsgBox(get_translation("Couldn't generate key."), MsgBoxStyle.Critical, get_translation("Key generation failed"))
        End Try
    End Sub
End Class
