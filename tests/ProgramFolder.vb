Imports System.IO
Imports NUnit.Framework

' The programs keep their data beside the running exe: each test starts from the shipped files there and leaves nothing behind.
Public MustInherit Class ProgramFolder
    Protected Shared ReadOnly Dir As String = AppDomain.CurrentDomain.BaseDirectory
    Private saved As Dictionary(Of String, Byte())
    Private before As HashSet(Of String)
    Private ReadOnly searchPath As String = Environment.GetEnvironmentVariable("PATH")

    <SetUp>
    Public Sub SaveFolder()
        saved = New Dictionary(Of String, Byte())
        For Each name As String In {"set.ini", "local.xml"}
            saved(name) = File.ReadAllBytes(Path.Combine(Dir, name))
        Next
        before = New HashSet(Of String)(Directory.GetFileSystemEntries(Dir))
    End Sub

    <TearDown>
    Public Sub RestoreFolder()
        For Each entry As String In Directory.GetFileSystemEntries(Dir)
            If before.Contains(entry) Then Continue For
            If Directory.Exists(entry) Then Directory.Delete(entry, True) Else File.Delete(entry)
        Next
        For Each pair In saved
            File.WriteAllBytes(Path.Combine(Dir, pair.Key), pair.Value)
        Next
        Environment.SetEnvironmentVariable("PATH", searchPath)
    End Sub

    Protected Shared Sub MakeExecutable(ByVal name As String)
        Process.Start("chmod", "+x """ & Path.Combine(Dir, name) & """").WaitForExit()
    End Sub

    ' Puts first on PATH an xdg-open that writes what it is asked to open into the file returned.
    Protected Shared Function RecordXdgOpen() As String
        Directory.CreateDirectory(Path.Combine(Dir, "xdg"))
        File.WriteAllText(Path.Combine(Dir, "xdg", "xdg-open"), "#!/bin/sh" & vbLf & "cd """ & Dir & """ && echo ""$1"" > opened.tmp && mv opened.tmp opened.txt" & vbLf)
        MakeExecutable(Path.Combine("xdg", "xdg-open"))
        Environment.SetEnvironmentVariable("PATH", Path.Combine(Dir, "xdg") & ":" & Environment.GetEnvironmentVariable("PATH"))
        Return Path.Combine(Dir, "opened.txt")
    End Function

    Protected Shared Sub WriteIni(ByVal ParamArray lines As String())
        File.WriteAllLines(Path.Combine(Dir, "set.ini"), lines)
    End Sub

    ' The main window as the program starts it, past the login window.
    Protected Shared Function StartMain(ByVal ParamArray ini As String()) As 学籍照片采集.frmMain
        WriteIni(If(ini.Length > 0, ini, {"[setup]", "Quality=85", "show=1", "pic=154,189,150.0"}))
        Dim main As New 学籍照片采集.frmMain
        Answer(Sub() main.Show())
        Return main
    End Function

    ' 导入数据 with a class list from tests/data; returns what the windows said.
    Protected Shared Function Import(ByVal main As 学籍照片采集.frmMain, ByVal xls As String) As List(Of String)
        Return Answer(Sub() main.btnDR.PerformClick(), PickFile(main.OFD, Path.Combine(Dir, "testdata", xls)))
    End Function

    ' A photo file where the program keeps a student's photo.
    Protected Shared Function SavePhoto(ByVal ParamArray parts As String()) As String
        Dim file As String = Path.Combine(Dir, Path.Combine(parts))
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        Using bmp As New Bitmap(26, 32)
            bmp.Save(file, Imaging.ImageFormat.Jpeg)
        End Using
        Return file
    End Function
End Class
