' Shows the picture whose path the caller puts in f_path before the window loads, and closes when
' the picture is clicked.
Imports System.Drawing.Image
Public Class FormBigPic
    ' 閉じるようにする。大きく表示
    Friend f_path As String

    Private Sub PictureBoxMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxMain.Click
        Me.Close()
    End Sub

    Private Sub FormBigPic_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim loadImage As System.Drawing.Image = System.Drawing.Image.FromFile(Me.f_path)
        ' A picture smaller than the box on both sides stays at actual size and centred, e.g.
        ' 300×200 in a 400×300 box; otherwise, e.g. 500×200, it is zoomed to fit.
        If loadImage.Height < Me.PictureBoxMain.Height And loadImage.Width < Me.PictureBoxMain.Width Then
            Me.PictureBoxMain.SizeMode = PictureBoxSizeMode.CenterImage
        Else
            Me.PictureBoxMain.SizeMode = PictureBoxSizeMode.Zoom
        End If
        Me.PictureBoxMain.Image = loadImage
    End Sub

    Private Sub FormBigPic_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Closing the viewer releases the picture file.
        If Me.PictureBoxMain.Image IsNot Nothing Then
            Me.PictureBoxMain.Image.Dispose()
        End If
    End Sub
End Class
