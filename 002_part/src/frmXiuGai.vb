Imports System.Drawing.Drawing2D
Public Class frmXiuGai
    Dim wzX As Integer = 0
    Dim wzY As Integer = 0
    Public success As Boolean = False
    Private Sub frmXiuGai_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        success = False
        wzX = 0
        wzY = 0

        ' PictureBox1.Image must already hold the source photo when the form loads, since its size
        ' sets both slider ranges.
        Dim yuanW = PictureBox1.Image.Width
        Dim yuanH = PictureBox1.Image.Height

        Dim h = CInt(yuanH * 0.9)
        Dim w As Integer = CInt(h * ratioWidth / ratioHeight)

        tbX.Minimum = w - yuanW
        tbX.Maximum = yuanW - w
        tbX.Value = 0
        ' A zero offset puts the crop against the bottom edge; for a 400-high photo (h 360) tbY
        ' runs -39 to 40, so the minimum gives top row 1.
        tbY.Minimum = h - yuanH + 1
        tbY.Maximum = yuanH - h
        tbY.Value = 0

        PictureBox2.Image = Cutzp(PictureBox1.Image, tbX.Value, tbY.Value)

    End Sub
    ''' <summary>
    ''' 裁剪照片 
    ''' </summary>
    Public Function Cutzp(ByVal pic As System.Drawing.Image, ByVal posX As Integer, ByVal posY As Integer) As System.Drawing.Image
        Dim objBmp As New Bitmap(pic, pic.Width, pic.Height) '用于计算的图像拷贝
        Dim imgVal As System.Drawing.Image
        Dim yuanW = objBmp.Width
        Dim yuanH = objBmp.Height

        ' Crop is 90% of source height at the photo's 26:32 ratio; e.g. 400 high gives h 360, w 292.
        Dim h = CInt(yuanH * 0.9)
        Dim w As Integer = CInt(h * ratioWidth / ratioHeight)
        ' The crop is centred horizontally and then shifted by posX; a 300-wide source with w 292
        ' gives sx = 4 + posX.
        Dim sx = CInt((yuanW - w) / 2 + posX)
        Dim sy = yuanH - h + posY
        If sx < 0 Then sx = 0
        If sx + w > yuanW Then sx = yuanW - w
        If sy < 0 Then sx = 0
        If sy + h > yuanH Then sy = yuanH - h

        ' The clamps above keep the rectangle's right and bottom edges within the bitmap that
        ' Clone copies from.
        Dim rect = New Rectangle(sx, sy, w, h)
        Dim fmt = objBmp.PixelFormat
        imgVal = objBmp.Clone(rect, fmt)
        objBmp.Dispose()

        Return imgVal
    End Function

    Private Sub tbX_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbX.Scroll
        ' Load creates the first preview, so there is always an image here to release before it is
        ' replaced.
        PictureBox2.Image.Dispose() '换下的预览图
        PictureBox2.Image = Cutzp(PictureBox1.Image, tbX.Value, tbY.Value)
    End Sub

    Private Sub btnQD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQD.Click
        ' Load resets success to False, so closing the form any other way leaves it False for the
        ' caller.
        success = True
        Me.Close()
    End Sub

    Private Sub tbY_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbY.Scroll
        PictureBox2.Image.Dispose() '换下的预览图
        PictureBox2.Image = Cutzp(PictureBox1.Image, tbX.Value, tbY.Value)
    End Sub
End Class
