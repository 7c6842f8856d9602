' Three chart builders redraw the grid Dgw_v from the draw history in Dgw_d: one by sum group, one
' by number segment and one by span. Each builder walks every row of Dgw_d in order and keeps a
' miss counter and a record maximum for each category. Only the latest draws chosen in Cmb_d_q get
' a grid row, but the earlier draws still feed the counters. After the walk, the rows are sorted
' by period and summary rows are added: category labels, hit counts and maximum misses, which go
' through setMaxyl and S_setDgwData. Each builder clears and rebuilds Dgw_v and drives the
' progress bar Bar, so only one chart is shown at a time.
Imports System.ComponentModel

Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form
#Region "2、走势图形态部份"
    ''' <summary>
    ''' Builds the sum-group chart. The group index that KFun.F_heZu returns for each draw is used
    ''' directly as both the array slot and the column offset, so it must fall in 0 to 4.
    ''' </summary>
    Private Sub S_zs_heZu()
        '************************************************************************************************************
        '和值走势
        '************************************************************************************************************
        Dim I, J     As Integer
        ' These labels are used as the column headers and again in the label row at the bottom, so
        ' their order must match the indices F_heZu returns.
        Dim ZBstr()  As String = {"A组 (<49)", "B组 (49-76)", "C组 (77-103)", "D组 (104-131)", "E组 (>131)"}
        ' Eight columns: three fixed ones (period, result, group) plus one for each of the five
        ' labels in ZBstr.
        Dim ZBStrCol(7)  As DataGridViewTextBoxColumn
        Dim IntDqNum, IntSl, SY, ZhHZnum, Loc_KjhzNum       As Integer                                   '具体号码的行数量
        Dim ZBstr_Cnt() As Integer                          '每个分组位置的累计总平均数
        Dim ZhongJloc, ZhongJlocCnt  As Integer             '中奖值     中奖次数
        Dim ZBMAX()   As Integer                            '历史统计遗漏数组
        Dim ZbNum()     As Integer                          '中奖号码中的位置
        Dim strQihao, strKjhz                     As String
        '************************************************************************************************************

        Dgw_v.RowCount = 0                                          '重新刷新
        Dgw_v.ColumnCount = 0                                       '重新刷新
        For I = 0 To ZBStrCol.Length - 1
            ZBStrCol(I) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(ZBStrCol(I))
        Next I
        Dgw_v.Columns(0).Width = 65
        Dgw_v.Columns(1).Width = 110
        Dgw_v.Columns(2).Width = 65
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(0).DividerWidth = 1
        Dgw_v.Columns(1).DividerWidth = 1
        Dgw_v.Columns(2).DividerWidth = 1
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "开奖结果"
        Dgw_v.Columns(2).DividerWidth = 1
        Dgw_v.Columns(2).HeaderText = "和值分组"
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightBlue
        Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue
        ' Group columns start at offset 3, and the same +3 offset is used when their cells are
        ' written below.
        For I = 0 To ZBstr.Length - 1
            Dgw_v.Columns(I + 3).HeaderText = ZBstr(I)
            Dgw_v.Columns(I + 3).DefaultCellStyle.ForeColor = Color.Gray
        Next I
        IntDqNum = 0
        ZhongJloc = 0
        ZhongJlocCnt = 0
        SY = 0
        Loc_KjhzNum = 0
        ZhHZnum = 0
        ' IntDqNum counts rows whose result text is non-empty. VB compares a String with Nothing
        ' as with "", so blank rows are skipped here and in the main loop.
        For I = 0 To Dgw_d.RowCount - 1                         '计算有号码的行数
            If Dgw_d.Rows(I).Cells(1).Value.ToString <> Nothing Then
                IntDqNum = IntDqNum + 1
            End If
        Next
        ' IntSl is how many of the latest draws are shown. It is 50 when the text is empty or
        ' "-----", all draws for "全部", and otherwise the number Val reads from the text. For
        ' example, "100" gives 100, while text without leading digits gives 0 and no draw rows are
        ' shown.
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then     '计算有号码的行数
            IntSl = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            IntSl = IntDqNum
        Else
            IntSl = Val(Cmb_d_q.Text)
        End If
        Bar.Value = 0
        Bar.Visible = True
        ' The bar moves one step per 100 rows. With 250 rows, Maximum is Int(2.5)+1 = 3, and the
        ' updates at rows 100 and 200 set 1 and 2, which stays within range.
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        ' ZBstr_Cnt holds each group's current miss (draws since its last hit), ZBMAX the longest
        ' miss seen, and ZbNum the hits among shown draws. All three start at zero.
        ReDim ZBstr_Cnt(4)
        ReDim ZBMAX(4)
        ReDim ZbNum(4)
        strQihao = ""
        strKjhz = ""
        ' Every draw updates the counters, so the miss values are correct for the shown draws, but
        ' only draws past the threshold get a grid row.
        For I = 0 To Dgw_d.RowCount - 1
            ZhHZnum = 0
            Loc_KjhzNum = Loc_KjhzNum + 1
            If Dgw_d.Rows(I).Cells(1).Value.ToString <> Nothing Then
                ZhongJloc = ZhongJloc + 1
                strQihao = Dgw_d.Rows(I).Cells(0).Value
                strKjhz = Dgw_d.Rows(I).Cells(1).Value
                ZhHZnum = KFun.F_heZu(strKjhz)
                '****************************************************************************************
                If ZBstr_Cnt(ZhHZnum) >= ZBMAX(ZhHZnum) Then
                    ZBMAX(ZhHZnum) = ZBstr_Cnt(ZhHZnum)
                End If
                ' The hit slot is set to KW, so the loop below resets it to 0 while every other
                ' slot goes up by one. For example, counters {2,0,5,1,3} with group 2 hit become
                ' {3,1,0,2,4}.
                ZBstr_Cnt(ZhHZnum) = KW
                For J = 0 To ZBstr_Cnt.Length - 1
                    If ZBstr_Cnt(J) <> KW Then
                        ZBstr_Cnt(J) = ZBstr_Cnt(J) + 1
                    Else
                        ZBstr_Cnt(J) = 0
                    End If
                Next J
                ' ZhongJloc is the ordinal of this non-empty draw. With 300 draws and IntSl 50,
                ' draws 251 to 300 pass. If IntSl exceeds IntDqNum, the threshold is negative and
                ' every draw passes.
                If ZhongJloc > IntDqNum - IntSl Then                    '读基本数据中的中奖号码
                    ZhongJlocCnt = ZhongJlocCnt + 1
                    ' The grid was emptied and each shown draw adds exactly one row, so the new
                    ' row's index is ZhongJlocCnt - 1.
                    Dgw_v.Rows.Add(strQihao, strKjhz, ZhHZnum)
                    For J = 0 To ZBstr_Cnt.Length - 1
                        ' After the update, a 0 marks the group just hit: it shows a red "●" and
                        ' is counted in ZbNum. Other groups show their miss count, or "○" once the
                        ' miss reaches 154.
                        If ZBstr_Cnt(J) = 0 Then                        '找位置次数0的列 （中奖号码在两区的哪一列）
                            ZbNum(J) = ZbNum(J) + 1
                            Dgw_v.Rows(ZhongJlocCnt - 1).Cells(J + 3).Value = "●"
                            Dgw_v.Rows(ZhongJlocCnt - 1).Cells(J + 3).Style.ForeColor = Color.Red
                        ElseIf ZBstr_Cnt(J) < 154 Then           '中奖号码不在两区的哪一列 （其它列）
                            Dgw_v.Rows(ZhongJlocCnt - 1).Cells(J + 3).Value = ZBstr_Cnt(J)
                        Else
                            Dgw_v.Rows(ZhongJlocCnt - 1).Cells(J + 3).Value = "○"
                        End If
                    Next J
                End If
                '****************************************************************************************
            End If
            ' Loc_KjhzNum counts every row, blanks included, which matches Bar.Maximum being
            ' derived from RowCount.
            If Loc_KjhzNum Mod 100 = 0 Then
                SY = SY + 1
                Bar.Value = SY
            End If
        Next I
        ' setMaxyl receives the record maxima before the misses still open at the last draw are
        ' merged in below.
        Call setMaxyl(ZBMAX)
        Bar.Value = 0
        Bar.Visible = False
        For I = 0 To Dgw_v.ColumnCount - 1                          '给DataGridView加排列排序功能
            Dgw_v.Columns(I).SortMode = DataGridViewColumnSortMode.NotSortable
            Dgw_v.Columns(I).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter '表格内容文本居中
        Next
        ' The sort runs before the summary rows are added, so those rows stay at the bottom and
        ' are not ordered among the periods.
        Dgw_v.Sort(Dgw_v.Columns(0), ListSortDirection.Ascending)
        Dgw_v.Rows.Add("开奖期", "【点击可模拟】")
        Dgw_v.Rows.Add("统计期数", ZhongJlocCnt)
        For I = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Value = ZBstr(I - 3)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Style.BackColor = Color.Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Style.ForeColor = Color.Black
        Next
        Dgw_v.Rows.Add("", "", "次数→")
        ' Each cell shows the hits, four spaces, then the share of shown draws padded to two
        ' characters, so 12 hits in 50 draws give "12    24%". / on integers is Double division,
        ' so zero shown draws does not raise a divide error.
        For I = 3 To Dgw_v.ColumnCount - 1                                  '每个号码出现次数
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Value = ZbNum(I - 3) & Space(4) _
                    & Format((ZbNum(I - 3) / ZhongJlocCnt) * 100, "0").PadLeft(2) & "%"
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Style.BackColor = Color.PaleGreen
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Style.ForeColor = Color.Black
        Next
        '*************************************************************************************************
        For I = 0 To ZBMAX.Length - 1
            ' In this view only, maxima above 358 are cleared to 0. The check runs after setMaxyl
            ' has received the array. The miss still open at the last draw is taken in after it.
            If ZBMAX(I) > 358 Then
                ZBMAX(I) = 0
            End If
            ZBMAX(I) = Math.Max(ZBMAX(I), ZBstr_Cnt(I))
        Next
        Dgw_v.Rows.Add("", "历史最大遗漏")
        ' The merged maxima go to S_setDgwData with start column 3, the same offset as the group
        ' columns.
        Call S_setDgwData(Dgw_v, 3, 0, Color.Khaki, Color.Black, ZBMAX)
        '************************************************************************************************************
        If Dgw_v.RowCount > 0 Then                                     '显示最后一行 
            ' Setting CurrentCell to a cell in the last row makes the grid scroll that row into
            ' view, so the summary rows are visible.
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If

    End Sub
    '******************************************************************************************************
    Private Sub S_zs_haoDuan()
        '************************************************************************************************************
        '号段走势
        '************************************************************************************************************
        Dim I, J                                                 As Integer
        Dim ZBstr()                                             As String = {"A段 (01-05)", "B段 (06-10)",
                                                                             "C段 (11-15)", "D段 (16-20)", "E段 (21-25)",
                                                                             "F段 (26-30)", "G段 (31-35)"}
        ' Index n is the circled numeral written when n numbers of a draw fall in one segment.
        ' Index 0 is blank and is not drawn, because only non-zero counts are written.
        Dim QjHaoMa()                                           As String = {"", "①", "②", "③", "④", "⑤", "⑥", "⑦", "⑧", "⑨", "⑩"}
        ' Ten columns: three fixed ones plus one for each of the seven segments.
        Dim ZBStrCol(9)                                          As DataGridViewTextBoxColumn
        Dim IntDqNum, IntSl, SY, ZhHZname, ZhHZnum, Loc_KjhzNum  As Integer                                  '具体号码的行数量
        Dim ZBstr_Cnt(), QjWeizhiCnt()                          As Integer                               '每个分组位置的累计总平均数
        Dim ZhongJloc, ZhongJlocCnt                             As Integer                               '中奖值     中奖次数
        Dim ZBMAX()                                             As Integer                               '历史统计遗漏数组
        Dim ZbNum()                                             As Integer                                   '中奖号码中的位置
        Dim strQihao, strKjhz                                   As String
        '************************************************************************************************************

        Dgw_v.RowCount = 0                                      '重新刷新
        Dgw_v.ColumnCount = 0                                   '重新刷新
        For I = 0 To ZBStrCol.Length - 1
            ZBStrCol(I) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(ZBStrCol(I))
        Next I
        Dgw_v.Columns(0).Width = 65
        Dgw_v.Columns(1).Width = 110
        Dgw_v.Columns(2).Width = 50
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(0).DividerWidth = 1
        Dgw_v.Columns(1).DividerWidth = 1
        Dgw_v.Columns(2).DividerWidth = 1
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "开奖结果"
        Dgw_v.Columns(2).DividerWidth = 1
        Dgw_v.Columns(2).HeaderText = "空段数"
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightBlue
        Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue
        For I = 0 To ZBstr.Length - 1
            Dgw_v.Columns(I + 3).HeaderText = ZBstr(I)
            Dgw_v.Columns(I + 3).DefaultCellStyle.ForeColor = Color.Gray
        Next I
        IntDqNum = 0
        ZhongJloc = 0
        ZhongJlocCnt = 0
        SY = 0
        Loc_KjhzNum = 0
        ZhHZname = 0
        ZhHZnum = 0
        For I = 0 To Dgw_d.RowCount - 1                         '计算有号码的行数
            If Dgw_d.Rows(I).Cells(1).Value.ToString <> Nothing Then
                IntDqNum = IntDqNum + 1
            End If
        Next
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then     '计算有号码的行数
            IntSl = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            IntSl = IntDqNum
        Else
            IntSl = Val(Cmb_d_q.Text)
        End If
        Bar.Value = 0
        Bar.Visible = True
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        ReDim ZBstr_Cnt(6)
        ReDim ZBMAX(6)
        ' QjWeizhiCnt receives the current draw's count per segment, one slot for each of the
        ' seven labels.
        ReDim QjWeizhiCnt(6)
        ReDim ZbNum(6)
        strQihao = ""
        strKjhz = ""
        For I = 0 To Dgw_d.RowCount - 1
            ZhHZname = 0
            Loc_KjhzNum = Loc_KjhzNum + 1
            If Dgw_d.Rows(I).Cells(1).Value.ToString <> Nothing Then
                ZhongJloc = ZhongJloc + 1
                strQihao = Dgw_d.Rows(I).Cells(0).Value
                strKjhz = Dgw_d.Rows(I).Cells(1).Value
                ZhHZnum = KFun.F_haoDuan(strKjhz, 1)
                '****************************************************************************************
                For J = 0 To KFun.F_haoDuan(strKjhz, 0).length - 1
                    QjWeizhiCnt(J) = KFun.F_haoDuan(strKjhz, 0)(J)
                Next J
                ' Every segment with at least one number ends its miss run. Its record is checked,
                ' then the slot is set to KW so the loop below resets it to 0, while empty
                ' segments go up by one.
                For J = 0 To QjWeizhiCnt.Length - 1
                    If QjWeizhiCnt(J) <> 0 Then
                        If ZBstr_Cnt(J) >= ZBMAX(J) Then
                            ZBMAX(J) = ZBstr_Cnt(J)
                        End If
                        ZBstr_Cnt(J) = KW
                    End If
                Next J
                For J = 0 To ZBstr_Cnt.Length - 1
                    If ZBstr_Cnt(J) <> KW Then
                        ZBstr_Cnt(J) = ZBstr_Cnt(J) + 1
                    Else
                        ZBstr_Cnt(J) = 0
                    End If
                Next J
                If ZhongJloc > IntDqNum - IntSl Then                    '读基本数据中的中奖号码
                    ZhongJlocCnt = ZhongJlocCnt + 1
                    Dgw_v.Rows.Add(strQihao, strKjhz, ZhHZnum)
                    ' The hit test reads the draw's counts, not the miss counter. A hit cell shows
                    ' how many numbers fell there: two numbers in 06-10 put "②" in the B column.
                    ' ZbNum counts draws that touched a segment, not the numbers in it.
                    For J = 0 To QjWeizhiCnt.Length - 1
                        If QjWeizhiCnt(J) <> 0 Then                             '找位置次数0的列 （中奖号码在两区的哪一列）
                            ZbNum(J) = ZbNum(J) + 1
                            Dgw_v.Rows(ZhongJlocCnt - 1).Cells(J + 3).Value = QjHaoMa(QjWeizhiCnt(J))
                            Dgw_v.Rows(ZhongJlocCnt - 1).Cells(J + 3).Style.ForeColor = Color.Red
                        ElseIf ZBstr_Cnt(J) < 154 Then           '中奖号码不在两区的哪一列 （其它列）
                            Dgw_v.Rows(ZhongJlocCnt - 1).Cells(J + 3).Value = ZBstr_Cnt(J)
                        Else
                            Dgw_v.Rows(ZhongJlocCnt - 1).Cells(J + 3).Value = "○"
                        End If
                    Next J
                End If
                '****************************************************************************************
            End If
            If Loc_KjhzNum Mod 100 = 0 Then
                SY = SY + 1
                Bar.Value = SY
            End If
        Next I
        Bar.Value = 0
        Bar.Visible = False
        For I = 0 To Dgw_v.ColumnCount - 1                                  '给DataGridView加排列排序功能
            Dgw_v.Columns(I).SortMode = DataGridViewColumnSortMode.NotSortable
            Dgw_v.Columns(I).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter '表格内容文本居中
        Next
        Dgw_v.Sort(Dgw_v.Columns(0), ListSortDirection.Ascending)
        Dgw_v.Rows.Add("开奖期", "【点击可模拟】")
        Dgw_v.Rows.Add("统计期数", ZhongJlocCnt)
        For I = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Value = ZBstr(I - 3)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Style.BackColor = Color.Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Style.ForeColor = Color.Black
        Next
        ' This row shows plain hit counts passed to S_setDgwData, with no percentage as in the sum
        ' chart.
        Dgw_v.Rows.Add("", "② 该段出号个数", "次数→")
        Call S_setDgwData(Dgw_v, 3, 0, Color.PaleGreen, Color.Black, ZbNum)
        '********************************************************************************
        Call setMaxyl(ZBMAX)
        For J = 0 To ZBMAX.Length - 1
            ZBMAX(J) = Math.Max(ZBMAX(J), ZBstr_Cnt(J))
        Next
        Dgw_v.Rows.Add("", "历史最大遗漏")
        Call S_setDgwData(Dgw_v, 3, 0, Color.Khaki, Color.Black, ZBMAX)
        '************************************************************************************************************
        If Dgw_v.RowCount > 0 Then                                        '显示最后一行 
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If

    End Sub
    '******************************************************************************************************
    Private Sub S_zs_kuadu()
        '************************************************************************************************************
        '跨度走势
        '************************************************************************************************************
        Dim I, J                                                 As Integer
        Dim ZBstr_Cnt()                                         As Integer                               '每个分组位置的累计总平均数
        Dim ZBstrCol(33)                                        As DataGridViewTextBoxColumn
        Dim IntDqNum, IntSl, SY, ZhHZnum, Loc_KjhzNum            As Integer                               '具体号码的行数量
        Dim ZhongJloc, ZhongJlocCnt                             As Integer                               '中奖值     中奖次数
        Dim ZBMAX()                                             As Integer                                  '历史统计遗漏数组
        Dim ZbNum()                                             As Integer                                  '中奖号码中的位置
        Dim strQihao, strKjhz, KJhzStr                          As String
        '************************************************************************************************************
        Dgw_v.RowCount = 0                          '重新刷新
        Dgw_v.ColumnCount = 0                       '重新刷新
        For I = 0 To ZBstrCol.Length - 1
            ZBstrCol(I) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(ZBstrCol(I))
        Next I
        Dgw_v.Columns(0).Width = 65
        Dgw_v.Columns(1).Width = 100
        Dgw_v.Columns(2).Width = 45
        Dgw_v.Columns(0).DividerWidth = 1
        Dgw_v.Columns(1).DividerWidth = 1
        Dgw_v.Columns(2).DividerWidth = 1
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "前区开奖"
        Dgw_v.Columns(2).HeaderText = "跨度"
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightBlue
        Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue
        For I = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(I).HeaderText = (I + 1).ToString
            Dgw_v.Columns(I).DefaultCellStyle.ForeColor = Color.Gray
        Next I
        IntDqNum = 0
        ZhongJloc = 0
        ZhongJlocCnt = 0
        SY = 0
        Loc_KjhzNum = 0
        ZhHZnum = 0
        For I = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(I).Cells(1).Value.ToString <> Nothing Then   '计算有号码的行数
                IntDqNum = IntDqNum + 1
            End If
        Next
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then     '计算有号码的行数
            IntSl = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            IntSl = IntDqNum
        Else
            IntSl = Val(Cmb_d_q.Text)
        End If
        Bar.Value = 0
        Bar.Visible = True
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        ' Slots 0 to 34 make any span index up to 34 valid. Slots 0 to 3 are counted but have no
        ' column.
        ReDim ZBstr_Cnt(34)
        ReDim ZBMAX(34)
        ReDim ZbNum(34)
        strQihao = ""
        strKjhz = ""
        KJhzStr = "01 02 03 04 05"
        For I = 0 To Dgw_d.RowCount - 1
            ZhHZnum = 0
            Loc_KjhzNum = Loc_KjhzNum + 1
            ' From the second row on, KJhzStr takes the previous row's result when that row is
            ' non-empty; otherwise it keeps its last value.
            If I > 0 Then
                If Dgw_d.Rows(I - 1).Cells(1).Value.ToString <> Nothing Then
                    KJhzStr = Dgw_d.Rows(I - 1).Cells(1).Value
                End If
            End If
            If Dgw_d.Rows(I).Cells(1).Value.ToString <> Nothing Then
                ZhongJloc = ZhongJloc + 1
                strQihao = Dgw_d.Rows(I).Cells(0).Value
                strKjhz = Dgw_d.Rows(I).Cells(1).Value
                ZhHZnum = KFun.F_Kuadu(strKjhz, 1)
                '****************************************************************************************
                If ZBstr_Cnt(ZhHZnum) >= ZBMAX(ZhHZnum) Then
                    ZBMAX(ZhHZnum) = ZBstr_Cnt(ZhHZnum)
                End If
                ZBstr_Cnt(ZhHZnum) = KW
                For J = 0 To ZBstr_Cnt.Length - 1
                    If ZBstr_Cnt(J) <> KW Then
                        ZBstr_Cnt(J) = ZBstr_Cnt(J) + 1
                    Else
                        ZBstr_Cnt(J) = 0
                    End If
                Next J
                If ZhongJloc > IntDqNum - IntSl Then                    '读基本数据中的中奖号码
                    ZhongJlocCnt = ZhongJlocCnt + 1
                    Dgw_v.Rows.Add(strQihao, strKjhz, ZhHZnum)
                    ' Slot J is written to cell J-1, so a span of 28 lands in column 27, headed
                    ' "28".
                    For J = 4 To 34
                        If ZBstr_Cnt(J) = 0 Then                        '找位置次数0的列 （中奖号码在两区的哪一列）
                            ZbNum(J) = ZbNum(J) + 1
                            Dgw_v.Rows(ZhongJlocCnt - 1).Cells(J - 1).Value = "●"
                            Dgw_v.Rows(ZhongJlocCnt - 1).Cells(J - 1).Style.ForeColor = Color.Red

                        ElseIf ZBstr_Cnt(J) < 154 Then           '中奖号码不在两区的哪一列 （其它列）
                            Dgw_v.Rows(ZhongJlocCnt - 1).Cells(J - 1).Value = ZBstr_Cnt(J)
                        Else
                            Dgw_v.Rows(ZhongJlocCnt - 1).Cells(J - 1).Value = "○"
                        End If
                    Next J
                End If
                '****************************************************************************************
            End If
            If Loc_KjhzNum Mod 100 = 0 Then
                SY = SY + 1
                Bar.Value = SY
            End If
        Next I
        Call setMaxyl(ZBMAX)
        Bar.Value = 0
        Bar.Visible = False
        ' Unlike the other two charts, the cell alignment is not set here.
        For I = 0 To Dgw_v.ColumnCount - 1                                  '给DataGridView加排列排序功能
            Dgw_v.Columns(I).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        Dgw_v.Sort(Dgw_v.Columns(0), ListSortDirection.Ascending)
        Dgw_v.Rows.Add("开奖期", "【点击可模拟】")
        ' This blank-labelled row repeats the span headers 4 to 34 above the count and maximum
        ' rows.
        Dgw_v.Rows.Add()
        For I = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Value = (I + 1).ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Style.BackColor = Color.Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Style.ForeColor = Color.Black
        Next
        Dgw_v.Rows.Add("统计期", ZhongJlocCnt, "次数→")
        For I = 3 To Dgw_v.ColumnCount - 1                                      '每个号码出现次数
            ' Reading ZbNum(I+1) undoes the column offset, so column 3 shows slot 4.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Value = ZbNum(I + 1)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Style.BackColor = Color.PaleGreen
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Style.ForeColor = Color.Black
        Next
        '********************************************************************************
        Dgw_v.Rows.Add("", "历史最大遗漏")
        For I = 3 To Dgw_v.ColumnCount - 1
            ' Here the record and the still-open miss are merged cell by cell instead of in the
            ' array. setMaxyl was called earlier with the records only.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Value = Math.Max(ZBMAX(I + 1), ZBstr_Cnt(I + 1))
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Style.BackColor = Color.Khaki
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Style.ForeColor = Color.Black
        Next
        '************************************************************************************************************
        If Dgw_v.RowCount > 0 Then                                        '显示最后一行 
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If

    End Sub
#End Region

End Class
