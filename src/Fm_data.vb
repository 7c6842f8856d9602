<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The designer builds every control in InitializeComponent, so any other setup belongs after
    ''' this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form's Dispose run even when disposing the components
        ' throws.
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
    Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("开奖走势")
    Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
    Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
    Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
    Me.lb_wn_data = New System.Windows.Forms.ToolStripStatusLabel
    Me.Bar = New System.Windows.Forms.ToolStripProgressBar
    Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
    Me.Panel1 = New System.Windows.Forms.Panel
    Me.Panel2 = New System.Windows.Forms.Panel
    Me.Label4 = New System.Windows.Forms.Label
    Me.Cmb_d_q = New System.Windows.Forms.ComboBox
    Me.Dgw_d = New System.Windows.Forms.DataGridView
    Me.TVW = New System.Windows.Forms.TreeView
    Me.Dgw_v = New System.Windows.Forms.DataGridView
    Me.StatusStrip1.SuspendLayout()
    Me.SplitContainer1.Panel1.SuspendLayout()
    Me.SplitContainer1.Panel2.SuspendLayout()
    Me.SplitContainer1.SuspendLayout()
    Me.Panel1.SuspendLayout()
    Me.Panel2.SuspendLayout()
    CType(Me.Dgw_d, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.Dgw_v, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'StatusStrip1
    '
    Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lb_wn_data, Me.Bar})
    Me.StatusStrip1.Location = New System.Drawing.Point(0, 599)
    Me.StatusStrip1.Name = "StatusStrip1"
    Me.StatusStrip1.Size = New System.Drawing.Size(1034, 22)
    Me.StatusStrip1.TabIndex = 641
    Me.StatusStrip1.Text = "StatusStrip1"
    '
    'lb_wn_data
    '
    Me.lb_wn_data.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.lb_wn_data.Name = "lb_wn_data"
    Me.lb_wn_data.Size = New System.Drawing.Size(101, 17)
    Me.lb_wn_data.Text = "请选择走势项目..."
    '
    'Bar
    '
    Me.Bar.AutoSize = False
    Me.Bar.Margin = New System.Windows.Forms.Padding(250, 3, 1, 3)
    Me.Bar.MergeAction = System.Windows.Forms.MergeAction.Insert
    Me.Bar.Name = "Bar"
    Me.Bar.Size = New System.Drawing.Size(200, 16)
    Me.Bar.Visible = False
    '
    'SplitContainer1
    '
    Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Right
    Me.SplitContainer1.IsSplitterFixed = True
    Me.SplitContainer1.Location = New System.Drawing.Point(884, 0)
    Me.SplitContainer1.Name = "SplitContainer1"
    Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
    '
    'SplitContainer1.Panel1
    '
    Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
    '
    'SplitContainer1.Panel2
    '
    Me.SplitContainer1.Panel2.Controls.Add(Me.TVW)
    Me.SplitContainer1.Size = New System.Drawing.Size(150, 599)
    Me.SplitContainer1.SplitterDistance = 37
    Me.SplitContainer1.SplitterWidth = 2
    Me.SplitContainer1.TabIndex = 654
    '
    'Panel1
    '
    Me.Panel1.Controls.Add(Me.Panel2)
    Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.Panel1.Location = New System.Drawing.Point(0, 0)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(148, 35)
    Me.Panel1.TabIndex = 0
    '
    'Panel2
    '
    Me.Panel2.Controls.Add(Me.Label4)
    Me.Panel2.Controls.Add(Me.Cmb_d_q)
    Me.Panel2.Controls.Add(Me.Dgw_d)
    Me.Panel2.Location = New System.Drawing.Point(2, 5)
    Me.Panel2.Name = "Panel2"
    Me.Panel2.Size = New System.Drawing.Size(135, 23)
    Me.Panel2.TabIndex = 652
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.ForeColor = System.Drawing.Color.Blue
    Me.Label4.Location = New System.Drawing.Point(6, 5)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(71, 12)
    Me.Label4.TabIndex = 647
    Me.Label4.Text = "显示最近期:"
    '
    'Cmb_d_q
    '
    Me.Cmb_d_q.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.Cmb_d_q.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.Cmb_d_q.FormattingEnabled = True
    Me.Cmb_d_q.Items.AddRange(New Object() {"", "50", "100", "-----", "150", "200", "-----", "250", "300", "-----", "350", "400", "-----", "500", "600", "-----", "700", "800", "-----", "全部"})
    Me.Cmb_d_q.Location = New System.Drawing.Point(79, 1)
    Me.Cmb_d_q.MaxDropDownItems = 20
    Me.Cmb_d_q.Name = "Cmb_d_q"
    Me.Cmb_d_q.Size = New System.Drawing.Size(50, 20)
    Me.Cmb_d_q.TabIndex = 649
    '
    'Dgw_d
    '
    Me.Dgw_d.AllowUserToAddRows = False
    Me.Dgw_d.AllowUserToDeleteRows = False
    Me.Dgw_d.AllowUserToResizeColumns = False
    Me.Dgw_d.AllowUserToResizeRows = False
    Me.Dgw_d.BackgroundColor = System.Drawing.Color.White
    Me.Dgw_d.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
    DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
    DataGridViewCellStyle1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
    DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
    DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.Dgw_d.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
    Me.Dgw_d.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
    Me.Dgw_d.Location = New System.Drawing.Point(27, 3)
    Me.Dgw_d.Margin = New System.Windows.Forms.Padding(10, 3, 3, 10)
    Me.Dgw_d.Name = "Dgw_d"
    Me.Dgw_d.ReadOnly = True
    Me.Dgw_d.RowHeadersVisible = False
    Me.Dgw_d.RowTemplate.Height = 23
    Me.Dgw_d.Size = New System.Drawing.Size(32, 18)
    Me.Dgw_d.TabIndex = 656
    Me.Dgw_d.Visible = False
    '
    'TVW
    '
    Me.TVW.BackColor = System.Drawing.Color.PaleTurquoise
    Me.TVW.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.TVW.Dock = System.Windows.Forms.DockStyle.Fill
    Me.TVW.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
    Me.TVW.ForeColor = System.Drawing.Color.Black
    Me.TVW.FullRowSelect = True
    Me.TVW.HideSelection = False
    Me.TVW.HotTracking = True
    Me.TVW.Indent = 15
    Me.TVW.ItemHeight = 20
    Me.TVW.Location = New System.Drawing.Point(0, 0)
    Me.TVW.Margin = New System.Windows.Forms.Padding(3, 10, 3, 15)
    Me.TVW.Name = "TVW"
    TreeNode1.Name = "节点0"
    TreeNode1.NodeFont = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
    TreeNode1.Text = "开奖走势"
    Me.TVW.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode1})
    Me.TVW.ShowNodeToolTips = True
    Me.TVW.Size = New System.Drawing.Size(148, 558)
    Me.TVW.TabIndex = 650
    '
    'Dgw_v
    '
    Me.Dgw_v.AllowUserToAddRows = False
    Me.Dgw_v.AllowUserToDeleteRows = False
    Me.Dgw_v.AllowUserToResizeColumns = False
    Me.Dgw_v.AllowUserToResizeRows = False
    Me.Dgw_v.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
    Me.Dgw_v.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
    DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
    DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
    DataGridViewCellStyle2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
    DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.Dgw_v.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
    Me.Dgw_v.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
    DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
    DataGridViewCellStyle3.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
    DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
    DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.Dgw_v.DefaultCellStyle = DataGridViewCellStyle3
    Me.Dgw_v.Dock = System.Windows.Forms.DockStyle.Fill
    Me.Dgw_v.EnableHeadersVisualStyles = False
    Me.Dgw_v.GridColor = System.Drawing.Color.DarkGray
    Me.Dgw_v.Location = New System.Drawing.Point(0, 0)
    Me.Dgw_v.Name = "Dgw_v"
    Me.Dgw_v.ReadOnly = True
    Me.Dgw_v.RowHeadersVisible = False
    Me.Dgw_v.RowTemplate.Height = 23
    Me.Dgw_v.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
    Me.Dgw_v.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
    Me.Dgw_v.Size = New System.Drawing.Size(884, 599)
    Me.Dgw_v.TabIndex = 656
    '
    'Fm_data
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(1034, 621)
    Me.Controls.Add(Me.Dgw_v)
    Me.Controls.Add(Me.SplitContainer1)
    Me.Controls.Add(Me.StatusStrip1)
    Me.DoubleBuffered = True
    Me.MinimumSize = New System.Drawing.Size(1050, 660)
    Me.Name = "Fm_data"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "数据图表..."
    Me.StatusStrip1.ResumeLayout(False)
    Me.StatusStrip1.PerformLayout()
    Me.SplitContainer1.Panel1.ResumeLayout(False)
    Me.SplitContainer1.Panel2.ResumeLayout(False)
    Me.SplitContainer1.ResumeLayout(False)
    Me.Panel1.ResumeLayout(False)
    Me.Panel2.ResumeLayout(False)
    Me.Panel2.PerformLayout()
    CType(Me.Dgw_d, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.Dgw_v, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  ''' <summary>
  ''' WithEvents lets methods attach to these controls with Handles clauses; each one is created in
  ''' InitializeComponent.
  ''' </summary>
  Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
  Friend WithEvents Bar As System.Windows.Forms.ToolStripProgressBar
  Friend WithEvents lb_wn_data As System.Windows.Forms.ToolStripStatusLabel
  Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
  Friend WithEvents Panel1 As System.Windows.Forms.Panel
  Friend WithEvents Panel2 As System.Windows.Forms.Panel
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents Cmb_d_q As System.Windows.Forms.ComboBox
  Friend WithEvents TVW As System.Windows.Forms.TreeView
  Friend WithEvents Dgw_d As System.Windows.Forms.DataGridView
  Friend WithEvents Dgw_v As System.Windows.Forms.DataGridView

#Region "变量申明..."

  Dim KFun As New KFUN
  ''' <summary>
  ''' fmrg_ch sets this back to 0 during Load.
  ''' </summary>
  Dim KJHSDAKW As Integer = 0
  Dim KW As Integer = 10000
  ''' <summary>
  ''' One table instance per form, created along with the form.
  ''' </summary>
  Dim HTB As New DataTable("HTB")

#End Region

#Region "窗体加载..."

  ''' <summary>
  ''' Handles MyBase.Load, so this runs before the form first appears.
  ''' </summary>
  Private Sub Fm_data_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    Me.Icon = My.Resources.idlt

    ' SetStyle acts on the form itself; the grids and the tree keep their own painting styles.
    Me.SetStyle(ControlStyles.DoubleBuffer, True) '设置窗体控件：绘图采用双缓冲技术
    Me.SetStyle(ControlStyles.UserPaint, True) '设置控件绘图：自行绘图
    Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True) '设置控件绘图：禁止擦除背景

    ' S_dataSource reads this text later, so it must keep the "当前:" prefix.
    lb_wn_data.Text = "当前:前区开奖"
    ' The list is DropDownList, so this selects the existing "50" item rather than typing text.
    Cmb_d_q.Text = "50"

    fmrg_ch()

    ' Clears the designer's single node and rebuilds the whole tree; the Nodes(x).Nodes(y) paths
    ' below depend on the order of these Add calls.
    S_AddTVWiteam()

    ' Called last, after the status text, the row count and the tree are all in place.
    S_zs_jb()

  End Sub
#End Region

  ''' <summary>
  ''' Binds the hidden Dgw_d grid to Fm_start's binding source, then passes the current item name to
  ''' S_changcQ.
  ''' </summary>
  Public Sub S_dataSource()

    Dgw_d.DataSource = Fm_start.TbDltBindingSource

    ' Drops the three-character "当前:" prefix from the status text, so "当前:前区开奖" gives "前区开奖". This
    ' relies on the status text keeping that format.
    S_changcQ(Mid(lb_wn_data.Text, 4, lb_wn_data.Text.Length))

  End Sub

#Region "窗体大小改变..."

  Private Sub Fm_data_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    ' Centers Panel2 in Panel1; the Integer assignment rounds, so (148 - 135) / 2 = 6.5 becomes 6.
    Panel2.Left = (Panel1.Width - Panel2.Width) / 2

    ' The vertical centring rounds the same way: with the designer sizes, (35 - 23) / 2 = 6.
    Panel2.Top = (Panel1.Height - Panel2.Height) / 2

  End Sub

  ''' <summary>
  ''' Resets values on Fm_main and on this form when the data window loads; it only assigns values,
  ''' so repeating it gives the same result.
  ''' </summary>
  Private Sub fmrg_ch()

    Fm_main.Tools_key.Visible = True

    Fm_main.Lb_r.Text = "近期开奖."

    Fm_main.Dkrgs = 0

    KJHSDAKW = 0

  End Sub

  ''' <summary>
  ''' Counts the numbers two draw strings share. Each number is read as two characters, with one
  ''' separator character between numbers, so "01 05 12" and "05 12 33" give 2. Values above 35 are
  ''' skipped, and a number repeated in one string still counts once.
  ''' </summary>
  Public Function F_TSame(ByVal str1 As String, ByVal str2 As String)

    ' I_A and I_B are presence flags indexed by number, 0 through 35; Int32 arrays start at all
    ' zeros.
    Dim i, CKRg, I_A(35), I_B(35), ITM As Int32

    ITM = 0

    CKRg = str1.Length

    ' Mid is 1-based, so reading starts at 1 and steps 3 to skip the separator: for "01 05 12"
    ' (length 8), i takes 1, 4 and 7, then stops at 10.
    i = 1
    While i <= CKRg

      ' Val reads the slice as a number, so text that doesn't start with digits gives 0 and marks
      ' index 0.
      If Val(Mid(str1, i, 2)) <= 35 Then
        I_A(Val(Mid(str1, i, 2))) = 1
      End If

      i = i + 3

    End While

    ' The second string is parsed the same way into I_B.
    CKRg = str2.Length

    i = 1
    While i <= CKRg

      If Val(Mid(str2, i, 2)) <= 35 Then
        I_B(Val(Mid(str2, i, 2))) = 1
      End If

      i = i + 3

    End While


    i = 0
    ' Index 0 is included in the comparison.
    While i <= 35
      ' The comparison walks the flag arrays rather than the strings, so the result can't exceed
      ' 36.
      If I_A(i) = 1 And I_B(i) = 1 Then
        ITM += 1
      End If
      i += 1
    End While

    Return ITM

  End Function

  ''' <summary>
  ''' Fills the last row of the grid. A colEnd of 0 means through the last column. With data, cell J
  ''' gets data(J - colStart), so data needs at least colEnd - colStart + 1 items; without it, the
  ''' cells are numbered 0, 1, 2 from colStart.
  ''' </summary>
  Private Sub S_setDgwData(ByVal DGW As DataGridView, ByVal colStart As Integer, ByVal colEnd As Integer, ByVal backColor As Color, ByVal fontColor As Color, Optional ByVal data() As Integer = Nothing)

    ' Because 0 is the marker, a range that ends at column 0 can't be asked for; colEnd 0 always
    ' runs to the last column.
    If colEnd = 0 Then
      colEnd = DGW.ColumnCount - 1
    End If

    Dim J As Integer
    ' Cells are always written in the grid's last row, so the caller must add a row first; an
    ' empty grid gives row index -1.
    For J = colStart To colEnd

      If IsNothing(data) Then
        DGW.Rows(DGW.RowCount - 1).Cells(J).Value = J - colStart
      Else
        ' Example: colStart 3 and colEnd 5 write data(0), data(1) and data(2) into cells 3, 4 and
        ' 5.
        DGW.Rows(DGW.RowCount - 1).Cells(J).Value = data(J - colStart)
      End If

      ' Colours are set per cell, overriding the grid's DefaultCellStyle for these cells only.
      DGW.Rows(DGW.RowCount - 1).Cells(J).Style.BackColor = backColor
      DGW.Rows(DGW.RowCount - 1).Cells(J).Style.ForeColor = fontColor
    Next J

  End Sub

#End Region

#Region "树视图填充..."

  Private Sub S_AddTVWiteam()

    ' Clearing first removes the designer's "开奖走势" node, so repeated calls don't duplicate items.
    TVW.Nodes.Clear()
    ' i serves both prediction loops and is reset to 0 before each one.
    Dim i, i2, i3, I4, i5 As Int32
    ' VB array bounds are upper indexes, so tvwA holds 37 entries, and array order is display
    ' order.
    Dim tvwA(36), tvwB(35), tvwC(17), tvwD(6), tvwE(4), tvwF(4) As String

    ' The "----------" entries are added as ordinary nodes that act as visual separators.
    tvwA(0) = "前区开奖" : tvwA(1) = "----------" : tvwA(2) = "号遗漏" : tvwA(3) = "尾遗漏" : tvwA(4) = "----------" : tvwA(5) = "常规个数"
    tvwA(6) = "和值分组" : tvwA(7) = "号码分段" : tvwA(8) = "----------" : tvwA(9) = "散度" : tvwA(10) = "偏度"
    tvwA(11) = "跨度" : tvwA(12) = "----------" : tvwA(13) = "AC值" : tvwA(14) = "边距" : tvwA(15) = "间距" : tvwA(16) = "----------"
    tvwA(17) = "间距合" : tvwA(18) = "边距合" : tvwA(19) = "尾位积合" : tvwA(20) = "----------" : tvwA(21) = "开奖合"
    tvwA(22) = "1/5位合" : tvwA(23) = "前3位合" : tvwA(24) = "中3位合" : tvwA(25) = "后3位合" : tvwA(26) = "----------"
    tvwA(27) = "2/4位差" : tvwA(28) = "----------" : tvwA(29) = "向心指数" : tvwA(30) = "对称指数" : tvwA(31) = "聚合指数"
    tvwA(32) = "----------" : tvwA(33) = "同位波动指数" : tvwA(34) = "综合复杂指数" : tvwA(35) = "----------" : tvwA(36) = "五行"

    tvwB(0) = "常规" : tvwB(1) = "----------" : tvwB(2) = "前号次数" : tvwB(3) = "前尾次数" : tvwB(4) = "尾组重现"
    tvwB(5) = "----------" : tvwB(6) = "2/4差" : tvwB(7) = "前AC值" : tvwB(8) = "----------" : tvwB(9) = "前跨度"
    tvwB(10) = "前散度" : tvwB(11) = "前偏度" : tvwB(12) = "----------" : tvwB(13) = "前区和" : tvwB(14) = "首尾合"
    tvwB(15) = "前3合" : tvwB(16) = "中3合" : tvwB(17) = "后3合" : tvwB(18) = "----------" : tvwB(19) = "五项重合"
    tvwB(20) = "----------" : tvwB(21) = "两位和" : tvwB(22) = "三位和" : tvwB(23) = "四位和" : tvwB(24) = "----------"
    tvwB(25) = "两位合" : tvwB(26) = "三位合" : tvwB(27) = "四位合" : tvwB(28) = "----------" : tvwB(29) = "两位遗漏和"
    tvwB(30) = "三位遗漏和" : tvwB(31) = "四位遗漏和" : tvwB(32) = "----------" : tvwB(33) = "两位遗漏合"
    tvwB(34) = "三位遗漏合" : tvwB(35) = "四位遗漏合"

    tvwC(0) = "后区开奖" : tvwC(1) = "----------" : tvwC(2) = "后号遗漏" : tvwC(3) = "后尾遗漏" : tvwC(4) = "----------"
    tvwC(5) = "定位开奖" : tvwC(6) = "定位遗漏" : tvwC(7) = "----------" : tvwC(8) = "和值" : tvwC(9) = "合值" : tvwC(10) = "尾差"
    tvwC(11) = "----------" : tvwC(12) = "后区跨度" : tvwC(13) = "后区边距" : tvwC(14) = "----------" : tvwC(15) = "后区形态"
    tvwC(16) = "----------" : tvwC(17) = "后区五行"

    tvwD(0) = "后号次数" : tvwD(1) = "后尾次数" : tvwD(2) = "----------" : tvwD(3) = "后区和"
    tvwD(4) = "后区跨" : tvwD(5) = "----------" : tvwD(6) = "后号重现"

    tvwE(0) = "第1" + "-6" + "项" : tvwE(1) = "第" + "7" + "-13" + "项" : tvwE(2) = "第" + "14-17" + "项"
    tvwE(3) = "----------" : tvwE(4) = "前区预测容错"

    tvwF(0) = "后区第" + "1-5" + "项" : tvwF(1) = "后区第" + "6-10" + "项" : tvwF(2) = "----------" : tvwF(3) = "后区预测容错" : tvwF(4) = "后区一键中奖"

    ' These three roots are the indexes 0, 1 and 2 used by the paths below.
    TVW.Nodes.Add("走势")
    TVW.Nodes.Add("统计")
    TVW.Nodes.Add("预测")

    TVW.Nodes(0).Nodes.Add("前区走势图")
    TVW.Nodes(0).Nodes.Add("后区走势图")
    TVW.Nodes(1).Nodes.Add("前区统计表")
    TVW.Nodes(1).Nodes.Add("后区统计表")
    TVW.Nodes(2).Nodes.Add("前区预测")
    TVW.Nodes(2).Nodes.Add("后区预测")

    i2 = 0

    i3 = 0

    I4 = 0
    i5 = 0

    ' tvwA fills 走势 > 前区走势图. The letters don't follow tree order: tvwC goes to the back-zone trend
    ' node and tvwB to the front statistics node.
    While i2 < tvwA.Length

      TVW.Nodes(0).Nodes(0).Nodes.Add(tvwA(i2))

      i2 = i2 + 1

    End While

    While i3 < tvwC.Length

      TVW.Nodes(0).Nodes(1).Nodes.Add(tvwC(i3))

      i3 = i3 + 1

    End While

    ' Example: tvwB(0) "常规" ends up at Nodes(1).Nodes(0).Nodes(0).
    While I4 < tvwB.Length

      TVW.Nodes(1).Nodes(0).Nodes.Add(tvwB(I4))

      I4 = I4 + 1

    End While

    While i5 < tvwD.Length

      TVW.Nodes(1).Nodes(1).Nodes.Add(tvwD(i5))

      i5 = i5 + 1

    End While

    i = 0

    ' tvwE and tvwF each add 5 children, under the front and back prediction nodes respectively.
    While i < tvwE.Length
      TVW.Nodes(2).Nodes(0).Nodes.Add(tvwE(i))
      i += 1
    End While

    i = 0

    While i < tvwF.Length

      TVW.Nodes(2).Nodes(1).Nodes.Add(tvwF(i))
      i += 1

    End While

  End Sub

#End Region

End Class
