Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' Clips a borderless form to the shape of its BackgroundImage: only the image's opaque pixels stay visible.
''' </summary>
Public Class CCustomShapedWindow
    Public Sub SetClippedForm(ByVal form As Form)
        Dim image As Bitmap = TryCast(form.BackgroundImage, Bitmap)
        If image Is Nothing Then Return
        Dim shape As New Region(Rectangle.Empty)
        ' Each run of opaque pixels in a row is added to the region as a one-pixel-high rectangle.
        For y As Integer = 0 To image.Height - 1
            Dim x As Integer = 0
            While x < image.Width
                If image.GetPixel(x, y).A = 0 Then
                    x += 1
                Else
                    Dim run_start As Integer = x
                    While x < image.Width AndAlso image.GetPixel(x, y).A <> 0
                        x += 1
                    End While
                    shape.Union(New Rectangle(run_start, y, x - run_start, 1))
                End If
            End While
        Next
        form.Region = shape
    End Sub
End Class
