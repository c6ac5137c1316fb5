<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SetFrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SetFrm))
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmbimg = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.LB = New System.Windows.Forms.Label()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.图片飘浮miniflyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.miniflyToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miniflyToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.时间提醒ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.时间提醒ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.时间提醒ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.托盘菜单WMENUToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WMENUToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.WMENUToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.btnChangePath = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.insertSecondmnu = New System.Windows.Forms.Button()
        Me.insertMainmnu = New System.Windows.Forms.Button()
        Me.delMainmnu = New System.Windows.Forms.Button()
        Me.delSecondmnu = New System.Windows.Forms.Button()
        Me.AddMenu = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(121, 20)
        Me.TextBox1.MaxLength = 20
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(147, 21)
        Me.TextBox1.TabIndex = 0
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(121, 54)
        Me.TextBox2.MaxLength = 20
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(147, 21)
        Me.TextBox2.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 12)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "1.主菜单名称："
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(101, 12)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "2.次级菜单名称："
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(121, 88)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(265, 21)
        Me.TextBox3.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(17, 92)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(89, 12)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "3.可访问路径："
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(121, 20)
        Me.ComboBox1.MaxDropDownItems = 100
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(163, 20)
        Me.ComboBox1.TabIndex = 8
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(121, 54)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(163, 20)
        Me.ComboBox2.TabIndex = 9
        '
        'Button3
        '
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button3.Location = New System.Drawing.Point(408, 499)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(82, 34)
        Me.Button3.TabIndex = 18
        Me.Button3.Text = "关于WMENU"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'cmbimg
        '
        Me.cmbimg.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbimg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbimg.Font = New System.Drawing.Font("微软雅黑", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.cmbimg.FormattingEnabled = True
        Me.cmbimg.Location = New System.Drawing.Point(121, 122)
        Me.cmbimg.Name = "cmbimg"
        Me.cmbimg.Size = New System.Drawing.Size(85, 28)
        Me.cmbimg.TabIndex = 23
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(17, 131)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(101, 12)
        Me.Label5.TabIndex = 24
        Me.Label5.Text = "4.菜单图片像素："
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(19, 498)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(144, 16)
        Me.CheckBox2.TabIndex = 28
        Me.CheckBox2.Text = "添加文件右键快捷菜单"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'TextBox4
        '
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox4.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TextBox4.Location = New System.Drawing.Point(17, 280)
        Me.TextBox4.Multiline = True
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.ReadOnly = True
        Me.TextBox4.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox4.Size = New System.Drawing.Size(473, 204)
        Me.TextBox4.TabIndex = 29
        Me.TextBox4.Text = resources.GetString("TextBox4.Text")
        Me.TextBox4.Visible = False
        '
        'LB
        '
        Me.LB.AllowDrop = True
        Me.LB.BackColor = System.Drawing.SystemColors.Control
        Me.LB.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LB.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.LB.Font = New System.Drawing.Font("微软雅黑", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LB.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.LB.Location = New System.Drawing.Point(17, 179)
        Me.LB.Name = "LB"
        Me.LB.Size = New System.Drawing.Size(287, 83)
        Me.LB.TabIndex = 30
        Me.LB.Text = "拖拽一个文件进这里获取路径"
        Me.LB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button4
        '
        Me.Button4.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.Button4.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gold
        Me.Button4.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button4.Location = New System.Drawing.Point(305, 498)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(82, 34)
        Me.Button4.TabIndex = 32
        Me.Button4.Text = "微信打赏"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(223, 119)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(107, 16)
        Me.RadioButton1.TabIndex = 33
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "仅缩放图片像素"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(223, 139)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(119, 16)
        Me.RadioButton2.TabIndex = 34
        Me.RadioButton2.Text = "图片加载所选尺寸"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(19, 520)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(84, 16)
        Me.CheckBox1.TabIndex = 35
        Me.CheckBox1.Text = "开机自启动"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button5.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gold
        Me.Button5.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button5.Location = New System.Drawing.Point(310, 179)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(83, 34)
        Me.Button5.TabIndex = 41
        Me.Button5.Text = "增大字号"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button6.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gold
        Me.Button6.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.Button6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button6.Location = New System.Drawing.Point(310, 228)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(83, 34)
        Me.Button6.TabIndex = 42
        Me.Button6.Text = "缩小字号"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Font = New System.Drawing.Font("Microsoft YaHei UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.图片飘浮miniflyToolStripMenuItem, Me.时间提醒ToolStripMenuItem, Me.托盘菜单WMENUToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ContextMenuStrip1.ShowImageMargin = False
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(150, 70)
        '
        '图片飘浮miniflyToolStripMenuItem
        '
        Me.图片飘浮miniflyToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miniflyToolStripMenuItem1, Me.miniflyToolStripMenuItem2})
        Me.图片飘浮miniflyToolStripMenuItem.Name = "图片飘浮miniflyToolStripMenuItem"
        Me.图片飘浮miniflyToolStripMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.图片飘浮miniflyToolStripMenuItem.Text = "图片飘浮minifly"
        '
        'miniflyToolStripMenuItem1
        '
        Me.miniflyToolStripMenuItem1.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.miniflyToolStripMenuItem1.Name = "miniflyToolStripMenuItem1"
        Me.miniflyToolStripMenuItem1.Size = New System.Drawing.Size(184, 22)
        Me.miniflyToolStripMenuItem1.Text = "地址：联想应用商店"
        '
        'miniflyToolStripMenuItem2
        '
        Me.miniflyToolStripMenuItem2.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.miniflyToolStripMenuItem2.Name = "miniflyToolStripMenuItem2"
        Me.miniflyToolStripMenuItem2.Size = New System.Drawing.Size(184, 22)
        Me.miniflyToolStripMenuItem2.Text = "地址：华军软件园"
        '
        '时间提醒ToolStripMenuItem
        '
        Me.时间提醒ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.时间提醒ToolStripMenuItem1, Me.时间提醒ToolStripMenuItem2})
        Me.时间提醒ToolStripMenuItem.Name = "时间提醒ToolStripMenuItem"
        Me.时间提醒ToolStripMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.时间提醒ToolStripMenuItem.Text = "时间提醒"
        '
        '时间提醒ToolStripMenuItem1
        '
        Me.时间提醒ToolStripMenuItem1.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.时间提醒ToolStripMenuItem1.Name = "时间提醒ToolStripMenuItem1"
        Me.时间提醒ToolStripMenuItem1.Size = New System.Drawing.Size(184, 22)
        Me.时间提醒ToolStripMenuItem1.Text = "地址：联想应用商店"
        '
        '时间提醒ToolStripMenuItem2
        '
        Me.时间提醒ToolStripMenuItem2.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.时间提醒ToolStripMenuItem2.Name = "时间提醒ToolStripMenuItem2"
        Me.时间提醒ToolStripMenuItem2.Size = New System.Drawing.Size(184, 22)
        Me.时间提醒ToolStripMenuItem2.Text = "地址：华军软件园"
        '
        '托盘菜单WMENUToolStripMenuItem
        '
        Me.托盘菜单WMENUToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.WMENUToolStripMenuItem1, Me.WMENUToolStripMenuItem2})
        Me.托盘菜单WMENUToolStripMenuItem.Name = "托盘菜单WMENUToolStripMenuItem"
        Me.托盘菜单WMENUToolStripMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.托盘菜单WMENUToolStripMenuItem.Text = "托盘菜单WMENU"
        '
        'WMENUToolStripMenuItem1
        '
        Me.WMENUToolStripMenuItem1.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.WMENUToolStripMenuItem1.Name = "WMENUToolStripMenuItem1"
        Me.WMENUToolStripMenuItem1.Size = New System.Drawing.Size(184, 22)
        Me.WMENUToolStripMenuItem1.Text = "地址：联想应用商店"
        '
        'WMENUToolStripMenuItem2
        '
        Me.WMENUToolStripMenuItem2.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.WMENUToolStripMenuItem2.Name = "WMENUToolStripMenuItem2"
        Me.WMENUToolStripMenuItem2.Size = New System.Drawing.Size(184, 22)
        Me.WMENUToolStripMenuItem2.Text = "地址：华军软件园"
        '
        'Button7
        '
        Me.Button7.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button7.FlatAppearance.BorderSize = 0
        Me.Button7.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gold
        Me.Button7.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.Button7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button7.Location = New System.Drawing.Point(202, 499)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(82, 34)
        Me.Button7.TabIndex = 44
        Me.Button7.Text = "关联应用"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.BackgroundImage = CType(resources.GetObject("Button2.BackgroundImage"), System.Drawing.Image)
        Me.Button2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Button2.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button2.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gold
        Me.Button2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Location = New System.Drawing.Point(399, 179)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(91, 34)
        Me.Button2.TabIndex = 26
        Me.Button2.Text = "  排序与改名"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button2.UseVisualStyleBackColor = True
        '
        'btnChangePath
        '
        Me.btnChangePath.BackgroundImage = CType(resources.GetObject("btnChangePath.BackgroundImage"), System.Drawing.Image)
        Me.btnChangePath.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnChangePath.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnChangePath.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gold
        Me.btnChangePath.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnChangePath.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnChangePath.Location = New System.Drawing.Point(399, 87)
        Me.btnChangePath.Name = "btnChangePath"
        Me.btnChangePath.Size = New System.Drawing.Size(91, 24)
        Me.btnChangePath.TabIndex = 19
        Me.btnChangePath.Text = "修改路径"
        Me.btnChangePath.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnChangePath.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.BackgroundImage = CType(resources.GetObject("Button1.BackgroundImage"), System.Drawing.Image)
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button1.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gold
        Me.Button1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Location = New System.Drawing.Point(399, 228)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(91, 34)
        Me.Button1.TabIndex = 16
        Me.Button1.Text = "    使用须知"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'insertSecondmnu
        '
        Me.insertSecondmnu.BackgroundImage = CType(resources.GetObject("insertSecondmnu.BackgroundImage"), System.Drawing.Image)
        Me.insertSecondmnu.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.insertSecondmnu.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.insertSecondmnu.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gold
        Me.insertSecondmnu.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.insertSecondmnu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.insertSecondmnu.Location = New System.Drawing.Point(295, 52)
        Me.insertSecondmnu.Name = "insertSecondmnu"
        Me.insertSecondmnu.Size = New System.Drawing.Size(91, 24)
        Me.insertSecondmnu.TabIndex = 14
        Me.insertSecondmnu.Text = "嵌入菜单"
        Me.insertSecondmnu.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.insertSecondmnu.UseVisualStyleBackColor = True
        '
        'insertMainmnu
        '
        Me.insertMainmnu.BackgroundImage = CType(resources.GetObject("insertMainmnu.BackgroundImage"), System.Drawing.Image)
        Me.insertMainmnu.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.insertMainmnu.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.insertMainmnu.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gold
        Me.insertMainmnu.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.insertMainmnu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.insertMainmnu.Location = New System.Drawing.Point(295, 18)
        Me.insertMainmnu.Name = "insertMainmnu"
        Me.insertMainmnu.Size = New System.Drawing.Size(91, 24)
        Me.insertMainmnu.TabIndex = 13
        Me.insertMainmnu.Text = "嵌入菜单"
        Me.insertMainmnu.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.insertMainmnu.UseVisualStyleBackColor = True
        '
        'delMainmnu
        '
        Me.delMainmnu.BackgroundImage = CType(resources.GetObject("delMainmnu.BackgroundImage"), System.Drawing.Image)
        Me.delMainmnu.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.delMainmnu.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.delMainmnu.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gold
        Me.delMainmnu.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.delMainmnu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.delMainmnu.Location = New System.Drawing.Point(399, 18)
        Me.delMainmnu.Name = "delMainmnu"
        Me.delMainmnu.Size = New System.Drawing.Size(91, 24)
        Me.delMainmnu.TabIndex = 12
        Me.delMainmnu.Text = "移除菜单"
        Me.delMainmnu.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.delMainmnu.UseVisualStyleBackColor = True
        '
        'delSecondmnu
        '
        Me.delSecondmnu.BackgroundImage = CType(resources.GetObject("delSecondmnu.BackgroundImage"), System.Drawing.Image)
        Me.delSecondmnu.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.delSecondmnu.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.delSecondmnu.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gold
        Me.delSecondmnu.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.delSecondmnu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.delSecondmnu.Location = New System.Drawing.Point(399, 52)
        Me.delSecondmnu.Name = "delSecondmnu"
        Me.delSecondmnu.Size = New System.Drawing.Size(91, 24)
        Me.delSecondmnu.TabIndex = 10
        Me.delSecondmnu.Text = "移除菜单"
        Me.delSecondmnu.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.delSecondmnu.UseVisualStyleBackColor = True
        '
        'AddMenu
        '
        Me.AddMenu.BackgroundImage = CType(resources.GetObject("AddMenu.BackgroundImage"), System.Drawing.Image)
        Me.AddMenu.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.AddMenu.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.AddMenu.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gold
        Me.AddMenu.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.AddMenu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.AddMenu.Location = New System.Drawing.Point(399, 122)
        Me.AddMenu.Name = "AddMenu"
        Me.AddMenu.Size = New System.Drawing.Size(91, 34)
        Me.AddMenu.TabIndex = 6
        Me.AddMenu.Text = "    创建菜单"
        Me.AddMenu.UseVisualStyleBackColor = True
        '
        'SetFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(509, 541)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.RadioButton2)
        Me.Controls.Add(Me.RadioButton1)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.cmbimg)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnChangePath)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.insertSecondmnu)
        Me.Controls.Add(Me.insertMainmnu)
        Me.Controls.Add(Me.delMainmnu)
        Me.Controls.Add(Me.delSecondmnu)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.AddMenu)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.LB)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "SetFrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "创建菜单"
        Me.TopMost = True
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents AddMenu As System.Windows.Forms.Button
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents delSecondmnu As System.Windows.Forms.Button
    Friend WithEvents delMainmnu As System.Windows.Forms.Button
    Friend WithEvents insertMainmnu As System.Windows.Forms.Button
    Friend WithEvents insertSecondmnu As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents btnChangePath As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmbimg As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents LB As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 图片飘浮miniflyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miniflyToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miniflyToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 时间提醒ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 时间提醒ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 托盘菜单WMENUToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WMENUToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WMENUToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 时间提醒ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button7 As System.Windows.Forms.Button
End Class
