Namespace Controls
    Public Class nlinedpanel
        Inherits Control
        Public Property color_dark As Color
        Public Property color_light As Color
    End Class
End Namespace
