Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

''' <summary>
''' A panel in its BackColor whose corners are rounded; it is placed behind a group of fields.
''' </summary>
Public Class ucRoundedPanel
    Inherits UserControl
    Private Const CORNER_RADIUS As Integer = 10

    Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
        MyBase.OnSizeChanged(e)
        Dim diameter As Integer = CORNER_RADIUS * 2
        If Width <= diameter OrElse Height <= diameter Then Return
        Dim outline As New GraphicsPath
        outline.AddArc(0, 0, diameter, diameter, 180, 90)
        outline.AddArc(Width - diameter - 1, 0, diameter, diameter, 270, 90)
        outline.AddArc(Width - diameter - 1, Height - diameter - 1, diameter, diameter, 0, 90)
        outline.AddArc(0, Height - diameter - 1, diameter, diameter, 90, 90)
        outline.CloseFigure()
        Region = New Region(outline)
    End Sub
End Class
