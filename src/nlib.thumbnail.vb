Partial Friend Module nlib
    Friend Class lib_thumbnail
        Friend Shared Sub prepare()
        End Sub
        Friend Shared Function create(ByVal handle As IntPtr, ByVal update As Boolean, ByVal show As Boolean) As thumbnail
            Return Nothing
        End Function
        Friend Class thumbnail
            Implements IDisposable
            Friend ReadOnly Property max_transform As Integer
            Friend Sub transform(ByVal v As Double)
            End Sub
            Friend Sub set_position(ByVal x As Integer, ByVal y As Integer)
            End Sub
            Friend Sub opacity(ByVal v As Double)
            End Sub
            Public Sub Dispose() Implements IDisposable.Dispose
            End Sub
        End Class
    End Class
End Module
