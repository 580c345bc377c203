Imports System.Reflection

' Answers the modal windows that the code under test opens, as a user would, and records what each said.
Module Dialogs
    Friend ReadOnly Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
    Private echo As Boolean

    ' Runs action; each modal window that opens meanwhile goes to the next answer, or is answered Yes/OK when none is left.
    Function Answer(ByVal action As Action, ParamArray answers As Action(Of Form)()) As List(Of String)
        Dim seen As New List(Of String)
        Dim queue As New Queue(Of Action(Of Form))(answers)
        Dim handled As New HashSet(Of Form)
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick,
                Sub()
                    For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                        ' A window that closes itself, even while showing for a moment, is not one to answer.
                        Dim closing As Boolean = CBool(GetType(Form).GetField("closing", Hidden).GetValue(f))
                        If f.Modal AndAlso f.Visible AndAlso Not closing AndAlso handled.Add(f) Then
                            seen.Add(TextOf(f))
                            If echo Then Console.WriteLine(TextOf(f))
                            If queue.Count > 0 Then queue.Dequeue()(f) Else f.DialogResult = DialogResult.Yes
                            Exit For
                        End If
                    Next
                End Sub
            timer.Start()
            action()
        End Using
        Return seen
    End Function

    ' What a window says: a message box's message, else its title.
    Function TextOf(ByVal f As Form) As String
        Dim message As FieldInfo = f.GetType().GetField("msgbox_text", Hidden)
        Return If(message Is Nothing, f.Text, CStr(message.GetValue(f)))
    End Function

    ' Types a file name into a file dialog and clicks its Open button.
    Function PickFile(ByVal dialog As FileDialog, ByVal path As String) As Action(Of Form)
        Return Sub(f)
                   CType(GetType(FileDialog).GetField("fileNameComboBox", Hidden).GetValue(dialog), ComboBox).Text = path
                   CType(GetType(FileDialog).GetField("openSaveButton", Hidden).GetValue(dialog), Button).PerformClick()
               End Sub
    End Function

    Sub Cancel(ByVal f As Form)
        f.DialogResult = DialogResult.Cancel
    End Sub

    ' Pumps messages until the condition holds or the seconds run out.
    Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 10) As Boolean
        Dim until As Date = Now.AddSeconds(seconds)
        While Not condition() AndAlso Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return condition()
    End Function

    ' Child-process mode, for code that ends the process: shows one form of the programs as its main window,
    ' clicks the named controls once it is shown, answers its dialogs and prints what they said.
    Function RunForm(ByVal typeName As String, ByVal clicks As String()) As Integer
        ' Several forms, separated by ";", are shown in turn, the ones before the last as dialogs (e.g. frmLogin).
        Dim forms As Form() = Array.ConvertAll(typeName.Split(";"c), Function(t) CType(Activator.CreateInstance(Type.GetType(t, True)), Form))
        Dim form As Form = forms.Last()
        For Each before As Form In forms.Take(forms.Length - 1)
            before.ShowDialog()
        Next
        AddHandler form.Shown, Sub() Array.ForEach(clicks, Sub(name) CObj(form.Controls.Find(name, True)(0)).PerformClick())
        echo = True
        Answer(Sub() Application.Run(form))
        Return 0
    End Function

    ' Starts this test program as a child in that mode and returns what it printed once it has ended.
    Function RunChild(ByVal typeName As String, ParamArray clicks As String()) As String
        Dim info As New ProcessStartInfo("mono", """" & Assembly.GetExecutingAssembly().Location & """ --form """ & typeName & """ " & String.Join(" ", clicks))
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        info.RedirectStandardError = True '' Mono may report a form's finalizer failing as the process ends
        Using child As Process = Process.Start(info)
            If Not child.WaitForExit(60000) Then child.Kill()
            Return child.StandardOutput.ReadToEnd()
        End Using
    End Function
End Module
