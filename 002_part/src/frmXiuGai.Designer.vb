<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmXiuGai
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

    '注意:  以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.tbY = New System.Windows.Forms.TrackBar()
        Me.tbX = New System.Windows.Forms.TrackBar()
        Me.btnQD = New System.Windows.Forms.Button()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(448, 320)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox2.Location = New System.Drawing.Point(517, 12)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(260, 320)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 2
        Me.PictureBox2.TabStop = False
        '
        'tbY
        '
        Me.tbY.Location = New System.Drawing.Point(466, 12)
        Me.tbY.Name = "tbY"
        Me.tbY.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.tbY.Size = New System.Drawing.Size(45, 320)
        Me.tbY.TabIndex = 3
        Me.tbY.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        'tbX
        '
        Me.tbX.Location = New System.Drawing.Point(12, 340)
        Me.tbX.Name = "tbX"
        Me.tbX.Size = New System.Drawing.Size(448, 45)
        Me.tbX.TabIndex = 4
        Me.tbX.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        'btnQD
        '
        Me.btnQD.Location = New System.Drawing.Point(598, 340)
        Me.btnQD.Name = "btnQD"
        Me.btnQD.Size = New System.Drawing.Size(111, 30)
        Me.btnQD.TabIndex = 5
        Me.btnQD.Text = "确定修改(&O)"
        Me.btnQD.UseVisualStyleBackColor = True
        '
        'frmXiuGai
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(794, 383)
        Me.Controls.Add(Me.btnQD)
        Me.Controls.Add(Me.tbX)
        Me.Controls.Add(Me.tbY)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmXiuGai"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "图片修改"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents tbY As System.Windows.Forms.TrackBar
    Friend WithEvents tbX As System.Windows.Forms.TrackBar
    Friend WithEvents btnQD As System.Windows.Forms.Button
End Class
