<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Fm_main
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
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.Tools_data = New System.Windows.Forms.ToolStripButton()
        Me.Tools_award = New System.Windows.Forms.ToolStripButton()
        Me.Tools_fasthq = New System.Windows.Forms.ToolStripButton()
        Me.Tools_about = New System.Windows.Forms.ToolStripButton()
        Me.Tools_key = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lb_wning = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Bar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.Lb_r = New System.Windows.Forms.Label()
        Me.Dgw_d = New System.Windows.Forms.DataGridView()
        Me.Button87 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Cmb_q = New System.Windows.Forms.ComboBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Btn_all = New System.Windows.Forms.Button()
        Me.Button86 = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.dgw = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.Dgw_d, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.dgw, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Tools_data, Me.Tools_award, Me.Tools_fasthq, Me.Tools_about, Me.Tools_key})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(784, 25)
        Me.ToolStrip1.TabIndex = 0
        '
        'Tools_data
        '
        Me.Tools_data.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Tools_data.Name = "Tools_data"
        Me.Tools_data.Text = "数据图表"
        '
        'Tools_award
        '
        Me.Tools_award.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Tools_award.Name = "Tools_award"
        Me.Tools_award.Text = "中奖查询"
        '
        'Tools_fasthq
        '
        Me.Tools_fasthq.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Tools_fasthq.Name = "Tools_fasthq"
        Me.Tools_fasthq.Text = "快速添加后区球"
        '
        'Tools_about
        '
        Me.Tools_about.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Tools_about.Name = "Tools_about"
        Me.Tools_about.Text = "关于"
        '
        'Tools_key
        '
        Me.Tools_key.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Tools_key.ForeColor = System.Drawing.Color.Red
        Me.Tools_key.Name = "Tools_key"
        Me.Tools_key.Text = "注册"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lb_wning, Me.Bar1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 499)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(784, 22)
        Me.StatusStrip1.TabIndex = 1
        '
        'lb_wning
        '
        Me.lb_wning.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lb_wning.Name = "lb_wning"
        Me.lb_wning.Size = New System.Drawing.Size(101, 17)
        Me.lb_wning.Text = "请选择前区号码..."
        '
        'Bar1
        '
        Me.Bar1.AutoSize = False
        Me.Bar1.Margin = New System.Windows.Forms.Padding(250, 3, 1, 3)
        Me.Bar1.Name = "Bar1"
        Me.Bar1.Size = New System.Drawing.Size(200, 16)
        Me.Bar1.Visible = False
        '
        'Lb_r
        '
        Me.Lb_r.AutoSize = True
        Me.Lb_r.ForeColor = System.Drawing.Color.Blue
        Me.Lb_r.Location = New System.Drawing.Point(12, 33)
        Me.Lb_r.Name = "Lb_r"
        Me.Lb_r.Size = New System.Drawing.Size(59, 12)
        Me.Lb_r.TabIndex = 2
        Me.Lb_r.Text = "近期开奖."
        '
        'Dgw_d
        '
        Me.Dgw_d.AllowUserToAddRows = False
        Me.Dgw_d.AllowUserToDeleteRows = False
        Me.Dgw_d.AllowUserToResizeRows = False
        Me.Dgw_d.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.Dgw_d.BackgroundColor = System.Drawing.Color.White
        Me.Dgw_d.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.Dgw_d.Location = New System.Drawing.Point(12, 50)
        Me.Dgw_d.Name = "Dgw_d"
        Me.Dgw_d.RowHeadersVisible = False
        Me.Dgw_d.RowTemplate.Height = 23
        Me.Dgw_d.Size = New System.Drawing.Size(250, 400)
        Me.Dgw_d.TabIndex = 3
        '
        'Button87
        '
        Me.Button87.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button87.Location = New System.Drawing.Point(12, 458)
        Me.Button87.Name = "Button87"
        Me.Button87.Size = New System.Drawing.Size(250, 30)
        Me.Button87.TabIndex = 4
        Me.Button87.Text = "保存开奖数据"
        Me.Button87.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(275, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 12)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "投注期号:"
        '
        'Cmb_q
        '
        Me.Cmb_q.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cmb_q.FormattingEnabled = True
        Me.Cmb_q.Location = New System.Drawing.Point(340, 29)
        Me.Cmb_q.Name = "Cmb_q"
        Me.Cmb_q.Size = New System.Drawing.Size(87, 20)
        Me.Cmb_q.TabIndex = 6
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Btn_all)
        Me.Panel2.Location = New System.Drawing.Point(275, 58)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(222, 170)
        Me.Panel2.TabIndex = 7
        '
        'Btn_all
        '
        Me.Btn_all.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Btn_all.Location = New System.Drawing.Point(4, 136)
        Me.Btn_all.Name = "Btn_all"
        Me.Btn_all.Size = New System.Drawing.Size(208, 26)
        Me.Btn_all.TabIndex = 0
        Me.Btn_all.Text = "全"
        Me.Btn_all.UseVisualStyleBackColor = True
        '
        'Button86
        '
        Me.Button86.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button86.ForeColor = System.Drawing.Color.Red
        Me.Button86.Location = New System.Drawing.Point(275, 236)
        Me.Button86.Name = "Button86"
        Me.Button86.Size = New System.Drawing.Size(222, 30)
        Me.Button86.TabIndex = 8
        Me.Button86.Text = "生成投注(五码全组合)"
        Me.Button86.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Location = New System.Drawing.Point(510, 29)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(262, 459)
        Me.TabControl1.TabIndex = 9
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.dgw)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(254, 433)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "投注结果"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'dgw
        '
        Me.dgw.AllowUserToAddRows = False
        Me.dgw.AllowUserToDeleteRows = False
        Me.dgw.AllowUserToResizeRows = False
        Me.dgw.BackgroundColor = System.Drawing.Color.White
        Me.dgw.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgw.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        Me.dgw.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgw.Location = New System.Drawing.Point(0, 0)
        Me.dgw.Name = "dgw"
        Me.dgw.ReadOnly = True
        Me.dgw.RowHeadersVisible = False
        Me.dgw.RowTemplate.Height = 23
        Me.dgw.Size = New System.Drawing.Size(254, 433)
        Me.dgw.TabIndex = 0
        Me.dgw.VirtualMode = True
        '
        'Column1
        '
        Me.Column1.HeaderText = "序号"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 60
        '
        'Column2
        '
        Me.Column2.HeaderText = "投注号码"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 170
        '
        'Timer1
        '
        Me.Timer1.Interval = 3000
        '
        'Fm_main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 521)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Button86)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Cmb_q)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button87)
        Me.Controls.Add(Me.Dgw_d)
        Me.Controls.Add(Me.Lb_r)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "Fm_main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "大乐透"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.Dgw_d, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.dgw, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents Tools_data As System.Windows.Forms.ToolStripButton
    Friend WithEvents Tools_award As System.Windows.Forms.ToolStripButton
    Friend WithEvents Tools_fasthq As System.Windows.Forms.ToolStripButton
    Friend WithEvents Tools_about As System.Windows.Forms.ToolStripButton
    Friend WithEvents Tools_key As System.Windows.Forms.ToolStripButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lb_wning As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Bar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents Lb_r As System.Windows.Forms.Label
    Friend WithEvents Dgw_d As System.Windows.Forms.DataGridView
    Friend WithEvents Button87 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Cmb_q As System.Windows.Forms.ComboBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Btn_all As System.Windows.Forms.Button
    Friend WithEvents Button86 As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents dgw As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
