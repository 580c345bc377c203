''' <summary>
''' A settings form that reads and writes options in set.ini in the program's folder. Loading puts
''' the stored Quality into the trackbar, picks a resolution radio button from fenbianlv, and sets
''' chkXS from the show flag. Saving writes Quality, show and a three-number pic string, then ends
''' the program.
''' </summary>
Public Class frmXTSZ

    Private Sub TrackBar1_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll
        labZL.Text = TrackBar1.Value
    End Sub

    Private Sub frmXTSZ_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        numFBL.Enabled = False
        numK.Enabled = False
        numG.Enabled = False

        Dim ff As String
        ff = IIf(My.Application.Info.DirectoryPath.EndsWith("\"), My.Application.Info.DirectoryPath, My.Application.Info.DirectoryPath & "\") & "set.ini"
        Dim iniF As New Lob_ini.cIni(ff)
        ' A missing key gives 85; text that is not a number makes Convert.ToInt16 throw.
        TrackBar1.Value = Convert.ToInt16(iniF.ReadValue("setup", "Quality", 85))
        ' fenbianlv, kuandu and gaodu come from outside this form. Any value that is not one of
        ' the six presets, such as 180, selects rp7, enables the three number boxes and copies all
        ' three values into them.
        Select Case fenbianlv
            Case 150
                rp1.Checked = True
            Case 200
                rp2.Checked = True
            Case 250
                rp3.Checked = True
            Case 300
                rp4.Checked = True
            Case 350
                rp5.Checked = True
            Case 400
                rp6.Checked = True
            Case Else
                rp7.Checked = True
                numFBL.Enabled = True
                numK.Enabled = True
                numG.Enabled = True
                numFBL.Value = CDec(fenbianlv)
                numK.Value = CDec(kuandu)
                numG.Value = CDec(gaodu)
        End Select
        ' The flag is inverted: "0" means checked. A missing key also reads as "0", so the box
        ' starts checked.
        If iniF.ReadValue("setup", "show", "0") = "0" Then
            chkXS.Checked = True
        Else
            chkXS.Checked = False
        End If
    End Sub

    Private Sub TrackBar1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar1.ValueChanged
        labZL.Text = TrackBar1.Value
    End Sub

    Private Sub btnBC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBC.Click
        Dim ff As String
        ff = IIf(My.Application.Info.DirectoryPath.EndsWith("\"), My.Application.Info.DirectoryPath, My.Application.Info.DirectoryPath & "\") & "set.ini"
        Dim iniF As New Lob_ini.cIni(ff)
        ' Both trackbar handlers keep labZL equal to TrackBar1.Value, so the label text is the
        ' current quality.
        iniF.WriteValue("setup", "Quality", labZL.Text)

        If chkXS.Checked = True Then
            iniF.WriteValue("setup", "show", "0")
        Else

            iniF.WriteValue("setup", "show", "1")
        End If

        ' Every choice uses the order width, height, resolution, the same as the rp7 line. For
        ' example, rp4 writes "307,378,300.0". If no button is checked, an empty string is
        ' written.
        Dim pic As String = ""
        If rp1.Checked Then
            pic = "154,189,150.0"
        End If
        If rp2.Checked Then
            pic = "205,252,200.0"
        End If
        If rp3.Checked Then
            pic = "256,315,250.0"
        End If
        If rp4.Checked Then
            pic = "307,378,300.0"
        End If
        If rp5.Checked Then
            pic = "358,441,350.0"
        End If
        If rp6.Checked Then
            pic = "409,504,400.0"
        End If
        If rp7.Checked Then
            pic = numK.Value & "," & numG.Value & "," & numFBL.Value
        End If
        iniF.WriteValue("setup", "pic", pic)
        MsgBox("数据保存成功！请重新启动软件！", MsgBoxStyle.Information, "提示")
        End
    End Sub
End Class
