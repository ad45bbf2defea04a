Partial Module neffects
    Partial Class effect_move_and_resize_warp
        ''' <summary>
        ''' Takes the window's screen and a new copy of the window; the copy starts hidden and shows
        ''' once the window crosses a screen edge.
        ''' </summary>
        Private Sub update_data(ByRef window As window_information)
            bounds = New Rect(Screen.FromHandle(window.handle).Bounds)
            ' Under half the width left on screen, the window slides fully off.
            limit = window.position.Width >> 1
            thumbnail = lib_thumbnail.create(window.handle, True, True)
            is_thumbnail_hidden = True
            thumbnail.opacity(0)
        End Sub
    End Class
End Module
