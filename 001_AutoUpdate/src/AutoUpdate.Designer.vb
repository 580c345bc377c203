<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class autoUpdate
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(autoUpdate))
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtTitle = New System.Windows.Forms.TextBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.labRW = New System.Windows.Forms.Label
        Me.jdRW = New System.Windows.Forms.ProgressBar
        Me.btnQX = New System.Windows.Forms.Button
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.jdXX = New System.Windows.Forms.ProgressBar
        Me.labXX = New System.Windows.Forms.Label
        Me.SkinEngine1 = New Sunisoft.IrisSkin.SkinEngine(CType(Me, System.ComponentModel.Component))
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.Location = New System.Drawing.Point(114, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(189, 14)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "正在更新以下新版本及特性："
        '
        'txtTitle
        '
        Me.txtTitle.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.txtTitle.Location = New System.Drawing.Point(117, 40)
        Me.txtTitle.Multiline = True
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(241, 112)
        Me.txtTitle.TabIndex = 3
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(12, 40)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(99, 112)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 4
        Me.PictureBox1.TabStop = False
        '
        'labRW
        '
        Me.labRW.AutoSize = True
        Me.labRW.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.labRW.Location = New System.Drawing.Point(12, 161)
        Me.labRW.Name = "labRW"
        Me.labRW.Size = New System.Drawing.Size(28, 14)
        Me.labRW.TabIndex = 5
        Me.labRW.Text = "..."
        '
        'jdRW
        '
        Me.jdRW.Location = New System.Drawing.Point(12, 185)
        Me.jdRW.Name = "jdRW"
        Me.jdRW.Size = New System.Drawing.Size(346, 20)
        Me.jdRW.TabIndex = 6
        '
        'btnQX
        '
        Me.btnQX.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnQX.Location = New System.Drawing.Point(283, 261)
        Me.btnQX.Name = "btnQX"
        Me.btnQX.Size = New System.Drawing.Size(75, 23)
        Me.btnQX.TabIndex = 7
        Me.btnQX.Text = "取消"
        Me.btnQX.UseVisualStyleBackColor = True
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LinkLabel1.Location = New System.Drawing.Point(12, 265)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(63, 14)
        Me.LinkLabel1.TabIndex = 8
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "访问官网"
        '
        'jdXX
        '
        Me.jdXX.Location = New System.Drawing.Point(12, 232)
        Me.jdXX.Name = "jdXX"
        Me.jdXX.Size = New System.Drawing.Size(346, 23)
        Me.jdXX.TabIndex = 10
        '
        'labXX
        '
        Me.labXX.AutoSize = True
        Me.labXX.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.labXX.Location = New System.Drawing.Point(12, 211)
        Me.labXX.Name = "labXX"
        Me.labXX.Size = New System.Drawing.Size(28, 14)
        Me.labXX.TabIndex = 11
        Me.labXX.Text = "..."
        '
        'SkinEngine1
        '
        Me.SkinEngine1.SerialNumber = "YOUR_IRISSKIN_SERIAL_NUMBER"
        Me.SkinEngine1.SkinFile = Nothing
        '
        'autoUpdate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(370, 289)
        Me.Controls.Add(Me.labXX)
        Me.Controls.Add(Me.jdXX)
        Me.Controls.Add(Me.jdRW)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.btnQX)
        Me.Controls.Add(Me.labRW)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.txtTitle)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "autoUpdate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "在线升级"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents labRW As System.Windows.Forms.Label
    Friend WithEvents jdRW As System.Windows.Forms.ProgressBar
    Friend WithEvents btnQX As System.Windows.Forms.Button
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents jdXX As System.Windows.Forms.ProgressBar
    Friend WithEvents labXX As System.Windows.Forms.Label
    Friend WithEvents SkinEngine1 As Sunisoft.IrisSkin.SkinEngine

End Class
