Partial Module neffects
    Partial Class effect_move_and_resize_warp
        Private Sub update_data(ByRef window As window_information)
        End Sub
    End Class
End Module
