Namespace Controls
    ''' <summary>
    ''' A 2 px etched line: a row in color_dark over a row in color_light.
    ''' </summary>
    Public Class nlinedpanel
        Inherits Control
        Public Property color_dark As Color
        Public Property color_light As Color

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Using dark As New SolidBrush(color_dark), light As New SolidBrush(color_light)
                e.Graphics.FillRectangle(dark, 0, 0, Me.Width, 1)
                e.Graphics.FillRectangle(light, 0, 1, Me.Width, 1)
            End Using
        End Sub
    End Class
End Namespace
