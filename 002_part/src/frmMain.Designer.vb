<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.btnDR = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel
        Me.cmbSheBei = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel
        Me.cmbDX = New System.Windows.Forms.ToolStripComboBox
        Me.btnLJSB = New System.Windows.Forms.ToolStripButton
        Me.btnSBSX = New System.Windows.Forms.ToolStripButton
        Me.btnGBSB = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.btnYJYS = New System.Windows.Forms.ToolStripButton
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.labRJGX = New System.Windows.Forms.ToolStripStatusLabel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnWJDR = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.labXXBSM = New System.Windows.Forms.Label
        Me.labSFZH = New System.Windows.Forms.Label
        Me.labXM = New System.Windows.Forms.Label
        Me.labBH = New System.Windows.Forms.Label
        Me.labNJ = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnPZ = New System.Windows.Forms.Button
        Me.picZP = New System.Windows.Forms.PictureBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.VideoSourcePlayer = New AForge.Controls.VideoSourcePlayer
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.OFD = New System.Windows.Forms.OpenFileDialog
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.btnXTSZ = New System.Windows.Forms.ToolStripButton
        Me.BS = New System.Windows.Forms.BindingSource(Me.components)
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.picZP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnDR, Me.ToolStripSeparator1, Me.ToolStripLabel1, Me.cmbSheBei, Me.ToolStripLabel2, Me.cmbDX, Me.btnLJSB, Me.btnSBSX, Me.btnGBSB, Me.ToolStripSeparator2, Me.ToolStripButton1, Me.btnYJYS, Me.ToolStripSeparator3, Me.btnXTSZ})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1103, 48)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnDR
        '
        Me.btnDR.Image = CType(resources.GetObject("btnDR.Image"), System.Drawing.Image)
        Me.btnDR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDR.Name = "btnDR"
        Me.btnDR.Size = New System.Drawing.Size(81, 45)
        Me.btnDR.Text = "导入数据(F2)"
        Me.btnDR.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 48)
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(59, 45)
        Me.ToolStripLabel1.Text = "摄像设备:"
        '
        'cmbSheBei
        '
        Me.cmbSheBei.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSheBei.Name = "cmbSheBei"
        Me.cmbSheBei.Size = New System.Drawing.Size(260, 48)
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(59, 45)
        Me.ToolStripLabel2.Text = "图像尺寸:"
        '
        'cmbDX
        '
        Me.cmbDX.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDX.Name = "cmbDX"
        Me.cmbDX.Size = New System.Drawing.Size(200, 48)
        '
        'btnLJSB
        '
        Me.btnLJSB.Enabled = False
        Me.btnLJSB.Image = CType(resources.GetObject("btnLJSB.Image"), System.Drawing.Image)
        Me.btnLJSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnLJSB.Name = "btnLJSB"
        Me.btnLJSB.Size = New System.Drawing.Size(57, 45)
        Me.btnLJSB.Text = "连接(F3)"
        Me.btnLJSB.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnSBSX
        '
        Me.btnSBSX.Enabled = False
        Me.btnSBSX.Image = CType(resources.GetObject("btnSBSX.Image"), System.Drawing.Image)
        Me.btnSBSX.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSBSX.Name = "btnSBSX"
        Me.btnSBSX.Size = New System.Drawing.Size(57, 45)
        Me.btnSBSX.Text = "属性(F4)"
        Me.btnSBSX.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnGBSB
        '
        Me.btnGBSB.Enabled = False
        Me.btnGBSB.Image = CType(resources.GetObject("btnGBSB.Image"), System.Drawing.Image)
        Me.btnGBSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnGBSB.Name = "btnGBSB"
        Me.btnGBSB.Size = New System.Drawing.Size(57, 45)
        Me.btnGBSB.Text = "关闭(F5)"
        Me.btnGBSB.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 48)
        '
        'btnYJYS
        '
        Me.btnYJYS.Image = CType(resources.GetObject("btnYJYS.Image"), System.Drawing.Image)
        Me.btnYJYS.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnYJYS.Name = "btnYJYS"
        Me.btnYJYS.Size = New System.Drawing.Size(60, 45)
        Me.btnYJYS.Text = "一键压缩"
        Me.btnYJYS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.labRJGX})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 734)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1103, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Image = CType(resources.GetObject("ToolStripStatusLabel1.Image"), System.Drawing.Image)
        Me.ToolStripStatusLabel1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(1001, 17)
        Me.ToolStripStatusLabel1.Spring = True
        Me.ToolStripStatusLabel1.Text = "联系电话：10000000000       QQ:10000001         QQ交流群：10000002       网址：http:/" & _
            "/www.photo-collector.example/caiji"
        Me.ToolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labRJGX
        '
        Me.labRJGX.Font = New System.Drawing.Font("微软雅黑", 9.0!, CType(((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic) _
                        Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.labRJGX.ForeColor = System.Drawing.Color.Navy
        Me.labRJGX.IsLink = True
        Me.labRJGX.Name = "labRJGX"
        Me.labRJGX.Size = New System.Drawing.Size(56, 17)
        Me.labRJGX.Text = "软件更新"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnWJDR)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.labXXBSM)
        Me.Panel1.Controls.Add(Me.labSFZH)
        Me.Panel1.Controls.Add(Me.labXM)
        Me.Panel1.Controls.Add(Me.labBH)
        Me.Panel1.Controls.Add(Me.labNJ)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.btnPZ)
        Me.Panel1.Controls.Add(Me.picZP)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(751, 48)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(352, 686)
        Me.Panel1.TabIndex = 2
        '
        'btnWJDR
        '
        Me.btnWJDR.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnWJDR.Enabled = False
        Me.btnWJDR.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnWJDR.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnWJDR.ImageIndex = 0
        Me.btnWJDR.Location = New System.Drawing.Point(217, 646)
        Me.btnWJDR.Name = "btnWJDR"
        Me.btnWJDR.Size = New System.Drawing.Size(100, 26)
        Me.btnWJDR.TabIndex = 15
        Me.btnWJDR.Text = "文件导入(&D)"
        Me.btnWJDR.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(20, 433)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(96, 23)
        Me.Button1.TabIndex = 14
        Me.Button1.Text = "5秒一张测试"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'labXXBSM
        '
        Me.labXXBSM.AutoSize = True
        Me.labXXBSM.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.labXXBSM.ForeColor = System.Drawing.Color.Red
        Me.labXXBSM.Location = New System.Drawing.Point(99, 469)
        Me.labXXBSM.Name = "labXXBSM"
        Me.labXXBSM.Size = New System.Drawing.Size(0, 14)
        Me.labXXBSM.TabIndex = 13
        '
        'labSFZH
        '
        Me.labSFZH.AutoSize = True
        Me.labSFZH.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.labSFZH.ForeColor = System.Drawing.Color.Red
        Me.labSFZH.Location = New System.Drawing.Point(181, 602)
        Me.labSFZH.Name = "labSFZH"
        Me.labSFZH.Size = New System.Drawing.Size(31, 14)
        Me.labSFZH.TabIndex = 12
        Me.labSFZH.Text = "..."
        '
        'labXM
        '
        Me.labXM.AutoSize = True
        Me.labXM.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.labXM.ForeColor = System.Drawing.Color.Red
        Me.labXM.Location = New System.Drawing.Point(227, 547)
        Me.labXM.Name = "labXM"
        Me.labXM.Size = New System.Drawing.Size(31, 14)
        Me.labXM.TabIndex = 11
        Me.labXM.Text = "..."
        '
        'labBH
        '
        Me.labBH.AutoSize = True
        Me.labBH.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.labBH.ForeColor = System.Drawing.Color.Red
        Me.labBH.Location = New System.Drawing.Point(227, 522)
        Me.labBH.Name = "labBH"
        Me.labBH.Size = New System.Drawing.Size(31, 14)
        Me.labBH.TabIndex = 10
        Me.labBH.Text = "..."
        '
        'labNJ
        '
        Me.labNJ.AutoSize = True
        Me.labNJ.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.labNJ.ForeColor = System.Drawing.Color.Red
        Me.labNJ.Location = New System.Drawing.Point(227, 496)
        Me.labNJ.Name = "labNJ"
        Me.labNJ.Size = New System.Drawing.Size(31, 14)
        Me.labNJ.TabIndex = 9
        Me.labNJ.Text = "..."
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label5.Location = New System.Drawing.Point(181, 576)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 14)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "身份证号："
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label4.Location = New System.Drawing.Point(181, 547)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(49, 14)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "姓名："
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label3.Location = New System.Drawing.Point(181, 522)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(49, 14)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "班号："
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label2.Location = New System.Drawing.Point(181, 496)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 14)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "年级："
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(27, 471)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 12)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "学校标识码："
        '
        'btnPZ
        '
        Me.btnPZ.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPZ.Enabled = False
        Me.btnPZ.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnPZ.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPZ.ImageIndex = 0
        Me.btnPZ.Location = New System.Drawing.Point(122, 419)
        Me.btnPZ.Name = "btnPZ"
        Me.btnPZ.Size = New System.Drawing.Size(100, 37)
        Me.btnPZ.TabIndex = 3
        Me.btnPZ.Text = "拍照(&F1)"
        Me.btnPZ.UseVisualStyleBackColor = False
        '
        'picZP
        '
        Me.picZP.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picZP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picZP.Location = New System.Drawing.Point(29, 492)
        Me.picZP.Name = "picZP"
        Me.picZP.Size = New System.Drawing.Size(146, 180)
        Me.picZP.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picZP.TabIndex = 2
        Me.picZP.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.VideoSourcePlayer)
        Me.Panel2.Location = New System.Drawing.Point(16, 13)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(325, 400)
        Me.Panel2.TabIndex = 0
        '
        'VideoSourcePlayer
        '
        Me.VideoSourcePlayer.Location = New System.Drawing.Point(-97, -2)
        Me.VideoSourcePlayer.Name = "VideoSourcePlayer"
        Me.VideoSourcePlayer.Size = New System.Drawing.Size(533, 400)
        Me.VideoSourcePlayer.TabIndex = 4
        Me.VideoSourcePlayer.Text = "VideoSourcePlayer1"
        Me.VideoSourcePlayer.VideoSource = Nothing
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeColumns = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.AutoGenerateColumns = False
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.ColumnHeadersHeight = 25
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column5, Me.Column2, Me.Column3, Me.Column4})
        Me.DataGridView1.DataSource = Me.BS
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 48)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridView1.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridView1.RowTemplate.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridView1.RowTemplate.Height = 23
        Me.DataGridView1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(751, 686)
        Me.DataGridView1.TabIndex = 3
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column1.DataPropertyName = "xxsbm"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle2
        Me.Column1.HeaderText = "学校标识码"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column5
        '
        Me.Column5.DataPropertyName = "nj"
        Me.Column5.HeaderText = "年级"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column5.Width = 80
        '
        'Column2
        '
        Me.Column2.DataPropertyName = "bh"
        Me.Column2.HeaderText = "班号"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column2.Width = 80
        '
        'Column3
        '
        Me.Column3.DataPropertyName = "xm"
        Me.Column3.HeaderText = "姓名"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column3.Width = 80
        '
        'Column4
        '
        Me.Column4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column4.DataPropertyName = "sfzh"
        Me.Column4.HeaderText = "身份证号"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'OFD
        '
        Me.OFD.FileName = "OpenFileDialog1"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "259.png")
        Me.ImageList1.Images.SetKeyName(1, "11111.png")
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 48)
        '
        'btnXTSZ
        '
        Me.btnXTSZ.Image = CType(resources.GetObject("btnXTSZ.Image"), System.Drawing.Image)
        Me.btnXTSZ.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnXTSZ.Name = "btnXTSZ"
        Me.btnXTSZ.Size = New System.Drawing.Size(60, 45)
        Me.btnXTSZ.Text = "系统设置"
        Me.btnXTSZ.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(60, 45)
        Me.ToolStripButton1.Text = "未照统计"
        Me.ToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1103, 756)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "照片采集器"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.picZP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnDR As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents cmbSheBei As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents cmbDX As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents btnLJSB As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnSBSX As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnGBSB As System.Windows.Forms.ToolStripButton
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents picZP As System.Windows.Forms.PictureBox
    Friend WithEvents btnPZ As System.Windows.Forms.Button
    Friend WithEvents VideoSourcePlayer As AForge.Controls.VideoSourcePlayer
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents OFD As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents labXXBSM As System.Windows.Forms.Label
    Friend WithEvents labSFZH As System.Windows.Forms.Label
    Friend WithEvents labXM As System.Windows.Forms.Label
    Friend WithEvents labBH As System.Windows.Forms.Label
    Friend WithEvents labNJ As System.Windows.Forms.Label
    Friend WithEvents BS As System.Windows.Forms.BindingSource
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnWJDR As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnYJYS As System.Windows.Forms.ToolStripButton
    Friend WithEvents labRJGX As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnXTSZ As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton

End Class
