Imports System.IO
Imports System.Reflection
Imports AForge.Video.DirectShow
Imports NUnit.Framework
Imports 学籍照片采集

Public Class PhotoTests
    Inherits ProgramFolder

    Private Const Code As String = "3101010001"
    Private ReadOnly IdPhoto As String = Path.Combine(Dir, Code, "2024_1", "110101200801011234.jpg")
    Private ReadOnly NoIdPhoto As String = Path.Combine(Dir, Code, "无身份证学生", Code & "_2_王五.jpg")

    Private Shared Function Connect(ByVal main As frmMain) As Integer()
        Dim frames(0) As Integer
        main.btnLJSB.PerformClick()
        AddHandler CType(main.VideoSourcePlayer.VideoSource, VideoCaptureDevice).NewFrame, Sub(s, e) frames(0) += 1
        Return frames
    End Function

    Private Shared Sub TakePhoto(ByVal main As frmMain, ByVal file As String)
        main.btnPZ.PerformClick()
        Assert.IsTrue(WaitFor(Function() IO.File.Exists(file) AndAlso main.btnPZ.Enabled), "no photo at " & file)
    End Sub

    <Test>
    Public Sub CameraConnectsShowsLiveFramesOpensItsPropertiesAndStops()
        Using main As frmMain = StartMain()
            main.cmbDX.SelectedIndex = 1
            Dim frames As Integer() = Connect(main)
            Assert.IsTrue(WaitFor(Function() frames(0) > 3))
            Assert.AreEqual(New Size(1280, 960), CType(main.VideoSourcePlayer.VideoSource, VideoCaptureDevice).DesiredFrameSize)
            Assert.IsTrue(main.btnPZ.Enabled AndAlso main.btnSBSX.Enabled AndAlso main.btnGBSB.Enabled AndAlso Not main.btnLJSB.Enabled)
            Assert.AreEqual({"Stand-in camera"}, Answer(Sub() main.btnSBSX.PerformClick()))
            main.btnGBSB.PerformClick()
            Assert.IsNull(main.VideoSourcePlayer.VideoSource)
            Assert.IsTrue(main.btnLJSB.Enabled AndAlso Not (main.btnPZ.Enabled OrElse main.btnSBSX.Enabled OrElse main.btnGBSB.Enabled))
            frames = Connect(main)
            main.Close()
            Dim stopped As Integer = frames(0)
            Threading.Thread.Sleep(300)
            Assert.AreEqual(stopped, frames(0), "the camera ran on after the window closed")
        End Using
    End Sub

    <Test>
    Public Sub PhotoIsCutMarkedScaledAndSavedAtEachStudentsPath()
        Using main As frmMain = StartMain()
            Import(main, "students.xls")
            Connect(main)
            TakePhoto(main, IdPhoto)
            main.BS.MoveLast()
            TakePhoto(main, NoIdPhoto)
            Assert.AreEqual(New Size(154, 189), main.picZP.Image.Size)
        End Using
        Using photo As New Bitmap(IdPhoto)
            Assert.AreEqual({154, 189, 150.0F}, {photo.Width, photo.Height, photo.HorizontalResolution})
            Dim red As Integer = 0
            For x As Integer = 0 To photo.Width - 1
                For y As Integer = 0 To photo.Height - 1
                    Dim c As Color = photo.GetPixel(x, y)
                    If CInt(c.R) - c.G > 90 AndAlso CInt(c.R) - c.B > 90 Then red += 1
                Next
            Next
            Assert.Greater(red, 10, "no trial mark")
        End Using
    End Sub
End Class
