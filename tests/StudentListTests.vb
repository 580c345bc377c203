Imports System.IO
Imports NUnit.Framework
Imports 学籍照片采集

''' <summary>
''' Drives frmMain through importing class lists from testdata, moving through students by key, the
''' not-photographed report and the zip button, then calls RunZip.UnZipToDir directly. Most tests
''' start the window, import students.xls and read labels, the grid or the files the program wrote
''' under Dir. Photos placed with SavePhoto go in Code\grade_class, named by ID number. Students
''' without an ID number go in Code\无身份证学生, named code_grade_class_name. The report and zip tests
''' read these folders.
''' </summary>
Public Class StudentListTests
    Inherits ProgramFolder

    ''' <summary>
    ''' Code is the school code in students.xls, and the photo folders and zip files are named after
    ''' it.
    ''' </summary>
    Private Const Code As String = "3101010001"

    <Test>
    Public Sub ImportFillsTheGridShowsTheFirstStudentAndEnablesTheCamera()
        Using main As frmMain = StartMain()
            ' Import returns every message the windows showed, and only the last one is checked.
            Assert.AreEqual("恭喜您，数据顺利导入！", Import(main, "students.xls").Last())
            Assert.AreEqual(3, main.DataGridView1.Rows.Count)
            ' Right after the import, the labels show the first row: code, grade, class, name and
            ' ID number.
            Assert.AreEqual({Code, "2024", "1", "张三", "110101200801011234"}, {main.labXXBSM.Text, main.labNJ.Text, main.labBH.Text, main.labXM.Text, main.labSFZH.Text})
            Assert.IsTrue(main.btnLJSB.Enabled AndAlso main.btnWJDR.Enabled)
        End Using
    End Sub

    <Test>
    Public Sub ImportRejectsAnEmptyCodeAnIncompleteRowAFileThatIsNoSpreadsheetAndACancel()
        Using main As frmMain = StartMain()
            ' The same window takes every bad input in turn, and the last checks show that none of
            ' them left rows behind or enabled the camera buttons.
            Assert.AreEqual("对不起，您的学校识别码为空！", Import(main, "nocode.xls").Last())
            Assert.AreEqual("对不起，模板数据有误，年级、班号、姓名不能为空！", Import(main, "badrow.xls").Last())
            File.WriteAllText(Path.Combine(Dir, "testdata", "text.xls"), "not a spreadsheet")
            Try
                ' A text file with a .xls name cannot be read as a spreadsheet, so the message
                ' starts with the fixed text and has more text after it.
                StringAssert.StartsWith("对不起，您的操作发生异常！", Import(main, "text.xls").Last())
            Finally
                ' RestoreFolder removes only new top-level entries, and testdata existed before
                ' the test, so this file has to be deleted here even when the assertion fails.
                File.Delete(Path.Combine(Dir, "testdata", "text.xls"))
            End Try
            ' Cancelling the file dialog gives exactly one message and imports nothing.
            Assert.AreEqual(1, Answer(Sub() main.btnDR.PerformClick(), AddressOf Cancel).Count)
            Assert.AreEqual(0, main.DataGridView1.Rows.Count)
            Assert.IsFalse(main.btnLJSB.Enabled OrElse main.btnWJDR.Enabled)
        End Using
    End Sub

    ''' <summary>
    ''' The subclass exposes the protected OnKeyDown, so keys reach the form without focus or a
    ''' message loop.
    ''' </summary>
    Private Class KeyedMain
        Inherits frmMain

        Sub Press(ByVal key As Keys)
            OnKeyDown(New KeyEventArgs(key))
        End Sub
    End Class

    <Test>
    Public Sub ArrowKeysMoveThroughTheStudentsShowingTheirData()
        ' Only the second student has a photo, so Down shows a 26x32 image and the third student
        ' shows none.
        SavePhoto(Code, "2024_1", "110101200802022345.jpg")
        WriteIni("[setup]", "Quality=85", "show=1", "pic=154,189,150.0")
        ' StartMain builds a plain frmMain, so for KeyedMain the ini and Show are done by hand.
        Using main As New KeyedMain
            Answer(Sub() main.Show())
            Import(main, "students.xls")
            main.Press(Keys.Down)
            Assert.AreEqual("李四", main.labXM.Text)
            Assert.AreEqual(New Size(26, 32), main.picZP.Image.Size)
            ' Right moves forward like Down and Left moves back like Up; the third student has
            ' class 2 and an empty ID number.
            main.Press(Keys.Right)
            Assert.AreEqual({"王五", "2", ""}, {main.labXM.Text, main.labBH.Text, main.labSFZH.Text})
            Assert.IsNull(main.picZP.Image)
            main.Press(Keys.Up)
            Assert.AreEqual("李四", main.labXM.Text)
            main.Press(Keys.Left)
            Assert.AreEqual("张三", main.labXM.Text)
        End Using
    End Sub

    <Test>
    Public Sub NotPhotographedReportListsStudentsWithoutAPhotoFile()
        SavePhoto(Code, "2024_1", "110101200801011234.jpg")
        SavePhoto(Code, "无身份证学生", Code & "_2024_2_王五.jpg")
        ' This is set before the click, so the program's xdg-open call reaches the recording
        ' script.
        Dim opened As String = RecordXdgOpen()
        Using main As frmMain = StartMain()
            Import(main, "students.xls")
            main.ToolStripButton1.PerformClick()
        End Using
        ' The report is opened by a separate process, so the test waits for the recorder's file
        ' after the window closes.
        Assert.IsTrue(WaitFor(Function() File.Exists(opened)), "the report was not opened")
        Assert.AreEqual(Path.Combine(Dir, "未照相统计.txt") & vbLf, File.ReadAllText(opened))
        Dim report As String() = File.ReadAllLines(Path.Combine(Dir, "未照相统计.txt"))
        ' The first student's photo is in 2024_1 and the third's is in 无身份证学生, so only 李四 is
        ' missing: one line starting with 第, and a total of 3 with 1 missing.
        Assert.AreEqual(1, report.Count(Function(l) l.StartsWith("第")))
        StringAssert.Contains("李四", report.Single(Function(l) l.StartsWith("第")))
        Assert.AreEqual("共有3人，其中1人未照相！", report.Last())
    End Sub

    <Test>
    Public Sub OneKeyZipPacksEachClassFolderAndUnZipToDirRestoresIt()
        SavePhoto(Code, "2024_1", "110101200801011234.jpg")
        SavePhoto(Code, "无身份证学生", Code & "_2024_2_王五.jpg")
        Using main As frmMain = StartMain()
            Import(main, "students.xls")
            ' The button shows only a confirmation and a completion message, and it leaves one zip
            ' per class folder under Code.
            CollectionAssert.AreEqual({"您确定要对照片文件夹" & Code & "进行压缩处理吗？", "压缩完成！"}, Answer(Sub() main.btnYJYS.PerformClick()))
        End Using
        Dim target As String = Path.Combine(Dir, "unzipped")
        Dim zip As New Zip.RunZip
        zip.UnZipToDir(Path.Combine(Dir, Code, "2024_1.zip"), target)
        zip.UnZipToDir(Path.Combine(Dir, Code, "无身份证学生.zip"), target)
        ' Both archives unpack into one folder, and the file names show that each archive held its
        ' folder's photo.
        CollectionAssert.AreEquivalent({"110101200801011234.jpg", Code & "_2024_2_王五.jpg"}, Directory.GetFiles(target).Select(AddressOf Path.GetFileName))
    End Sub

    <Test>
    Public Sub OneKeyZipReportsMissingDataAndAMissingSchoolFolder()
        Using main As frmMain = StartMain()
            ' Before an import the button stops at a single message; after the import it fails
            ' because no photo exists, so the Code folder is missing.
            CollectionAssert.AreEqual({"对不起，请先检查您是否已经导入了学生数据！"}, Answer(Sub() main.btnYJYS.PerformClick()))
            Import(main, "students.xls")
            Assert.AreEqual("对不起，文件夹" & Code & "不存在！", Answer(Sub() main.btnYJYS.PerformClick()).Last())
        End Using
    End Sub

    <Test>
    Public Sub UnZipToDirKeepsSubfoldersSkipsAnEntryThatWouldLeaveTheFolderAndFailsOnADamagedArchive()
        ' The archive is built directly so it can hold a subfolder entry and a ../ entry that
        ' points outside the target.
        Dim file As String = Path.Combine(Dir, "test.zip")
        Using s As New ICSharpCode.SharpZipLib.Zip.ZipOutputStream(IO.File.Create(file))
            For Each name As String In {"a.jpg", "sub/b.jpg", "../evil.txt"}
                s.PutNextEntry(New ICSharpCode.SharpZipLib.Zip.ZipEntry(name))
                s.Write({1, 2, 3}, 0, 3)
            Next
        End Using
        Dim target As String = Path.Combine(Dir, "unzipped")
        ' target is Dir/unzipped, so ../evil.txt would resolve to Dir/evil.txt, which is checked
        ' to be absent.
        Call New Zip.RunZip().UnZipToDir(file, target)
        Assert.AreEqual(3, New FileInfo(Path.Combine(target, "sub", "b.jpg")).Length)
        Assert.IsTrue(IO.File.Exists(Path.Combine(target, "a.jpg")))
        Assert.IsFalse(IO.File.Exists(Path.Combine(Dir, "evil.txt")))
        ' Cutting the archive short leaves it truncated, and UnZipToDir must then throw
        ' IOException.
        IO.File.WriteAllBytes(file, IO.File.ReadAllBytes(file).Take(40).ToArray())
        Assert.Throws(Of IOException)(Sub() Call New Zip.RunZip().UnZipToDir(file, target))
    End Sub
End Class
