Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports NUnit.Framework

' autoupdate.exe's update against a local python3 http.server, run as a child process since every outcome ends the program.
Public Class UpdateTests
    Inherits ProgramFolder

    ''' <summary>
    ''' This assembly-qualified name is passed to RunChild, and the text it returns is compared with
    ''' the messages the updater shows.
    ''' </summary>
    Private Const Updater As String = "AutoUpdate.autoUpdate, autoupdate"
    Private served As String
    Private server As Process
    Private port As Integer

    <SetUp>
    Public Sub StartServer()
        ' Served files sit outside Dir, so they reach Dir only if the updater downloads them.
        served = Path.Combine(Path.GetTempPath(), "update-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(served)
        ' Port 0 lets the system choose a free port, and the probe releases it so python3 can bind
        ' it.
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        port = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        ' Output is redirected so the server's request log stays out of the test runner's console.
        server = Process.Start(New ProcessStartInfo("python3", $"-m http.server {port} --bind 127.0.0.1 --directory ""{served}""") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
        ' The server counts as started once a TCP connection succeeds.
        Assert.IsTrue(WaitFor(Function() Answers(), 10), "the test server did not start")
    End Sub

    <TearDown>
    Public Sub StopServer()
        ' A test may have killed the server already, so only a live one is killed.
        If Not server.HasExited Then server.Kill()
        Directory.Delete(served, True)
    End Sub

    ''' <summary>
    ''' A refused connection raises SocketException, which means nothing is listening on the port
    ''' yet.
    ''' </summary>
    Private Function Answers() As Boolean
        Try
            Using client As New TcpClient("127.0.0.1", port)
                Return True
            End Using
        Catch ex As SocketException
            Return False
        End Try
    End Function

    Private Sub WriteLocal(ByVal ver As String, ByVal slient As String)
        ' local.xml points the updater at the test server; ver is the installed version compared
        ' with the server's, and slient 1 means no message.
        File.WriteAllText(Path.Combine(Dir, "local.xml"), $"<config><items><url>http://127.0.0.1:{port}/</url><slient>{slient}</slient><ver>{ver}</ver></items></config>")
    End Sub

    ' update.xml as the code reads it, listing readme.txt, data\data.txt and more\data.txt, processes to kill and a program to run.
    Private Sub Serve(ByVal ver As String, ByVal slient As String)
        ' readme.txt carries the version, data.txt has 100000 characters, and more.txt goes into a
        ' folder that does not exist yet. The backslash targets must end up as real subfolders
        ' under Dir.
        File.WriteAllText(Path.Combine(served, "update.xml"),
            $"<update><items><url>http://127.0.0.1:{port}/</url><slient>{slient}</slient><ver>{ver}</ver><title>新版本{ver}</title></items>" &
            "<files><sourcefile>readme.txt</sourcefile><targetfile>readme.txt</targetfile></files>" &
            "<files><sourcefile>data.txt</sourcefile><targetfile>data\data.txt</targetfile></files>" &
            "<files><sourcefile>more.txt</sourcefile><targetfile>more\data.txt</targetfile></files>" &
            "<kills><AppName>upd_victim</AppName></kills><kills><AppName>upd_part</AppName></kills><runs><AppName>after.sh</AppName></runs></update>")
        File.WriteAllText(Path.Combine(served, "readme.txt"), "readme " & ver)
        File.WriteAllText(Path.Combine(served, "data.txt"), New String("x"c, 100000))
        File.WriteAllText(Path.Combine(served, "more.txt"), "more")
        ' after.sh stays in Dir and writes ran.txt when the updater runs it.
        File.WriteAllText(Path.Combine(Dir, "after.sh"), "#!/bin/sh" & vbLf & "echo ran > """ & Path.Combine(Dir, "ran.txt") & """" & vbLf)
        MakeExecutable("after.sh")
    End Sub

    <Test>
    Public Sub UpdateDownloadsKillsCopiesRunsAndReportsSuccess()
        WriteLocal("1.0", "0")
        Serve("1.1", "0")
        ' Both sleep copies named upd_victim have to be killed, and so does upd_part.exe running
        ' under mono.
        File.Copy("/bin/sleep", Path.Combine(Dir, "upd_victim"))
        MakeExecutable("upd_victim")
        Dim victim As Process = Process.Start(Path.Combine(Dir, "upd_victim"), "60")
        Dim secondVictim As Process = Process.Start(Path.Combine(Dir, "upd_victim"), "60")
        File.Copy(Path.Combine(Dir, "part.exe"), Path.Combine(Dir, "upd_part.exe"))
        Dim monoVictim As Process = Process.Start(New ProcessStartInfo("mono", "upd_part.exe") With {.WorkingDirectory = Dir, .UseShellExecute = False})

        Assert.AreEqual("软件更新成功！" & vbLf, RunChild(Updater))
        Assert.AreEqual("readme 1.1", File.ReadAllText(Path.Combine(Dir, "readme.txt")))
        Assert.AreEqual(100000, New FileInfo(Path.Combine(Dir, "data", "data.txt")).Length)
        Assert.AreEqual("more", File.ReadAllText(Path.Combine(Dir, "more", "data.txt")))
        ' The downloaded copies in the update folder are gone once they have been copied into Dir.
        Assert.IsFalse(File.Exists(Path.Combine(Dir, "update", "readme.txt")))
        StringAssert.Contains("<ver>1.1</ver>", File.ReadAllText(Path.Combine(Dir, "local.xml")))
        Assert.IsTrue(victim.WaitForExit(5000) AndAlso secondVictim.WaitForExit(5000), "the listed process was not killed in each instance")
        Assert.IsTrue(monoVictim.WaitForExit(5000), "the listed Mono program was not killed")
        ' after.sh runs on its own, so the test waits for ran.txt.
        Assert.IsTrue(WaitFor(Function() File.Exists(Path.Combine(Dir, "ran.txt")), 5), "the listed program was not run")
    End Sub

    <Test>
    Public Sub VisitSiteLinkHandsTheAddressToXdgOpen()
        Dim opened As String = RecordXdgOpen()
        Using form As New AutoUpdate.autoUpdate
            ' OnLinkClicked is protected, so reflection raises the click on the label's first
            ' link.
            GetType(LinkLabel).GetMethod("OnLinkClicked", Hidden).Invoke(form.LinkLabel1, {New LinkLabelLinkClickedEventArgs(form.LinkLabel1.Links(0))})
        End Using
        Assert.IsTrue(WaitFor(Function() File.Exists(opened)))
        Assert.AreEqual("http://www.vendor.example" & vbLf, File.ReadAllText(opened))
    End Sub

    <Test>
    Public Sub SilentUpdateShowsNoMessage()
        WriteLocal("1.0", "1")
        Serve("1.1", "1")
        ' Silent mode prints nothing, yet the files and the version in local.xml still change.
        Assert.AreEqual("", RunChild(Updater))
        Assert.AreEqual("readme 1.1", File.ReadAllText(Path.Combine(Dir, "readme.txt")))
        StringAssert.Contains("<ver>1.1</ver>", File.ReadAllText(Path.Combine(Dir, "local.xml")), "the silent update did not finish")
    End Sub

    <Test>
    Public Sub SameOrOlderServerVersionIsAlreadyNewestAndDownloadsNothingElse()
        WriteLocal("1.1", "0")
        Serve("1.1", "0")
        ' With equal versions, update.xml is still fetched into update, but no listed file is
        ' downloaded and local.xml keeps its version.
        Assert.AreEqual("已经是最新版本！" & vbLf, RunChild(Updater))
        Assert.IsTrue(File.Exists(Path.Combine(Dir, "update", "update.xml")))
        Assert.IsFalse(File.Exists(Path.Combine(Dir, "update", "readme.txt")))
        StringAssert.Contains("<ver>1.1</ver>", File.ReadAllText(Path.Combine(Dir, "local.xml")))
        WriteLocal("2.0", "0")
        ' A server version lower than local.xml also counts as newest, and local.xml is not
        ' lowered.
        Assert.AreEqual("已经是最新版本！" & vbLf, RunChild(Updater), "1.1 on the server is older than 2.0")
        StringAssert.Contains("<ver>2.0</ver>", File.ReadAllText(Path.Combine(Dir, "local.xml")))
    End Sub

    <Test>
    Public Sub MissingLocalXmlOrServerEndsWithAFailureReport()
        File.Delete(Path.Combine(Dir, "local.xml"))
        ' Both failures, first a missing local.xml and then a dead server, end with the failure
        ' message; EndsWith allows text before it.
        StringAssert.EndsWith("软件更新失败！" & vbLf, RunChild(Updater))
        WriteLocal("1.0", "0")
        server.Kill()
        server.WaitForExit()
        StringAssert.EndsWith("软件更新失败！" & vbLf, RunChild(Updater))
        Assert.IsFalse(File.Exists(Path.Combine(Dir, "update", "update.xml")))
    End Sub

    <Test>
    Public Sub CancelEndsTheProgramBeforeItUpdates()
        WriteLocal("1.0", "0")
        Serve("1.1", "0")
        ' When RunChild is given btnQX, the program ends without output and creates no update
        ' folder.
        Assert.AreEqual("", RunChild(Updater, "btnQX"))
        Assert.IsFalse(Directory.Exists(Path.Combine(Dir, "update")))
    End Sub
End Class
