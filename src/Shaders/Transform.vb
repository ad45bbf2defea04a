Imports System.Windows
Imports System.Windows.Media
Imports System.Windows.Media.Effects

Namespace Shaders
    ''' <summary>
    ''' Leans each row of the input sideways (Transform.fx). Per row y the left and right edge
    ''' deflections are the cubic Bezier of L0..L3 and R0..R3 over y; the row spans from L(y) * M
    ''' to 1 - R(y) * M, M being the share of the width one side margin takes.
    ''' </summary>
    Public Class Transform
        Inherits ShaderEffect

        ''' <summary>
        ''' Sampler register s0; L0 to L3 go to c0 to c3, R0 to R3 to c4 to c7 and M to c8, so these
        ''' indices must stay in step with the shader's registers.
        ''' </summary>
        Public Shared ReadOnly InputProperty As DependencyProperty = RegisterPixelShaderSamplerProperty("Input", GetType(Transform), 0)
        ''' <summary>
        ''' Each curve is a cubic Bezier in y: at y 0 it equals L0, at y 1 it equals L3, and at y
        ''' 0.5 it is (L0 + 3·L1 + 3·L2 + L3) / 8, so L1 and L2 shape the middle rows without being
        ''' reached.
        ''' </summary>
        Public Shared ReadOnly L0Property As DependencyProperty = register("L0", 0)
        Public Shared ReadOnly L1Property As DependencyProperty = register("L1", 1)
        Public Shared ReadOnly L2Property As DependencyProperty = register("L2", 2)
        Public Shared ReadOnly L3Property As DependencyProperty = register("L3", 3)
        Public Shared ReadOnly R0Property As DependencyProperty = register("R0", 4)
        Public Shared ReadOnly R1Property As DependencyProperty = register("R1", 5)
        Public Shared ReadOnly R2Property As DependencyProperty = register("R2", 6)
        Public Shared ReadOnly R3Property As DependencyProperty = register("R3", 7)
        Public Shared ReadOnly MProperty As DependencyProperty = register("M", 8)

        ''' <summary>
        ''' A Double property fed to the pixel shader's constant register c(index).
        ''' </summary>
        Private Shared Function register(ByVal name As String, ByVal index As Integer) As DependencyProperty
            ' All nine constants are Double with default 0.0, which has to match GetType(Double)
            ' or Register fails. With every value 0 both deflections are 0 and each row spans the
            ' full width, 0 to 1.
            Return DependencyProperty.Register(name, GetType(Double), GetType(Transform), New UIPropertyMetadata(0.0, PixelShaderConstantCallback(index)))
        End Function

        Public Sub New()
            PixelShader = New PixelShader With {.UriSource = New Uri("pack://application:,,,/zenderio;component/Shaders/Transform.ps")}
            ' Pushes each default into its register once, since the constant callbacks fire only
            ' on later changes.
            UpdateShaderValue(InputProperty)
            UpdateShaderValue(L0Property)
            UpdateShaderValue(L1Property)
            UpdateShaderValue(L2Property)
            UpdateShaderValue(L3Property)
            UpdateShaderValue(R0Property)
            UpdateShaderValue(R1Property)
            UpdateShaderValue(R2Property)
            UpdateShaderValue(R3Property)
            UpdateShaderValue(MProperty)
        End Sub

        ''' <summary>
        ''' Lets the output reach side pixels into the margins beside the element, so the texture
        ''' coordinates 0..1 span the element and both margins and a row can lean into them.
        ''' </summary>
        Friend Sub set_padding(ByVal side As Double)
            ' PaddingLeft and PaddingRight are ShaderEffect's own output padding; both sides get
            ' the same amount, matching the single M used for both margins. Example: L(y) 1, R(y)
            ' 0.5 and M 0.1 give a row from 0.1 to 0.95.
            PaddingLeft = side
            PaddingRight = side
        End Sub

        Public Property Input As Brush
            Get
                Return CType(GetValue(InputProperty), Brush)
            End Get
            Set(ByVal value As Brush)
                SetValue(InputProperty, value)
            End Set
        End Property
        ''' <summary>
        ''' L0 is the left deflection at the top row and L3 at the bottom; for a positive M a larger
        ''' value moves that row's left edge further right, by L(y)·M of the width.
        ''' </summary>
        Public Property L0 As Double
            Get
                Return CDbl(GetValue(L0Property))
            End Get
            Set(ByVal value As Double)
                SetValue(L0Property, value)
            End Set
        End Property
        Public Property L1 As Double
            Get
                Return CDbl(GetValue(L1Property))
            End Get
            Set(ByVal value As Double)
                SetValue(L1Property, value)
            End Set
        End Property
        Public Property L2 As Double
            Get
                Return CDbl(GetValue(L2Property))
            End Get
            Set(ByVal value As Double)
                SetValue(L2Property, value)
            End Set
        End Property
        Public Property L3 As Double
            Get
                Return CDbl(GetValue(L3Property))
            End Get
            Set(ByVal value As Double)
                SetValue(L3Property, value)
            End Set
        End Property
        ''' <summary>
        ''' The right curve mirrors the left: R0 at the top, R3 at the bottom, pulling the row's
        ''' right edge inward by R(y)·M.
        ''' </summary>
        Public Property R0 As Double
            Get
                Return CDbl(GetValue(R0Property))
            End Get
            Set(ByVal value As Double)
                SetValue(R0Property, value)
            End Set
        End Property
        Public Property R1 As Double
            Get
                Return CDbl(GetValue(R1Property))
            End Get
            Set(ByVal value As Double)
                SetValue(R1Property, value)
            End Set
        End Property
        Public Property R2 As Double
            Get
                Return CDbl(GetValue(R2Property))
            End Get
            Set(ByVal value As Double)
                SetValue(R2Property, value)
            End Set
        End Property
        Public Property R3 As Double
            Get
                Return CDbl(GetValue(R3Property))
            End Get
            Set(ByVal value As Double)
                SetValue(R3Property, value)
            End Set
        End Property
        ''' <summary>
        ''' With M 0 no row moves whatever the curves hold, as both edge offsets are multiplied by
        ''' it.
        ''' </summary>
        Public Property M As Double
            Get
                Return CDbl(GetValue(MProperty))
            End Get
            Set(ByVal value As Double)
                SetValue(MProperty, value)
            End Set
        End Property
    End Class
End Namespace
