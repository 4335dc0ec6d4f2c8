' Converts bitmaps to and from PNG-encoded byte arrays and makes proportionally scaled copies of
' them. The three functions share no state and can be called in any order.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO

Module modImage

    ''' <summary>
    ''' Encodes as PNG whatever the bitmap's original format, so ByteArrayToBitmap reads back a PNG
    ''' image.
    ''' </summary>
    Public Function BitmapToByteArray(ByVal bBitmap As Bitmap) As Byte()

        Using mstream As New MemoryStream
            bBitmap.Save(mstream, ImageFormat.Png)
            Return mstream.ToArray
        End Using

    End Function

    Public Function ByteArrayToBitmap(ByVal abytData() As Byte) As Bitmap

        ' The bitmap may read from this stream for as long as it lives, so the stream stays open.
        Dim mstream As New MemoryStream(abytData)
        Return CType(Bitmap.FromStream(mstream), Bitmap)

    End Function

    ''' <summary>
    ''' A limit below 1 means no limit on that side. When both limits are set, the smaller ratio
    ''' wins so the result fits inside both: 400x200 with limits of 100 and 100 gives min(0.25, 0.5)
    ''' = 0.25, for a 100x50 result. Ratios above 1 enlarge the image.
    ''' </summary>
    Public Function ResizeImage(ByVal bInput As Bitmap, Optional ByVal intMaxWidth As Integer = 0, Optional ByVal intMaxHeight As Integer = 0) As Bitmap

        Dim fRatio As Single
        If intMaxWidth < 1 AndAlso intMaxHeight < 1 Then
            fRatio = 1.0F
        ElseIf intMaxWidth < 1 AndAlso intMaxHeight >= 1 Then
            fRatio = CSng(intMaxHeight / bInput.Height)
        ElseIf intMaxWidth >= 1 AndAlso intMaxHeight < 1 Then
            fRatio = CSng(intMaxWidth / bInput.Width)
        Else
            ' VB's / operator divides as Double here, so the integer sizes do not truncate the
            ' ratio.
            fRatio = CSng(Math.Min(intMaxWidth / bInput.Width, intMaxHeight / bInput.Height))
        End If

        Dim intWidth As Integer = CInt(bInput.Width * fRatio)
        Dim intHeight As Integer = CInt(bInput.Height * fRatio)

        Dim bResult As New Bitmap(intWidth, intHeight)

        Using g As Graphics = Graphics.FromImage(bResult)
            g.SmoothingMode = SmoothingMode.HighQuality
            ' SourceCopy writes source pixels, alpha included, straight onto the new bitmap
            ' instead of blending them.
            g.CompositingMode = CompositingMode.SourceCopy
            g.CompositingQuality = CompositingQuality.HighQuality
            g.InterpolationMode = InterpolationMode.HighQualityBicubic

            g.DrawImage(bInput, 0, 0, intWidth, intHeight)

            g.Flush()
        End Using

        Return bResult
    End Function

End Module
