' Builds gap charts in Dgw_v from the draw rows in Dgw_d, in three variants: each of the two
' back-zone numbers, the sum of the two back-zone numbers, and the last digit of that sum. Each S_
' method rebuilds the columns and reads the window size from Cmb_d_q. It then walks every source
' row, ageing per-value gap counters, and writes grid rows only for the last N draws. Finally it
' appends a label row, a hit-count row and a maximum-gap row. setMaxyl is the shared helper that
' zeroes peaks above 154 in place, and Bar shows progress during the walk.
Imports System.ComponentModel

Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

#Region "set指标"


    ''' <summary>
    ''' Keeps two independent gap tables: rac for the number in characters 1-2 of the back-zone cell
    ''' and rbc for the number in characters 4-5. Both are aged over the whole history, so the gaps
    ''' shown in the first visible row already reflect every earlier draw.
    ''' </summary>
    Private Sub S_zs_dwyl_h()
        ' j1 counts every source row for the progress bar, j2 counts rows that have a back-zone
        ' value, and Klr counts displayed rows, so Klr - 1 is the index of the row just added.
        Dim zi, zj, j1, k1, j2, Klr, i As Integer, sla As String = "", slb As String = "", slc As String = ""
        '-----------------------------------------------------------------------------------------------------
        Dim rac(12) As Integer, racpf(12) As Integer '最大遗漏
        Dim rbc(12) As Integer, rbcpf(12) As Integer '最大遗漏

        ' Hit counters that are filled only for rows inside the displayed window, not over the
        ' whole history.
        Dim racnow(12) As Integer '遗漏连线期-开奖期
        Dim rbcnow(12) As Integer '遗漏连线期-开奖期

        Dim k0, k9 As Integer
        Dim Tjqs As Integer  '统计期数次数

        '--------------------------------------------------
        Dgw_v.RowCount = 0               '-----清空view表
        ' Setting ColumnCount to 0 removes every column, so each run replaces whatever layout the
        ' previous chart left behind.
        Dgw_v.ColumnCount = 0
        '--------------------------------------------------

        '--------------设置列头和宽数，数据调入---------------------------------------------
        Dim dgvColumn(24) As DataGridViewTextBoxColumn
        For zi = 0 To dgvColumn.Length - 1  '-----dgw 设置值
            dgvColumn(zi) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(dgvColumn(zi))
        Next
        Dgw_v.Columns(0).Width = 60
        Dgw_v.Columns(1).Width = 100
        Dgw_v.Columns(2).Width = 60

        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red '----前区显示的颜色
        Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue '-----后区显示颜色
        Dgw_v.Columns(2).DividerWidth = 1 '----划分线
        Dgw_v.Columns(13).DividerWidth = 2 '----划分线

        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise   '----00-01列背景色
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.Pink   '-----

        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "前区开奖"
        Dgw_v.Columns(2).HeaderText = "后区"
        '----------------------------------------开始-
        For zi = 3 To 13
            ' zi = 3 gives "01" and zi = 13 gives "11".
            Dgw_v.Columns(zi).HeaderText = (zi - 2).ToString("00")
            Dgw_v.Columns(zi).DefaultCellStyle.ForeColor = Color.Gray '字体色
        Next
        For zi = 14 To 24
            ' zi = 14 gives "02" and zi = 24 gives "12", so the second number's columns start one
            ' value higher than the first's.
            Dgw_v.Columns(zi).HeaderText = (zi - 12).ToString("00")

            Dgw_v.Columns(zi).DefaultCellStyle.ForeColor = Color.Gray '字体色
            Dgw_v.Columns(zi).DefaultCellStyle.BackColor = Color.LightBlue  '----00-01列背景色
        Next


        '---排序列-不
        '同dataview 绑定不能排序列投
        For zi = 0 To Dgw_v.ColumnCount - 1
            ' Header clicks cannot reorder rows, so the rows keep the order they are written in
            ' and the Klr - 1 indexing stays aligned.
            Dgw_v.Columns(zi).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        Dgw_v.Sort(Dgw_v.Columns(0), ListSortDirection.Ascending) '根据第1列升序排序

        '-------------------------------------下面开始源地址数据的单位历史遗漏----------------------------------
        For zi = 0 To Dgw_d.RowCount - 1     '--------设置值
            ' k1 counts rows with a front-zone value; the display window is measured back from
            ' this total.
            If Not Dgw_d.Rows(zi).Cells(1).Value.ToString = Nothing Then
                k1 = k1 + 1  '------默认总的期数
            End If
        Next
        ' Blank or "-----" means 50 rows and "全部" means every counted row; otherwise Val reads the
        ' leading digits, e.g. "100期" gives 100.
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            Tjqs = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            Tjqs = k1
        Else
            Tjqs = Val(Cmb_d_q.Text)
        End If
        '----中间统计代码

        Bar.Value = 0        '设置进度条属性
        Bar.Visible = True
        ' Int floors the division, so 250 rows give a maximum of 3, and the bar steps to 1 and 2
        ' at source rows 100 and 200.
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1       '进度条最大记数
        For zi = 0 To Dgw_d.RowCount - 1 '--遍历每行，开始处理

            j1 = j1 + 1

            sla = ""
            slb = ""
            k9 = 0
            k0 = 0
            ' A row with an empty back-zone cell is skipped entirely: no counter ages and no row
            ' is shown, though j1 still advances.
            If Not Dgw_d.Rows(zi).Cells(2).Value.ToString = Nothing Then

                j2 = j2 + 1
                sla = Dgw_d.Rows(zi).Cells(0).Value
                slb = Dgw_d.Rows(zi).Cells(1).Value '
                slc = Dgw_d.Rows(zi).Cells(2).Value
                ' The cell is read as two two-digit fields separated by one character, e.g. "03
                ' 11" gives k9 = 3 and k0 = 11.
                k9 = Val(Mid(slc, 1, 2))
                k0 = Val(Mid(slc, 4, 2))

                ' The peak must be read before the gap is overwritten with KW. A gap enters racpf
                ' or rbcpf here when its number is drawn again; a run still open at the last row
                ' is taken in when the summary row is written.
                If Not rac(k9) < racpf(k9) Then racpf(k9) = rac(k9)
                If Not rbc(k0) < rbcpf(k0) Then rbcpf(k0) = rbc(k0)

                ' Marking the drawn slots lets the ageing loop below tell them apart; that loop
                ' turns them into 0.
                rac(k9) = KW
                rbc(k0) = KW

                ' Every slot 1..12 except a drawn one grows by one per drawn row, so a value is
                ' the count of rows since that number last came up. For example, drawn on one row
                ' it reads 0, and after two rows without it, 2. Slot 0 lies outside this loop.
                For zj = 1 To rac.Length - 1

                    If Not rac(zj) = KW Then
                        rac(zj) = rac(zj) + 1

                    Else
                        rac(zj) = 0  '===清空------
                    End If

                    If Not rbc(zj) = KW Then
                        rbc(zj) = rbc(zj) + 1
                    Else
                        rbc(zj) = 0
                    End If
                Next

                ' Only rows whose ordinal j2 exceeds k1 - Tjqs are shown, e.g. k1 = 200 and Tjqs =
                ' 50 show j2 151..200; a Tjqs of k1 or more shows every row.
                If j2 > k1 - Tjqs Then ' 
                    Klr = Klr + 1
                    Dgw_v.Rows.Add(sla, slb, slc)
                    ' Column zj shows first number zj - 2 (1..11) and column zj + 11 shows second
                    ' number zj - 1 (2..12); "03 11" puts ● in column 5 and column 23.
                    For zj = 3 To 13 'rac、rbc下标+2对应查列

                        If k9 = zj - 2 Then
                            racnow(k9) = racnow(k9) + 1
                            Dgw_v.Rows(Klr - 1).Cells(zj).Value = "●"
                            Dgw_v.Rows(Klr - 1).Cells(zj).Style.ForeColor = Color.Red
                        Else
                            ' Gaps of 100 or more are shown as ○ so every cell holds at most two
                            ' digits.
                            If rac(zj - 2) < 100 Then
                                Dgw_v.Rows(Klr - 1).Cells(zj).Value = rac(zj - 2)
                            Else
                                Dgw_v.Rows(Klr - 1).Cells(zj).Value = "○" '----202106151354 --
                            End If
                        End If

                        If k0 = zj - 1 Then
                            rbcnow(k0) = rbcnow(k0) + 1
                            Dgw_v.Rows(Klr - 1).Cells(zj + 11).Value = "●"
                            Dgw_v.Rows(Klr - 1).Cells(zj + 11).Style.ForeColor = Color.Blue
                        Else
                            If rbc(zj - 1) < 100 Then
                                Dgw_v.Rows(Klr - 1).Cells(zj + 11).Value = rbc(zj - 1)
                            ElseIf rbc(zj - 1) > 99 Then
                                Dgw_v.Rows(Klr - 1).Cells(zj + 11).Value = "○" '----20211103541 --
                            End If
                        End If

                    Next
                End If
            End If

            ' The bar moves once per 100 source rows, counting skipped rows too, which matches the
            ' Maximum set above.
            If j1 Mod 100 = 0 Then
                i = i + 1
                Bar.Value = i
            End If

        Next
        ' setMaxyl clears any peak above 154 in place, so such peaks count as 0 in the last summary
        ' row.
        setMaxyl(racpf)
        setMaxyl(rbcpf)

        '----------------最后的工作要做
        Bar.Value = 0
        Bar.Visible = False

        '-----------------

        Dgw_v.Rows.Add("开奖期", "可模拟")
        ' The blank row just added receives the number labels; the "开奖期" row above it keeps empty
        ' number columns.
        Dgw_v.Rows.Add("")
        For zi = 3 To 13
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(zi).Value = (zi - 2).ToString("00")
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(zi).Style.BackColor = Color.Gainsboro  '当前有色
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(zi).Style.ForeColor = Color.Black

            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(zi + 11).Value = (zi - 1).ToString("00")
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(zi + 11).Style.BackColor = Color.Gainsboro  '当前有色
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(zi + 11).Style.ForeColor = Color.Red
        Next

        ' Klr is the number of displayed rows, and each racnow/rbcnow total counts hits only
        ' within those rows.
        Dgw_v.Rows.Add("统计期", Klr, "次数→")
        For zi = 3 To 13
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(zi).Value = racnow(zi - 2) '统计期开奖
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(zi).Style.BackColor = Color.PaleGreen  '当前有色
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(zi).Style.ForeColor = Color.Black

            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(zi + 11).Value = rbcnow(zi - 1) '统计期开奖
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(zi + 11).Style.BackColor = Color.PaleGreen  '当前有色
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(zi + 11).Style.ForeColor = Color.Red
        Next

        Dgw_v.Rows.Add("", "历史最大遗漏")
        For zi = 3 To 13 '----------遗漏最大值
            ' Taking the larger of the recorded peak and the current gap credits a run that is
            ' still open at the end. The current gap never passes through setMaxyl, so it can
            ' exceed 154; e.g. peak 20 and current 35 show 35.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(zi).Value = Math.Max(racpf(zi - 2), rac(zi - 2)) '统计期开奖
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(zi).Style.BackColor = Color.Khaki  '当前有色 
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(zi).Style.ForeColor = Color.Black

            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(zi + 11).Value = Math.Max(rbcpf(zi - 1), rbc(zi - 1))  '统计期开奖
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(zi + 11).Style.BackColor = Color.Khaki  '当前有色
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(zi + 11).Style.ForeColor = Color.Red
        Next

        If Dgw_v.RowCount > 0 Then
            ' Selecting the last row brings the summary rows into view.
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If
    End Sub


    ''' <summary>
    ''' Same pattern as S_zs_dwyl_h, but with one gap table keyed by the sum of the two back-zone
    ''' numbers; sums 3..23 get columns 4..24.
    ''' </summary>
    Private Sub S_zs_he_h()
        ' j1 counts source rows for the bar and j2 counts rows with a back-zone value; a1 and a2
        ' are loop indexes.
        Dim a1, a2, i, j1, j2 As Integer
        '--------------------------------------------------
        Dgw_v.RowCount = 0               '-----清空view表
        Dgw_v.ColumnCount = 0
        '--------------------------------------------------
        '--------------设置列头和宽数，数据调入----------------------------------------------
        Dim dgvColumn(24) As DataGridViewTextBoxColumn
        For a1 = 0 To dgvColumn.Length - 1 '-----dgw 设置值
            dgvColumn(a1) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(dgvColumn(a1))
        Next
        Dgw_v.Columns(0).Width = 65
        Dgw_v.Columns(1).Width = 100
        Dgw_v.Columns(2).Width = 60
        Dgw_v.Columns(3).Width = 45


        Dgw_v.Columns(0).DividerWidth = 1              '----划分线
        Dgw_v.Columns(2).DividerWidth = 1
        Dgw_v.Columns(3).DividerWidth = 1

        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise   '----00-01列背景色
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red    '----前区显示的颜色
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.Pink   '-----
        Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue   '-----后区显示颜色
        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "前区开奖"
        Dgw_v.Columns(2).HeaderText = "后区"
        Dgw_v.Columns(3).HeaderText = "和值"
        Dgw_v.Columns(3).DefaultCellStyle.BackColor = Color.LightBlue
        Dgw_v.Columns(3).DefaultCellStyle.ForeColor = Color.Blue '-----

        For a1 = 4 To Dgw_v.ColumnCount - 1 '----------前区号码
            ' Column 4 is headed 3 and column 24 is headed 23; the integer is converted to header
            ' text.
            Dgw_v.Columns(a1).HeaderText = a1 - 1
            Dgw_v.Columns(a1).DefaultCellStyle.ForeColor = Color.Gray '字体色
        Next

        '-------------------------------------下面开始源地址数据的单位历史遗漏----------------------------------
        Dim t1 As Integer   '--2    '----------统计期数次数
        ' t1 is the window size, t2 the count of rows with a front-zone value, and t3 the number
        ' of rows displayed so far.
        Dim t2, t3 As Integer   '--3    '----------统计总期数
        Dim sls As String

        t2 = 0
        j2 = 0
        t3 = 0
        i = 0
        j1 = 0
        Dim t0 As Integer = 0
        '----------统计部分
        For a1 = 0 To Dgw_d.RowCount - 1     '--------设置值
            If Not Dgw_d.Rows(a1).Cells(1).Value.ToString = Nothing Then
                t2 = t2 + 1  '------默认总的期数
            End If
        Next

        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            t1 = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            t1 = t2
        Else
            t1 = Val(Cmb_d_q.Text)
        End If
        '----中间统计代码

        Bar.Value = 0        '设置进度条属性
        Bar.Visible = True
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1       '进度条最大记数

        ' Indexed by the sum itself, so a sum above 23 throws. qrs holds the current gap, qays the
        ' hits inside the window, and qayp the peak gap before a repeat.
        Dim qrs(23), qays(23), qayp(23) As Integer  '每号码的遗漏-开奖期
        Dim qcs, qca, qcc As String '====空期
        qcs = ""
        qca = ""
        qcc = ""
        sls = "01 02"

        For a1 = 0 To Dgw_d.RowCount - 1 '--遍历每行，开始处理
            t0 = 0
            j1 = j1 + 1
            If a1 > 0 Then If Not Dgw_d.Rows(a1 - 1).Cells(2).Value.ToString = Nothing Then sls = Dgw_d.Rows(a1 - 1).Cells(2).Value

            If Not Dgw_d.Rows(a1).Cells(2).Value.ToString = Nothing Then
                j2 = j2 + 1
                qcs = Dgw_d.Rows(a1).Cells(0).Value
                qca = Dgw_d.Rows(a1).Cells(1).Value
                qcc = Dgw_d.Rows(a1).Cells(2).Value
                ' "03 11" gives t0 = 14.
                t0 = Val(Mid(qcc, 1, 2)) + Val(Mid(qcc, 4, 2))
                If Not qrs(t0) < qayp(t0) Then qayp(t0) = qrs(t0)
                qrs(t0) = KW

                ' Only slots 3..23 are aged or reset here, matching the displayed range; slots
                ' 0..2 are outside both.
                For a2 = 3 To qrs.Length - 1
                    If Not qrs(a2) = KW Then
                        qrs(a2) = qrs(a2) + 1
                    Else
                        qrs(a2) = 0     '========清空
                    End If
                Next

                ' The same window rule as S_zs_dwyl_h: only the last t1 rows with a back-zone
                ' value are written.
                If j2 > t2 - t1 Then '----------------------------------------------
                    t3 = t3 + 1
                    Dgw_v.Rows.Add(qcs, qca, qcc, t0)
                    For a2 = 3 To qrs.Length - 1
                        ' A gap of 0 can only belong to the slot reset on this row, because every
                        ' other slot was just aged to at least 1.
                        If qrs(a2) = 0 Then '-----被开中变色

                            qays(a2) = qays(a2) + 1 '调用只开号次数、期数
                            ' Sum a2 lands in column a2 + 1, e.g. 14 goes to column 15.
                            Dgw_v.Rows(t3 - 1).Cells(a2 + 1).Value = "●"
                            Dgw_v.Rows(t3 - 1).Cells(a2 + 1).Style.ForeColor = Color.Blue

                        Else
                            If qrs(a2) > 99 Then
                                Dgw_v.Rows(t3 - 1).Cells(a2 + 1).Value = "○" '-------20210608 当符号多于99时使用符号才是正确的
                            Else
                                Dgw_v.Rows(t3 - 1).Cells(a2 + 1).Value = qrs(a2)
                            End If
                        End If
                    Next
                End If '---------------------------------------
            End If

            If j1 Mod 100 = 0 Then
                i = i + 1  '=============进度条1
                Bar.Value = i
            End If
        Next
        ' Peaks above 154 become 0 here, while the current gaps in qrs stay unchanged for the
        ' final row.
        setMaxyl(qayp)
        '-----------------最后的工作要做
        Bar.Value = 0
        Bar.Visible = False
        '------按指定排序


        For a1 = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(a1).SortMode = DataGridViewColumnSortMode.NotSortable '防止点击标头排序
        Next
        ' The sort runs after the data rows and before the summary rows are added, so the summary
        ' rows end up at the bottom.
        Dgw_v.Sort(Dgw_v.Columns(0), ListSortDirection.Ascending) '根据第1列升序排序


        '-----------------
        Dgw_v.Rows.Add("开奖期", "【点击可模拟】")
        ' The blank row receives the sum labels 3..23 under their columns.
        Dgw_v.Rows.Add()
        For a1 = 4 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(a1).Value = (a1 - 1).ToString()
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(a1).Style.BackColor = Color.Gainsboro  '当前有色
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(a1).Style.ForeColor = Color.Black
        Next

        Dgw_v.Rows.Add("统计期", t3, "次数→")
        For a1 = 4 To Dgw_v.ColumnCount - 1
            ' Column a1 shows the hit count for sum a1 - 1, e.g. column 4 for sum 3.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(a1).Value = qays(a1 - 1) '统计期开奖
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(a1).Style.BackColor = Color.PaleGreen  '当前有色
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(a1).Style.ForeColor = Color.Black
        Next

        Dgw_v.Rows.Add("", "历史最大遗漏")
        For a1 = 4 To Dgw_v.ColumnCount - 1 '----------遗漏最大值
            ' Takes the larger of the completed peak and the still-open gap, as in the first
            ' chart.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(a1).Value = Math.Max(qayp(a1 - 1), qrs(a1 - 1)) '统计期开奖
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(a1).Style.BackColor = Color.Khaki  '当前有色
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(a1).Style.ForeColor = Color.Black
        Next

        If Dgw_v.RowCount > 0 Then
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If
    End Sub
    ''' <summary>
    ''' Same pattern again, keyed by the last digit of the back-zone sum, with 10 slots and 14
    ''' columns.
    ''' </summary>
    Private Sub S_zs_hew_h()
        Dim a1, a2, i, j1, j2 As Integer
        '--------------------------------------------------
        Dgw_v.RowCount = 0               '-----清空view表
        Dgw_v.ColumnCount = 0
        '--------------------------------------------------
        '--------------设置列头和宽数，数据调入----------------------------------------------
        Dim dgvColumn(13) As DataGridViewTextBoxColumn
        For a1 = 0 To dgvColumn.Length - 1 '-----dgw 设置值
            dgvColumn(a1) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(dgvColumn(a1))
        Next
        Dgw_v.Columns(0).Width = 65
        Dgw_v.Columns(1).Width = 100
        Dgw_v.Columns(2).Width = 60
        Dgw_v.Columns(3).Width = 45


        Dgw_v.Columns(0).DividerWidth = 1              '----划分线
        Dgw_v.Columns(2).DividerWidth = 1
        Dgw_v.Columns(3).DividerWidth = 1

        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise   '----00-01列背景色
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red    '----前区显示的颜色
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.Pink   '-----
        Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue   '-----后区显示颜色
        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "前区开奖"
        Dgw_v.Columns(2).HeaderText = "后区"
        Dgw_v.Columns(3).HeaderText = "和尾"
        Dgw_v.Columns(3).DefaultCellStyle.BackColor = Color.LightBlue
        Dgw_v.Columns(3).DefaultCellStyle.ForeColor = Color.Blue '-----

        For a1 = 4 To Dgw_v.ColumnCount - 1 '----------前区号码
            ' Column 4 is headed 0 and column 13 is headed 9.
            Dgw_v.Columns(a1).HeaderText = a1 - 4
            Dgw_v.Columns(a1).DefaultCellStyle.ForeColor = Color.Gray '字体色
        Next

        '-------------------------------------下面开始源地址数据的单位历史遗漏----------------------------------
        Dim t1 As Integer   '--2    '----------统计期数次数
        Dim t2, t3 As Integer   '--3    '----------统计总期数
        Dim sls As String

        t2 = 0
        j2 = 0
        t3 = 0
        i = 0
        j1 = 0
        Dim t0 As Integer = 0
        '----------统计部分
        For a1 = 0 To Dgw_d.RowCount - 1     '--------设置值
            If Not Dgw_d.Rows(a1).Cells(1).Value.ToString = Nothing Then
                t2 = t2 + 1  '------默认总的期数
            End If
        Next

        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            t1 = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            t1 = t2
        Else
            t1 = Val(Cmb_d_q.Text)
        End If
        '----中间统计代码

        Bar.Value = 0        '设置进度条属性
        Bar.Visible = True
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1       '进度条最大记数

        ' Ten slots for tail digits 0..9; taking Mod 10 of a non-negative sum always yields an
        ' index in this range.
        Dim qrs(9), qays(9), qayp(9) As Integer  '每号码的遗漏-开奖期
        Dim qcs, qca, qcc As String '====空期
        qcs = ""
        qca = ""
        qcc = ""
        sls = "01 02"

        For a1 = 0 To Dgw_d.RowCount - 1 '--遍历每行，开始处理
            t0 = 0
            j1 = j1 + 1
            If a1 > 0 Then If Not Dgw_d.Rows(a1 - 1).Cells(2).Value.ToString = Nothing Then sls = Dgw_d.Rows(a1 - 1).Cells(2).Value

            If Not Dgw_d.Rows(a1).Cells(2).Value.ToString = Nothing Then
                j2 = j2 + 1
                qcs = Dgw_d.Rows(a1).Cells(0).Value
                qca = Dgw_d.Rows(a1).Cells(1).Value
                qcc = Dgw_d.Rows(a1).Cells(2).Value
                t0 = Val(Mid(qcc, 1, 2)) + Val(Mid(qcc, 4, 2))
                ' "05 09" gives 14 and then 4; "03 07" gives 10 and then 0.
                t0 = t0 Mod 10
                If Not qrs(t0) < qayp(t0) Then qayp(t0) = qrs(t0)
                qrs(t0) = KW

                ' Unlike the sum chart, this loop ages every slot, so each of the 10 digits is
                ' tracked.
                For a2 = 0 To qrs.Length - 1
                    If Not qrs(a2) = KW Then
                        qrs(a2) = qrs(a2) + 1
                    Else
                        qrs(a2) = 0     '========清空
                    End If
                Next

                If j2 > t2 - t1 Then '----------------------------------------------
                    t3 = t3 + 1
                    ' Column 3 receives the tail digit, not the full sum.
                    Dgw_v.Rows.Add(qcs, qca, qcc, t0)
                    For a2 = 0 To qrs.Length - 1
                        If qrs(a2) = 0 Then '-----被开中变色

                            qays(a2) = qays(a2) + 1 '调用只开号次数、期数
                            ' Tail a2 lands in column a2 + 4, e.g. 4 goes to column 8.
                            Dgw_v.Rows(t3 - 1).Cells(a2 + 4).Value = "●"
                            Dgw_v.Rows(t3 - 1).Cells(a2 + 4).Style.ForeColor = Color.Blue

                        Else
                            If qrs(a2) > 99 Then
                                Dgw_v.Rows(t3 - 1).Cells(a2 + 4).Value = "○" '-------20210608 当符号多于99时使用符号才是正确的
                            Else
                                Dgw_v.Rows(t3 - 1).Cells(a2 + 4).Value = qrs(a2)
                            End If
                        End If
                    Next
                End If '---------------------------------------
            End If

            If j1 Mod 100 = 0 Then
                i = i + 1  '=============进度条1
                Bar.Value = i
            End If
        Next
        ' Only completed peaks are clamped; the open gaps in qrs are left as they are.
        setMaxyl(qayp)
        '-----------------最后的工作要做
        Bar.Value = 0
        Bar.Visible = False
        '------按指定排序


        For a1 = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(a1).SortMode = DataGridViewColumnSortMode.NotSortable '防止点击标头排序
        Next
        Dgw_v.Sort(Dgw_v.Columns(0), ListSortDirection.Ascending) '根据第1列升序排序


        '-----------------
        Dgw_v.Rows.Add("开奖期", "【点击可模拟】")
        Dgw_v.Rows.Add()
        For a1 = 4 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(a1).Value = (a1 - 4).ToString()
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(a1).Style.BackColor = Color.Gainsboro  '当前有色
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(a1).Style.ForeColor = Color.Black
        Next

        Dgw_v.Rows.Add("统计期数", t3, "次数→")
        For a1 = 4 To Dgw_v.ColumnCount - 1
            ' Column a1 shows the hit count for tail a1 - 4.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(a1).Value = qays(a1 - 4) '统计期开奖
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(a1).Style.BackColor = Color.PaleGreen  '当前有色
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(a1).Style.ForeColor = Color.Black
        Next

        Dgw_v.Rows.Add("", "历史最大遗漏")
        For a1 = 4 To Dgw_v.ColumnCount - 1 '----------遗漏最大值
            ' Open gaps can raise the shown maximum above the clamped peak.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(a1).Value = Math.Max(qayp(a1 - 4), qrs(a1 - 4)) '统计期开奖
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(a1).Style.BackColor = Color.Khaki  '当前有色
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(a1).Style.ForeColor = Color.Black
        Next

        If Dgw_v.RowCount > 0 Then
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If
    End Sub

#End Region

#Region "可调用函数"
    ''' <summary>
    ''' Changes the caller's array elements directly, since an array argument refers to the same
    ''' array even when passed ByVal. A value of exactly 154 is kept and 155 becomes 0; an empty
    ''' array leaves the loop with nothing to do.
    ''' </summary>
    Private Shared Sub setMaxyl(ByVal Xrac() As Integer)

        Dim zi As Integer
        For zi = 0 To Xrac.Length - 1
            If Xrac(zi) > 154 Then
                Xrac(zi) = 0    '----超过顶部的高清空
            End If
        Next
    End Sub
#End Region


End Class
