' Offers two GDI helpers: FillArea flood-fills a connected same-coloured region through native
' gdi32 calls, and ResizeAndSaveImage fits a picture file into a white canvas of fixed size and
' saves it as JPEG. FillArea reads the seed colour from img but fills through g's device context,
' so the fill matches only when g draws img.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Public Module image_lib
    Private Const FLOODFILLBORDER As Integer = 0
    Private Const FLOODFILLSURFACE As Integer = 1

    Private Declare Function ExtFloodFill Lib "gdi32" (ByVal hdc As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal crColor As Integer, ByVal wFillType As Integer) As Integer
    Private Declare Function CreateSolidBrush Lib "gdi32" (ByVal crColor As Integer) As IntPtr
    Private Declare Function SelectObject Lib "gdi32" (ByVal hDC As IntPtr, ByVal hObject As IntPtr) As IntPtr
    Private Declare Function DeleteObject Lib "gdi32" (ByVal hObject As IntPtr) As Integer
    Public Sub FillArea(ByRef g As Graphics, ByRef img As Image, ByVal x As Short, ByVal y As Short, ByVal cr As Integer, ByVal cg As Integer, ByVal cb As Integer)
        Dim hdc, hbrush, holdBrush As IntPtr
        Dim pixelclrNow As Color
        Dim pixelclrFill As Color
        Dim targetColor As Integer

        hdc = g.GetHdc
        ' Given as 0x00BBGGRR, as GDI reads it.
        hbrush = CreateSolidBrush(Color.FromArgb(0, cb, cg, cr).ToArgb)
        holdBrush = SelectObject(hdc, hbrush)

        ' GetPixel returns ARGB; R and B are swapped and alpha zeroed so ToArgb gives the
        ' 0x00BBGGRR layout GDI compares against, e.g. pure red (255,0,0) becomes 0x000000FF.
        pixelclrNow = CType(img, Bitmap).GetPixel(x, y)
        pixelclrFill = Color.FromArgb(0, pixelclrNow.B, pixelclrNow.G, pixelclrNow.R)
        targetColor = pixelclrFill.ToArgb
        ' Surface mode fills outward from (x,y) over every connected pixel equal to targetColor,
        ' using the brush selected above.
        ExtFloodFill(hdc, x, y, targetColor, FLOODFILLSURFACE)
        ' The old brush is put back before ours is deleted, and the HDC is released so g can be
        ' used again.
        SelectObject(hdc, holdBrush)
        DeleteObject(hbrush)
        g.ReleaseHdc(hdc)
    End Sub

    ' Resize the image stored in filename.
    Public Sub ResizeAndSaveImage(ByVal filename As String, ByVal original_width As Integer, ByVal original_height As Integer, ByVal new_filename As String, Optional ByVal spoiler_text As String = "")
        Dim bm_in As Bitmap = New Bitmap(filename)

        Dim wid As Integer = original_width
        Dim hgt As Integer = original_height

        ' Maintain the proper aspect ratio.
        Dim ratio_x As Single = bm_in.Width / wid
        Dim ratio_y As Single = bm_in.Height / hgt
        If ratio_x > ratio_y Then
            hgt = bm_in.Height / ratio_x
        Else
            wid = bm_in.Width / ratio_y
        End If

        ' Make the output bitmap.
        Dim bm_out As New Bitmap(original_width, original_height)
        Dim gr_out As Graphics = Graphics.FromImage(bm_out)
        Dim sbrush As Brush = New SolidBrush(Color.White)
        Dim blackpen As Pen = New Pen(Color.DarkBlue)
        Dim sfont As Font = New Font("Microsoft Sans Serif", 18, _
            FontStyle.Bold, GraphicsUnit.Point)
        ' Fill with white.
        gr_out.FillRectangle(sbrush, 0, 0, original_width, original_height)

        ' Draw the result onto the output bitmap.
        Dim wid2 As Integer = 0
        Dim hgt2 As Integer = 0
        ' Offsets centre the scaled image; in the example hgt2 = 200/2 - 100/2 = 50, and wid2
        ' stays 0.
        If original_width > wid Then
            wid2 = CType(original_width / 2 - wid / 2, Integer)
        End If
        If original_height > hgt Then
            hgt2 = CType(original_height / 2 - hgt / 2, Integer)
        End If
        gr_out.DrawImage(bm_in, wid2, hgt2, wid, hgt)

        If spoiler_text <> "" Then
            ' The white fill brush is reused for the text, drawn at three fixed rows.
            gr_out.DrawString(spoiler_text, sfont, sbrush, 50, 10)
            gr_out.DrawString(spoiler_text, sfont, sbrush, 50, 90)
            gr_out.DrawString(spoiler_text, sfont, sbrush, 50, 170)
        End If

        ' Save the result.
        Try
            ' Any existing output file is removed first; failures, such as a missing file, are
            ' ignored.
            Kill(new_filename)
        Catch ex As Exception
        End Try
        Try
            ' GDI+ opens the file itself, past MONO_IOMAP, so the backslashes are made the system's separator.
            bm_out.Save(new_filename.Replace("\"c, IO.Path.DirectorySeparatorChar), Drawing.Imaging.ImageFormat.Jpeg)
        Finally
            ' Release temporary objects, also when the save throws.
            bm_in.Dispose()
            gr_out.Dispose()
            bm_out.Dispose()
            sbrush.Dispose()
            blackpen.Dispose()
            sfont.Dispose()
            bm_in = Nothing
            bm_in = Nothing
            bm_out = Nothing
            gr_out = Nothing
        End Try
    End Sub
End Module
