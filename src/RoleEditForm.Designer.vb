<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RoleEditForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RoleEditForm))
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.角色ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.新增角色ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.删除角色ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.编辑ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.新增数据列ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.修改列标题ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.删除数据列ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.清除列数据ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.交换列数据ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.快捷键ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.快捷键操作ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.快捷1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.快捷2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.快捷3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.快捷4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.快捷5ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.快捷6ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.快捷7ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.快捷8ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.快捷9ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.快捷10ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.绑定列ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.设置快捷键ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.使用Excel编辑数据ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Flush_Timer = New System.Windows.Forms.Timer(Me.components)
        Me.调整角色顺序及IDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(12, 27)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowTemplate.Height = 23
        Me.DataGridView1.Size = New System.Drawing.Size(568, 334)
        Me.DataGridView1.TabIndex = 0
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.角色ToolStripMenuItem, Me.编辑ToolStripMenuItem, Me.快捷键ToolStripMenuItem, Me.使用Excel编辑数据ToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(592, 25)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        '角色ToolStripMenuItem
        '
        Me.角色ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.新增角色ToolStripMenuItem, Me.删除角色ToolStripMenuItem, Me.调整角色顺序及IDToolStripMenuItem})
        Me.角色ToolStripMenuItem.Name = "角色ToolStripMenuItem"
        Me.角色ToolStripMenuItem.Size = New System.Drawing.Size(44, 21)
        Me.角色ToolStripMenuItem.Text = "角色"
        '
        '新增角色ToolStripMenuItem
        '
        Me.新增角色ToolStripMenuItem.Name = "新增角色ToolStripMenuItem"
        Me.新增角色ToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.新增角色ToolStripMenuItem.Text = "新增角色"
        '
        '删除角色ToolStripMenuItem
        '
        Me.删除角色ToolStripMenuItem.Name = "删除角色ToolStripMenuItem"
        Me.删除角色ToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.删除角色ToolStripMenuItem.Text = "删除角色"
        '
        '编辑ToolStripMenuItem
        '
        Me.编辑ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.新增数据列ToolStripMenuItem, Me.修改列标题ToolStripMenuItem, Me.删除数据列ToolStripMenuItem, Me.ToolStripSeparator1, Me.清除列数据ToolStripMenuItem, Me.交换列数据ToolStripMenuItem})
        Me.编辑ToolStripMenuItem.Name = "编辑ToolStripMenuItem"
        Me.编辑ToolStripMenuItem.Size = New System.Drawing.Size(44, 21)
        Me.编辑ToolStripMenuItem.Text = "编辑"
        '
        '新增数据列ToolStripMenuItem
        '
        Me.新增数据列ToolStripMenuItem.Name = "新增数据列ToolStripMenuItem"
        Me.新增数据列ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.新增数据列ToolStripMenuItem.Text = "新增数据列"
        '
        '修改列标题ToolStripMenuItem
        '
        Me.修改列标题ToolStripMenuItem.Name = "修改列标题ToolStripMenuItem"
        Me.修改列标题ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.修改列标题ToolStripMenuItem.Text = "修改列标题"
        '
        '删除数据列ToolStripMenuItem
        '
        Me.删除数据列ToolStripMenuItem.Name = "删除数据列ToolStripMenuItem"
        Me.删除数据列ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.删除数据列ToolStripMenuItem.Text = "删除数据列"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(133, 6)
        '
        '清除列数据ToolStripMenuItem
        '
        Me.清除列数据ToolStripMenuItem.Name = "清除列数据ToolStripMenuItem"
        Me.清除列数据ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.清除列数据ToolStripMenuItem.Text = "清除列数据"
        '
        '交换列数据ToolStripMenuItem
        '
        Me.交换列数据ToolStripMenuItem.Name = "交换列数据ToolStripMenuItem"
        Me.交换列数据ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.交换列数据ToolStripMenuItem.Text = "交换列数据"
        '
        '快捷键ToolStripMenuItem
        '
        Me.快捷键ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.快捷键操作ToolStripMenuItem, Me.绑定列ToolStripMenuItem, Me.设置快捷键ToolStripMenuItem})
        Me.快捷键ToolStripMenuItem.Name = "快捷键ToolStripMenuItem"
        Me.快捷键ToolStripMenuItem.Size = New System.Drawing.Size(56, 21)
        Me.快捷键ToolStripMenuItem.Text = "快捷键"
        '
        '快捷键操作ToolStripMenuItem
        '
        Me.快捷键操作ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.快捷1ToolStripMenuItem, Me.快捷2ToolStripMenuItem, Me.快捷3ToolStripMenuItem, Me.快捷4ToolStripMenuItem, Me.快捷5ToolStripMenuItem, Me.快捷6ToolStripMenuItem, Me.快捷7ToolStripMenuItem, Me.快捷8ToolStripMenuItem, Me.快捷9ToolStripMenuItem, Me.快捷10ToolStripMenuItem})
        Me.快捷键操作ToolStripMenuItem.Name = "快捷键操作ToolStripMenuItem"
        Me.快捷键操作ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.快捷键操作ToolStripMenuItem.Text = "快捷键操作"
        '
        '快捷1ToolStripMenuItem
        '
        Me.快捷1ToolStripMenuItem.Name = "快捷1ToolStripMenuItem"
        Me.快捷1ToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.快捷1ToolStripMenuItem.Text = "快捷1"
        '
        '快捷2ToolStripMenuItem
        '
        Me.快捷2ToolStripMenuItem.Name = "快捷2ToolStripMenuItem"
        Me.快捷2ToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.快捷2ToolStripMenuItem.Text = "快捷2"
        '
        '快捷3ToolStripMenuItem
        '
        Me.快捷3ToolStripMenuItem.Name = "快捷3ToolStripMenuItem"
        Me.快捷3ToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.快捷3ToolStripMenuItem.Text = "快捷3"
        '
        '快捷4ToolStripMenuItem
        '
        Me.快捷4ToolStripMenuItem.Name = "快捷4ToolStripMenuItem"
        Me.快捷4ToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.快捷4ToolStripMenuItem.Text = "快捷4"
        '
        '快捷5ToolStripMenuItem
        '
        Me.快捷5ToolStripMenuItem.Name = "快捷5ToolStripMenuItem"
        Me.快捷5ToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.快捷5ToolStripMenuItem.Text = "快捷5"
        '
        '快捷6ToolStripMenuItem
        '
        Me.快捷6ToolStripMenuItem.Name = "快捷6ToolStripMenuItem"
        Me.快捷6ToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.快捷6ToolStripMenuItem.Text = "快捷6"
        '
        '快捷7ToolStripMenuItem
        '
        Me.快捷7ToolStripMenuItem.Name = "快捷7ToolStripMenuItem"
        Me.快捷7ToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.快捷7ToolStripMenuItem.Text = "快捷7"
        '
        '快捷8ToolStripMenuItem
        '
        Me.快捷8ToolStripMenuItem.Name = "快捷8ToolStripMenuItem"
        Me.快捷8ToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.快捷8ToolStripMenuItem.Text = "快捷8"
        '
        '快捷9ToolStripMenuItem
        '
        Me.快捷9ToolStripMenuItem.Name = "快捷9ToolStripMenuItem"
        Me.快捷9ToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.快捷9ToolStripMenuItem.Text = "快捷9"
        '
        '快捷10ToolStripMenuItem
        '
        Me.快捷10ToolStripMenuItem.Name = "快捷10ToolStripMenuItem"
        Me.快捷10ToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.快捷10ToolStripMenuItem.Text = "快捷10"
        '
        '绑定列ToolStripMenuItem
        '
        Me.绑定列ToolStripMenuItem.Name = "绑定列ToolStripMenuItem"
        Me.绑定列ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.绑定列ToolStripMenuItem.Text = "绑定列"
        '
        '设置快捷键ToolStripMenuItem
        '
        Me.设置快捷键ToolStripMenuItem.Name = "设置快捷键ToolStripMenuItem"
        Me.设置快捷键ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.设置快捷键ToolStripMenuItem.Text = "设置快捷键"
        '
        '使用Excel编辑数据ToolStripMenuItem
        '
        Me.使用Excel编辑数据ToolStripMenuItem.Name = "使用Excel编辑数据ToolStripMenuItem"
        Me.使用Excel编辑数据ToolStripMenuItem.Size = New System.Drawing.Size(121, 21)
        Me.使用Excel编辑数据ToolStripMenuItem.Text = "使用Excel编辑数据"
        '
        'Flush_Timer
        '
        Me.Flush_Timer.Enabled = True
        Me.Flush_Timer.Interval = 1000
        '
        '调整角色顺序及IDToolStripMenuItem
        '
        Me.调整角色顺序及IDToolStripMenuItem.Name = "调整角色顺序及IDToolStripMenuItem"
        Me.调整角色顺序及IDToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.调整角色顺序及IDToolStripMenuItem.Text = "调整角色顺序及ID"
        '
        'RoleEditForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(592, 373)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.DataGridView1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "RoleEditForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "角色台账"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents 角色ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 新增角色ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除角色ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 编辑ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 新增数据列ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除数据列ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 清除列数据ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 交换列数据ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 快捷键ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 绑定列ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 设置快捷键ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 快捷键操作ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 快捷1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 快捷2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 快捷3ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 快捷4ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 快捷5ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 快捷6ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 快捷7ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 快捷8ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 快捷9ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 快捷10ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 修改列标题ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Flush_Timer As System.Windows.Forms.Timer
    Friend WithEvents 使用Excel编辑数据ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 调整角色顺序及IDToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
