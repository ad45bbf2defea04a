Imports System.Windows
Imports System.Windows.Media.Effects

Namespace Shaders
    Public Class Focus
        Inherits ShaderEffect
        Public Property Cx As Double
        Public Property Cy As Double
        Public Property Cr As Double
        Public Property Cb As Double
        Public Property Fw As Double
        Public Property Fh As Double
    End Class
End Namespace
