' Shared System.Drawing helpers for making thumbnails: a plain GetThumbnailImage call, a stretch
' to an exact size, a framed image centered on a white canvas, an aspect-preserving fit on a
' colored background, and a JPEG save at a chosen quality. The methods keep no state between
' calls. The drawing methods return a new Bitmap that the caller owns, while CreateThumbnail3
' returns the image it was given.
Imports System
Imports System.Drawing
Imports System.Drawing.Imaging


Public Class CreateThumbnailclass


    ''' <summary>
    ''' Abort callback that GetThumbnailImage requires; returning False never cancels.
    ''' </summary>
    Public Shared Function dummy() As Boolean

        Return False
    End Function

    ''' <summary>
    ''' Output is exactly w by h, so the aspect ratio is not kept.
    ''' </summary>
    Public Shared Function CreateThumbnail1(ByVal orig As Image, ByVal w As Integer, ByVal h As Integer) As Image

        Return orig.GetThumbnailImage(w, h, New Image.GetThumbnailImageAbort(AddressOf dummy), IntPtr.Zero)
    End Function

    ''' <summary>
    ''' Stretches orig to fill w by h. intMode 1 to 8 picks the interpolation mode, and any other
    ''' value keeps the Graphics default.
    ''' </summary>
    Public Shared Function CreateThumbnail2(ByVal orig As Image, ByVal w As Integer, ByVal h As Integer, ByVal intMode As Integer) As Image


        Dim bmp As Bitmap = New Bitmap(w, h)

        Using g As Graphics = Graphics.FromImage(bmp)
            Select Case intMode
                Case 1
                    g.InterpolationMode = Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
                Case 2
                    g.InterpolationMode = Drawing.Drawing2D.InterpolationMode.High
                Case 3
                    g.InterpolationMode = Drawing.Drawing2D.InterpolationMode.Default
                Case 4
                    g.InterpolationMode = Drawing.Drawing2D.InterpolationMode.Bicubic
                Case 5
                    g.InterpolationMode = Drawing.Drawing2D.InterpolationMode.Bilinear
                Case 6
                    g.InterpolationMode = Drawing.Drawing2D.InterpolationMode.HighQualityBilinear
                Case 7
                    g.InterpolationMode = Drawing.Drawing2D.InterpolationMode.Low
                Case 8
                    g.InterpolationMode = Drawing.Drawing2D.InterpolationMode.NearestNeighbor
            End Select
            g.DrawImage(orig, 0, 0, w, h)
        End Using

        Return bmp

    End Function


    ''' <summary>
    ''' Draws orig at its own size, not scaled, centered on a white w by h canvas with a one-pixel
    ''' silver border. Offsets are shifted 2 pixels up and left; for example, w 100 with an 80-wide
    ''' image gives x = 10 - 2 = 8. An image larger than the canvas gets negative offsets and is
    ''' clipped.
    ''' </summary>
    Public Shared Function wakutuki(ByVal w As Integer, ByVal h As Integer, ByVal orig As Image) As Image

        Dim bmp As Bitmap = New Bitmap(w, h)
        Dim g As Graphics = Graphics.FromImage(bmp)
        g.FillRectangle(Brushes.White, g.VisibleClipBounds)
        Dim myPen As New Pen(Color.Silver, 1)
        g.DrawRectangle(myPen, 0, 0, w - 2, h - 2)

        Dim x As Integer = Microsoft.VisualBasic.Int((w - orig.Width) / 2) - 2
        Dim y As Integer = Microsoft.VisualBasic.Int((h - orig.Height) / 2) - 2
        g.DrawImage(orig, New PointF(x, y))

        ' The clone gives the caller its own copy, so the working bitmap, pen and Graphics can be
        ' disposed here.
        Dim newImage As Image = CType(bmp.Clone(), Image)
        myPen.Dispose()
        g.Dispose()
        bmp.Dispose()

        Return newImage
    End Function


    ''' <summary>
    ''' Fits the image inside w by h with its aspect ratio kept, centered, with cColor filling the
    ''' margins; small images are scaled up as well. intMode selects interpolation as in
    ''' CreateThumbnail2.
    ''' </summary>
    Public Shared Function createTh(image As Image, ByVal w As Integer, ByVal h As Integer, ByVal intMode As Integer, ByVal cColor As Color) As Image

        Dim bmp As Bitmap = New Bitmap(w, h)
        Dim G2 As Graphics = Graphics.FromImage(bmp)

        Select Case intMode
            Case 1
                G2.InterpolationMode = Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
            Case 2
                G2.InterpolationMode = Drawing.Drawing2D.InterpolationMode.High
            Case 3
                G2.InterpolationMode = Drawing.Drawing2D.InterpolationMode.Default
            Case 4
                G2.InterpolationMode = Drawing.Drawing2D.InterpolationMode.Bicubic
            Case 5
                G2.InterpolationMode = Drawing.Drawing2D.InterpolationMode.Bilinear
            Case 6
                G2.InterpolationMode = Drawing.Drawing2D.InterpolationMode.HighQualityBilinear
            Case 7
                G2.InterpolationMode = Drawing.Drawing2D.InterpolationMode.Low
            Case 8
                G2.InterpolationMode = Drawing.Drawing2D.InterpolationMode.NearestNeighbor
        End Select
        ' 背景を塗りつぶす
        Using brush As New SolidBrush(cColor)
            G2.FillRectangle(brush, 0, 0, w, h)
        End Using

        ' 縮小率を計算する
        Dim scaleW As Double = CDbl(w) / CDbl(image.Width)
        ' Example: a 400 by 200 image into 100 by 100 gives scales 0.25 and 0.5, so 0.25 is used,
        ' the size is 100 by 50, and it is drawn at (0, 25).
        Dim scaleH As Double = CDbl(h) / CDbl(image.Height)

        ' 両者の倍率の小さい方を使う
        Dim scale As Double = Math.Min(scaleW, scaleH)

        ' 調整後のサイズを計算する
        Dim mw As Integer = CInt(image.Width * scale)
        Dim mh As Integer = CInt(image.Height * scale)

        ' 中央の座標を計算する
        G2.DrawImage(image, (w - mw) \ 2, (h - mh) \ 2, mw, mh)

        ' リソースを解放する
        G2.Dispose()
        Return bmp
    End Function


    ''' <summary>
    ''' Saves orig, not resized, as a JPEG at strTo with encoder quality qual, deleting any existing
    ''' file first. Returns the same image on success. Any failure, including no JPEG encoder being
    ''' found, is written to the console and returns Nothing.
    ''' </summary>
    Public Shared Function CreateThumbnail3(ByVal orig As Image, qual As Integer, ByVal strTo As String) As Image

        Dim qualLong As Long

        qualLong = qual

        Dim encParam As EncoderParameter
        Dim encParams As EncoderParameters
        Dim ImageCodecInfoJpeg As ImageCodecInfo = Nothing
        Dim ImageCodecInfos() As ImageCodecInfo
        Dim ICI As ImageCodecInfo
        Dim bit As Image

        bit = orig

        Try
            ImageCodecInfos = ImageCodecInfo.GetImageEncoders()
            For Each ICI In ImageCodecInfos
                If ICI.FormatID = ImageFormat.Jpeg.Guid Then
                    ImageCodecInfoJpeg = ICI
                    Exit For
                End If
            Next

            encParam = New EncoderParameter(Encoder.Quality, qualLong)
            encParams = New EncoderParameters(1)


            encParams.Param(0) = encParam
            If IO.File.Exists(strTo) Then
                IO.File.Delete(strTo)
            End If
            bit.Save(strTo, ImageCodecInfoJpeg, encParams)

            Return bit


        Catch e As Exception
            Console.WriteLine("createtyhumbnail3:" & e.Message)
            Return Nothing
        Finally

        End Try

    End Function
    Public Shared Sub Main()

    End Sub

End Class
