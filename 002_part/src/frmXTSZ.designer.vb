<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmXTSZ
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.numG = New System.Windows.Forms.NumericUpDown
        Me.numK = New System.Windows.Forms.NumericUpDown
        Me.numFBL = New System.Windows.Forms.NumericUpDown
        Me.rp7 = New System.Windows.Forms.RadioButton
        Me.rp6 = New System.Windows.Forms.RadioButton
        Me.rp5 = New System.Windows.Forms.RadioButton
        Me.rp4 = New System.Windows.Forms.RadioButton
        Me.rp3 = New System.Windows.Forms.RadioButton
        Me.rp2 = New System.Windows.Forms.RadioButton
        Me.rp1 = New System.Windows.Forms.RadioButton
        Me.chkXS = New System.Windows.Forms.CheckBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.labZL = New System.Windows.Forms.Label
        Me.TrackBar1 = New System.Windows.Forms.TrackBar
        Me.btnBC = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        CType(Me.numG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numFBL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.numG)
        Me.GroupBox1.Controls.Add(Me.numK)
        Me.GroupBox1.Controls.Add(Me.numFBL)
        Me.GroupBox1.Controls.Add(Me.rp7)
        Me.GroupBox1.Controls.Add(Me.rp6)
        Me.GroupBox1.Controls.Add(Me.rp5)
        Me.GroupBox1.Controls.Add(Me.rp4)
        Me.GroupBox1.Controls.Add(Me.rp3)
        Me.GroupBox1.Controls.Add(Me.rp2)
        Me.GroupBox1.Controls.Add(Me.rp1)
        Me.GroupBox1.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(382, 132)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "图像大小(26mm×32mm规格)"
        '
        'numG
        '
        Me.numG.Enabled = False
        Me.numG.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.numG.Location = New System.Drawing.Point(315, 92)
        Me.numG.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numG.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numG.Name = "numG"
        Me.numG.Size = New System.Drawing.Size(49, 23)
        Me.numG.TabIndex = 19
        Me.numG.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.numG.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'numK
        '
        Me.numK.Enabled = False
        Me.numK.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.numK.Location = New System.Drawing.Point(233, 92)
        Me.numK.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numK.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numK.Name = "numK"
        Me.numK.Size = New System.Drawing.Size(49, 23)
        Me.numK.TabIndex = 18
        Me.numK.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.numK.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'numFBL
        '
        Me.numFBL.Enabled = False
        Me.numFBL.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.numFBL.Location = New System.Drawing.Point(145, 92)
        Me.numFBL.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numFBL.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numFBL.Name = "numFBL"
        Me.numFBL.Size = New System.Drawing.Size(49, 23)
        Me.numFBL.TabIndex = 17
        Me.numFBL.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.numFBL.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'rp7
        '
        Me.rp7.AutoSize = True
        Me.rp7.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.rp7.Location = New System.Drawing.Point(19, 94)
        Me.rp7.Name = "rp7"
        Me.rp7.Size = New System.Drawing.Size(312, 18)
        Me.rp7.TabIndex = 16
        Me.rp7.TabStop = True
        Me.rp7.Text = "自定义  分辨率：        宽：        高： "
        Me.rp7.UseVisualStyleBackColor = True
        '
        'rp6
        '
        Me.rp6.AutoSize = True
        Me.rp6.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.rp6.Location = New System.Drawing.Point(182, 70)
        Me.rp6.Name = "rp6"
        Me.rp6.Size = New System.Drawing.Size(158, 18)
        Me.rp6.TabIndex = 15
        Me.rp6.TabStop = True
        Me.rp6.Text = "分辨率400，409×504"
        Me.rp6.UseVisualStyleBackColor = True
        '
        'rp5
        '
        Me.rp5.AutoSize = True
        Me.rp5.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.rp5.Location = New System.Drawing.Point(18, 70)
        Me.rp5.Name = "rp5"
        Me.rp5.Size = New System.Drawing.Size(158, 18)
        Me.rp5.TabIndex = 14
        Me.rp5.TabStop = True
        Me.rp5.Text = "分辨率350，358×441"
        Me.rp5.UseVisualStyleBackColor = True
        '
        'rp4
        '
        Me.rp4.AutoSize = True
        Me.rp4.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.rp4.Location = New System.Drawing.Point(183, 46)
        Me.rp4.Name = "rp4"
        Me.rp4.Size = New System.Drawing.Size(158, 18)
        Me.rp4.TabIndex = 13
        Me.rp4.TabStop = True
        Me.rp4.Text = "分辨率300，307×378"
        Me.rp4.UseVisualStyleBackColor = True
        '
        'rp3
        '
        Me.rp3.AutoSize = True
        Me.rp3.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.rp3.Location = New System.Drawing.Point(19, 46)
        Me.rp3.Name = "rp3"
        Me.rp3.Size = New System.Drawing.Size(158, 18)
        Me.rp3.TabIndex = 12
        Me.rp3.TabStop = True
        Me.rp3.Text = "分辨率250，256×315"
        Me.rp3.UseVisualStyleBackColor = True
        '
        'rp2
        '
        Me.rp2.AutoSize = True
        Me.rp2.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.rp2.Location = New System.Drawing.Point(183, 22)
        Me.rp2.Name = "rp2"
        Me.rp2.Size = New System.Drawing.Size(158, 18)
        Me.rp2.TabIndex = 11
        Me.rp2.TabStop = True
        Me.rp2.Text = "分辨率200，205×252"
        Me.rp2.UseVisualStyleBackColor = True
        '
        'rp1
        '
        Me.rp1.AutoSize = True
        Me.rp1.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.rp1.Location = New System.Drawing.Point(19, 22)
        Me.rp1.Name = "rp1"
        Me.rp1.Size = New System.Drawing.Size(158, 18)
        Me.rp1.TabIndex = 10
        Me.rp1.TabStop = True
        Me.rp1.Text = "分辨率150，154×189"
        Me.rp1.UseVisualStyleBackColor = True
        '
        'chkXS
        '
        Me.chkXS.AutoSize = True
        Me.chkXS.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.chkXS.Location = New System.Drawing.Point(18, 229)
        Me.chkXS.Name = "chkXS"
        Me.chkXS.Size = New System.Drawing.Size(110, 18)
        Me.chkXS.TabIndex = 0
        Me.chkXS.Text = "显示登陆窗口"
        Me.chkXS.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.labZL)
        Me.GroupBox3.Controls.Add(Me.TrackBar1)
        Me.GroupBox3.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(12, 150)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(382, 68)
        Me.GroupBox3.TabIndex = 12
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "图像压缩质量(数字越大,质量越高)"
        '
        'labZL
        '
        Me.labZL.AutoSize = True
        Me.labZL.Font = New System.Drawing.Font("宋体", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.labZL.Location = New System.Drawing.Point(324, 28)
        Me.labZL.Name = "labZL"
        Me.labZL.Size = New System.Drawing.Size(29, 19)
        Me.labZL.TabIndex = 1
        Me.labZL.Text = "85"
        '
        'TrackBar1
        '
        Me.TrackBar1.Location = New System.Drawing.Point(6, 19)
        Me.TrackBar1.Maximum = 100
        Me.TrackBar1.Minimum = 50
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Size = New System.Drawing.Size(325, 45)
        Me.TrackBar1.TabIndex = 0
        Me.TrackBar1.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.TrackBar1.Value = 85
        '
        'btnBC
        '
        Me.btnBC.Location = New System.Drawing.Point(299, 224)
        Me.btnBC.Name = "btnBC"
        Me.btnBC.Size = New System.Drawing.Size(95, 30)
        Me.btnBC.TabIndex = 13
        Me.btnBC.Text = "保存设置(&S)"
        Me.btnBC.UseVisualStyleBackColor = True
        '
        'frmXTSZ
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(407, 266)
        Me.Controls.Add(Me.chkXS)
        Me.Controls.Add(Me.btnBC)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmXTSZ"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "系统设置(请谨慎修改）"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.numG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numFBL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents numG As System.Windows.Forms.NumericUpDown
    Friend WithEvents numK As System.Windows.Forms.NumericUpDown
    Friend WithEvents numFBL As System.Windows.Forms.NumericUpDown
    Friend WithEvents rp7 As System.Windows.Forms.RadioButton
    Friend WithEvents rp6 As System.Windows.Forms.RadioButton
    Friend WithEvents rp5 As System.Windows.Forms.RadioButton
    Friend WithEvents rp4 As System.Windows.Forms.RadioButton
    Friend WithEvents rp3 As System.Windows.Forms.RadioButton
    Friend WithEvents rp2 As System.Windows.Forms.RadioButton
    Friend WithEvents rp1 As System.Windows.Forms.RadioButton
    Friend WithEvents chkXS As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents labZL As System.Windows.Forms.Label
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents btnBC As System.Windows.Forms.Button
End Class
