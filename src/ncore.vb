Public Class ncore
    Friend Shared window_list As New Dictionary(Of IntPtr, window_information)
    Friend Shared Function is_window_moving(ByVal handle As IntPtr) As Boolean
        Return False
    End Function
    Friend Sub load_effects()
    End Sub
End Class
