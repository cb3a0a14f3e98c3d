Namespace ZalreVia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 万年历窗口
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
        Me.关闭按钮1 = New Clock.关闭按钮
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.年份框 = New System.Windows.Forms.ComboBox
        Me.月份框 = New System.Windows.Forms.ComboBox
        Me.上一月按钮 = New System.Windows.Forms.Button
        Me.下一月按钮 = New System.Windows.Forms.Button
        Me.上一年按钮 = New System.Windows.Forms.Button
        Me.下一年按钮 = New System.Windows.Forms.Button
        Me.今天按钮 = New System.Windows.Forms.Button
        Me.工具提示控件 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel2 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.时辰框 = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.时辰提示控件 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        '关闭按钮1
        '
        Me.关闭按钮1.BackColor = System.Drawing.Color.Transparent
        Me.关闭按钮1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.关闭按钮1.Location = New System.Drawing.Point(555, -1)
        Me.关闭按钮1.Margin = New System.Windows.Forms.Padding(0)
        Me.关闭按钮1.Name = "关闭按钮1"
        Me.关闭按钮1.Size = New System.Drawing.Size(35, 30)
        Me.关闭按钮1.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("仿宋_GB2312", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(139, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(194, 21)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "上海人民出版社(月历)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("仿宋_GB2312", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(326, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 21)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "withebiz.cower"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("仿宋_GB2312", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(139, 49)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(155, 20)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "阳历日期 上班时间"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("仿宋_GB2312", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(139, 73)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(165, 20)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "农历日期 公历节日"
        '
        '年份框
        '
        Me.年份框.Cursor = System.Windows.Forms.Cursors.Default
        Me.年份框.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.年份框.Font = New System.Drawing.Font("仿宋_GB2312", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.年份框.ForeColor = System.Drawing.Color.Blue
        Me.年份框.FormattingEnabled = True
        Me.年份框.Location = New System.Drawing.Point(181, 15)
        Me.年份框.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.年份框.Name = "年份框"
        Me.年份框.Size = New System.Drawing.Size(58, 28)
        Me.年份框.TabIndex = 13
        '
        '月份框
        '
        Me.月份框.Cursor = System.Windows.Forms.Cursors.Default
        Me.月份框.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.月份框.Font = New System.Drawing.Font("仿宋_GB2312", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.月份框.ForeColor = System.Drawing.Color.Blue
        Me.月份框.FormattingEnabled = True
        Me.月份框.Location = New System.Drawing.Point(266, 15)
        Me.月份框.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.月份框.Name = "月份框"
        Me.月份框.Size = New System.Drawing.Size(40, 28)
        Me.月份框.TabIndex = 14
        '
        '上一月按钮
        '
        Me.上一月按钮.Cursor = System.Windows.Forms.Cursors.Hand
        Me.上一月按钮.Location = New System.Drawing.Point(188, 504)
        Me.上一月按钮.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.上一月按钮.Name = "上一月按钮"
        Me.上一月按钮.Size = New System.Drawing.Size(54, 27)
        Me.上一月按钮.TabIndex = 2
        Me.上一月按钮.Tag = 2
        Me.上一月按钮.Text = "上个月"
        Me.上一月按钮.UseVisualStyleBackColor = True
        '
        '下一月按钮
        '
        Me.下一月按钮.Cursor = System.Windows.Forms.Cursors.Hand
        Me.下一月按钮.Location = New System.Drawing.Point(348, 504)
        Me.下一月按钮.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.下一月按钮.Name = "下一月按钮"
        Me.下一月按钮.Size = New System.Drawing.Size(54, 27)
        Me.下一月按钮.TabIndex = 4
        Me.下一月按钮.Tag = 4
        Me.下一月按钮.Text = "下个月"
        Me.下一月按钮.UseVisualStyleBackColor = True
        '
        '上一年按钮
        '
        Me.上一年按钮.Cursor = System.Windows.Forms.Cursors.Hand
        Me.上一年按钮.Location = New System.Drawing.Point(108, 504)
        Me.上一年按钮.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.上一年按钮.Name = "上一年按钮"
        Me.上一年按钮.Size = New System.Drawing.Size(54, 27)
        Me.上一年按钮.TabIndex = 1
        Me.上一年按钮.Tag = 1
        Me.上一年按钮.Text = "上一年"
        Me.上一年按钮.UseVisualStyleBackColor = True
        '
        '下一年按钮
        '
        Me.下一年按钮.Cursor = System.Windows.Forms.Cursors.Hand
        Me.下一年按钮.Location = New System.Drawing.Point(428, 504)
        Me.下一年按钮.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.下一年按钮.Name = "下一年按钮"
        Me.下一年按钮.Size = New System.Drawing.Size(54, 27)
        Me.下一年按钮.TabIndex = 5
        Me.下一年按钮.Tag = 5
        Me.下一年按钮.Text = "下一年"
        Me.下一年按钮.UseVisualStyleBackColor = True
        '
        '今天按钮
        '
        Me.今天按钮.Cursor = System.Windows.Forms.Cursors.Hand
        Me.今天按钮.Location = New System.Drawing.Point(268, 504)
        Me.今天按钮.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.今天按钮.Name = "今天按钮"
        Me.今天按钮.Size = New System.Drawing.Size(54, 27)
        Me.今天按钮.TabIndex = 0
        Me.今天按钮.Tag = 0
        Me.今天按钮.Text = "今天到"
        Me.今天按钮.UseVisualStyleBackColor = True
        '
        '工具提示控件
        '
        Me.工具提示控件.AutomaticDelay = 50
        Me.工具提示控件.AutoPopDelay = 3000
        Me.工具提示控件.InitialDelay = 50
        Me.工具提示控件.IsBalloon = True
        Me.工具提示控件.ReshowDelay = 50
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Location = New System.Drawing.Point(14, 105)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(561, 391)
        Me.Panel2.TabIndex = 15
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("仿宋_GB2312", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Green
        Me.Label5.Location = New System.Drawing.Point(331, 73)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(107, 20)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "文革日期显示"
        '
        '时辰框
        '
        Me.时辰框.Font = New System.Drawing.Font("仿宋_GB2312", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.时辰框.FormattingEnabled = True
        Me.时辰框.Location = New System.Drawing.Point(329, 49)
        Me.时辰框.Name = "时辰框"
        Me.时辰框.Size = New System.Drawing.Size(136, 25)
        Me.时辰框.TabIndex = 18
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("仿宋_GB2312", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(319, 49)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(131, 28)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "时辰(子时)"
        Me.时辰提示控件.SetToolTip(Me.Label6, "时辰计算说明：晚子时和早子时都是23时-24时，所以子时包含了第二天早上的0时-1时" & _
                "，丑、寅、卯、辰、巳、午、未、申、酉、戌、亥时类推！")
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("仿宋_GB2312", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(374, 19)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(51, 20)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "星期日"
        '
        '时辰提示控件
        '
        Me.时辰提示控件.AutomaticDelay = 50
        Me.时辰提示控件.AutoPopDelay = 5000
        Me.时辰提示控件.InitialDelay = 50
        Me.时辰提示控件.ReshowDelay = 50
        '
        '万年历窗口
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(590, 543)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.时辰框)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.今天按钮)
        Me.Controls.Add(Me.上一月按钮)
        Me.Controls.Add(Me.月份框)
        Me.Controls.Add(Me.下一年按钮)
        Me.Controls.Add(Me.年份框)
        Me.Controls.Add(Me.上一年按钮)
        Me.Controls.Add(Me.下一月按钮)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.关闭按钮1)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("仿宋_GB2312", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "万年历窗口"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents 关闭按钮1 As Clock.关闭按钮
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents 年份框 As System.Windows.Forms.ComboBox
    Friend WithEvents 月份框 As System.Windows.Forms.ComboBox
    Friend WithEvents 上一月按钮 As System.Windows.Forms.Button
    Friend WithEvents 下一月按钮 As System.Windows.Forms.Button
    Friend WithEvents 上一年按钮 As System.Windows.Forms.Button
    Friend WithEvents 下一年按钮 As System.Windows.Forms.Button
    Friend WithEvents 今天按钮 As System.Windows.Forms.Button
    Private WithEvents 工具提示控件 As System.Windows.Forms.ToolTip
    Friend WithEvents Panel2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents 时辰框 As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents 时辰提示控件 As System.Windows.Forms.ToolTip

End Class
End Namespace
