Namespace Controls
    ''' <summary>
    ''' A flat icon button: the shape of one of the mask pictures in color_normal, or color_hover
    ''' while the mouse is over it, with the note written beside it.
    ''' </summary>
    Public Class actionbutton
        Inherits Control
        ''' <summary>
        ''' Chooses how OnPaint draws the note: warning draws it in a bold copy of the control's
        ''' font, in Firebrick unless the mouse is over the control, where it takes color_hover like
        ''' the shape.
        ''' </summary>
        Public Enum note_mode_type
            normal
            warning
        End Enum
        Public Property color_normal As Color
        Public Property color_hover As Color
        ''' <summary>0 = b_sync, 1 = b_more, 2 = b_engine.</summary>
        Public Property mask As Integer
        Public Property note As String
        Public Property style As note_mode_type

        ''' <summary>
        ''' Set on mouse enter and cleared on mouse leave; each paint reads it to pick color_hover
        ''' over color_normal.
        ''' </summary>
        Private is_hover As Boolean

        Public Sub New()
            ' ResizeRedraw makes a resize repaint the whole control, so the centred shape and the
            ' text area follow the new size; double buffering keeps the per-paint bitmap work from
            ' flickering.
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw, True)
        End Sub

        ''' <summary>
        ''' Any mask other than 1 or 2, negatives included, falls back to b_sync. The caller
        ''' disposes the returned bitmap through its Using block.
        ''' </summary>
        Private Function mask_picture() As Bitmap
            Select Case mask
                Case 1 : Return My.Resources.b_more
                Case 2 : Return My.Resources.b_engine
                Case Else : Return My.Resources.b_sync
            End Select
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim clr As Color = If(is_hover, color_hover, color_normal)
            Try
                Using m As Bitmap = mask_picture()
                    ' A solid bitmap of the mask's size in the current color, handed with the mask
                    ' picture to alpha_mask before it is drawn.
                    Dim shape As New Bitmap(m.Width, m.Height, Imaging.PixelFormat.Format32bppArgb)
                    Using g As Graphics = Graphics.FromImage(shape)
                        g.Clear(clr)
                    End Using
                    alpha_mask(shape, m)

                    ' Without a note the shape is centred; with one it stands at the left and
                    ' the note follows it.
                    Dim y As Integer = (Me.Height - shape.Height) \ 2
                    If String.IsNullOrEmpty(note) Then
                        e.Graphics.DrawImage(shape, (Me.Width - shape.Width) \ 2, y, shape.Width, shape.Height)
                    Else
                        e.Graphics.DrawImage(shape, 3, y, shape.Width, shape.Height)
                        ' The text starts 3 px right of the shape, which itself sits 3 px from the
                        ' left edge: with a 16 px shape in a 120 px control the text box runs from
                        ' x 22 with width 98.
                        Dim text_area As New Rectangle(shape.Width + 6, 0, Me.Width - shape.Width - 6, Me.Height)
                        Dim flags As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis
                        If style = note_mode_type.warning Then
                            Using f As New Font(Me.Font, FontStyle.Bold)
                                TextRenderer.DrawText(e.Graphics, note, f, text_area, If(is_hover, color_hover, Color.Firebrick), flags)
                            End Using
                        Else
                            TextRenderer.DrawText(e.Graphics, note, Me.Font, text_area, clr, flags)
                        End If
                    End If
                    shape.Dispose()
                End Using
            Catch ex As Exception
            End Try
            ' Reached even when drawing throws, since the Catch swallows the error, so Paint
            ' handlers still run.
            MyBase.OnPaint(e)
        End Sub

        Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
            is_hover = True
            Me.Invalidate()
            MyBase.OnMouseEnter(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            is_hover = False
            Me.Invalidate()
            MyBase.OnMouseLeave(e)
        End Sub
    End Class
End Namespace
