Partial Friend Module nlib
    Friend Class lib_animate
        Friend Enum bezier_curve
            easy
            easy_in
            easy_out
            parabole
            reverse_parabole
            reverse_quartic_equivalent_bounce
        End Enum
        Friend Shared Function cubic_bezier(ByVal t As Double, ByVal curve As bezier_curve) As Double
            Throw New NotImplementedException
        End Function
        Friend Shared ReadOnly muxer_opacity As New opacity_muxer
        Friend Shared ReadOnly muxer_position As New position_muxer
        Friend Class opacity_muxer
            Friend Sub add(ByVal handle As IntPtr, ByVal default_opacity As Integer, ByVal opacity As Integer, ByVal offset As Integer, ByVal curve As bezier_curve, ByVal [step] As Double)
            End Sub
            Friend Function drop(ByVal handle As IntPtr) As Boolean
                Return False
            End Function
        End Class
        Friend Class position_muxer
            Friend Sub add(ByVal handle As IntPtr, ByVal left As Integer, ByVal top As Integer, ByVal offset_x As Integer, ByVal offset_y As Integer, ByVal curve As bezier_curve, ByVal [step] As Double)
            End Sub
            Friend Sub queue(ByVal handle As IntPtr, ByVal left As Integer, ByVal top As Integer, ByVal offset_x As Integer, ByVal offset_y As Integer, ByVal curve As bezier_curve, ByVal [step] As Double)
            End Sub
            Friend Sub now(ByVal handle As IntPtr)
            End Sub
            Friend Function drop(ByVal handle As IntPtr) As Boolean
                Return False
            End Function
        End Class
    End Class
    Friend Class display
        Inherits Form
        Friend Sub cast(ByVal bmp As Bitmap, ByVal alpha As Integer, Optional ByVal update As Boolean = False)
        End Sub
        Friend Sub reorderAbove(ByVal handle As IntPtr)
        End Sub
        Friend Sub reorderBelow(ByVal handle As IntPtr)
        End Sub
    End Class
    Friend Class GraphicsPlus
        Implements IDisposable
        Friend Sub fromImage(ByVal bmp As Bitmap)
        End Sub
        Friend Sub drawImage(ByVal img As Image, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer)
        End Sub
        Friend Sub drawImageRotated(ByVal img As Image, ByVal dest As Rectangle, ByVal degrees As Single)
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
    Friend Class pixel
        Public x, y As Double
        Public rx As Integer
        Friend Sub rgb(ByVal r As Byte, ByVal g As Byte, ByVal b As Byte)
        End Sub
        Friend Property da As Double
        Friend Property a As Double
    End Class
    Friend MustInherit Class lib_software_shader
        Implements IDisposable
        Public MustOverride Sub main(ByVal uv As pixel)
        Public MustOverride Sub update_helper(ByVal width As Integer, ByVal height As Integer, ByVal sx As Double, ByVal sy As Double)
        Public MustOverride Sub clean()
        Public MustOverride Sub clean_managed()
        Friend Sub update(ByVal bmp As Bitmap)
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Module
