Imports System.Net
Imports System.Text
Imports System.Threading

''' <summary>
''' Sync content: sends "ef" and "clr" under the account key to the sync service and applies
''' the values the service keeps for the key.
''' </summary>
Public Class nsync
    ''' <summary>
    ''' The settings exchanged with the service.
    ''' </summary>
    Private ReadOnly sync_names As String() = {"ef", "clr"}

    Protected Overrides ReadOnly Property CreateParams As System.Windows.Forms.CreateParams
        Get
            On Error Resume Next
            Dim cp As System.Windows.Forms.CreateParams = MyBase.CreateParams
            cp.ExStyle = cp.ExStyle Or nlib.WS_EX_LAYERED
            Return cp
        End Get
    End Property

    Private Sub nsync_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        nlib.fade_out(Me.Handle, True)
    End Sub

    ''' <summary>
    ''' Asks for an account key when none is stored, then exchanges the settings on a worker
    ''' thread.
    ''' </summary>
    Private Sub nsync_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        nlib.fade_in(Me.Handle, False)
        If nlib.database.getValue("nid") Is Nothing Then IxratecHelloLogin.ShowDialog()
        Dim key As String = nlib.database.getValue("nid")
        If key Is Nothing Then
            Me.Close()
            Exit Sub
        End If
        Dim body As New StringBuilder
        For Each name As String In sync_names
            Dim value As String = nlib.database.getValue(name)
            If value IsNot Nothing Then body.Append(name & "=" & value & vbLf)
        Next
        Dim address As String = My.Settings.sync_service & "?key=" & Uri.EscapeDataString(key)
        With New Thread(Sub() exchange(address, body.ToString()))
            .IsBackground = True
            .Start()
        End With
    End Sub

    Private Sub exchange(ByVal address As String, ByVal body As String)
        Try
            Dim answer As String
            Using client As New WebClient
                client.Encoding = Encoding.UTF8
                answer = client.UploadString(address, "POST", body)
            End Using
            Me.BeginInvoke(Sub() apply(answer))
        Catch ex As Exception
            Me.BeginInvoke(
                Sub()
                    MsgBox(get_translation("Couldn't synchronize your settings."), MsgBoxStyle.Exclamation, get_translation("Sync failed"))
                    Me.Close()
                End Sub)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the service's "name=value" lines, recolours for "clr" and reloads the effects of
    ''' the running ncore.
    ''' </summary>
    Private Sub apply(ByVal answer As String)
        Dim clr As String = Nothing
        For Each line As String In answer.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Dim i As Integer = line.IndexOf("="c)
            If i <= 0 Then Continue For
            Dim name As String = line.Substring(0, i), value As String = line.Substring(i + 1)
            If Not sync_names.Contains(name) Then Continue For
            nlib.database.setValue(name, value)
            If name = "clr" Then clr = value
        Next
        nlib.database.save()
        If clr IsNot Nothing Then
            nlib.use_custom_color = True
            nlib.system_related.change_color(Color.FromArgb(CInt(clr)))
        End If
        ' Sync runs from the Center, whose owner is the running ncore.
        For Each f As Form In Application.OpenForms
            If TypeOf f Is ncenter AndAlso TypeOf f.Owner Is ncore Then DirectCast(f.Owner, ncore).load_effects()
        Next
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
