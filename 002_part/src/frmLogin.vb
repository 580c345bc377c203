''' <summary>
''' On load it reads set.ini in the application folder into kuandu, gaodu and fenbianlv (from the
''' comma-separated pic value, default 154,189,150.0), zhiliang (Quality, default 85) and sqh, then
''' closes at once unless show is "0", the default, while btnJR only closes it.
''' </summary>
Public Class frmLogin
    '读取设置到全局变量，show为0时显示本窗口，否则直接关闭
    Private Sub frmLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ff As String
        ff = IIf(My.Application.Info.DirectoryPath.EndsWith("\"), My.Application.Info.DirectoryPath, My.Application.Info.DirectoryPath & "\") & "set.ini"
        Dim iniF As New Lob_ini.cIni(ff)
        ''宽,高,分辨率
        Dim pic As String() = Split(iniF.ReadValue("setup", "pic", "154,189,150.0"), ",")
        kuandu = Val(pic(0))
        gaodu = Val(pic(1))
        fenbianlv = Val(pic(2))
        zhiliang = Val(iniF.ReadValue("setup", "Quality", "85"))
        sqh = iniF.ReadValue("setup", "sqh", "")
        If iniF.ReadValue("setup", "show", "0") <> "0" Then
            Me.Close()
        End If
    End Sub

    Private Sub btnJR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJR.Click
        Me.Close()
    End Sub
End Class
