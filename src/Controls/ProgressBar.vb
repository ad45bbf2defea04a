Namespace Controls
    Public Class ProgressBar
        Inherits System.Windows.Forms.ProgressBar
        Public Enum state
            normal_green = 1
            error_red = 2
            paused_yellow = 3
        End Enum
        Public Sub SetProgressState(ByVal s As state)
        End Sub
    End Class
End Namespace
