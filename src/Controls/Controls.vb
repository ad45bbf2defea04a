' Scales a bitmap's alpha channel by the alpha channel of a mask, using raw 32bpp ARGB byte copies
' of both images locked over the target's rectangle. Pixel bytes are copied out, changed in
' managed memory, then copied back before the target is unlocked.
Namespace Controls
Module Controls

    '##############################################################################
    '# MASK                                                                       #
    '##############################################################################
    '# Applying an alpha mask                                                     #
    '##############################################################################
    Friend Sub alpha_mask(ByRef btm As Bitmap, mask As Bitmap, Optional ByVal min As Byte = 0)
        Dim j As Integer
        Dim bmpData As System.Drawing.Imaging.BitmapData = Nothing, bmpDataMask As System.Drawing.Imaging.BitmapData
        Dim LastLen As Integer, length As Integer
        Dim rect As Rectangle
        Try
            Dim Pixels() As Byte, PixelsMask() As Byte
            Dim i As Integer
            Try
                rect = New Rectangle(0, 0, btm.Width, btm.Height)
                bmpData = btm.LockBits(rect, Imaging.ImageLockMode.ReadWrite, Imaging.PixelFormat.Format32bppArgb)
                bmpDataMask = mask.LockBits(rect, Imaging.ImageLockMode.[ReadOnly], Imaging.PixelFormat.Format32bppArgb)
                ' Stride includes any row padding, so length covers every byte of the locked area.
                length = bmpData.Height * bmpData.Stride
                ReDim Pixels(length), PixelsMask(length)
                LastLen = length
                Runtime.InteropServices.Marshal.Copy(bmpData.Scan0, Pixels, 0, length)
                Runtime.InteropServices.Marshal.Copy(bmpDataMask.Scan0, PixelsMask, 0, length)
                ' Only the mask's copied bytes are needed from here on, so it is unlocked early.
                mask.UnlockBits(bmpDataMask)
                Try
                    ' In Format32bppArgb each pixel is stored as B, G, R, A, so starting at 3 and
                    ' stepping by 4 visits each alpha byte.
                    For i = 3 To LastLen Step 4
                        j = PixelsMask(i)
                        If j = 0 Then
                            Pixels(i) = min
                        ElseIf j < 255 Then
                            ' Partial mask alpha scales by j/256, e.g. alpha 200 with mask 128
                            ' gives (200*128)>>8 = 100.
                            Pixels(i) = CByte((Pixels(i) * j) >> 8)
                        End If
                    Next
                    Runtime.InteropServices.Marshal.Copy(Pixels, 0, bmpData.Scan0, LastLen)
                Catch ex As Exception
                End Try
            Catch ex As Exception
            End Try
        Finally
            ' Runs in Finally so the target is unlocked on both success and failure.
            btm.UnlockBits(bmpData)
        End Try
    End Sub

End Module
End Namespace
