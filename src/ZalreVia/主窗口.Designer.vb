Namespace ZalreVia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 主窗口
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
        Me.components = New System.ComponentModel.Container()
        Me.右键菜单 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.万年历菜单项 = New System.Windows.Forms.ToolStripMenuItem()
        Me.关于菜单项 = New System.Windows.Forms.ToolStripMenuItem()
        Me.退出菜单项 = New System.Windows.Forms.ToolStripMenuItem()
        Me.时钟显示区 = New System.Windows.Forms.PictureBox()
        Me.时钟计时器 = New System.Windows.Forms.Timer(Me.components)
        Me.右键菜单.SuspendLayout()
        CType(Me.时钟显示区, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '右键菜单
        '
        Me.右键菜单.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.万年历菜单项, Me.关于菜单项, Me.退出菜单项})
        Me.右键菜单.Name = "右键菜单"
        '
        '万年历菜单项
        '
        Me.万年历菜单项.Name = "万年历菜单项"
        Me.万年历菜单项.Text = "万年历"
        '
        '关于菜单项
        '
        Me.关于菜单项.Name = "关于菜单项"
        Me.关于菜单项.Text = "关于"
        '
        '退出菜单项
        '
        Me.退出菜单项.Name = "退出菜单项"
        Me.退出菜单项.Text = "退出"
        '
        '时钟显示区
        '
        Me.时钟显示区.BackColor = System.Drawing.Color.White
        Me.时钟显示区.ContextMenuStrip = Me.右键菜单
        Me.时钟显示区.Dock = System.Windows.Forms.DockStyle.Fill
        Me.时钟显示区.Name = "时钟显示区"
        Me.时钟显示区.TabStop = False
        '
        '时钟计时器
        '
        Me.时钟计时器.Enabled = True
        Me.时钟计时器.Interval = 1000
        '
        '主窗口
        '
        Me.ClientSize = New System.Drawing.Size(220, 220)
        Me.ContextMenuStrip = Me.右键菜单
        Me.Controls.Add(Me.时钟显示区)
        Me.Name = "主窗口"
        Me.Text = "时钟"
        Me.右键菜单.ResumeLayout(False)
        CType(Me.时钟显示区, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents 右键菜单 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 万年历菜单项 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 关于菜单项 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 退出菜单项 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 时钟显示区 As System.Windows.Forms.PictureBox
    Friend WithEvents 时钟计时器 As System.Windows.Forms.Timer
End Class
End Namespace
