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
End Class
