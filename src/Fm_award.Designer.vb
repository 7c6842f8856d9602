<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Fm_award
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.Tbx_blue = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Tbx_red = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Cmb_imp_qnum = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Dgw_award = New System.Windows.Forms.DataGridView
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Label1 = New System.Windows.Forms.Label
        Me.Btn_yn_award = New System.Windows.Forms.Button
        CType(Me.Dgw_award, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Tbx_blue
        '
        Me.Tbx_blue.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Tbx_blue.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tbx_blue.ForeColor = System.Drawing.Color.Fuchsia
        Me.Tbx_blue.Location = New System.Drawing.Point(202, 37)
        Me.Tbx_blue.Name = "Tbx_blue"
        Me.Tbx_blue.ReadOnly = True
        Me.Tbx_blue.Size = New System.Drawing.Size(43, 21)
        Me.Tbx_blue.TabIndex = 76
        Me.Tbx_blue.Text = "?"
        Me.Tbx_blue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(186, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(11, 12)
        Me.Label2.TabIndex = 75
        Me.Label2.Text = "+"
        '
        'Tbx_red
        '
        Me.Tbx_red.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Tbx_red.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tbx_red.ForeColor = System.Drawing.Color.Fuchsia
        Me.Tbx_red.Location = New System.Drawing.Point(79, 37)
        Me.Tbx_red.Name = "Tbx_red"
        Me.Tbx_red.ReadOnly = True
        Me.Tbx_red.Size = New System.Drawing.Size(101, 21)
        Me.Tbx_red.TabIndex = 72
        Me.Tbx_red.Text = "?"
        Me.Tbx_red.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(19, 41)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 12)
        Me.Label6.TabIndex = 70
        Me.Label6.Text = "开奖结果:"
        '
        'Cmb_imp_qnum
        '
        Me.Cmb_imp_qnum.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cmb_imp_qnum.FormattingEnabled = True
        Me.Cmb_imp_qnum.Location = New System.Drawing.Point(79, 11)
        Me.Cmb_imp_qnum.MaxDropDownItems = 15
        Me.Cmb_imp_qnum.Name = "Cmb_imp_qnum"
        Me.Cmb_imp_qnum.Size = New System.Drawing.Size(87, 20)
        Me.Cmb_imp_qnum.TabIndex = 69
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(19, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(59, 12)
        Me.Label5.TabIndex = 68
        Me.Label5.Text = "兑奖期号:"
        '
        'Dgw_award
        '
        Me.Dgw_award.AllowUserToAddRows = False
        Me.Dgw_award.AllowUserToDeleteRows = False
        Me.Dgw_award.AllowUserToResizeColumns = False
        Me.Dgw_award.AllowUserToResizeRows = False
        Me.Dgw_award.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Dgw_award.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.Dgw_award.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.Dgw_award.ColumnHeadersHeight = 30
        Me.Dgw_award.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.Dgw_award.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column2, Me.Column1, Me.Column3, Me.Column4, Me.Column5})
        Me.Dgw_award.EnableHeadersVisualStyles = False
        Me.Dgw_award.GridColor = System.Drawing.SystemColors.AppWorkspace
        Me.Dgw_award.Location = New System.Drawing.Point(14, 66)
        Me.Dgw_award.Name = "Dgw_award"
        Me.Dgw_award.RowHeadersVisible = False
        Me.Dgw_award.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.Dgw_award.RowTemplate.Height = 23
        Me.Dgw_award.RowTemplate.ReadOnly = True
        Me.Dgw_award.ShowCellErrors = False
        Me.Dgw_award.Size = New System.Drawing.Size(306, 355)
        Me.Dgw_award.TabIndex = 74
        '
        'Column2
        '
        Me.Column2.HeaderText = "前+后"
        Me.Column2.MinimumWidth = 50
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 50
        '
        'Column1
        '
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.PeachPuff
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle2
        Me.Column1.HeaderText = "中奖等级"
        Me.Column1.MinimumWidth = 65
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 65
        '
        'Column3
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Red
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle3
        Me.Column3.HeaderText = "中奖注数"
        Me.Column3.MinimumWidth = 60
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 60
        '
        'Column4
        '
        Me.Column4.HeaderText = "单注奖金"
        Me.Column4.MinimumWidth = 60
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 60
        '
        'Column5
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.Thistle
        Me.Column5.DefaultCellStyle = DataGridViewCellStyle4
        Me.Column5.HeaderText = "小计[元]"
        Me.Column5.MinimumWidth = 70
        Me.Column5.Name = "Column5"
        Me.Column5.Width = 70
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Gray
        Me.Label1.Location = New System.Drawing.Point(14, 431)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(263, 12)
        Me.Label1.TabIndex = 73
        Me.Label1.Text = "* 一、二、三等奖的奖金,以当期实发数额为准。"
        '
        'Btn_yn_award
        '
        Me.Btn_yn_award.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Btn_yn_award.ForeColor = System.Drawing.Color.Red
        Me.Btn_yn_award.Location = New System.Drawing.Point(255, 8)
        Me.Btn_yn_award.Name = "Btn_yn_award"
        Me.Btn_yn_award.Size = New System.Drawing.Size(65, 50)
        Me.Btn_yn_award.TabIndex = 71
        Me.Btn_yn_award.Text = "中奖查询"
        Me.Btn_yn_award.UseVisualStyleBackColor = True
        '
        'Fm_award
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(334, 451)
        Me.Controls.Add(Me.Tbx_blue)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Tbx_red)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Cmb_imp_qnum)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Dgw_award)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Btn_yn_award)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Fm_award"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "中奖查询..."
        CType(Me.Dgw_award, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Tbx_blue As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Tbx_red As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Cmb_imp_qnum As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Dgw_award As System.Windows.Forms.DataGridView
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Btn_yn_award As System.Windows.Forms.Button
End Class
