<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.角色台账ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.数据查看器ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.每日任务ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.补丁管理器ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.ListBox2 = New System.Windows.Forms.ListBox()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.角色台账ToolStripMenuItem, Me.数据查看器ToolStripMenuItem, Me.每日任务ToolStripMenuItem, Me.补丁管理器ToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(384, 25)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        '角色台账ToolStripMenuItem
        '
        Me.角色台账ToolStripMenuItem.Name = "角色台账ToolStripMenuItem"
        Me.角色台账ToolStripMenuItem.Size = New System.Drawing.Size(68, 21)
        Me.角色台账ToolStripMenuItem.Text = "角色台账"
        '
        '数据查看器ToolStripMenuItem
        '
        Me.数据查看器ToolStripMenuItem.Name = "数据查看器ToolStripMenuItem"
        Me.数据查看器ToolStripMenuItem.Size = New System.Drawing.Size(80, 21)
        Me.数据查看器ToolStripMenuItem.Text = "数据查看器"
        '
        '每日任务ToolStripMenuItem
        '
        Me.每日任务ToolStripMenuItem.Name = "每日任务ToolStripMenuItem"
        Me.每日任务ToolStripMenuItem.Size = New System.Drawing.Size(68, 21)
        Me.每日任务ToolStripMenuItem.Text = "每日任务"
        '
        '补丁管理器ToolStripMenuItem
        '
        Me.补丁管理器ToolStripMenuItem.Name = "补丁管理器ToolStripMenuItem"
        Me.补丁管理器ToolStripMenuItem.Size = New System.Drawing.Size(80, 21)
        Me.补丁管理器ToolStripMenuItem.Text = "补丁管理器"
        '
        'ListBox1
        '
        Me.ListBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 12
        Me.ListBox1.Location = New System.Drawing.Point(12, 28)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(200, 316)
        Me.ListBox1.TabIndex = 1
        '
        'ListBox2
        '
        Me.ListBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListBox2.FormattingEnabled = True
        Me.ListBox2.ItemHeight = 12
        Me.ListBox2.Location = New System.Drawing.Point(218, 28)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(154, 316)
        Me.ListBox2.TabIndex = 2
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 361)
        Me.Controls.Add(Me.ListBox2)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DNF多号管理器"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents 角色台账ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 数据查看器ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 每日任务ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 补丁管理器ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ListBox1 As ListBox
    Friend WithEvents ListBox2 As ListBox
End Class
