Imports AForge.Video.DirectShow
Imports AForge.Video
Imports AForge.Controls
Imports System.Drawing.Imaging
Imports System.IO
Imports Aspose.Cells
''' <summary>
''' Main capture window: it loads a student list from a spreadsheet, drives a DirectShow camera
''' through AForge, and writes one JPEG per student under the program folder. Camera stills arrive
''' through the SnapshotFrame event and are saved by ShowSnapshot. RowEnter, btnWJDR_Click and the
''' report button rebuild the same file paths, so all of them must keep the same naming rule.
''' </summary>
Public Class frmMain
    ''' <summary>
    ''' Filled once in Load from the system's video input devices; cmbSheBei lists them in the same
    ''' order, so a combo index is also an index into this collection.
    ''' </summary>
    Dim videoDevices As FilterInfoCollection
    ''' <summary>
    ''' Rebuilt each time a device is chosen in cmbSheBei. It stays Nothing when no camera exists,
    ''' and then btnLJSB_Click and btnPZ_Click do nothing.
    ''' </summary>
    Dim videoDevice As VideoCaptureDevice

    ''' <summary>
    ''' Copied from the current videoDevice when it is selected; the frame sizes in this array fill
    ''' cmbDX.
    ''' </summary>
    Dim videoCapabilities As VideoCapabilities()
    ''' <summary>
    ''' When this is empty the device is connected without snapshots, so btnPZ_Click cannot trigger
    ''' a capture.
    ''' </summary>
    Dim snapshotCapabilities As VideoCapabilities()

    ''' <summary>
    ''' Holds the resized picture between preparation and saving. It is cleared after a save, while
    ''' picZP may still display the same image object.
    ''' </summary>
    Dim lsPic As Image
    ''' <summary>
    ''' Incremented once for every photo saved, whether from the camera or from an imported file.
    ''' </summary>
    Dim zps As Integer
    '关闭窗口
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' VideoSource is only set by btnLJSB_Click after videoDevice exists, so videoDevice is set
        ' whenever this branch runs.
        If Not (VideoSourcePlayer.VideoSource Is Nothing) Then
            ' SignalToStop followed by WaitForStop lets the capture thread end before the source
            ' is detached, so no frame arrives while the form closes.
            VideoSourcePlayer.SignalToStop()
            VideoSourcePlayer.WaitForStop()
            VideoSourcePlayer.VideoSource = Nothing
            ' The handler was attached in btnLJSB_Click only when ProvideSnapshots was set, so
            ' removal is tested the same way.
            If videoDevice.ProvideSnapshots Then
                RemoveHandler videoDevice.SnapshotFrame, AddressOf videoDevice_SnapshotFrame
            End If
        End If


    End Sub

    ''' <summary>
    ''' Function keys that duplicate a button check that button's Enabled state first, so a key
    ''' cannot do what the disabled button would refuse; F2 runs the import without such a check.
    ''' </summary>
    Private Sub frmMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Marked handled for every key, not only the ones acted on below.
        e.Handled = True
        ' btnPZ stays disabled from the trigger until the snapshot is shown, so holding F1 cannot
        ' queue several triggers.
        If (e.KeyCode = Keys.F1) And btnPZ.Enabled Then
            btnPZ_Click(sender, e)
        End If
        ' Up, Down, Left and Right call BS.MovePrevious, MoveNext, MoveFirst and MoveLast.
        If e.KeyCode = Keys.Up Then
            BS.MovePrevious()
        End If
        If e.KeyCode = Keys.Down Then
            BS.MoveNext()
        End If
        If e.KeyCode = Keys.Left Then
            BS.MoveFirst()
        End If
        If e.KeyCode = Keys.Right Then
            BS.MoveLast()
        End If
        If e.KeyCode = Keys.F2 Then
            btnDR_Click(Me, Nothing)
        End If
        If (e.KeyCode = Keys.F3) And btnLJSB.Enabled Then
            btnLJSB_Click(Me, Nothing)
        End If
        If (e.KeyCode = Keys.F4) And btnSBSX.Enabled Then
            btnSBSX_Click(Me, Nothing)
        End If
        If (e.KeyCode = Keys.F5) And btnGBSB.Enabled Then
            btnGBSB_Click(Me, Nothing)
        End If
    End Sub

    '加载窗口
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The Aspose.Cells license is set from License.lic in the program folder before any
        ' workbook is opened in btnDR_Click.
        Dim lisence As New License()
        lisence.SetLicense(My.Application.Info.DirectoryPath & "\License.lic")
        Dim mylogin As New frmLogin
        ' The login dialog is modal, so devices are enumerated only after it closes.
        mylogin.ShowDialog()
        cmbSheBei.Items.Clear()
        videoDevices = New FilterInfoCollection(FilterCategory.VideoInputDevice)
        If videoDevices.Count <> 0 Then
            For Each device As FilterInfo In videoDevices
                cmbSheBei.Items.Add(device.Name)
            Next
            ' Setting index 0 raises cmbSheBei_SelectedIndexChanged, which creates videoDevice for
            ' the first camera and fills cmbDX.
            cmbSheBei.SelectedIndex = 0

        Else
            ' With no camera, videoDevice stays Nothing. The form still opens, so a list can be
            ' imported and photos can come from files.
            MsgBox("对不起，不存在视频设备！请先检查您的硬件！", MsgBoxStyle.Information, "提示")

        End If

        ' When ToDecrypt(sqh) differs from GetDiskSerial, syb becomes True, and every picture
        ' saved afterwards gets the "请购买正式版" text; the title shows which mode is running.
        If ToDecrypt(sqh) <> GetDiskSerial() Then
            syb = True
            Me.Text = "图片采集器试用版"
        Else
            syb = False
            Me.Text = "图片采集器正式版"
        End If

    End Sub


    ''' <summary>
    ''' Raised on the capture thread. Clone gives ShowSnapshot its own bitmap, which it disposes
    ''' itself, independent of the frame object the event hands out.
    ''' </summary>
    Private Sub videoDevice_SnapshotFrame(ByVal sender As Object, ByVal eventArgs As NewFrameEventArgs)
        Console.WriteLine(eventArgs.Frame.Size)
        ShowSnapshot(CType(eventArgs.Frame.Clone(), Bitmap))
    End Sub


    ''' <summary>
    ''' Does the whole save on the UI thread. It crops with CuteZP, adds the syb text if needed, and
    ''' resizes with ChangePicResolution to kuandu, gaodu and fenbianlv. It then writes a JPEG named
    ''' after the current student's labels.
    ''' </summary>
    Private Sub ShowSnapshot(ByVal snapshot As Bitmap)
        ' 确保非 GUI 线程不设置图片
        If Me.InvokeRequired Then
            ' Invoke is synchronous, so the capture thread waits here until the photo has been
            ' saved.
            Me.Invoke(New Action(Of Bitmap)(AddressOf ShowSnapshot), snapshot)
        Else
            If picZP.Image IsNot Nothing Then picZP.Image.Dispose() '换下的照片
            picZP.Image = Nothing

            ' Re-enabling the button only after the frame has arrived ends the lock that
            ' btnPZ_Click set.
            btnPZ.Enabled = True

            Dim cut As Image = CuteZP(snapshot)
            ' In trial mode the text is written on the cropped picture before resizing;
            ' btnWJDR_Click resizes first and writes the text afterwards.
            If syb = True Then
                lsPic = ChangePicResolution(WriteText(cut, "请购买正式版"), kuandu, gaodu, fenbianlv)
            Else
                lsPic = ChangePicResolution(cut, kuandu, gaodu, fenbianlv)

            End If
            ' Both sources are disposed here because lsPic has already been built from them.
            cut.Dispose()
            snapshot.Dispose()


            Dim sp As New System.Media.SoundPlayer(My.Application.Info.DirectoryPath + "\sound.wav")
            ' Play returns at once and the sound plays on its own, so it does not hold up the
            ' save.
            sp.Play()
            picZP.Image = lsPic
            '保证路经正确
            Dim imagepath As String = IIf(My.Application.Info.DirectoryPath.EndsWith("\"), My.Application.Info.DirectoryPath, My.Application.Info.DirectoryPath + "\")
            Dim xxpath As String = ""
            ''判断是有有身份证号
            If labSFZH.Text <> "" Then
                If Not (System.IO.Directory.Exists(imagepath + labXXBSM.Text)) Then
                    System.IO.Directory.CreateDirectory(imagepath + labXXBSM.Text)
                End If
                ''判断班级文件夹是否存在
                If Not (System.IO.Directory.Exists(imagepath & labXXBSM.Text & "\" & labNJ.Text & "_" & labBH.Text)) Then
                    System.IO.Directory.CreateDirectory(imagepath & labXXBSM.Text & "\" & labNJ.Text & "_" & labBH.Text)
                End If
                ' For example, labXXBSM 1001, labNJ 3, labBH 2 and labSFZH 420X give
                ' "D:\Cap\1001\3_2\420X", and ".jpg" is appended below.
                xxpath = imagepath & labXXBSM.Text & "\" & labNJ.Text & "_" & labBH.Text & "\" & labSFZH.Text
            Else
                If Not (System.IO.Directory.Exists(imagepath + labXXBSM.Text)) Then
                    System.IO.Directory.CreateDirectory(imagepath + labXXBSM.Text)
                End If
                If Not (System.IO.Directory.Exists(imagepath & labXXBSM.Text & "\无身份证学生")) Then
                    System.IO.Directory.CreateDirectory(imagepath & labXXBSM.Text & "\无身份证学生")
                End If
                xxpath = imagepath & labXXBSM.Text & "\无身份证学生\" & labXXBSM.Text & "_" & labNJ.Text & "_" & labBH.Text & "_" & labXM.Text
            End If
            zps += 1
            xxpath &= ".jpg"

            ' The loop keeps the last encoder whose MimeType is image/jpeg; jg_jpg stays Nothing
            ' if none matches.
            Dim jgs As ImageCodecInfo() = ImageCodecInfo.GetImageEncoders()
            Dim jg_jpg As ImageCodecInfo = Nothing

            ' A copy of lsPic is saved, so SetResolution changes only the copy.
            Dim bmp As New Bitmap(lsPic)
            ''设置图片分辨率
            bmp.SetResolution(fenbianlv, fenbianlv)
            ' New EncoderParameters() holds exactly one slot, which is filled with the quality
            ' below.
            Dim eps As New EncoderParameters()


            For Each jg As ImageCodecInfo In jgs
                If jg.MimeType = "image/jpeg" Then
                    jg_jpg = jg
                End If
            Next
            ''设置图片质量
            eps.Param(0) = New EncoderParameter(Encoder.Quality, zhiliang)
            ' An existing photo for this student is deleted first, so retaking replaces it.
            If System.IO.File.Exists(xxpath) Then
                Kill(xxpath)
            End If
            bmp.Save(Path.GetFullPath(xxpath), jg_jpg, eps) ''GDI+按原样使用路径，先规范为本机路径
            ' SetJpegDpi receives the written file and fenbianlv only after the encoder has
            ' finished saving.
            SetJpegDpi(xxpath, fenbianlv)
            bmp.Dispose()
            lsPic = Nothing
            If Timer1.Enabled Then BS.MoveNext() '定时拍照：保存后再到下一个学生
        End If


    End Sub

    ''' <summary>
    ''' Connects the selected camera. The trial check runs again on each connect, so syb is current
    ''' before any photo is taken.
    ''' </summary>
    Private Sub btnLJSB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLJSB.Click
        ''判断是否是试用版
        If ToDecrypt(sqh) <> GetDiskSerial() Then
            syb = True
        Else
            syb = False

        End If
        If Not (videoDevice Is Nothing) Then
            ' Frame size is taken from cmbDX only if the device reported video capabilities.
            If Not (videoCapabilities Is Nothing OrElse videoCapabilities.Length = 0) Then
                videoDevice.DesiredFrameSize = CType(cmbDX.SelectedItem, System.Drawing.Size)
            End If
            ' Snapshots use the same size as the video. The handler is attached only here, and
            ' both RemoveHandler calls are guarded by ProvideSnapshots to match.
            If Not (snapshotCapabilities Is Nothing OrElse snapshotCapabilities.Length = 0) Then
                videoDevice.ProvideSnapshots = True
                videoDevice.DesiredSnapshotSize = CType(cmbDX.SelectedItem, System.Drawing.Size)
                AddHandler videoDevice.SnapshotFrame, AddressOf videoDevice_SnapshotFrame

            End If

            ' The player starts capture; the buttons then switch so connect is off and the other
            ' camera buttons are on.
            VideoSourcePlayer.VideoSource = videoDevice
            VideoSourcePlayer.Start()
            btnLJSB.Enabled = False
            btnGBSB.Enabled = True
            btnPZ.Enabled = True
            btnSBSX.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Mirrors FormClosing: wait for the capture thread, detach it, reduce the buttons to connect
    ''' only, then remove the snapshot handler.
    ''' </summary>
    Private Sub btnGBSB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGBSB.Click
        If Not (VideoSourcePlayer.VideoSource Is Nothing) Then
            VideoSourcePlayer.SignalToStop()
            VideoSourcePlayer.WaitForStop()
            VideoSourcePlayer.VideoSource = Nothing
            btnLJSB.Enabled = True
            btnSBSX.Enabled = False
            btnGBSB.Enabled = False
            btnPZ.Enabled = False
            If videoDevice.ProvideSnapshots Then
                RemoveHandler videoDevice.SnapshotFrame, AddressOf videoDevice_SnapshotFrame
            End If
        End If

    End Sub

    Private Sub btnSBSX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSBSX.Click
        ' Opens the driver's property page owned by this form; btnSBSX is enabled by btnLJSB_Click
        ' only after videoDevice was connected.
        videoDevice.DisplayPropertyPage(Me.Handle)


    End Sub

    Private Sub cmbSheBei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSheBei.Click

    End Sub

    ''' <summary>
    ''' Choosing a camera builds a fresh VideoCaptureDevice from its moniker and refills cmbDX with
    ''' its frame sizes, making index 0 the default size.
    ''' </summary>
    Private Sub cmbSheBei_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSheBei.SelectedIndexChanged
        If videoDevices.Count <> 0 Then

            videoDevice = New VideoCaptureDevice(videoDevices(cmbSheBei.SelectedIndex).MonikerString)
            cmbDX.Items.Clear()
            videoCapabilities = videoDevice.VideoCapabilities
            snapshotCapabilities = videoDevice.SnapshotCapabilities
            For Each capability As VideoCapabilities In videoCapabilities
                cmbDX.Items.Add(capability.FrameSize)
            Next
            cmbDX.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Works only after btnLJSB_Click turned on ProvideSnapshots. SimulateTrigger asks for a still,
    ''' which comes back through videoDevice_SnapshotFrame, and the button stays off until
    ''' ShowSnapshot re-enables it.
    ''' </summary>
    Private Sub btnPZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPZ.Click
        If Not (videoDevice Is Nothing) AndAlso videoDevice.ProvideSnapshots Then
            videoDevice.SimulateTrigger()
            btnPZ.Enabled = False
        End If
    End Sub

    Private Sub picZP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picZP.Click
        ' frmZP receives the same Image object, not a copy, and is shown modally.
        frmZP.picZP.Image = picZP.Image
        frmZP.ShowDialog()
    End Sub

    ''' <summary>
    ''' Reads students from Sheet1 of an .xls file into a five-column table, then binds it to BS and
    ''' DataGridView1. Every early exit and the Catch leave the previous binding in place.
    ''' </summary>
    Private Sub btnDR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDR.Click
        Dim xxsbm As String = "" '学校标识码
        Dim nj As String = "" '年级
        Dim bh As String = ""
        Dim xm As String = ""
        Dim sfzh As String = ""
        Dim datatable_excel As New DataTable

        ''判断是否选择了文件
        OFD.Filter = "电子表格文件(*.xls)|*.xls"
        OFD.FileName = ""
        OFD.ShowDialog()
        ' FileName was cleared before the dialog, so cancelling leaves it empty.
        If OFD.FileName = "" Then
            Exit Sub
        End If
        Dim filename As String = OFD.FileName
        Try

            ''建立表结构
            Dim mydatacolumn As New DataColumn()

            ' Column order xxsbm, nj, bh, xm, sfzh matters: RowEnter and the report read grid
            ' cells by index 0 to 4.
            mydatacolumn.ColumnName = "xxsbm"
            mydatacolumn.Caption = "学校识别码"
            datatable_excel.Columns.Add(mydatacolumn)


            mydatacolumn = New DataColumn()
            mydatacolumn.ColumnName = "nj"
            mydatacolumn.Caption = "年级"
            datatable_excel.Columns.Add(mydatacolumn)

            mydatacolumn = New DataColumn()
            mydatacolumn.ColumnName = "bh"
            mydatacolumn.Caption = "班号"
            datatable_excel.Columns.Add(mydatacolumn)

            mydatacolumn = New DataColumn()
            mydatacolumn.ColumnName = "xm"
            mydatacolumn.Caption = "姓名"
            datatable_excel.Columns.Add(mydatacolumn)

            mydatacolumn = New DataColumn()
            mydatacolumn.ColumnName = "sfzh"
            mydatacolumn.Caption = "身份证号"
            datatable_excel.Columns.Add(mydatacolumn)
            datatable_excel.AcceptChanges()

            Dim wbook As Workbook = New Workbook
            wbook.Open(filename)

            ''sheet1
            Dim wsheet As Worksheet = wbook.Worksheets("Sheet1")

            ' Rows.Count minus one is used as the last row index; with 12 rows, rows 2 to 11 are
            ' read, which gives ten students.
            Dim count As Integer = wsheet.Cells.Rows.Count - 1
            ' The code in cell (0,1) is read once and copied into every row; row 1 is never read.
            Dim zg As Cell = wsheet.Cells(0, 1) ''第一行第二列单元格
            xxsbm = zg.Value
            ' An empty code stops the import before any student row is read.
            If xxsbm.Length = 0 Then
                MsgBox("对不起，您的学校识别码为空！", MsgBoxStyle.Information, "提示")
                Exit Sub
            End If
            Dim newrow As DataRow
            For i As Integer = 2 To count ''0为第一行
                '0为第一列，1为第二列
                zg = wsheet.Cells(i, 0)
                nj = zg.Value
                zg = wsheet.Cells(i, 1)
                bh = zg.Value
                zg = wsheet.Cells(i, 2)
                xm = zg.Value
                zg = wsheet.Cells(i, 3)
                sfzh = zg.Value
                ' A blank nj, bh or xm in any row aborts the whole import and discards rows
                ' already read; sfzh may be blank.
                If nj = "" Or bh = "" Or xm = "" Then
                    MsgBox("对不起，模板数据有误，年级、班号、姓名不能为空！", MsgBoxStyle.Information, "提示")
                    Exit Sub
                End If
                newrow = datatable_excel.NewRow()
                newrow.Item("xxsbm") = xxsbm
                newrow.Item("nj") = nj
                newrow.Item("bh") = bh
                newrow.Item("xm") = xm
                newrow.Item("sfzh") = sfzh

                datatable_excel.Rows.Add(newrow) ''添加新行
            Next
            datatable_excel.AcceptChanges()
            wbook = Nothing

        Catch ex As Exception
            ' After an exception all camera buttons are disabled, even when a camera was
            ' connected.
            MsgBox("对不起，您的操作发生异常！请联系作者！" + vbNewLine + ex.Message, MsgBoxStyle.Information, "提示")
            btnLJSB.Enabled = False
            btnSBSX.Enabled = False
            btnGBSB.Enabled = False
            btnPZ.Enabled = False
            Exit Sub
        End Try
        ' Binding replaces any list imported earlier.
        BS.DataSource = datatable_excel
        ''Mono的DataGridView只在设置DataSource时按DataPropertyName绑定列，重新设置一次
        DataGridView1.DataSource = Nothing
        DataGridView1.DataSource = BS
        MsgBox("恭喜您，数据顺利导入！", MsgBoxStyle.Information)
        ' Connecting and file import become available only once a list exists.
        btnLJSB.Enabled = True
        btnWJDR.Enabled = True

    End Sub

    ''' <summary>
    ''' Copies the entered row's five cells into the labels that ShowSnapshot and btnWJDR_Click use
    ''' for file names, then shows that student's saved photo if one exists.
    ''' </summary>
    Private Sub DataGridView1_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.RowEnter


        labXXBSM.Text = DataGridView1.Item(0, e.RowIndex).Value
        labNJ.Text = DataGridView1.Item(1, e.RowIndex).Value
        labBH.Text = DataGridView1.Item(2, e.RowIndex).Value
        labXM.Text = DataGridView1.Item(3, e.RowIndex).Value
        ' A DBNull ID becomes an empty string, which selects the 无身份证学生 naming.
        labSFZH.Text = IIf(IsDBNull(DataGridView1.Item(4, e.RowIndex).Value), "", DataGridView1.Item(4, e.RowIndex).Value)
        ' These path rules must match the ones used when saving, or existing photos are not found.
        Dim imagepath As String = If(My.Application.Info.DirectoryPath.EndsWith("\"), My.Application.Info.DirectoryPath, My.Application.Info.DirectoryPath + "\")
        If labSFZH.Text <> "" Then

            imagepath &= labXXBSM.Text & "\" & labNJ.Text & "_" & labBH.Text & "\" & labSFZH.Text
        Else
            imagepath &= labXXBSM.Text & "\无身份证学生\" & labXXBSM.Text & "_" & labNJ.Text & "_" & labBH.Text & "_" & labXM.Text
        End If
        imagepath &= ".jpg"
        '图片文件样式
        If File.Exists(imagepath) Then
            Me.UseWaitCursor = True
            ' Reading through a stream and copying into a new Bitmap leaves the file closed
            ' afterwards, so a retake can delete and rewrite it.
            Dim fs As New FileStream(imagepath, FileMode.Open, FileAccess.Read)
            Dim newtuPianImage As Image
            Using ls As Image = Image.FromStream(fs)
                newtuPianImage = New Bitmap(ls) '流关闭后仍可使用的拷贝
            End Using

            fs.Close()

            picZP.Image = newtuPianImage
            Me.UseWaitCursor = False
        Else
            ' A student without a saved file gets an empty picture box instead of the previous
            ' student's photo.
            picZP.Image = Nothing
        End If


    End Sub


    Private Sub DataGridView1_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles DataGridView1.RowPostPaint
        ' Row index 0 is drawn as "1", so numbering starts at one.
        Dim strRowNumber As String = (e.RowIndex + 1).ToString()
        ' The text area is the header width minus 4, and the text is right-aligned inside it,
        ' which keeps the number off the header's edge.
        Dim headerBounds As New Rectangle(e.RowBounds.Location.X, e.RowBounds.Location.Y, DataGridView1.RowHeadersWidth - 4, e.RowBounds.Height)
        TextRenderer.DrawText(e.Graphics, strRowNumber, DataGridView1.RowHeadersDefaultCellStyle.Font, headerBounds, DataGridView1.RowHeadersDefaultCellStyle.ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.Right)

    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub labNJ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles labNJ.Click

    End Sub

    Private Sub labNJ_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles labNJ.TextChanged
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Every 5000 ms the timer presses the photo button, and ShowSnapshot moves on after each
        ' save while the timer is on, so students are photographed in sequence.
        Timer1.Interval = 5000
        Timer1.Enabled = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' btnPZ_Click does nothing while a trigger is pending or no snapshot device is connected,
        ' so such a tick is skipped.
        btnPZ_Click(Me, Nothing)
    End Sub

    ''' <summary>
    ''' Imports a .jpg for the current student. frmXiuGai shows it in PictureBox1; if success is
    ''' set, its PictureBox2 image is resized, marked in trial mode and saved under the camera
    ''' naming rules, then displayed.
    ''' </summary>
    Private Sub btnWJDR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWJDR.Click
        OFD.Filter = "图像文件(*.jpg)|*.jpg"
        OFD.FileName = ""
        OFD.ShowDialog()
        If OFD.FileName = "" Then
            Exit Sub
        End If
        Dim myxiugai As New frmXiuGai
        myxiugai.PictureBox1.Image = Image.FromFile(OFD.FileName)
        myxiugai.ShowDialog()
        ' Image.FromFile keeps the source file locked for the image's lifetime, so the image is
        ' disposed as soon as the dialog closes.
        myxiugai.PictureBox1.Image.Dispose() '释放导入的文件
        If myxiugai.success Then
            If syb = True Then
                ' Here the text is written after resizing, the reverse of ShowSnapshot.
                lsPic = WriteText(ChangePicResolution(myxiugai.PictureBox2.Image, kuandu, gaodu, fenbianlv), "请购买正式版")
            Else
                lsPic = ChangePicResolution(myxiugai.PictureBox2.Image, kuandu, gaodu, fenbianlv)

            End If


            '保证路经正确
            Dim imagepath As String = IIf(My.Application.Info.DirectoryPath.EndsWith("\"), My.Application.Info.DirectoryPath, My.Application.Info.DirectoryPath + "\")
            Dim xxpath As String = ""
            ''判断是有有身份证号
            If labSFZH.Text <> "" Then
                If Not (System.IO.Directory.Exists(imagepath + labXXBSM.Text)) Then
                    System.IO.Directory.CreateDirectory(imagepath + labXXBSM.Text)
                End If
                ''判断班级文件夹是否存在
                If Not (System.IO.Directory.Exists(imagepath & labXXBSM.Text & "\" & labNJ.Text & "_" & labBH.Text)) Then
                    System.IO.Directory.CreateDirectory(imagepath & labXXBSM.Text & "\" & labNJ.Text & "_" & labBH.Text)
                End If
                xxpath = imagepath & labXXBSM.Text & "\" & labNJ.Text & "_" & labBH.Text & "\" & labSFZH.Text
            Else
                If Not (System.IO.Directory.Exists(imagepath + labXXBSM.Text)) Then
                    System.IO.Directory.CreateDirectory(imagepath + labXXBSM.Text)
                End If
                If Not (System.IO.Directory.Exists(imagepath & labXXBSM.Text & "\无身份证学生")) Then
                    System.IO.Directory.CreateDirectory(imagepath & labXXBSM.Text & "\无身份证学生")
                End If
                xxpath = imagepath & labXXBSM.Text & "\无身份证学生\" & labXXBSM.Text & "_" & labNJ.Text & "_" & labBH.Text & "_" & labXM.Text
            End If
            zps += 1
            xxpath &= ".jpg"

            Dim jgs As ImageCodecInfo() = ImageCodecInfo.GetImageEncoders()
            Dim jg_jpg As ImageCodecInfo = Nothing

            Dim bmp As New Bitmap(lsPic)
            ''设置图片分辨率
            bmp.SetResolution(fenbianlv, fenbianlv)
            Dim eps As New EncoderParameters()


            For Each jg As ImageCodecInfo In jgs
                If jg.MimeType = "image/jpeg" Then
                    jg_jpg = jg
                End If
            Next
            ''设置图片质量
            eps.Param(0) = New EncoderParameter(Encoder.Quality, zhiliang)


            If System.IO.File.Exists(xxpath) Then
                Kill(xxpath)
            End If
            bmp.Save(Path.GetFullPath(xxpath), jg_jpg, eps) ''GDI+按原样使用路径，先规范为本机路径
            SetJpegDpi(xxpath, fenbianlv)
            bmp.Dispose()

            ' The saved file is read back, so picZP shows what actually went to disk at the chosen
            ' quality.
            Dim fs As New FileStream(xxpath, FileMode.Open, FileAccess.Read)
            Dim newtuPianImage As Image
            Using ls As Image = Image.FromStream(fs)
                newtuPianImage = New Bitmap(ls) '流关闭后仍可使用的拷贝
            End Using

            fs.Close()

            picZP.Image = newtuPianImage
            lsPic = Nothing
        
        End If

        ' The dialog is disposed only after its PictureBox2 image has been used.
        myxiugai.Dispose()
    End Sub

    ''' <summary>
    ''' Zips each direct subfolder of the current school folder separately, e.g.
    ''' &lt;program&gt;\1001\3_2 becomes &lt;program&gt;\1001\3_2.zip; the 无身份证学生 folder is such a
    ''' subfolder and gets its own archive.
    ''' </summary>
    Private Sub btnYJYS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYJYS.Click
        ' An empty labXXBSM means no row has been entered yet.
        If labXXBSM.Text = "" Then
            MsgBox("对不起，请先检查您是否已经导入了学生数据！", MsgBoxStyle.Information, "提示")
            Exit Sub
        End If
        Dim result As MsgBoxResult = MsgBox("您确定要对照片文件夹" + labXXBSM.Text + "进行压缩处理吗？", MsgBoxStyle.YesNo Or MsgBoxStyle.Information, "提示")
        If result = MsgBoxResult.Yes Then
            Dim imagepath As String = IIf(My.Application.Info.DirectoryPath.EndsWith("\"), My.Application.Info.DirectoryPath, My.Application.Info.DirectoryPath + "\")
            imagepath &= labXXBSM.Text & "\"
            If Not (System.IO.Directory.Exists(imagepath)) Then
                MsgBox("对不起，文件夹" & labXXBSM.Text & "不存在！", MsgBoxStyle.Information, "提示")
                Exit Sub
            End If
            ' GetDirectories lists only direct subfolders; the archives are written beside them in
            ' the school folder.
            Dim folders As String() = Directory.GetDirectories(imagepath)
            For Each bj As String In folders
                Dim arrstr As String() = Split(bj, "\")
                ' The last segment after splitting on backslashes is the folder name, used as the
                ' archive name.
                Dim wjj As String = arrstr(arrstr.Length - 1)
                Dim myzip As New Zip.RunZip
                myzip.ZipToFile(bj, imagepath & wjj & ".zip")

            Next
            MsgBox("压缩完成！", MsgBoxStyle.Information, "提示")
        End If

    End Sub

    Private Sub labRJGX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles labRJGX.Click
        ' Builds the path to autoupdate.exe in the program folder, with the same single-backslash
        ' rule.
        Dim exepath As String = IIf(My.Application.Info.DirectoryPath.EndsWith("\"), My.Application.Info.DirectoryPath, My.Application.Info.DirectoryPath + "\")
        exepath &= "autoupdate.exe"
        Run(Path.GetFullPath(exepath)) ''规范为本机路径，程序才能在自己的目录里找到所需文件
    End Sub

    Private Sub btnXTSZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnXTSZ.Click
        Dim mysetting As New frmXTSZ
        mysetting.ShowDialog()
    End Sub

    ''' <summary>
    ''' Writes 未照相统计.txt in the program folder, listing every grid row whose photo file is missing,
    ''' then opens it with Run.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Dim ydir As String = IIf(My.Application.Info.DirectoryPath.EndsWith("\"), My.Application.Info.DirectoryPath, My.Application.Info.DirectoryPath + "\")
        ' False overwrites the previous report instead of appending.
        Dim swr As New StreamWriter(ydir & "未照相统计.txt", False)
        swr.WriteLine("        未照相人数统计列表" & Today().Date)
        swr.WriteLine("----------------------------------------------------------------")
        Dim sl As Integer = 0
        ' jh is zero-based while the report counts from one, e.g. jh 2 prints 第3人.
        For jh As Integer = 0 To DataGridView1.Rows.Count - 1

            Dim xxsbm As String = DataGridView1.Item(0, jh).Value
            Dim nj As String = DataGridView1.Item(1, jh).Value
            Dim bh As String = DataGridView1.Item(2, jh).Value
            Dim xm As String = DataGridView1.Item(3, jh).Value
            Dim sfzh As String = IIf(IsDBNull(DataGridView1.Item(4, jh).Value), "", DataGridView1.Item(4, jh).Value)
            If sfzh = "" Then
                ' Same two naming rules as the save code; a change there must be repeated here.
                If Not File.Exists(ydir & xxsbm & "\无身份证学生\" & xxsbm & "_" & nj & "_" & bh & "_" & xm & ".jpg") Then

                    swr.WriteLine("第" & jh + 1 & "人：    " & xxsbm & "    " & nj & "    " & bh & "    " & xm & "    " & sfzh)
                    sl += 1
                End If
            Else
                If Not File.Exists(ydir & xxsbm & "\" & nj & "_" & bh & "\" & sfzh + ".jpg") Then

                    swr.WriteLine("第" & jh + 1 & "人：    " & xxsbm & "    " & nj & "    " & bh & "    " & xm & "    " & sfzh)
                    sl += 1
                End If
            End If
        Next
        swr.WriteLine("----------------------------------------------------------------")
        ' The total is the grid's row count and sl the number of rows whose file was not found.
        swr.WriteLine("共有" & DataGridView1.Rows.Count & "人，其中" & sl & "人未照相！")
        swr.Close()
        Run(Path.GetFullPath(ydir & "未照相统计.txt"))
    End Sub
End Class
