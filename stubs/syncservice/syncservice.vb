' A stand-in for the accounts' sync service, which can't be had here. It keeps, for each key,
' the values last sent, name by name, and answers each POST with all the values it keeps for
' that key, as "name=value" lines.
Imports System.Collections.Generic
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading

Public Class sync_service
    Implements IDisposable

    Private ReadOnly listener As New HttpListener
    Private ReadOnly keys As New Dictionary(Of String, Dictionary(Of String, String))

    ''' <summary>
    ''' prefix: the address to listen on, e.g. http://127.0.0.1:8765/
    ''' </summary>
    Public Sub New(ByVal prefix As String)
        listener.Prefixes.Add(prefix)
    End Sub

    ''' <summary>
    ''' Starts listening and answers on a background thread until Dispose.
    ''' </summary>
    Public Sub start()
        listener.Start()
        With New Thread(AddressOf serve)
            .IsBackground = True
            .Start()
        End With
    End Sub

    Private Sub serve()
        While listener.IsListening
            Dim context As HttpListenerContext
            Try
                context = listener.GetContext()
            Catch ex As Exception
                Exit While
            End Try
            Dim values As Dictionary(Of String, String) = Nothing
            Dim key As String = If(context.Request.QueryString("key"), "")
            SyncLock keys
                If Not keys.TryGetValue(key, values) Then
                    values = New Dictionary(Of String, String)
                    keys(key) = values
                End If
                Using reader As New StreamReader(context.Request.InputStream, Encoding.UTF8)
                    For Each line As String In reader.ReadToEnd().Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                        Dim i As Integer = line.IndexOf("="c)
                        If i > 0 Then values(line.Substring(0, i)) = line.Substring(i + 1)
                    Next
                End Using
                Dim answer As New StringBuilder
                For Each v As KeyValuePair(Of String, String) In values
                    answer.Append(v.Key & "=" & v.Value & vbLf)
                Next
                Dim bytes As Byte() = Encoding.UTF8.GetBytes(answer.ToString())
                context.Response.ContentType = "text/plain; charset=utf-8"
                context.Response.ContentLength64 = bytes.Length
                context.Response.OutputStream.Write(bytes, 0, bytes.Length)
                context.Response.Close()
            End SyncLock
        End While
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        listener.Close()
    End Sub
End Class

Module program
    ''' <summary>
    ''' Runs the service on the prefix given as the first argument until killed.
    ''' </summary>
    Sub Main(ByVal args As String())
        Dim service As New sync_service(args(0))
        service.start()
        Console.WriteLine("listening on " & args(0))
        Thread.Sleep(Timeout.Infinite)
    End Sub
End Module
