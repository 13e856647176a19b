' Builds a bitmap filled with a linear gradient and declares the Win32 PrintWindow call that draws
' a window into a device context.
Imports System.Runtime.InteropServices

Public Class clsImageUtil

    Public Shared Function getGradientBitmap(width As Integer, height As Integer, _
                                             startColor As Color, endColor As Color, _
                                             lgMode As Drawing.Drawing2D.LinearGradientMode) As Bitmap
        Dim bm = New Bitmap(width, height)
        Dim g = Graphics.FromImage(bm)

        ' A new bitmap's Graphics clips to the whole image, so the gradient spans it edge to edge.
        Dim brush As New Drawing2D.LinearGradientBrush(g.VisibleClipBounds, startColor, endColor, lgMode)
        g.FillRectangle(brush, g.VisibleClipBounds)
        brush.Dispose()
        g.Dispose()

        Return bm
    End Function

    Declare Function PrintWindow Lib "User32.dll" _
    (ByVal hwnd As IntPtr, ByVal hDC As IntPtr, ByVal nFlags As Integer) As Boolean

End Class
