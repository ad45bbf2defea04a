Namespace Controls
    Public Class actionbutton
        Inherits Control
        Public Enum note_mode_type
            normal
            warning
        End Enum
        Public Property color_normal As Color
        Public Property color_hover As Color
        Public Property mask As Integer
        Public Property note As String
        Public Property style As note_mode_type
    End Class
End Namespace
