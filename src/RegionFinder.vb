Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

''' <summary>
''' Finds where a scattered picture can go: an area of the canvas whose pixels are still blank,
''' as a new bitmap leaves them, so that earlier pictures stay uncovered.
''' </summary>
Public Class RegionFinder
    Implements IDisposable

    Private Shared ReadOnly rng As New Random

    ''' <summary>
    ''' Returns the top-left of a blank width x height area, chosen at random among those found;
    ''' when none is left, a random place where the area fits. The area never leaves the canvas.
    ''' </summary>
    Public Function FindBlankRegion(ByVal canvas As Bitmap, ByVal width As Integer, ByVal height As Integer) As Point
        Dim maxX As Integer = Math.Max(0, canvas.Width - width)
        Dim maxY As Integer = Math.Max(0, canvas.Height - height)
        Dim used As Integer(,) = CountUsedPixels(canvas)
        Dim w As Integer = Math.Min(width, canvas.Width)
        Dim h As Integer = Math.Min(height, canvas.Height)
        ' Summed counts make each test constant time; a step keeps the candidates few.
        Dim stepSize As Integer = Math.Max(1, Math.Min(w, h) \ 8)
        Dim blank As New List(Of Point)
        For y As Integer = 0 To maxY Step stepSize
            For x As Integer = 0 To maxX Step stepSize
                If used(y + h, x + w) - used(y, x + w) - used(y + h, x) + used(y, x) = 0 Then blank.Add(New Point(x, y))
            Next
        Next
        If blank.Count > 0 Then Return blank(rng.Next(blank.Count))
        Return New Point(rng.Next(maxX + 1), rng.Next(maxY + 1))
    End Function

    ''' <summary>
    ''' used(y, x) counts the pixels above and left of (x, y) that are no longer blank.
    ''' </summary>
    Private Function CountUsedPixels(ByVal canvas As Bitmap) As Integer(,)
        Dim area As New Rectangle(0, 0, canvas.Width, canvas.Height)
        Dim data As BitmapData = canvas.LockBits(area, ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
        Dim pixels(canvas.Width * canvas.Height - 1) As Integer
        For row As Integer = 0 To canvas.Height - 1
            Marshal.Copy(data.Scan0 + row * data.Stride, pixels, row * canvas.Width, canvas.Width)
        Next
        canvas.UnlockBits(data)
        Dim used(canvas.Height, canvas.Width) As Integer
        For y As Integer = 1 To canvas.Height
            Dim rowCount As Integer = 0
            For x As Integer = 1 To canvas.Width
                If pixels((y - 1) * canvas.Width + x - 1) <> 0 Then rowCount += 1
                used(y, x) = used(y - 1, x) + rowCount
            Next
        Next
        Return used
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class
