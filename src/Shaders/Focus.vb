Imports System.Windows
Imports System.Windows.Media
Imports System.Windows.Media.Effects

Namespace Shaders
    ''' <summary>
    ''' Darkens all outside a box (Focus.fx): outside the box the output is the input times
    ''' Opacity, inside it is transparent. Cx, Cy, Cr, Cb are the box's left, top, width and height
    ''' and Fw, Fh the window's size, all in pixels.
    ''' </summary>
    Public Class Focus
        Inherits ShaderEffect

        ''' <summary>
        ''' The brush the effect samples, bound to sampler register s0; Cx to Fh go to constant
        ''' registers c0 to c5 in the order below and Opacity to c6, so an index changed here must
        ''' match the shader.
        ''' </summary>
        Public Shared ReadOnly InputProperty As DependencyProperty = RegisterPixelShaderSamplerProperty("Input", GetType(Focus), 0)
        Public Shared ReadOnly CxProperty As DependencyProperty = register("Cx", GetType(Double), 0.0, 0)
        Public Shared ReadOnly CyProperty As DependencyProperty = register("Cy", GetType(Double), 0.0, 1)
        Public Shared ReadOnly CrProperty As DependencyProperty = register("Cr", GetType(Double), 0.0, 2)
        Public Shared ReadOnly CbProperty As DependencyProperty = register("Cb", GetType(Double), 0.0, 3)
        Public Shared ReadOnly FwProperty As DependencyProperty = register("Fw", GetType(Double), 0.0, 4)
        Public Shared ReadOnly FhProperty As DependencyProperty = register("Fh", GetType(Double), 0.0, 5)
        ''' <summary>
        ''' Single, as XAML_effect_focus animates it with a SingleAnimation.
        ''' </summary>
        Public Shared ReadOnly OpacityProperty As DependencyProperty = register("Opacity", GetType(Single), 0.0F, 6)

        ''' <summary>
        ''' A property fed to the pixel shader's constant register c(index).
        ''' </summary>
        Private Shared Function register(ByVal name As String, ByVal type As Type, ByVal [default] As Object, ByVal index As Integer) As DependencyProperty
            ' PixelShaderConstantCallback copies each new value into register c(index), so a
            ' property set later reaches the shader; the default's type has to equal the
            ' registered type or Register fails, which is why Opacity passes 0.0F and the others
            ' 0.0.
            Return DependencyProperty.Register(name, type, GetType(Focus), New UIPropertyMetadata([default], PixelShaderConstantCallback(index)))
        End Function

        Public Sub New()
            ' The compiled shader is read from a pack URI resource of the application's assembly.
            PixelShader = New PixelShader With {.UriSource = New Uri("pack://application:,,,/zenderio;component/Shaders/Focus.ps")}
            ' The constant callbacks run only when a value changes, so each register is pushed
            ' once here with its default; without these calls the shader would not receive the
            ' defaults until each property is first set.
            UpdateShaderValue(InputProperty)
            UpdateShaderValue(CxProperty)
            UpdateShaderValue(CyProperty)
            UpdateShaderValue(CrProperty)
            UpdateShaderValue(CbProperty)
            UpdateShaderValue(FwProperty)
            UpdateShaderValue(FhProperty)
            UpdateShaderValue(OpacityProperty)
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
        ''' Cx and Cy give the box's top-left corner in pixels; with Cx 100, Cy 50, Cr 300 and Cb
        ''' 200 the box covers x 100 to 400 and y 50 to 250.
        ''' </summary>
        Public Property Cx As Double
            Get
                Return CDbl(GetValue(CxProperty))
            End Get
            Set(ByVal value As Double)
                SetValue(CxProperty, value)
            End Set
        End Property
        Public Property Cy As Double
            Get
                Return CDbl(GetValue(CyProperty))
            End Get
            Set(ByVal value As Double)
                SetValue(CyProperty, value)
            End Set
        End Property
        Public Property Cr As Double
            Get
                Return CDbl(GetValue(CrProperty))
            End Get
            Set(ByVal value As Double)
                SetValue(CrProperty, value)
            End Set
        End Property
        Public Property Cb As Double
            Get
                Return CDbl(GetValue(CbProperty))
            End Get
            Set(ByVal value As Double)
                SetValue(CbProperty, value)
            End Set
        End Property
        ''' <summary>
        ''' Fw and Fh give the window size alongside the box, since the box values are in pixels;
        ''' both stay 0 until set.
        ''' </summary>
        Public Property Fw As Double
            Get
                Return CDbl(GetValue(FwProperty))
            End Get
            Set(ByVal value As Double)
                SetValue(FwProperty, value)
            End Set
        End Property
        Public Property Fh As Double
            Get
                Return CDbl(GetValue(FhProperty))
            End Get
            Set(ByVal value As Double)
                SetValue(FhProperty, value)
            End Set
        End Property
        ''' <summary>
        ''' A Single, unlike the Doubles above, so a value stored here matches its registered type;
        ''' the setter's Single parameter keeps it that way.
        ''' </summary>
        Public Property Opacity As Single
            Get
                Return CSng(GetValue(OpacityProperty))
            End Get
            Set(ByVal value As Single)
                SetValue(OpacityProperty, value)
            End Set
        End Property
    End Class
End Namespace
