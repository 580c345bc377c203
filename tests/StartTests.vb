Imports NUnit.Framework
Imports 学籍照片采集

''' <summary>
''' Writes set.ini, then builds frmMain and checks what its Show does: which windows appear, which
''' values the program reads from the file, and the trial title, camera list and size.
''' </summary>
Public Class StartTests
    Inherits ProgramFolder

    <Test>
    Public Sub PartStartsBehindTheLoginWindowWithTheSettingsAsTrialWithTheCameraListed()
        WriteIni("[setup]", "Quality=77", "show=0", "pic=205,252,200.0")
        Using main As New frmMain
            Dim seen As List(Of String) = Answer(Sub() main.Show())
            CollectionAssert.AreEqual({"登录"}, seen)
            ' Quality goes to zhiliang and the pic triple goes to kuandu, gaodu and fenbianlv in
            ' order, so 205,252,200.0 gives 205, 252 and 200.0F; sqh stays empty.
            Assert.AreEqual({205, 252, 200.0F, 77, ""}, {kuandu, gaodu, fenbianlv, zhiliang, sqh})
            Assert.AreEqual("图片采集器试用版", main.Text)
            Assert.IsTrue(syb)
            CollectionAssert.AreEqual({"Stand-in camera"}, main.cmbSheBei.Items)
            Assert.AreEqual(New Size(640, 480), main.cmbDX.SelectedItem)
        End Using
    End Sub

    <Test>
    Public Sub PartSkipsTheLoginWindowWhenShowIsNotZero()
        ' Any show value other than 0 opens no other window, and Quality still reaches zhiliang.
        WriteIni("[setup]", "Quality=90", "show=1", "pic=154,189,150.0")
        Using main As New frmMain
            CollectionAssert.IsEmpty(Answer(Sub() main.Show()))
            Assert.AreEqual(90, zhiliang)
        End Using
    End Sub
End Class
