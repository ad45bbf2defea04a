Namespace Controls
    ''' <summary>
    ''' The system progress bar with its green, red and yellow states.
    ''' </summary>
    Public Class ProgressBar
        Inherits System.Windows.Forms.ProgressBar
        Private Const PBM_SETSTATE As Integer = &H410

        Public Enum state
            normal_green = 1
            error_red = 2
            paused_yellow = 3
        End Enum

        Public Sub SetProgressState(ByVal s As state)
            nlib.SendMessage(Me.Handle, PBM_SETSTATE, New IntPtr(CInt(s)), IntPtr.Zero)
        End Sub
    End Class
End Namespace
