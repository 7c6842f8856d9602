' Builds four statistics views in the Dgw_v grid from draw records, all following one pattern:
' shape the columns, walk the source rows once while Bar advances one step per 100 rows, then
' append summary rows and select the first cell of the last row. S_zs_xt_h marks classes into rows
' already present in Dgw_v, reading two two-digit values from cell 2. The other three clear Dgw_v
' and read Dgw_d, where cell 0 holds the issue, cell 1 the front numbers and cell 2 the back
' numbers. Miss counts, hit counts and consecutive runs are kept in local arrays indexed by
' number, digit or element. A run's maximum is stored only when the run ends, so each summary uses
' Math.Max with the run still open.
Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

    '首尾转折
    Private Sub S_zs_xt_h()
        ' The header loop reads sT(i - 3), so the grid may have at most 21 columns (3 leading plus
        ' the 18 labels) or the index runs past sT; the marking loops below write up to column 20.
        S_addcolumn_zs_h(20)

        Dim i, j, kk As Integer
        kk = 0
        Dim m As Integer = 0
        ' Labels for columns 3 to 20: small/big of the first value, then of the second, even/odd
        ' of each, the two F_zh_int pairs, then remainders 0, 1, 2 by 3 of each value. The footer
        ' row reuses the same array.
        Dim sT(17) As String
        sT(0) = "首小"
        sT(1) = "大"
        sT(2) = "尾小"
        sT(3) = "大"
        sT(4) = "首偶"
        sT(5) = "奇"
        sT(6) = "尾偶"
        sT(7) = "奇"
        sT(8) = "首合"
        sT(9) = "质"
        sT(10) = "尾合"
        sT(11) = "质"
        sT(12) = "首0"
        sT(13) = "1"
        sT(14) = "2"
        sT(15) = "尾0"
        sT(16) = "1"
        sT(17) = "2"
        For i = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).HeaderText = sT(i - 3)
        Next i

        ' Shades the two small/big pairs (columns 3–6) and the two F_zh_int pairs (columns 11–14).
        For i = 3 To 6
            Dgw_v.Columns(i).DefaultCellStyle.BackColor = Color.LightBlue
            Dgw_v.Columns(i + 8).DefaultCellStyle.BackColor = Color.LightBlue
        Next i

        For i = 3 To 19 Step 2
            Dgw_v.Columns(i).DefaultCellStyle.ForeColor = Color.Red
        Next i

        ' Dividers after columns 6, 10, 14 and 17 separate the small/big, parity, F_zh_int and
        ' first-value remainder groups.
        Dgw_v.Columns(6).DividerWidth = 1
        Dgw_v.Columns(10).DividerWidth = 1
        Dgw_v.Columns(14).DividerWidth = 1
        Dgw_v.Columns(17).DividerWidth = 1

        Dim iRow As Integer

        Dim a, b, c, d As Integer
        kk = 0
        Bar.Value = 0
        Bar.Visible = True
        ' One bar step per 100 rows: with 250 rows Maximum is 3, and Value becomes 1 at row 100
        ' and 2 at row 200.
        Bar.Maximum = Int(Dgw_v.RowCount / 100) + 1
        For iRow = 0 To Dgw_v.RowCount - 1
            m = m + 1
            ' Cell 2 is read as two-digit fields at characters 1–2 and 4–5, e.g. "03 11" gives a =
            ' 3 and b = 11; Val yields 0 for non-numeric text, and a Nothing cell value throws at
            ' ToString.
            a = Val(Mid(Dgw_v.Rows(iRow).Cells(2).Value.ToString, 1, 2))
            b = Val(Mid(Dgw_v.Rows(iRow).Cells(2).Value.ToString, 4, 2))
            ' Values above 6 count as big (1) and the rest as small (0): a = 3 marks column 3 and
            ' b = 11 marks column 6.
            If a > 6 Then
                c = 1
            Else
                c = 0
            End If
            If b > 6 Then d = 1 Else d = 0
            ' Each loop puts "●" in at most one column of its group, the one whose offset from the
            ' group start equals the class value.
            For j = 3 To 4
                If c = j - 3 Then Dgw_v.Rows(iRow).Cells(j).Value = "●"
            Next j
            For j = 5 To 6
                If d = j - 5 Then Dgw_v.Rows(iRow).Cells(j).Value = "●"
            Next j

            ' Remainder 0 marks the even column (7, or 9 for b) and 1 the odd one: a = 3 marks
            ' column 8 and b = 11 marks column 10.
            For j = 7 To 8
                If a Mod 2 = j - 7 Then Dgw_v.Rows(iRow).Cells(j).Value = "●"
            Next j
            For j = 9 To 10
                If b Mod 2 = j - 9 Then Dgw_v.Rows(iRow).Cells(j).Value = "●"
            Next j

            ' Marks column 11 or 12 (13 or 14 for b) only when F_zh_int returns 0 or 1; any other
            ' result leaves the pair blank.
            For j = 11 To 12
                If KFun.F_zh_int(a) = j - 11 Then Dgw_v.Rows(iRow).Cells(j).Value = "●"
            Next j

            For j = 13 To 14
                If KFun.F_zh_int(b) = j - 13 Then Dgw_v.Rows(iRow).Cells(j).Value = "●"
            Next j
            ' Remainder by 3 picks one of three columns: a = 3 marks column 15, and b = 11
            ' (remainder 2) marks column 20.
            For j = 15 To 17
                If a Mod 3 = j - 15 Then Dgw_v.Rows(iRow).Cells(j).Value = "●"
            Next j
            For j = 18 To 20
                If b Mod 3 = j - 18 Then Dgw_v.Rows(iRow).Cells(j).Value = "●"
            Next j

            If m Mod 100 = 0 Then
                kk = kk + 1
                Bar.Value = kk
                Bar.PerformStep()
            End If
        Next iRow

        Bar.Value = 0
        Bar.Visible = False


        ' Footer: a row with the simulate prompt, then a grey row repeating the sT labels so the
        ' column meanings are visible at the bottom.
        Dgw_v.Rows.Add("开奖期", "[点击模拟]")
        Dgw_v.Rows.Add()
        For i = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = sT(i - 3)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Gainsboro
        Next i
        If Dgw_v.RowCount > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub

    ''五行遗漏
    Private Sub S_zs_wx_h()
        ' Clearing rows and columns first makes the 14 columns added below start at index 0,
        ' whatever view was shown before.
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0
        Dim dgv_col(13) As DataGridViewTextBoxColumn

        Dim i, j, k, jj, xIndex As Integer
        Dim iRow As Integer
        Dim kk, rIndex As Integer
        jj = 0
        xIndex = 0
        kk = 0
        rIndex = 0
        Dim s_qh, s_qq, s_hq, s_wx As String
        s_qh = ""
        s_qq = ""
        s_hq = ""
        s_wx = ""
        Dim s_wxj(4) As Integer '后区五行当前遗漏
        Dim xw_wxj(4) As Integer  '前区尾数五行当前遗漏
        Dim s_wxj_max(4) As Integer  '后区五行历史最大遗漏
        Dim xw_wxj_max(4) As Integer '前区尾数五行历史最大遗漏
        Dim s_wx_cw(4) As Integer  '后区五行出现次数
        Dim xw_wx_cw(4) As Integer '前区尾数五行出现次数

        '添加列
        For k = 0 To dgv_col.Length - 1
            dgv_col(k) = New DataGridViewTextBoxColumn()
            Dgw_v.Columns.Add(dgv_col(k))
        Next k

        Dgw_v.Columns(0).Width = 65
        Dgw_v.Columns(1).Width = 110
        Dgw_v.Columns(2).Width = 55
        Dgw_v.Columns(3).Width = 70

        Dgw_v.Columns(0).DividerWidth = 1
        Dgw_v.Columns(2).DividerWidth = 1
        Dgw_v.Columns(3).DividerWidth = 1
        Dgw_v.Columns(8).DividerWidth = 1

        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.Pink
        Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue
        Dgw_v.Columns(3).DefaultCellStyle.BackColor = Color.LightBlue

        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "前区开奖"
        Dgw_v.Columns(2).HeaderText = "后区"
        Dgw_v.Columns(3).HeaderText = "后区五行"

        ' Columns 4–8 and 9–13 each carry the five element headers; the step of 5 depends on there
        ' being exactly 14 columns.
        For i = 4 To Dgw_v.Columns.Count - 1 Step 5
            Dgw_v.Columns(i).HeaderText = "金"
            Dgw_v.Columns(i + 1).HeaderText = "木"
            Dgw_v.Columns(i + 2).HeaderText = "水"
            Dgw_v.Columns(i + 3).HeaderText = "火"
            Dgw_v.Columns(i + 4).HeaderText = "土"
        Next i

        For i = 4 To Dgw_v.Columns.Count - 1
            Dgw_v.Columns(i).DefaultCellStyle.ForeColor = Color.Gray
        Next i

        For i = 9 To 13
            Dgw_v.Columns(i).DefaultCellStyle.BackColor = Color.LightBlue
        Next i

        For i = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next i
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

        ' qh counts only Dgw_d rows whose front-number cell is non-empty, the same test the main
        ' loop uses, so jj ends equal to qh.
        Dim qh As Integer = 0
        For iRow = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(iRow).Cells(1).Value.ToString <> vbNullString Then
                qh = qh + 1
            End If
        Next iRow

        Dim xx As Integer '统计期数
        Dim tj_qh As Integer '统计期号
        ' xx is how many of the most recent draws to display: 50 by default, all of them for "全部",
        ' otherwise the number in the box. Text that Val reads as 0 shows no draw rows.
        If Cmb_d_q.Text = vbNullString Or Cmb_d_q.Text = "-----" Then
            xx = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            xx = qh
        Else
            xx = Val(Cmb_d_q.Text)
        End If


        Bar.Value = 0
        Bar.Visible = True
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        ' Gaps are tracked over every valid draw, but only the last xx are written, so shown gaps
        ' and maxima include earlier history while hit counts cover only the shown window.
        For iRow = 0 To Dgw_d.RowCount - 1
            xIndex = xIndex + 1
            s_qh = ""
            s_qq = ""
            s_hq = ""
            s_wx = ""
            tj_qh = 0

            If Dgw_d.Rows(iRow).Cells(1).Value.ToString <> vbNullString Then
                jj = jj + 1
                s_qh = Dgw_d.Rows(iRow).Cells(0).Value
                s_qq = Dgw_d.Rows(iRow).Cells(1).Value
                s_hq = Dgw_d.Rows(iRow).Cells(2).Value
                '五行推算
                Dim s_i(1) As Integer
                ' F_WX gives two element indexes for this draw in s_i: s_i(0) drives the first
                ' block (columns 4–8) and s_i(1) the second (columns 9–13). Called with 1, it
                ' gives the text for column 3. Each index must be 0–4 to fit the arrays.
                s_i = KFun.F_WX(s_hq, 5, 0)
                s_wx = KFun.F_WX(s_hq, 5, 1)

                ' The max is taken before the reset, so it records the gap this hit closes. A gap
                ' still open after the last draw is taken in when the summary row is written.
                If xw_wxj(s_i(0)) >= xw_wxj_max(s_i(0)) Then
                    xw_wxj_max(s_i(0)) = xw_wxj(s_i(0))
                End If
                If s_wxj(s_i(1)) >= s_wxj_max(s_i(1)) Then
                    s_wxj_max(s_i(1)) = s_wxj(s_i(1))
                End If


                ' KW marks the element hit in this draw; the loop then turns the marker into 0 and
                ' adds one to every other count. E.g. [2, 0, 5, 1, 3] with a hit on index 1
                ' becomes [3, 0, 6, 2, 4].
                xw_wxj(s_i(0)) = KW
                s_wxj(s_i(1)) = KW
                For i = 0 To 4
                    If xw_wxj(i) <> KW Then
                        xw_wxj(i) = xw_wxj(i) + 1  '遗漏增1
                    Else : xw_wxj(i) = 0  '归零
                    End If
                    If s_wxj(i) <> KW Then
                        s_wxj(i) = s_wxj(i) + 1  '遗漏增1
                    Else : s_wxj(i) = 0  '归零
                    End If
                Next i
                ' With qh = 300 and xx = 50, rows are written for jj = 251 to 300; rIndex - 1 is
                ' the index of the row just added.
                If jj > (qh - xx) Then
                    rIndex = rIndex + 1
                    Dgw_v.Rows.Add(s_qh, s_qq, s_hq, s_wx)

                    ' A zero count means this draw hit the element, shown as "●" and counted; gaps
                    ' over 358 show as "○", other gaps as their number.
                    For k = 0 To 4
                        If xw_wxj(k) = 0 Then
                            xw_wx_cw(k) = xw_wx_cw(k) + 1
                            Dgw_v.Rows(rIndex - 1).Cells(k + 4).Value = "●"
                        Else
                            If xw_wxj(k) > 358 Then
                                Dgw_v.Rows(rIndex - 1).Cells(k + 4).Value = "○"
                            Else : Dgw_v.Rows(rIndex - 1).Cells(k + 4).Value = xw_wxj(k)
                            End If
                        End If

                        If s_wxj(k) = 0 Then
                            s_wx_cw(k) = s_wx_cw(k) + 1
                            Dgw_v.Rows(rIndex - 1).Cells(k + 9).Value = "●"
                        Else
                            If s_wxj(k) > 358 Then
                                Dgw_v.Rows(rIndex - 1).Cells(k + 9).Value = "○"
                            Else : Dgw_v.Rows(rIndex - 1).Cells(k + 9).Value = s_wxj(k)
                            End If
                        End If
                    Next k
                End If
            End If
            ' Progress is driven by xIndex, which counts every Dgw_d row, blank ones included.
            If xIndex Mod 100 = 0 Then
                kk = kk + 1
                Bar.Value = kk
            End If
        Next iRow
        ' Maxima above the same 358 bound are cleared to 0.
        For i = 0 To 4
            If s_wxj_max(i) > 358 Then s_wxj_max(i) = 0
            If xw_wxj_max(i) > 358 Then xw_wxj_max(i) = 0
        Next i

        Bar.Value = 0
        Bar.Visible = False


        ' Colors each element's "●" in both blocks (columns j and j + 5). Is compares references,
        ' so it matches only because the cells hold the same "●" literal assigned above; a string
        ' built at run time would not match.
        For i = 0 To Dgw_v.RowCount - 1
            For j = 4 To Dgw_v.ColumnCount - 1 Step 5
                If Dgw_v.Rows(i).Cells(j).Value Is "●" Then
                    Dgw_v.Rows(i).Cells(j).Style.ForeColor = Color.Yellow
                End If
            Next j
            For j = 5 To Dgw_v.ColumnCount - 1 Step 5
                If Dgw_v.Rows(i).Cells(j).Value Is "●" Then
                    Dgw_v.Rows(i).Cells(j).Style.ForeColor = Color.DarkGoldenrod
                End If
            Next j
            For j = 6 To Dgw_v.ColumnCount - 1 Step 5
                If Dgw_v.Rows(i).Cells(j).Value Is "●" Then
                    Dgw_v.Rows(i).Cells(j).Style.ForeColor = Color.Blue
                End If
            Next j
            For j = 7 To Dgw_v.ColumnCount - 1 Step 5
                If Dgw_v.Rows(i).Cells(j).Value Is "●" Then
                    Dgw_v.Rows(i).Cells(j).Style.ForeColor = Color.Red
                End If
            Next j
            For j = 8 To Dgw_v.ColumnCount - 1 Step 5
                If Dgw_v.Rows(i).Cells(j).Value Is "●" Then
                    Dgw_v.Rows(i).Cells(j).Style.ForeColor = Color.Indigo
                End If
            Next j

        Next i

        ' Summary rows start here. The second holds the shown-row count rIndex in column 1 and
        ' repeats the element names from column 4 on a grey background.
        Dgw_v.Rows.Add("开奖期", "可模拟")
        Dgw_v.Rows.Add("统计期数", rIndex)
        For i = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Gainsboro
        Next i
        For i = 9 To 13
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Red
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Red
        Next i

        For i = 4 To Dgw_v.ColumnCount - 1 Step 5
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = "金"
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 1).Value = "木"
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 2).Value = "水"
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 3).Value = "火"
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 4).Value = "土"
        Next i
        ' Hit counts cover only the displayed window, because they are incremented only inside the
        ' jj > qh - xx branch.
        Dgw_v.Rows.Add("", "次数→")
        For i = 0 To 4
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 4).Value = xw_wx_cw(i) '前区尾数五行出现次数
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 9).Value = s_wx_cw(i) '后区五行出现次数
        Next i
        For i = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.PaleGreen

        Next i

        ' These maxima cover every valid draw, not only the shown window, because the gap updates
        ' above run for all of them.
        Dgw_v.Rows.Add("", "历史最大遗漏")
        For i = 0 To 4
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 4).Value = Math.Max(xw_wxj_max(i), xw_wxj(i)) '前区尾数五行历史最大遗漏
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 9).Value = Math.Max(s_wxj_max(i), s_wxj(i)) '后区五行历史最大遗漏
        Next i
        For i = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Khaki
        Next i
        If Dgw_v.RowCount > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub

    ''' <summary>
    ''' Tallies each back-zone number 1 to 12 over all of Dgw_d: hit count, longest and current
    ''' miss, longest and current consecutive run.
    ''' </summary>
    Private Sub S_tj_nc_h()
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0
        ' Me.Update repaints the form so the cleared grid shows before the long loop starts.
        Me.Update()
        Dim i, iRow, ii As Integer
        ii = 0
        Dim xIndex As Integer = 0

        Dim s_dlt(6) As DataGridViewTextBoxColumn

        For i = 0 To s_dlt.Length - 1
            s_dlt(i) = New DataGridViewTextBoxColumn()
            Dgw_v.Columns.Add(s_dlt(i))
            Dgw_v.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next i
        Dgw_v.Columns(0).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(4).DefaultCellStyle.BackColor = Color.LightSteelBlue

        ' The last column holds only the note header and keeps its default width.
        For i = 0 To Dgw_v.ColumnCount - 2
            Dgw_v.Columns(i).Width = 95
        Next i
        Dgw_v.Columns(0).HeaderText = "后区号码"
        Dgw_v.Columns(1).HeaderText = "出现次数"
        Dgw_v.Columns(2).HeaderText = "最大遗漏"
        Dgw_v.Columns(3).HeaderText = "当前遗漏"
        Dgw_v.Columns(4).HeaderText = "最大连出"
        Dgw_v.Columns(5).HeaderText = "当前连出"
        Dgw_v.Columns(6).HeaderText = "[注：统计期数为全部数据]"

        Bar.Value = 0
        Bar.Visible = True
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1

        ' Arrays run 0–12 and are indexed by the number itself; index 0 is never listed.
        Dim cw(12) As Integer
        Dim xj_max(12) As Integer
        Dim xj_d(12) As Integer

        Dim lc_max(12) As Integer
        Dim lc_d(12) As Integer

        For iRow = 0 To Dgw_d.RowCount - 1
            xIndex = xIndex + 1
            ' Rows with an empty back cell are skipped entirely, so they neither lengthen misses
            ' nor break runs.
            If Dgw_d.Rows(iRow).Cells(2).Value.ToString <> vbNullString Then
                Dim sd_hq As String
                sd_hq = Dgw_d.Rows(iRow).Cells(2).Value
                ' Declared with bounds inside the loop, old_m is a new zeroed array on each pass,
                ' so marks never carry over from the previous draw.
                Dim old_m(12) As Integer  '用于记录是否有新遗漏
                Dim b As Integer
                ' Numbers are two-digit fields 3 characters apart: "03 11" gives j = 1 and 4, so b
                ' = 3 and then 11. A value above 12 would index past the arrays.
                For j = 1 To sd_hq.Length Step 3
                    b = Val(Mid(sd_hq, j, 2))
                    cw(b) = cw(b) + 1
                    old_m(b) = 1
                Next j

                ' A hit ends a miss run and lengthens the consecutive run; a miss does the
                ' reverse. Trace for one number over hit, miss, miss, hit: run 1; run max 1 and
                ' miss 1; miss 2; miss max 2 and run 1 again.
                For j = 1 To 12
                    If old_m(j) = 1 Then
                        ' Maxima change here only when a run ends; a miss or streak still open
                        ' after the last draw is taken in when the rows are listed.
                        If xj_d(j) >= xj_max(j) Then
                            xj_max(j) = xj_d(j)
                        End If
                        xj_d(j) = 0  '有出号，遗漏置零
                        lc_d(j) = lc_d(j) + 1  '连出加1
                    ElseIf old_m(j) = 0 Then
                        If lc_d(j) >= lc_max(j) Then
                            lc_max(j) = lc_d(j)
                        End If
                        lc_d(j) = 0
                        xj_d(j) = xj_d(j) + 1  '该号的遗漏加1
                    End If
                Next j

            End If

            If xIndex Mod 100 = 0 Then
                ii = ii + 1
                Bar.Value = ii
                Bar.PerformStep()
            End If
        Next iRow

        ' One row per number, labeled 01 to 12, with the values written as text left-padded to 3
        ' characters.
        For j = 1 To 12
            Dgw_v.Rows.Add(j.ToString("00"), cw(j).ToString.PadLeft(3), Math.Max(xj_max(j), xj_d(j)).ToString.PadLeft(3), xj_d(j).ToString.PadLeft(3), Math.Max(lc_max(j), lc_d(j)).ToString.PadLeft(3), lc_d(j).ToString.PadLeft(3))
        Next j

        Bar.Value = 0
        Bar.Visible = False
        If Dgw_v.RowCount > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub
    ''' <summary>
    ''' Same tally as S_tj_nc_h, but keyed by the last digit 0–9 of each back number, and a digit
    ''' counts at most once per draw.
    ''' </summary>
    Private Sub S_tj_ncw_h()
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0
        Me.Update()
        Dim i, iRow, ii As Integer
        ii = 0
        Dim xIndex As Integer = 0

        Dim s_dlt(6) As DataGridViewTextBoxColumn

        For i = 0 To s_dlt.Length - 1
            s_dlt(i) = New DataGridViewTextBoxColumn()
            Dgw_v.Columns.Add(s_dlt(i))
            Dgw_v.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next i
        Dgw_v.Columns(0).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(4).DefaultCellStyle.BackColor = Color.LightSteelBlue

        For i = 0 To Dgw_v.ColumnCount - 2
            Dgw_v.Columns(i).Width = 95
        Next i

        Dgw_v.Columns(0).HeaderText = "后区号尾"
        Dgw_v.Columns(1).HeaderText = "出现次数"
        Dgw_v.Columns(2).HeaderText = "最大遗漏"
        Dgw_v.Columns(3).HeaderText = "当前遗漏"
        Dgw_v.Columns(4).HeaderText = "最大连出"
        Dgw_v.Columns(5).HeaderText = "当前连出"
        Dgw_v.Columns(6).HeaderText = "[注：统计期数为全部数据,同尾号只计数一次!]"

        Bar.Value = 0
        Bar.Visible = True
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1

        Dim cw(9) As Integer
        Dim xj_max(9) As Integer
        Dim xj_d(9) As Integer

        Dim lc_max(9) As Integer
        Dim lc_d(9) As Integer


        For iRow = 0 To Dgw_d.RowCount - 1
            xIndex = xIndex + 1
            If Dgw_d.Rows(iRow).Cells(2).Value.ToString <> vbNullString Then
                Dim sd_hq As String
                sd_hq = Dgw_d.Rows(iRow).Cells(2).Value
                Dim old_m(9) As Integer  '用于记录是否有新遗漏
                Dim b As Integer
                ' Starting at character 2 with step 3 reads the units digit of each two-digit
                ' field: "01 11" gives 1 twice, but old_m only records that 1 appeared.
                For j = 2 To sd_hq.Length Step 3
                    b = Val(Mid(sd_hq, j, 1))
                    old_m(b) = 1
                Next j

                ' cw counts draws containing the digit, not how many numbers end in it.
                For j = 0 To 9
                    If old_m(j) = 1 Then
                        cw(j) = cw(j) + 1  '出现次数加1
                    End If
                Next j

                ' Miss and run bookkeeping matches S_tj_nc_h, applied to digits 0–9.
                For j = 0 To 9
                    If old_m(j) = 1 Then
                        If xj_d(j) >= xj_max(j) Then
                            xj_max(j) = xj_d(j)
                        End If
                        xj_d(j) = 0  '有出号，遗漏置零
                        lc_d(j) = lc_d(j) + 1  '连出加1
                    ElseIf old_m(j) = 0 Then
                        If lc_d(j) >= lc_max(j) Then
                            lc_max(j) = lc_d(j)
                        End If
                        lc_d(j) = 0
                        xj_d(j) = xj_d(j) + 1  '该号的遗漏加1
                    End If
                Next j

            End If

            If xIndex Mod 100 = 0 Then
                ii = ii + 1
                Bar.Value = ii
                Bar.PerformStep()
            End If
        Next iRow

        ' Digits are labeled without padding, unlike the 01–12 labels in S_tj_nc_h.
        For j = 0 To 9
            Dgw_v.Rows.Add(j.ToString, cw(j).ToString.PadLeft(3), Math.Max(xj_max(j), xj_d(j)).ToString.PadLeft(3), xj_d(j).ToString.PadLeft(3), Math.Max(lc_max(j), lc_d(j)).ToString.PadLeft(3), lc_d(j).ToString.PadLeft(3))
        Next j

        Bar.Value = 0
        Bar.Visible = False
        If Dgw_v.RowCount > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub
End Class
