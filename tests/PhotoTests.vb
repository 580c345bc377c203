Imports System.IO
Imports AForge.Video.DirectShow
Imports NUnit.Framework
Imports 学籍照片采集

Public Class PhotoTests
    Inherits ProgramFolder

    Private Const Code As String = "3101010001"
    ''' <summary>
    ''' The photo path expected for the first student of students.xls, named by the number under the
    ''' 2024_1 folder.
    ''' </summary>
    Private ReadOnly IdPhoto As String = Path.Combine(Dir, Code, "2024_1", "110101200801011234.jpg")
    ''' <summary>
    ''' The path expected for the last student, who goes in the 无身份证学生 folder under a name built
    ''' from the code, 2024, 2 and the student's name.
    ''' </summary>
    Private ReadOnly NoIdPhoto As String = Path.Combine(Dir, Code, "无身份证学生", Code & "_2024_2_王五.jpg")

    ''' <summary>
    ''' The handler is added after the connect click, so only frames from then on are counted. The
    ''' count lives in a one-element array so that the handler, running on the camera's thread, and
    ''' the caller share it.
    ''' </summary>
    Private Shared Function Connect(ByVal main As frmMain) As Integer()
        Dim frames(0) As Integer
        main.btnLJSB.PerformClick()
        AddHandler CType(main.VideoSourcePlayer.VideoSource, VideoCaptureDevice).NewFrame, Sub(s, e) frames(0) += 1
        Return frames
    End Function

    Private Shared Sub TakePhoto(ByVal main As frmMain, ByVal file As String)
        main.btnPZ.PerformClick()
        ' Waits for both the file and a re-enabled btnPZ, so the save has finished before the next
        ' step moves the position or closes the form.
        Assert.IsTrue(WaitFor(Function() IO.File.Exists(file) AndAlso main.btnPZ.Enabled), "no photo at " & file)
    End Sub

    <Test>
    Public Sub CameraConnectsShowsLiveFramesOpensItsPropertiesAndStops()
        Using main As frmMain = StartMain()
            ' Index 1 is expected to pick the second offered size, 1280x960, checked below.
            main.cmbDX.SelectedIndex = 1
            Dim frames As Integer() = Connect(main)
            Assert.IsTrue(WaitFor(Function() frames(0) > 3))
            Assert.AreEqual(New Size(1280, 960), CType(main.VideoSourcePlayer.VideoSource, VideoCaptureDevice).DesiredFrameSize)
            Assert.IsTrue(main.btnPZ.Enabled AndAlso main.btnSBSX.Enabled AndAlso main.btnGBSB.Enabled AndAlso Not main.btnLJSB.Enabled)
            ' The property page's title is what Answer records for it.
            Assert.AreEqual({"Stand-in camera"}, Answer(Sub() main.btnSBSX.PerformClick()))
            main.btnGBSB.PerformClick()
            Assert.IsNull(main.VideoSourcePlayer.VideoSource)
            Assert.IsTrue(main.btnLJSB.Enabled AndAlso Not (main.btnPZ.Enabled OrElse main.btnSBSX.Enabled OrElse main.btnGBSB.Enabled))
            ' After reconnecting, closing the window must stop the camera. Frames come every 40 ms
            ' or so, so a running camera would add several during the 300 ms pause.
            frames = Connect(main)
            main.Close()
            Dim stopped As Integer = frames(0)
            Threading.Thread.Sleep(300)
            Assert.AreEqual(stopped, frames(0), "the camera ran on after the window closed")
        End Using
    End Sub

    <Test>
    Public Sub F4OpensThePropertyPageAndF5StopsTheCameraOnlyAfterF3()
        Using main As frmMain = StartMain()
            Import(main, "students.xls")
            ' Calls the protected OnKeyDown directly, as if the form had received the key.
            Dim press = Sub(key As Keys) GetType(Control).GetMethod("OnKeyDown", Hidden).Invoke(main, {New KeyEventArgs(key)})
            ' Before F3 connects, F4 opens no window at all. After F3 it opens the property page,
            ' and F5 then clears the video source.
            CollectionAssert.IsEmpty(Answer(Sub() press(Keys.F4)))
            press(Keys.F3)
            Assert.AreEqual({"Stand-in camera"}, Answer(Sub() press(Keys.F4)))
            press(Keys.F5)
            Assert.IsNull(main.VideoSourcePlayer.VideoSource)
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
            ' The shown photo has the default pic size from the settings, 154x189.
            Assert.AreEqual(New Size(154, 189), main.picZP.Image.Size)
        End Using
        ' Cutting to 26:32 keeps the full width: 300 * 32 / 26 = 369.2, which becomes a height of
        ' 369.
        Assert.AreEqual(New Size(300, 369), CuteZP(New Bitmap(300, 400)).Size, "a 3:4 picture is cut to 26:32")
        Using photo As New Bitmap(IdPhoto)
            Assert.AreEqual({154, 189, 150.0F}, {photo.Width, photo.Height, photo.HorizontalResolution})
            Dim red As Integer = 0
            For x As Integer = 0 To photo.Width - 1
                For y As Integer = 0 To photo.Height - 1
                    Dim c As Color = photo.GetPixel(x, y)
                    ' Counts strongly red pixels, such as (220, 40, 40). Converting R to Integer
                    ' makes the subtraction Integer arithmetic, so a negative difference stays
                    ' legal.
                    If CInt(c.R) - c.G > 90 AndAlso CInt(c.R) - c.B > 90 Then red += 1
                Next
            Next
            ' More than ten such pixels are taken as the trial mark being present.
            Assert.Greater(red, 10, "no trial mark")
        End Using
    End Sub

    <Test>
    Public Sub SnapshotsFromTheCameraThreadAreSavedOnTheWindowThreadForTheStudentTheyWereTakenFor()
        Using main As frmMain = StartMain()
            Import(main, "students.xls")
            Connect(main)
            ' OnClick is invoked directly because PerformClick does nothing for a button that
            ' cannot be selected, such as a hidden one.
            GetType(Control).GetMethod("OnClick", Hidden).Invoke(main.Button1, {EventArgs.Empty}) ''隐藏的“5秒一张测试”
            ' A one-second interval lets the first timed photo arrive well within WaitFor's ten
            ' seconds.
            main.Timer1.Interval = 1000
            Assert.IsTrue(WaitFor(Function() File.Exists(IdPhoto)), "the timer's first photo was not saved for the first student")
            main.Timer1.Enabled = False
            Assert.IsTrue(WaitFor(Function() main.btnPZ.Enabled))
            ' Saving the photo advanced the binding source from the first student to the second.
            Assert.AreEqual(1, main.BS.Position)
            File.Delete(IdPhoto)
            ' The photo is removed and the first student selected again, so the next save must
            ' land at IdPhoto.
            main.BS.MoveFirst()
            Dim failure As Exception = Nothing
            Dim camera As New Threading.Thread(
                Sub()
                    Try
                        ' ShowSnapshot is called from a non-window thread, as a camera's snapshot
                        ' event would be. Reflection wraps any exception in
                        ' TargetInvocationException, so the inner one is kept for the assertion.
                        GetType(frmMain).GetMethod("ShowSnapshot", Hidden).Invoke(main, {New Bitmap(640, 480)})
                    Catch ex As Reflection.TargetInvocationException
                        failure = ex.InnerException
                    End Try
                End Sub)
            ' With this flag set, any control touched from the camera thread throws. It is reset
            ' in Finally because it is shared by every test.
            Control.CheckForIllegalCrossThreadCalls = True
            Try
                camera.Start()
                Assert.IsTrue(WaitFor(Function() Not camera.IsAlive))
            Finally
                Control.CheckForIllegalCrossThreadCalls = False
            End Try
            Assert.IsNull(failure)
            ' The file's presence shows the snapshot was saved for the student selected when it
            ' was taken.
            Assert.IsTrue(File.Exists(IdPhoto))
        End Using
    End Sub

    <Test>
    Public Sub FileImportCutsThePictureInFrmXiuGaiAndSavesItLikeAPhoto()
        Dim source As String = Path.Combine(Dir, "source.jpg")
        Using bmp As New Bitmap(640, 480), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            ' The black band over the left 200 columns lets the colour of a cut corner show which
            ' part of the picture was cut.
            g.FillRectangle(Brushes.Black, 0, 0, 200, 480)
            bmp.Save(source, Imaging.ImageFormat.Jpeg)
        End Using
        Using main As frmMain = StartMain()
            Import(main, "students.xls")
            ' Closing frmXiuGai without confirming must leave no photo behind.
            Answer(Sub() main.btnWJDR.PerformClick(), PickFile(main.OFD, source), Sub(f) f.Close())
            Assert.IsFalse(File.Exists(IdPhoto))
            Dim centred, moved As Color
            Answer(Sub() main.btnWJDR.PerformClick(), PickFile(main.OFD, source),
                   Sub(f)
                       Dim cut As frmXiuGai = CType(f, frmXiuGai)
                       centred = CType(cut.PictureBox2.Image, Bitmap).GetPixel(2, 2)
                       cut.tbX.Value = cut.tbX.Maximum
                       ' Setting Value does not raise Scroll, so OnScroll is invoked to make the
                       ' form redraw the cut.
                       GetType(TrackBar).GetMethod("OnScroll", Hidden).Invoke(cut.tbX, {EventArgs.Empty})
                       moved = CType(cut.PictureBox2.Image, Bitmap).GetPixel(2, 2)
                       cut.btnQD.PerformClick()
                   End Sub)
            ' With the cut centred its corner falls in the black band, and with the slider at its
            ' maximum it falls in the white part.
            Assert.That(centred.R < 50 AndAlso moved.R > 200, "the slider did not move the cut")
            Assert.AreEqual(New Size(154, 189), main.picZP.Image.Size)
        End Using
        Using photo As New Bitmap(IdPhoto)
            Assert.AreEqual({154, 189, 150.0F}, {photo.Width, photo.Height, photo.HorizontalResolution})
            ' A white corner in the saved file shows the moved cut was the one saved.
            Assert.Greater(photo.GetPixel(2, 2).R, 200)
        End Using
    End Sub

    <Test>
    Public Sub ClickingThePhotoShowsItLargeInFrmZP()
        SavePhoto(Code, "2024_1", "110101200801011234.jpg")
        Using main As frmMain = StartMain()
            Import(main, "students.xls")
            Dim shown As Image = Nothing
            Answer(Sub() GetType(Control).GetMethod("OnClick", Hidden).Invoke(main.picZP, {EventArgs.Empty}),
                   Sub(f)
                       shown = CType(f, frmZP).picZP.Image
                       f.Close()
                   End Sub)
            Assert.IsNotNull(shown)
            ' frmZP is expected to show the very same Image object as the main window, not a copy.
            Assert.AreSame(main.picZP.Image, shown)
        End Using
    End Sub

    <Test>
    Public Sub SettingsWindowShowsTheStoredQualityCustomSizeAndHiddenLogin()
        Using main As frmMain = StartMain("[setup]", "Quality=70", "show=1", "pic=100,120,96")
            Answer(Sub() main.btnXTSZ.PerformClick(),
                   Sub(f)
                       Dim s As frmXTSZ = CType(f, frmXTSZ)
                       ' Quality 70, resolution 96, width 100 and height 120 come from the INI
                       ' lines given to StartMain.
                       Assert.AreEqual({70D, 96D, 100D, 120D}, {s.TrackBar1.Value, s.numFBL.Value, s.numK.Value, s.numG.Value})
                       Assert.IsTrue(s.rp7.Checked AndAlso s.numFBL.Enabled AndAlso Not s.chkXS.Checked)
                       Assert.AreEqual("70", s.labZL.Text)
                       f.Close()
                   End Sub)
        End Using
    End Sub

    <Test>
    Public Sub SavedSettingsEndTheProgramAndShapeThePhotosOfTheNextStart()
        WriteIni("[setup]", "Quality=85", "show=1", "pic=154,189,150.0")
        ' Runs in a child process because saving ends the process. frmLogin is shown first as a
        ' dialog, then frmXTSZ gets rp4 and btnBC clicked, and the only output expected is the
        ' message box's text.
        Assert.AreEqual("数据保存成功！请重新启动软件！" & vbLf, RunChild("学籍照片采集.frmLogin, part;学籍照片采集.frmXTSZ, part", "rp4", "btnBC"))
        ' The other lines keep their order; only pic changes, to the size rp4 stands for.
        CollectionAssert.AreEqual({"[setup]", "Quality=85", "show=1", "pic=307,378,300.0"}, File.ReadAllLines(Path.Combine(Dir, "set.ini")))
        ' A plain New frmMain reads the settings just written, and showing it must leave no modal
        ' window open to answer.
        Using main As New frmMain
            CollectionAssert.IsEmpty(Answer(Sub() main.Show()))
            Import(main, "students.xls")
            Connect(main)
            TakePhoto(main, IdPhoto)
        End Using
        Using photo As New Bitmap(IdPhoto)
            ' The next photo takes the new size and resolution from the saved settings.
            Assert.AreEqual({307, 378, 300.0F}, {photo.Width, photo.Height, photo.HorizontalResolution})
        End Using
    End Sub

    <Test>
    Public Sub SoftwareUpdateLinkStartsAutoupdateFromTheSameFolder()
        File.WriteAllText(Path.Combine(Dir, "local.xml"), "<config><items><url>http://127.0.0.1:9/</url><slient>1</slient><ver>1.0</ver></items></config>")
        Using main As frmMain = StartMain()
            main.labRJGX.PerformClick()
        End Using
        ' The update folder appearing is taken as the sign that autoupdate.exe was started.
        Assert.IsTrue(WaitFor(Function() Directory.Exists(Path.Combine(Dir, "update")), 20), "autoupdate.exe did not start")
        ' Waits for the updater to end so that it does not outlive the test.
        Assert.IsTrue(WaitFor(Function() Not UpdaterRunning(), 20))
    End Sub

    Private Shared Function UpdaterRunning() As Boolean
        ' Scans every entry of /proc for a command line containing autoupdate.exe. Entries without
        ' a readable cmdline, or processes that end mid-scan, raise IOException and are skipped.
        For Each p As String In Directory.GetDirectories("/proc")
            Try
                If File.ReadAllText(p & "/cmdline").Contains("autoupdate.exe") Then Return True
            Catch ex As IOException
            End Try
        Next
        Return False
    End Function
End Class
