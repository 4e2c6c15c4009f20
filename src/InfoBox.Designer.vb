<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class info
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.xcName = New System.Windows.Forms.ComboBox
        Me.xcXL = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.xcImage = New System.Windows.Forms.PictureBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.xcPro = New System.Windows.Forms.PropertyGrid
        Me.coClose = New System.Windows.Forms.Button
        Me.coSave = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.xcImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.xcName)
        Me.GroupBox1.Controls.Add(Me.xcXL)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(21, 21)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(256, 89)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "型材标识"
        '
        'xcName
        '
        Me.xcName.FormattingEnabled = True
        Me.xcName.Location = New System.Drawing.Point(80, 49)
        Me.xcName.Name = "xcName"
        Me.xcName.Size = New System.Drawing.Size(157, 20)
        Me.xcName.TabIndex = 3
        '
        'xcXL
        '
        Me.xcXL.FormattingEnabled = True
        Me.xcXL.Location = New System.Drawing.Point(80, 23)
        Me.xcXL.Name = "xcXL"
        Me.xcXL.Size = New System.Drawing.Size(157, 20)
        Me.xcXL.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(18, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "型材名称"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "型材系列"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.xcImage)
        Me.GroupBox2.Location = New System.Drawing.Point(21, 122)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(256, 191)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "图形预览"
        '
        'xcImage
        '
        Me.xcImage.BackColor = System.Drawing.Color.White
        Me.xcImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.xcImage.InitialImage = Nothing
        Me.xcImage.Location = New System.Drawing.Point(3, 17)
        Me.xcImage.Name = "xcImage"
        Me.xcImage.Size = New System.Drawing.Size(250, 171)
        Me.xcImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.xcImage.TabIndex = 3
        Me.xcImage.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.xcPro)
        Me.GroupBox3.Location = New System.Drawing.Point(292, 21)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(224, 292)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "型材属性"
        '
        'xcPro
        '
        Me.xcPro.Dock = System.Windows.Forms.DockStyle.Fill
        Me.xcPro.Location = New System.Drawing.Point(3, 17)
        Me.xcPro.Name = "xcPro"
        Me.xcPro.Size = New System.Drawing.Size(218, 272)
        Me.xcPro.TabIndex = 0
        '
        'coClose
        '
        Me.coClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.coClose.Location = New System.Drawing.Point(533, 288)
        Me.coClose.Name = "coClose"
        Me.coClose.Size = New System.Drawing.Size(65, 25)
        Me.coClose.TabIndex = 9
        Me.coClose.Text = "关 闭"
        Me.coClose.UseVisualStyleBackColor = True
        '
        'coSave
        '
        Me.coSave.Location = New System.Drawing.Point(533, 257)
        Me.coSave.Name = "coSave"
        Me.coSave.Size = New System.Drawing.Size(64, 25)
        Me.coSave.TabIndex = 8
        Me.coSave.Text = "保 存"
        Me.coSave.UseVisualStyleBackColor = True
        '
        'info
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(618, 338)
        Me.Controls.Add(Me.coClose)
        Me.Controls.Add(Me.coSave)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "info"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "型材属性"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.xcImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents xcName As System.Windows.Forms.ComboBox
    Friend WithEvents xcXL As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents xcImage As System.Windows.Forms.PictureBox
    Friend WithEvents xcPro As System.Windows.Forms.PropertyGrid
    Friend WithEvents coClose As System.Windows.Forms.Button
    Friend WithEvents coSave As System.Windows.Forms.Button
End Class
