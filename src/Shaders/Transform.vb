Imports System.Windows
Imports System.Windows.Media.Effects

Namespace Shaders
    Public Class Transform
        Inherits ShaderEffect
        Public Property L0 As Double
        Public Property L1 As Double
        Public Property L2 As Double
        Public Property L3 As Double
        Public Property R0 As Double
        Public Property R1 As Double
        Public Property R2 As Double
        Public Property R3 As Double
        Public Property M As Double
    End Class
End Namespace
