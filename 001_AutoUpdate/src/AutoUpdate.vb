Imports System.Net
Imports System.IO
Imports System.Threading

Public Class autoUpdate
    Private BT As String
    Private Ver As String
    Private baseUrl As String  '从本地XML配置文件读，格式 <URL>http://server:8080/</URL>
    ''' <summary>
    ''' Starts as the application directory; RunWork appends a trailing backslash before use, and
    ''' CheckDir and InBase build every local path from it.
    ''' </summary>
    Private basePath As String = My.Application.Info.DirectoryPath    '操作路径
    ''' <summary>
    ''' Set from the "slient" column of local.xml; when True the window is hidden and UpdateError
    ''' and UpdateSuccess show no message box.
    ''' </summary>
    Private slient As Boolean = False
    Private mr As New ManualResetEvent(True)
    Private Th As Thread
    ''' <summary>
    ''' Counts timer ticks; the first tick raises it from 0 to 1, so the update thread starts on
    ''' that tick.
    ''' </summary>
    Private sj As Integer = 0


    ''' <summary>
    ''' Starting the timer here instead of running the update means the work begins only after the
    ''' form has loaded, from Timer1_Tick.
    ''' </summary>
    Private Sub autoUpdate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SkinEngine1.SkinFile = My.Application.Info.DirectoryPath & "\skin.ssk"
        Timer1.Enabled = True
    End Sub
    Delegate Sub DeDoWork()  '&&创建一个委托
    ''' <summary>
    ''' Runs on the background thread and hands RunWork back to the form's thread through Invoke, so
    ''' every control update in RunWork is made on the UI thread; the DoEvents calls keep the window
    ''' repainting while downloads block it.
    ''' </summary>
    Public Sub DoWork()
        Dim d As DeDoWork = AddressOf RunWork  '用委托代理子程序
        Me.Invoke(d)  '启用委托
    End Sub
    '更新线程
    Public Sub RunWork()
        '1、读取本地配置信息并视图显示窗口
        Dim dsLocalConfig As New DataSet        '将此客户端本地软件配置信息加载到dataset中，待判断更新、重启进程等操作（客户端）
        ' Filled from the server's update.xml, whose tables are read below: items (title, ver),
        ' files (sourcefile, targetfile), kills and runs (AppName).
        Dim dsUpdate As New DataSet

        Dim localDoc As String      '更新下载到的目标目录

        Try
            '获取本地配置信息
            labRW.Text = "正在获取软件更新设置......"
            Application.DoEvents()

            ' Later paths are joined by plain concatenation, such as basePath & "local.xml", so
            ' the separator must already be there.
            If Not basePath.EndsWith("\") Then basePath = basePath & "\"
            ' UpdateError ends the process, so ReadXml is not reached when the file is missing.
            If Not File.Exists(basePath & "local.xml") Then
                Call UpdateError("本地配置文件不存在！")
            End If
            dsLocalConfig.ReadXml(basePath & "local.xml")      '待更新客户端
            baseUrl = dsLocalConfig.Tables("items").Rows(0).Item("url")      '<URL>http://server:8080/</URL>
            ' Any value other than "0" turns silent mode on.
            slient = IIf(dsLocalConfig.Tables("items").Rows(0).Item("slient") = "0", False, True)
            If slient Then Me.Hide()

            '提取网站更新信息
            labRW.Text = "正在下载更新配置文件update.xml......"
            Application.DoEvents()
            localDoc = basePath & CheckDir("update\update.xml")
            DownFile(baseUrl & "update.xml", localDoc, "update.xml")

            '对比更新版本信息
            labRW.Text = "正在检查软件版本......"
            Application.DoEvents()
            dsUpdate.ReadXml(basePath & "update\update.xml")  '升级信息
            txtTitle.Text = dsUpdate.Tables("items").Rows(0).Item("title")   '<title>
            ' CheckVer either returns True or ends the process (already current, or unreadable
            ' versions), so its result needs no test here.
            Call CheckVer(dsLocalConfig.Tables("items").Rows(0).Item("ver"), dsUpdate.Tables("items").Rows(0).Item("ver"))

            '下载文件
            jdRW.Maximum = dsUpdate.Tables("files").Rows.Count    '更新Table行数，即软件文件个数
            labRW.Text = "正在下载(已下载" & jdRW.Value & "/" & jdRW.Maximum & "个)"
            Application.DoEvents()

            ' Every file is first downloaded into the update\ staging tree; a failed download ends
            ' the process through UpdateError before any program is killed or any target is
            ' overwritten.
            For Each r As DataRow In dsUpdate.Tables("files").Rows          '循环下载网站上TABLEROW里的文件
                Dim f As String = r("sourcefile")
                ' The last backslash-separated segment is the display name, e.g. "bin\app.exe"
                ' gives "app.exe".
                Dim qz As String() = Split(r("targetfile"), "\")
                Dim filename As String = qz(qz.Length - 1)
                ' With 2 of 8 files done this shows 25.0%.
                labRW.Text = "正在下载" & filename & "(已下载" & jdRW.Value & "/" & jdRW.Maximum & "个)         " & Format(jdRW.Value / jdRW.Maximum * 100, "0.0") & "%"
                Application.DoEvents()
                Me.CheckDir("update\" & r("targetfile"))
                ' InBase throws when targetfile resolves outside the program directory, and the
                ' Catch below turns that into UpdateError.
                Call Me.DownFile(baseUrl & f, InBase("update\" & r("targetfile")), filename)    '传送远程升级文件，按目标路径存在update中
                jdRW.Value = jdRW.Value + 1
            Next

            '关闭需要重启的
            For Each r As DataRow In dsUpdate.Tables("kills").Rows
                ' Programs are stopped before the copy phase so their files are not held open
                ' while being replaced.
                Call KillRun(r("AppName"))
            Next

            labRW.Text = "正在更新文件......"
            Application.DoEvents()
            For Each r As DataRow In dsUpdate.Tables("files").Rows    '根据dataset中表中行数（文件个数），循环更新文件
                Dim qz As String() = Split(r("targetfile"), "\")
                Dim filename As String = qz(qz.Length - 1)     '文件名
                labRW.Text = "正在更新文件" & filename & "......"
                Application.DoEvents()

                ' CheckDir creates the target subfolders and returns the relative path, which
                ' InBase resolves and checks; True overwrites existing files.
                System.IO.File.Copy(InBase("update\" & r("targetfile")), InBase(Me.CheckDir(r("targetfile"))), True)     '拷贝下载的文件到待更新软件
                Application.DoEvents()
                ' Only the staged file is removed; the update\ subfolders stay.
                System.IO.File.Delete(InBase("update\" & r("targetfile")))      '删除下载的文件
            Next

            '执行需要执行的
            For Each r As DataRow In dsUpdate.Tables("runs").Rows
                ' Each path goes through InBase, so only programs inside the program directory are
                ' started.
                Run(InBase(r("AppName")))
            Next

            '更新本地配置文件
            System.IO.File.Copy(basePath & "update\update.xml", basePath & "local.xml", True)

            '更新成功
            UpdateSuccess()
        Catch ex As Exception
            '更新出错
            UpdateError("遇到错误异常：" & ex.Message)
        End Try
    End Sub

    '直接下载
    Public Function DownFile(ByVal url As String, ByVal Filename As String, ByVal shortfilename As String) As Boolean
        ' Any exception goes to UpdateError, which ends the process, so Return False after it is
        ' not reached.
        Try
            Dim hReq As HttpWebRequest = HttpWebRequest.Create(url)     '构造发起请求的HttpWebRequest对象
            Dim hResp As HttpWebResponse = hReq.GetResponse()           '获取请求的HttpWebResponse对象
            '获取初始数据
            Dim totalFilesize As Long = hResp.ContentLength                    '文件总大小
            ' ContentLength is -1 when the server sends no length; Maximum then keeps its previous
            ' value.
            If totalFilesize >= 0 Then jdXX.Maximum = totalFilesize '长度未知时为-1

            '把数据写入文件
            Dim respStream As Stream = hResp.GetResponseStream()                         '通过HttpWebResponse对象获取数据流的字节数组
            ' FileMode.Create truncates an existing file of the same name.
            Dim fs As New FileStream(Filename, FileMode.Create)
            Dim CurrentFilesize As Long = 0
            ' New Byte(1024) holds indexes 0 to 1024, so each read takes up to 1025 bytes.
            Dim by As Byte() = New Byte(1024) {}
            Dim osize As Integer = respStream.Read(by, 0, by.Length)                   '读取缓冲区数据
            While (osize > 0)
                CurrentFilesize = osize + CurrentFilesize
                Application.DoEvents()
                fs.Write(by, 0, osize)
                ' Min keeps Value within Maximum when more bytes arrive than announced.
                jdXX.Value = Math.Min(CurrentFilesize, jdXX.Maximum)
                osize = respStream.Read(by, 0, by.Length)
                ' Example: totalFilesize 2048 and 1025 bytes read shows 2KB total, 1KB downloaded,
                ' 50.0%.
                labXX.Text = shortfilename & "共" & Int(totalFilesize / 1024) & "KB，已下载" & Int(CurrentFilesize / 1024) & "KB    " & Format(CurrentFilesize / totalFilesize * 100, "0.0") & "%"
            End While
            fs.Close()
            hReq.Abort()
            respStream.Close()
            Return True
        Catch ex As Exception
            Call UpdateError(ex.Message)
            Return False
        End Try
    End Function

    '关闭程序
    Public Function KillRun(ByVal Pro As String) As Boolean
        Try
            ' Names are matched without ".exe"; when none match, every process is checked for a
            ' Mono runtime running Pro & ".exe". Any exception, such as being refused on Kill,
            ' returns False.
            Dim ProcessList As Process() = Diagnostics.Process.GetProcessesByName(Pro)
            If ProcessList.Length = 0 Then ProcessList = Array.FindAll(Process.GetProcesses(), Function(p) MonoRuns(p.Id, Pro & ".exe"))  ''Mono 下的程序进程名为 mono-sgen
            For Each p As Process In ProcessList    '关闭每个实例
                p.Kill()
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    '进程是否以 mono 运行名为 exe 的程序
    Private Function MonoRuns(ByVal id As Integer, ByVal exe As String) As Boolean
        Try
            ' /proc/<id>/cmdline holds NUL-separated arguments; where /proc is absent the read
            ' throws and the result is False.
            Dim args As String() = File.ReadAllText("/proc/" & id & "/cmdline").Split(ChrW(0))
            ' True when argv[0]'s file name starts with "mono", e.g. mono-sgen, and some
            ' argument's file name equals exe exactly, case-sensitively.
            Return Path.GetFileName(args(0)).StartsWith("mono") AndAlso Array.Exists(args, Function(a) Path.GetFileName(a) = exe)
        Catch ex As Exception
            Return False
        End Try
    End Function
    '运行程序
    Public Function Run(ByVal Pro As String) As Boolean
        Dim extProc As Process = New Process()
        extProc.StartInfo.FileName = Pro
        extProc.StartInfo.Arguments = ""
        Try
            extProc.Start()
            Return True
        Catch ex As System.ComponentModel.Win32Exception When Environment.OSVersion.Platform = PlatformID.Unix
            Process.Start("xdg-open", """" & Pro & """")  ''Mono 6.6 起网址和文档不再交给 xdg-open
            Return True
        End Try
    End Function

    '检查并创建文件在客户端的路径
    Public Function CheckDir(ByVal filename As String) As String
        ' Called for its check only: an out-of-directory path throws before any folder is created,
        ' and the result is discarded.
        InBase(filename)
        Dim fileParts As String() = Split(filename, "\")     '分配采用目录及文件名
        Dim s As String
        ' Folders are built one segment at a time: "a\b\c.dll" creates basePath\a\ and then
        ' basePath\a\b\.
        If fileParts.Length > 1 Then     '目录 > 1
            s = basePath
            For i As Integer = 0 To fileParts.Length - 2
                s = s & fileParts(i) & "\"   'push目录
                If Not Directory.Exists(s) Then
                    Directory.CreateDirectory(s)     '创建本地路径不存在时创建目录
                End If
            Next
        End If
        Return filename
    End Function

    '取得程序目录下的完整路径，路径不在程序目录内时抛出异常
    Private Function InBase(ByVal relative As String) As String
        ' Both paths go through GetFullPath so ".." segments are resolved before the prefix test;
        ' the separator added to root keeps a sibling such as "app2" from matching root "app".
        Dim root As String = Path.GetFullPath(basePath)
        If Not root.EndsWith(Path.DirectorySeparatorChar) Then root = root & Path.DirectorySeparatorChar
        Dim full As String = Path.GetFullPath(Path.Combine(root, relative))
        If Not full.StartsWith(root, StringComparison.OrdinalIgnoreCase) Then
            Throw New IOException("路径超出程序目录：" & relative)
        End If
        Return full
    End Function

    '检查版本比较，版本太低，更新；相符，返回false，无需更新
    Public Function CheckVer(ByVal oldver As String, ByVal newver As String) As Boolean
        Dim s1() As String = Split(oldver, ".")
        Dim s2() As String = Split(newver, ".")
        Try
            ' Parts are compared left to right: old 1.2.3 and new 1.3.0 return True at the second
            ' part; a lower part, or all parts equal, falls through to the message and End.
            For i As Integer = 0 To s1.Length - 1
                ' Non-numeric parts, values above 32767, or a newver with fewer parts than oldver
                ' throw and are reported as a configuration error; extra parts in newver are
                ' ignored.
                Dim a As Integer = Convert.ToInt16(s1(i))
                Dim b As Integer = Convert.ToInt16(s2(i))
                If b > a Then   '版本较高
                    Return True
                End If
                If b < a Then Exit For   '前面的部分较低，版本较旧
            Next
            ' This message appears even in silent mode.
            MsgBox("已经是最新版本！", vbInformation, Me.Text)   '如不相符，证明已是最新版本
            End  '当前版本已经更新到最新版本．
            Return False
        Catch ex As Exception
            Call UpdateError("配置文件错误！")
            Return False
        End Try
    End Function

    '错误处理
    Public Sub UpdateError(ByVal message As String)
        If Not slient Then MsgBox(message & "软件更新失败！", vbInformation, Me.Text)
        ' End after Close stops the whole process, so no caller continues after UpdateError.
        Me.Close()
        End
    End Sub

    '更新成功
    Public Sub UpdateSuccess()
        If Not slient Then
            MsgBox("软件更新成功！", vbInformation, Me.Text)
        End If
        Me.Close()
        End
    End Sub


    Private Sub btnZXH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Hide()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        sj = sj + 1
        ' Always true on the first tick, so the timer is switched off and a single worker thread
        ' starts.
        If sj > 0 Then
            Timer1.Enabled = False
            Th = New Thread(AddressOf DoWork)      '初始化线程启动程序
            Th.Start()                             '启动线程
        End If

    End Sub

    ''' <summary>
    ''' End stops the process at once, leaving any partly downloaded files in update\.
    ''' </summary>
    Private Sub btnQX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQX.Click
        End
    End Sub
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Run falls back to xdg-open on Unix when the link cannot be started directly.
        Run("http://www.vendor.example")
    End Sub

End Class
