' Builds four statistics views of draw history in the Dgw_v grid: the last digits of five sums of
' the front numbers, repeats of each draw's set of units digits, repeats of the back-zone value,
' and a dot chart of the back-zone numbers. S_TJ_fiveHe and S_zs_award_h work on rows already in
' Dgw_v after calling a column-setup routine. S_TJ_hiscwei and S_TJ_hisHQ clear Dgw_v and copy the
' most recent draws from Dgw_d, with the window size taken from Cmb_d_q. Each routine shows Bar
' while it loops and appends labelled summary rows at the bottom. It then hides Bar and moves the
' current cell to the last row so the summary is in view.
Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rows are read in grid order, and each row is compared with the row directly above it. The
    ''' five last digits and the repeat count are written into columns 2 to 7 of the same row.
    ''' </summary>
    Private Sub S_TJ_fiveHe()
        '五码和值统计, 各项和值只取末位数
        '开奖合   五个前区号码之和
        '首尾合   1位+5位
        '前3位合
        '中3位合
        '后3位合
        '与上期重合数, 当期以上五项与上期相同的个数

        Dim iii As Integer, jjj As Integer, KK As Integer
        Dim i As Integer = 0
        Dim i_z As Integer = 0
        ' The header loop below maps columns 2 onward onto szz, whose six names fit only when the
        ' grid has at most eight columns after this call.
        S_addcolumn_zs(7)

        Dim szz(5) As String
        szz(0) = "开奖合"
        szz(1) = "首尾合"
        szz(2) = "前3位合"
        szz(3) = "中3位合"
        szz(4) = "后3位合"
        szz(5) = "与上期重合数"

        For iii = 2 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(iii).HeaderText = szz(iii - 2)
        Next

        ' The divider before the last column separates the five sums from the repeat count, which
        ' is shown in blue.
        Dgw_v.Columns(Dgw_v.ColumnCount - 2).DividerWidth = 1
        Dgw_v.Columns(Dgw_v.ColumnCount - 1).DefaultCellStyle.ForeColor = Color.Blue

        '==================================
        Dim BQ_s As Integer = 0 ' 有开奖数据的期数
        Dim str_q As String = ""
        Dim pp_q As String = ""
        ' Each tally is indexed by a last digit, so every sum must already be reduced Mod 10
        ' before it is used as an index.
        Dim tp(9) As Integer ' 开奖合末位数 0----9 出现的次数
        Dim tp_s(9) As Integer ' 首尾合末位数 0----9 出现的次数
        Dim tp_w(9) As Integer ' 前3位合末位数 0----9 出现的次数
        Dim tp_s03(9) As Integer ' 中3位合末位数 0----9 出现的次数
        Dim tp_h(9) As Integer ' 后3位合末位数 0----9 出现的次数
        ' Six slots because the repeat count compares five items and so ranges from 0 to 5.
        Dim tp_c(5) As Integer ' 与上期重合数 0----5 出现的次数
        '=================================
        Bar.Value = 0
        Bar.Visible = True

        ' Bar advances one step per 100 rows, so its maximum is the number of hundreds plus one;
        ' for example, 250 rows gives a maximum of 3, and the bar reaches 2.
        Bar.Maximum = Int(Dgw_v.RowCount / 100) + 1

        For iii = 0 To Dgw_v.RowCount - 1

            i_z = i_z + 1
            str_q = ""
            pp_q = ""


            ' Rows with an empty draw add nothing to the tallies or to BQ_s, but they still count
            ' in i_z for the progress bar.
            If Dgw_v.Rows(iii).Cells(1).Value.ToString <> vbNullString Then  '基本上这个数据框里只有开奖数据没有空期号,但这里仍判断以下,
                '因为历史框的双色球页签也在其他的地方要用到
                '=====================================
                BQ_s = BQ_s + 1
                ' Declared inside the row block so both arrays start at zero for every row;
                ' NUM_new stays all zero when there is no previous draw.
                Dim NUM(4) As Integer, NUM_new(4) As Integer ' 当期各项和值(NUM)与上期各项和值(NUM_new)
                str_q = CStr(Dgw_v.Rows(iii).Cells(1).Value)
                Dim N As Integer = 0, NS As Integer = 0
                ' The first row has no row above it, so pp_q stays empty and no item counts as a
                ' repeat. An empty row above leaves pp_q empty the same way.
                If iii > 0 Then
                    '上一期
                    pp_q = CStr(Dgw_v.Rows(iii - 1).Cells(1).Value)
                    ' The draw text holds two-digit numbers one separator apart, so steps of 3
                    ' read characters 1-2, 4-5, 7-8 and so on, while N counts the position.
                    For jjj = 1 To pp_q.Length Step 3
                        N = N + 1
                        Dim TT As Integer = Int(Mid(pp_q, jjj, 2))
                        NUM_new(0) = NUM_new(0) + TT
                        ' Item 0 is the total, item 1 is positions 1 and 5, item 2 is positions 1
                        ' to 3, item 3 is positions 2 to 4, and item 4 is positions 3 onward.
                        If N < 4 Then
                            NUM_new(2) = NUM_new(2) + TT
                        End If
                        If N > 1 And N < 5 Then
                            NUM_new(3) = NUM_new(3) + TT
                        End If
                        If N > 2 Then
                            NUM_new(4) = NUM_new(4) + TT

                        End If
                        If N = 1 Or N = 5 Then
                            NUM_new(1) = NUM_new(1) + TT
                        End If
                    Next
                    ' Only the units digit of each sum is kept, so every item lands in 0 to 9 and
                    ' can index the tallies.
                    NUM_new(0) = NUM_new(0) Mod 10
                    NUM_new(1) = NUM_new(1) Mod 10
                    NUM_new(2) = NUM_new(2) Mod 10
                    NUM_new(3) = NUM_new(3) Mod 10
                    NUM_new(4) = NUM_new(4) Mod 10

                End If

                N = 0  ' N 为号码所在的位置

                ' For "03 11 17 24 35" the five sums are 90, 38, 31, 52 and 76, which leave 0, 8,
                ' 1, 2 and 6 after Mod 10.
                For jjj = 1 To str_q.Length Step 3
                    N = N + 1
                    Dim TT As Integer = Int(Mid(str_q, jjj, 2))
                    NUM(0) = NUM(0) + TT
                    If N < 4 Then
                        NUM(2) = NUM(2) + TT
                    End If
                    If N > 1 And N < 5 Then
                        NUM(3) = NUM(3) + TT
                    End If
                    If N > 2 Then
                        NUM(4) = NUM(4) + TT

                    End If
                    If N = 1 Or N = 5 Then
                        NUM(1) = NUM(1) + TT
                    End If
                Next
                NUM(0) = NUM(0) Mod 10
                NUM(1) = NUM(1) Mod 10
                NUM(2) = NUM(2) Mod 10
                NUM(3) = NUM(3) Mod 10
                NUM(4) = NUM(4) Mod 10

                '====   统计各项和值末位数出现的次数
                tp(NUM(0)) = tp(NUM(0)) + 1
                tp_s(NUM(1)) = tp_s(NUM(1)) + 1
                tp_w(NUM(2)) = tp_w(NUM(2)) + 1
                tp_s03(NUM(3)) = tp_s03(NUM(3)) + 1
                tp_h(NUM(4)) = tp_h(NUM(4)) + 1
                NS = 0 '本期与上期相同项的个数
                ' An item counts as a repeat only when there is previous draw text; otherwise the
                ' zeros in NUM_new would match every sum ending in 0.
                For KK = 0 To 4 Step 1
                    If NUM(KK) = NUM_new(KK) And pp_q <> "" Then
                        NS = NS + 1
                    End If
                Next KK
                ' NS is between 0 and 5, which matches the six slots of tp_c.
                tp_c(NS) = tp_c(NS) + 1

                ' Columns 2 to 6 receive items 0 to 4. Matching items are marked red and bold on
                ' the cell's own style, so other cells keep the column defaults.
                For KK = 2 To 6
                    Dgw_v.Rows(iii).Cells(KK).Value = NUM(KK - 2)
                    If NUM(KK - 2) = NUM_new(KK - 2) And pp_q <> "" Then
                        Dgw_v.Rows(iii).Cells(KK).Style.ForeColor = Color.Red
                        Dgw_v.Rows(iii).Cells(KK).Style.Font = New Font("宋体", 9, FontStyle.Bold)
                    End If
                Next KK

                Dgw_v.Rows(iii).Cells(7).Value = NS
                ' Only a count of exactly one gets the bold font; other counts keep the plain
                ' style.
                If NS = 1 Then
                    Dgw_v.Rows(iii).Cells(7).Style.Font = New Font("宋体", 9, FontStyle.Bold)
                End If
            End If
            ' i_z counts every row, empty or not, so the bar moves once per 100 rows scanned.
            If i_z Mod 100 = 0 Then
                i = i + 1
                Bar.Value = i
            End If
        Next iii
        '======================
        For iii = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(iii).SortMode = DataGridViewColumnSortMode.NotSortable
            Dgw_v.Columns(iii).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        ' Sorting happens after every comparison with the row above is done and before the summary
        ' rows are added. The summaries therefore follow the sorted draws, and the red marks
        ' reflect the order the rows had when they were scanned.
        Me.Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

        '=====================================================
        Dgw_v.Rows.Add("开奖期")
        ' A blank row carries the item names again, in gray, as a caption over the statistics row.
        Dgw_v.Rows.Add()
        ' The loop stops one column short because the last column gets its own caption on the next
        ' line.
        For iii = 2 To Dgw_v.ColumnCount - 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(iii).Value = szz(iii - 2)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(iii).Style.BackColor = Color.Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(iii).Style.ForeColor = Color.Black
        Next iii
        Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Dgw_v.ColumnCount - 1).Value = "重合项统计"

        '==========================================================
        Dim pp(4) As String

        ' Each statistics cell is ten lines, one per last digit, showing the digit, the count and
        ' the percent of BQ_s rounded to a whole number; for example, 24 hits in 200 draws gives
        ' "【3】 24  12%".
        For iii = 0 To 9
            pp(0) = pp(0) + "【" & iii.ToString & "】" & tp(iii).ToString.PadLeft(3) & Format(((tp(iii) / BQ_s) * 100), "0").PadLeft(4) & "%" & vbCrLf
            pp(1) = pp(1) + "【" & iii.ToString & "】" & tp_s(iii).ToString.PadLeft(3) & Format(((tp_s(iii) / BQ_s) * 100), "0").PadLeft(4) & "%" & vbCrLf
            pp(2) = pp(2) + "【" & iii.ToString & "】" & tp_w(iii).ToString.PadLeft(3) & Format(((tp_w(iii) / BQ_s) * 100), "0").PadLeft(4) & "%" & vbCrLf
            pp(3) = pp(3) + "【" & iii.ToString & "】" & tp_s03(iii).ToString.PadLeft(3) & Format(((tp_s03(iii) / BQ_s) * 100), "0").PadLeft(4) & "%" & vbCrLf
            pp(4) = pp(4) + "【" & iii.ToString & "】" & tp_h(iii).ToString.PadLeft(3) & Format(((tp_h(iii) / BQ_s) * 100), "0").PadLeft(4) & "%" & vbCrLf

        Next iii
        '===================================
        Dim pp_do As String = ""  '最后一个 0-5 ,当期和前期相同项的统计

        ' The same layout is used for repeat counts 0 to 5, again as a percent of BQ_s.
        For iii = 0 To 5
            pp_do = pp_do & "【" & iii.ToString & "】" & tp_c(iii).ToString.PadLeft(3) & Format(((tp_c(iii) / BQ_s) * 100), "0").PadLeft(4) & "%" & vbCrLf
        Next iii

        ' The values fill columns 0 to 7 in order: the label, the number of draws used, the five
        ' digit tables and the repeat table.
        Dgw_v.Rows.Add("统计期", BQ_s, pp(0), pp(1), pp(2), pp(3), pp(4), pp_do)

        Bar.Value = 0
        Bar.Visible = False
        '==========================================================
        For jjj = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(jjj).Style.BackColor = Color.Khaki
        Next jjj

        ' 130 pixels leaves room for the ten-line tables in this row.
        Dgw_v.Rows(Dgw_v.RowCount - 1).Height = 130

        ' Selecting the first cell of the last row scrolls the statistics into view.
        If Dgw_v.RowCount > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)

    End Sub
    ''' <summary>
    ''' Copies the most recent T draws from Dgw_d into Dgw_v and reduces each draw to its sorted set
    ''' of units digits. It then counts, for every row, how many rows above it have the same set and
    ''' lists their issue numbers.
    ''' </summary>
    Private Sub S_TJ_hiscwei()
        '尾组重复出现的期数 与统计周期比较

        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0


        Dim i_z As Integer = 0
        Dim jjj As Integer
        Dim iii As Integer
        Dim bq As Integer = 0        '本期尾组重现的次数
        Dim mm_p As Integer          '有开奖数据的期数
        Dim T As Integer             '统计期数
        Dim z_times As Integer = 0   '尾组有重现的期数
        mm_p = 0
        i_z = 0
        Dim TEXT_w As String
        Dim TEXT_q As String
        Dim pp_q As String
        Dim pp_h As String

        ' The six columns are issue, draw, group length, group, repeat count and a list of repeat
        ' issue numbers; the last two get headers only after the count is known.
        Dim ROW_S_T(5) As DataGridViewTextBoxColumn
        For jjj = 0 To ROW_S_T.Length - 1
            ROW_S_T(jjj) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(ROW_S_T(jjj))
        Next

        Dgw_v.Columns(0).Width = 60 ' 期号
        Dgw_v.Columns(1).Width = 110 '前区开奖
        Dgw_v.Columns(2).Width = 120 '尾组长度
        Dgw_v.Columns(3).Width = 80  '尾组
        Dgw_v.Columns(4).Width = 145 '重现次数
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(0).DividerWidth = 1
        Dgw_v.Columns(1).DividerWidth = 1
        Dgw_v.Columns(3).DividerWidth = 1
        Dgw_v.Columns(Dgw_v.ColumnCount - 2).DividerWidth = 1

        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "前区开奖"
        Dgw_v.Columns(2).HeaderText = "尾组长度"
        Dgw_v.Columns(3).HeaderText = "尾组"
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightBlue
        Dgw_v.Columns(3).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(3).DefaultCellStyle.ForeColor = Color.Blue

        Dgw_v.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        ' mm_p counts the draws that have data, so the window can be measured back from the newest
        ' draw.
        For iii = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(iii).Cells(1).Value.ToString <> vbNullString Then mm_p = mm_p + 1
        Next

        ' An empty selection or the dashes placeholder gives a 50-draw window, and "全部" uses all
        ' draws. Any other text is read by Val, so non-numeric text gives 0 and an empty window.
        If Me.Cmb_d_q.Text = vbNullString Or Me.Cmb_d_q.Text = "-----" Then
            T = 50
        ElseIf Me.Cmb_d_q.Text = "全部" Then
            T = mm_p
        Else
            T = Val(Me.Cmb_d_q.Text)
        End If

        TEXT_w = ""
        TEXT_q = ""
        pp_q = ""
        pp_h = ""
        Dim temp_C As Integer
        Dim i_sp(5) As Integer  '各尾组长度出现的次数
        For iii = 0 To Dgw_d.RowCount - 1
            '取前区各号码的尾数, 组成尾组
            '-------------------
            If Dgw_d.Rows(iii).Cells(1).Value.ToString <> vbNullString Then
                i_z = i_z + 1

                TEXT_q = Dgw_d.Rows(iii).Cells(0).Value
                TEXT_w = Dgw_d.Rows(iii).Cells(1).Value
                Dim NUM(9) As Integer
                ' Starting at character 2 with step 3 reads the second digit of each two-digit
                ' number, which is its units digit. NUM only flags presence, so repeated units
                ' digits collapse into one.
                For jjj = 2 To TEXT_w.Length Step 3
                    ' 号码的尾数
                    Dim TT As Integer = Val(Mid(TEXT_w, jjj, 1))
                    NUM(TT) = 1
                Next
                pp_q = ""
                ' For "03 13 17 24 35" the units digits 3, 3, 7, 4 and 5 become "3457", with
                ' length 4.
                For jjj = 0 To 9
                    If NUM(jjj) = 1 Then
                        pp_q = pp_q & jjj.ToString  '把出现的尾数按0--9的顺序排成尾组
                    End If
                Next jjj

                ' Only the last T draws pass this test: with 120 draws and T = 50, i_z values 71
                ' to 120 are added, and a T at or above mm_p keeps every draw.
                If i_z > (mm_p - T) Then
                    ' The group is left-padded to six characters for display; the comparisons
                    ' below trim it again.
                    Dgw_v.Rows.Add(TEXT_q, TEXT_w, pp_q.Length, pp_q.PadLeft(6))
                    ' With five numbers per draw a group has 1 to 5 digits, so i_sp(0) is never
                    ' incremented.
                    i_sp(pp_q.Length) = i_sp(pp_q.Length) + 1
                End If
            End If
        Next iii
        '==========================
        Bar.Value = 0
        Bar.Visible = True

        Bar.Maximum = Int(Dgw_v.RowCount / 20) + 1
        temp_C = 0
        Dim T_k As Integer = 0
        ' Walks from the newest row upward. T_k ends equal to the number of draw rows and is used
        ' as the period in the headers and percentages.
        For iii = Dgw_v.RowCount - 1 To 0 Step -1
            T_k = T_k + 1
            bq = 0
            pp_h = ""

            If (iii - 1) >= 0 Then

                ' Only rows above the current one are searched, so a group counts as repeated only
                ' if it appeared earlier in the window, and the top row always gets 0. The work
                ' grows with the square of the row count.
                For jjj = iii - 1 To 0 Step -1 '从下朝上查找
                    ' Trim removes the PadLeft spaces so that groups of equal text compare equal.
                    If Trim(Dgw_v.Rows(iii).Cells(3).Value.ToString) = Trim(Dgw_v.Rows(jjj).Cells(3).Value.ToString) Then '找到尾组相同的期数
                        bq = bq + 1
                        pp_h = pp_h & Dgw_v.Rows(jjj).Cells(0).Value & ","
                    End If

                Next jjj
            End If
            ' z_times counts rows that have at least one earlier match, not the total number of
            ' matches.
            If bq > 0 Then
                z_times = z_times + 1
            End If


            Dgw_v.Rows(iii).Cells(4).Value = bq
            '========================
            Dgw_v.Rows(iii).Cells(5).Value = pp_h
            ' The bar advances once per 100 rows processed.
            If T_k Mod 100 = 0 Then
                temp_C = temp_C + 1
                Bar.Value = temp_C
            End If
        Next iii

        For iii = 0 To Dgw_v.RowCount - 1
            If Dgw_v.Rows(iii).Cells(4).Value > 0 Then
                Dgw_v.Rows(iii).Cells(4).Style.ForeColor = Color.Red
            End If
        Next
        For jjj = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(jjj).SortMode = DataGridViewColumnSortMode.NotSortable
            Dgw_v.Columns(jjj).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        '=================
        Dgw_v.Columns(Dgw_v.ColumnCount - 1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        Dgw_v.Columns(4).HeaderText = "近【" & T_k & "】期内" & vbCrLf & "本期尾组重现次数"
        Dgw_v.Columns(5).HeaderText = "近【" & T_k & "】期内" & vbCrLf & "本期尾组重现期期号"

        '=================

        Dim pp_do As String = ""
        Dim pp_d1 As String = ""

        ' The length table starts at 3, so groups of length 1 or 2 are counted in i_sp but not
        ' listed. Each line gives the length, the count and the percent of T_k; for example, 20 of
        ' 50 draws shows "【4】:  20  40%".
        For jjj = 3 To i_sp.Length - 1
            pp_do = pp_do & "【" & jjj.ToString & "】:" & i_sp(jjj).ToString.PadLeft(4) & " " & Format(((i_sp(jjj) / T_k) * 100), "0").PadLeft(3) & "%" & vbCrLf
        Next jjj
        '=================
        pp_d1 = Format(((z_times / T_k) * 100), "0").PadLeft(4) & "%"
        '================
        Dgw_v.Rows.Add("开奖期")
        ' A label row, a caption row and a values row follow the draws, with the values lined up
        ' under the captions. The repeat rate is z_times over T_k; for example, 7 of 50 gives 14%.
        Dgw_v.Rows.Add("数据:", "统计期数: " & T_k, "长度/次数/比率", "", "重出比率", "          功能说明")
        Dgw_v.Rows.Add("", "", pp_do, "", pp_d1, "    检验当期开出尾组,在选定的开奖历史范围内是否整体重现。")

        ' 50 pixels fits the three-line length table.
        Dgw_v.Rows(Dgw_v.RowCount - 1).Height = 50

        ' Only the caption and values rows are shaded; the label row above them keeps the default
        ' colours.
        For iii = Dgw_v.RowCount - 1 To Dgw_v.RowCount - 2 Step -1
            For jjj = 0 To Dgw_v.ColumnCount - 1
                Dgw_v.Rows(iii).Cells(jjj).Style.BackColor = Color.Khaki
            Next jjj
        Next iii
        Bar.Value = 0
        Bar.Visible = False
        ' Selecting the last row scrolls the summary into view.
        If Dgw_v.RowCount > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub
    ''' <summary>
    ''' Runs the same windowed repeat check as S_TJ_hiscwei, but on the back-zone text from column 2
    ''' of Dgw_d. Two values match only when their trimmed text is identical.
    ''' </summary>
    Private Sub S_TJ_hisHQ()

        '本期后区号 在历史号码中 出现的次数

        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0


        Dim i_z As Integer = 0
        Dim jjj As Integer
        Dim iii As Integer
        Dim z_times As Integer = 0  '后区号有重现的期数
        Dim T As Integer             '统计期数

        ' The five columns are issue, front draw, back zone, repeat count and a list of repeat
        ' issue numbers.
        Dim ROW_S_T(4) As DataGridViewTextBoxColumn
        For jjj = 0 To ROW_S_T.Length - 1
            ROW_S_T(jjj) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(ROW_S_T(jjj))
        Next

        Dgw_v.Columns(0).Width = 65 ' 期号
        Dgw_v.Columns(1).Width = 110 '前区开奖
        Dgw_v.Columns(2).Width = 55 '后区开奖
        Dgw_v.Columns(3).Width = 125
        Dgw_v.Columns(0).DividerWidth = 1
        Dgw_v.Columns(2).DividerWidth = 1

        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque

        Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.Pink

        Dgw_v.Columns(3).DefaultCellStyle.BackColor = Color.LightCyan
        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "前区开奖"

        Dgw_v.Columns(2).HeaderText = "后区"

        Dim mm_p As Integer = 0
        For iii = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(iii).Cells(1).Value.ToString <> vbNullString Then mm_p = mm_p + 1
        Next

        ' The window rule is the same as in S_TJ_hiscwei: 50 by default, every draw for "全部",
        ' otherwise the number read by Val.
        If Me.Cmb_d_q.Text = vbNullString Or Me.Cmb_d_q.Text = "-----" Then
            T = 50
        ElseIf Me.Cmb_d_q.Text = "全部" Then
            T = mm_p
        Else
            T = Val(Me.Cmb_d_q.Text)
        End If

        Dim qq As String = ""
        Dim ww As String = ""
        Dim ee As String = ""
        Dim ss As String = ""

        Dim T_list(5) As Integer
        For iii = 0 To Dgw_d.RowCount - 1
            '-------------------
            If Dgw_d.Rows(iii).Cells(1).Value.ToString <> vbNullString Then
                i_z = i_z + 1

                qq = Dgw_d.Rows(iii).Cells(0).Value
                ww = Dgw_d.Rows(iii).Cells(1).Value
                ee = Dgw_d.Rows(iii).Cells(2).Value

                ' Draws outside the last T are counted in i_z but not copied.
                If i_z > (mm_p - T) Then
                    Dgw_v.Rows.Add(qq, ww, ee)

                End If
            End If
        Next iii

        '==========================
        Bar.Value = 0
        Bar.Visible = True

        Bar.Maximum = Int(Dgw_v.RowCount / 20) + 1
        Dim temp_C As Integer = 0
        Dim tp As Integer = 0
        Dim T_k As Integer = 0
        Dim T_tu As String = ""
        ' Rows are scanned from the bottom up, and each row is compared only with the rows above
        ' it; T_k ends as the number of copied draws.
        For iii = Dgw_v.RowCount - 1 To 0 Step -1
            T_k = T_k + 1
            tp = 0
            T_tu = ""

            If (iii - 1) >= 0 Then

                For jjj = iii - 1 To 0 Step -1 '从下朝上查找
                    If Trim(Dgw_v.Rows(iii).Cells(2).Value.ToString) = Trim(Dgw_v.Rows(jjj).Cells(2).Value.ToString) Then '找到后区号相同的期数
                        tp = tp + 1
                        T_tu = T_tu & Dgw_v.Rows(jjj).Cells(0).Value & ", "
                    End If

                Next jjj
            End If
            ' z_times counts rows whose back-zone value appeared at least once earlier in the
            ' window.
            If tp > 0 Then
                z_times = z_times + 1
            End If

            Dgw_v.Rows(iii).Cells(3).Value = tp
            '========================
            Dgw_v.Rows(iii).Cells(4).Value = T_tu
            If T_k Mod 100 = 0 Then
                temp_C = temp_C + 1
                Bar.Value = temp_C
            End If
        Next iii

        For iii = 0 To Dgw_v.RowCount - 1
            ' A nonzero count is shown in red so repeated values stand out.
            If Dgw_v.Rows(iii).Cells(3).Value > 0 Then
                Dgw_v.Rows(iii).Cells(3).Style.ForeColor = Color.Red
            End If
        Next

        For jjj = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(jjj).SortMode = DataGridViewColumnSortMode.NotSortable
            Dgw_v.Columns(jjj).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        '=================
        Dgw_v.Columns(Dgw_v.ColumnCount - 1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft


        '=================
        Dgw_v.Columns(3).HeaderText = "近【" & T_k & "】期内" & vbCrLf & "本期后区号重现次数"
        Dgw_v.Columns(4).HeaderText = "近【" & T_k & "】期内" & vbCrLf & "本期后区号重现期期号"

        '=================


        ee = Format(((z_times / T_k) * 100), "0").PadLeft(4) & "%"
        '================
        Dgw_v.Rows.Add("开奖期")
        ' By this point ee holds the repeat rate string, reused after its role as back-zone text
        ' ended; for example, 12 of 40 rows gives "  30%".
        Dgw_v.Rows.Add("数据:", "统计期数: " & CStr(T_k), "", "重出比率", "          功能说明")
        Dgw_v.Rows.Add("", "", "", ee, "   检验当期开出的后区号码,在选定的开奖历史范围内是否整体重现。")

        ' 30 pixels is enough for the single-line values row.
        Dgw_v.Rows(Dgw_v.RowCount - 1).Height = 30

        For iii = Dgw_v.RowCount - 1 To Dgw_v.RowCount - 2 Step -1
            For jjj = 0 To Dgw_v.ColumnCount - 1
                Dgw_v.Rows(iii).Cells(jjj).Style.BackColor = Color.Khaki
            Next jjj
        Next iii

        Bar.Value = 0
        Bar.Visible = False
        ' Selecting the last row scrolls the summary into view.
        If Dgw_v.RowCount > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub
    ''' <summary>
    ''' Turns each row's back-zone value in column 2 into a dot chart across columns 3 onward, one
    ''' column per number from 1 to 12, and totals how often each number appears.
    ''' </summary>
    Private Sub S_zs_award_h()
        '后区号码走势
        S_addcolumn_zs_h(14)
        Dim i As Integer
        Dim k As Integer
        Dim i_bar As Integer = 0
        Dim i_i As Integer = 0
        Dim j As Integer
        '============================
        For i = 3 To Dgw_v.ColumnCount - 1
            ' Column 3 is headed "01" and column 14 is headed "12", so a number n sits in column n
            ' + 2.
            Dgw_v.Columns(i).HeaderText = (i - 2).ToString("#00")
            Dgw_v.Columns(i).DefaultCellStyle.ForeColor = Color.Blue
        Next
        '==============================

        Bar.Value = 0
        Bar.Visible = True

        Bar.Maximum = Int(Dgw_v.RowCount / 100) + 1

        ' Indexed directly by number. Slot 0 only collects the zeros that Val returns for empty or
        ' non-numeric text.
        Dim all_sto_zz(12) As Integer ' 后区各号码出现的次数
        Dim oo As String

        Dim row_a_n() As Integer
        For i = 0 To Dgw_v.RowCount - 1

            i_i = i_i + 1
            oo = Dgw_v.Rows(i).Cells(2).Value.ToString
            '-------------------------
            row_a_n = New Integer(2) {}
            row_a_n(1) = Val(Mid(oo, 1, 2))
            row_a_n(2) = Val(Mid(oo, 4, 2))
            all_sto_zz(row_a_n(1)) = all_sto_zz(row_a_n(1)) + 1
            all_sto_zz(row_a_n(2)) = all_sto_zz(row_a_n(2)) + 1
            ' Number j is drawn in column j + 2, so "03 11" puts dots in columns 5 and 13; a 0
            ' matches no j and marks nothing.
            For j = 1 To 12
                For k = 1 To 2

                    If row_a_n(k) = j Then
                        Dgw_v.Rows(i).Cells(j + 2).Value = "●"
                    End If
                Next k

            Next j

            '============================

            If i_i Mod 100 = 0 Then
                ' Every 100 rows the bar is set to the step count and then also moved by
                ' PerformStep, which adds the bar's Step.
                i_bar = i_bar + 1
                Bar.Value = i_bar
                Bar.PerformStep()
            End If

        Next

        ' Two summary rows follow the draws: a label row, and a row with the draw count and the
        ' numbers 01 to 12 on gray as column captions.
        Dgw_v.Rows.Add("开奖期", "【点击可模拟】")
        ' i_i equals the number of rows scanned, because it is read before any summary row is
        ' added.
        Dgw_v.Rows.Add("统计期", i_i)

        For i = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = (i - 2).ToString("00")
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
        Next


        Dgw_v.Rows.Add("", "次数→")
        For i = 3 To Dgw_v.ColumnCount - 1
            ' The count for number i - 2 lines up under the same caption and the same column as
            ' that number's dots.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = all_sto_zz(i - 2)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Khaki
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
        Next
        '============================
        Bar.Value = 0
        Bar.Visible = False
        ' Selecting the last row keeps the totals visible.
        If Dgw_v.RowCount > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub



End Class
