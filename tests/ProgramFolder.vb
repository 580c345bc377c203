Imports System.IO
Imports NUnit.Framework

' The programs keep their data beside the running exe: each test starts from the shipped files there and leaves nothing behind.
Public MustInherit Class ProgramFolder
    Protected Shared ReadOnly Dir As String = AppDomain.CurrentDomain.BaseDirectory
    Private saved As Dictionary(Of String, Byte())
    Private before As HashSet(Of String)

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
    End Sub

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
