' Builds trend tables in Dgw_v from the draw history in Dgw_d, tracking for each value of one
' derived metric how many draws in a row it has gone unseen. Three metrics are covered: the value
' returned by KFun.F_jianqu, one of eight sums reduced to their last digit and chosen by a
' parameter, and the second-to-fourth number difference. Each routine rebuilds Dgw_v's columns,
' counts non-empty draws and reads a window size from Cmb_d_q. It then walks every row of Dgw_d in
' order, so the miss counters reflect the full history while rows are written only for the last
' window of draws. A hit shows as ● and resets its counter, and the longest finished miss per
' value collects in imax and is passed to setMaxyl. Footer rows for window hit counts and the
' historical maximum misses are appended last, and Bar advances once per hundred source rows.
Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

    REM 走势--------------------------------------------------------------------------------------------------------

    Private Sub S_zs_jianju()
        Dim ii As Integer
        Dim i As Integer
        ' Thirty-four columns: columns 0 to 2 hold draw number, draw and metric value, and columns
        ' 3 to 33 hold one miss column for each metric value 0 to 30, matching ihao's 31 slots.
        Dim wdt(33) As DataGridViewTextBoxColumn

        Dim ilx As Integer    '是否本连续
        Dim iq As Integer     '全部期数
        Dim ics As Integer    '重复次数
        Dim iqs As Integer    '统计期数
        Dim itjs As Integer   '实际统计行数
        Dim ibs As Integer    '百数
        Dim ig As Integer
        Dim idw As Integer
        Dim imol As Integer
        Dim ihao() As Integer    '临时数组
        Dim ihao1() As Integer    '连续期数
        Dim imax() As Integer
        Dim sHao As String
        Dim sBen As String
        Dim sBenOld As String

        ' Clearing both counts drops any layout left by an earlier trend view, since each routine
        ' here rebuilds Dgw_v from nothing.
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0

        For i = 0 To wdt.Length - 1
            wdt(i) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(wdt(i))
        Next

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
        Dgw_v.Columns(2).HeaderText = "间距"
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightBlue
        Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue
        For i = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).HeaderText = (i - 3).ToString
            Dgw_v.Columns(i).DefaultCellStyle.ForeColor = Color.Gray
        Next


        iq = 0
        itjs = 0
        ibs = 0
        iqs = 0
        ig = 0
        idw = 0

        ' iq counts only rows whose draw cell is non-empty; the main loop skips blank rows the
        ' same way, so ii ends equal to iq.
        For i = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> vbNullString Then
                iq += 1
            End If
        Next

        ' Window size: blank or the "-----" placeholder gives 50 draws, "全部" gives every draw, and
        ' other text goes through Val, so "30" gives 30 and text not starting with a digit gives
        ' 0, which shows no rows.
        If Cmb_d_q.Text = vbNullString Or Cmb_d_q.Text = "-----" Then
            itjs = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            itjs = iq
        Else
            itjs = Val(Cmb_d_q.Text)
        End If


        Bar.Value = 0
        Bar.Visible = True

        ' One step per hundred source rows, plus one; for 250 rows Maximum is 3 and Bar reaches 1
        ' and 2 at rows 100 and 200, so Value never passes Maximum.
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        ig = 0

        ' Slot k tracks metric value k, so KFun.F_jianqu must return 0 to 30 for the indexing
        ' below to hold.
        ReDim ihao(30)
        ReDim ihao1(30)
        ReDim imax(30)
        sHao = ""
        sBen = ""
        sBenOld = "01 02 03 04 05"


        For i = 0 To Dgw_d.RowCount - 1
            idw = 0
            ig += 1
            If i > 0 Then
                If Dgw_d.Rows(i - 1).Cells(1).Value.ToString <> vbNullString Then sBenOld = Dgw_d.Rows(i - 1).Cells(1).Value
            End If

            If Dgw_d.Rows(i).Cells(1).Value.ToString <> vbNullString Then
                ii += 1
                sHao = Dgw_d.Rows(i).Cells(0).Value
                sBen = Dgw_d.Rows(i).Cells(1).Value

                ' The metric of this draw picks the single counter that counts as a hit; every
                ' other counter's miss run grows by one.
                idw = KFun.F_jianqu(sBen, 0, 1)

                ' The streak that ended with this hit is compared before the counter is reset. A
                ' miss still running at the last draw reaches imax after the loop.
                If ihao(idw) >= imax(idw) Then imax(idw) = ihao(idw)
                ' The hit slot is tagged with KW so the next pass can tell it apart: the tagged
                ' slot drops to 0 and every other slot adds one. If slot 4 is hit while slot 7
                ' holds 2, slot 4 ends at 0 and slot 7 at 3.
                ihao(idw) = KW
                For k As Integer = 0 To ihao.Length - 1
                    If ihao(k) <> KW Then
                        ihao(k) += 1
                    Else
                        ihao(k) = 0
                    End If
                Next
                ' Counters run over the whole history, but rows are written only for the last itjs
                ' non-empty draws; with iq = 120 and itjs = 50, draws 71 to 120 are shown, their
                ' miss numbers already carrying the 70 earlier draws.
                If ii > (iq - itjs) Then
                    iqs += 1
                    ' iqs counts the rows written, so iqs - 1 indexes the row just added because
                    ' Dgw_v was emptied before the loop.
                    Dgw_v.Rows.Add(sHao, sBen, idw)
                    For k As Integer = 0 To ihao.Length - 1
                        If ihao(k) = 0 Then
                            ' ihao1 counts hits only inside the window, while imax spans the full
                            ' history.
                            ihao1(k) += 1
                            Dgw_v.Rows(iqs - 1).Cells(k + 3).Value = "●"
                            Dgw_v.Rows(iqs - 1).Cells(k + 3).Style.ForeColor = Color.Red
                        Else
                            ' Miss runs above 154 are drawn as ○ instead of their count.
                            If ihao(k) > 154 Then
                                Dgw_v.Rows(iqs - 1).Cells(k + 3).Value = "○"
                            Else
                                Dgw_v.Rows(iqs - 1).Cells(k + 3).Value = ihao(k)
                            End If
                        End If
                    Next
                End If
            End If


            ' ig counts every source row, blank ones included, in step with Bar.Maximum, which was
            ' computed from Dgw_d.RowCount.
            If ig Mod 100 = 0 Then
                ibs += 1
                Bar.Value = ibs
            End If
        Next
        ' setMaxyl receives imax before the merge below, so it sees only runs that ended in a hit;
        ' the footer then also folds in runs still open at the last draw.
        Call setMaxyl(imax)
        For k As Integer = 0 To ihao.Length - 1
            imax(k) = Math.Max(imax(k), ihao(k))
        Next
        Bar.Value = 0
        Bar.Visible = False

        ' Header clicks cannot re-sort the grid, which keeps the footer rows added below at the
        ' bottom.
        For i = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        ' Sorting by draw number happens before the footer rows are added, so the summary rows
        ' stay last whatever their text.
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

        ' The footer is a label row, a blank row, a hit-count row and a maximum-miss row; each
        ' S_setDgwData call follows the row it goes with and passes the matching per-column array,
        ' or Nothing for the blank row.
        Dgw_v.Rows.Add("开奖期", "【点击可模拟】")
        Dgw_v.Rows.Add()
        S_setDgwData(Dgw_v, 3, 0, Color.Gainsboro, Color.Black, Nothing)

        Dgw_v.Rows.Add("统计期", iqs, "次数→")
        S_setDgwData(Dgw_v, 3, 0, Color.PaleGreen, Color.Black, ihao1)

        Dgw_v.Rows.Add("", "历史最大遗漏")
        S_setDgwData(Dgw_v, 3, 0, Color.Khaki, Color.Black, imax)

        ' Setting CurrentCell on the last row moves the selection to the footer and scrolls it
        ' into view.
        If Dgw_v.RowCount > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub

    ''' <summary>
    ''' s picks one of eight metrics, 0 to 7, each reduced to its last digit; s also indexes sw for
    ''' the column-2 header, so a value outside 0 to 7 throws there.
    ''' </summary>
    Private Sub S_zs_weihe(ByVal s As Integer)

        Dim i As Integer
        Dim iq As Integer    '全部期数
        Dim iqs As Integer    '统计期数
        Dim itjs As Integer    '实际统计行数
        Dim ibs As Integer    '百数
        Dim igs As Integer
        Dim idw As Integer
        Dim imol As Integer
        Dim ibh As Integer    '间距\两码之和
        Dim j As Integer
        Dim iy() As Integer    '临时
        Dim iw() As Integer    '期数
        Dim imax() As Integer
        Dim sHao As String
        Dim sBen As String
        Dim sTime As String
        Dim sBenOld As String    '上期的
        ' Thirteen columns: three info columns and ten miss columns for digits 0 to 9, matching
        ' the ten slots of iy, iw and imax.
        Dim wdt(12) As DataGridViewTextBoxColumn
        Dim sw() As String

        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0

        For i = 0 To wdt.Length - 1
            wdt(i) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(wdt(i))
        Next

        Dgw_v.Columns(0).Width = 60
        Dgw_v.Columns(1).Width = 100
        Dgw_v.Columns(2).Width = 65

        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "开奖结果"

        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightBlue
        Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue

        Dgw_v.Columns(0).DividerWidth = 1
        Dgw_v.Columns(2).DividerWidth = 1


        ReDim sw(7)
        sw(0) = "开奖合"
        sw(1) = "首尾合"
        sw(2) = "前3位合"
        sw(3) = "中3位合"
        sw(4) = "后3位合"
        sw(5) = "间距合"
        sw(6) = "边距合"
        sw(7) = "尾位积合"
        Dgw_v.Columns(2).HeaderText = sw(s)
        For i = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).HeaderText = (i - 3).ToString
            Dgw_v.Columns(i).DefaultCellStyle.ForeColor = Color.Gray
        Next
        For i = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        ' The grid has no rows yet at this sort, so the rows added later stay in source order.
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

        iq = 0
        itjs = 0
        ibs = 0
        iqs = 0
        igs = 0
        idw = 0

        For i = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> vbNullString Then
                iq += 1
            End If
        Next

        ' Same window rules as S_zs_jianju: blank or "-----" gives 50, "全部" gives every draw,
        ' other text goes through Val.
        If Cmb_d_q.Text = vbNullString Or Cmb_d_q.Text = "-----" Then
            itjs = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            itjs = iq
        Else
            itjs = Val(Cmb_d_q.Text)
        End If


        Bar.Value = 0
        Bar.Visible = True

        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        igs = 0

        ReDim imax(9)
        ReDim iy(9)
        ReDim iw(9)
        sHao = ""
        sBen = ""
        sBenOld = "01 02 03 04 05"

        For i = 0 To Dgw_d.RowCount - 1
            igs += 1
            sHao = ""
            sBen = ""
            ibh = 0
            sBenOld = "01 02 03 04 05"

            If Dgw_d.Rows(i).Cells(1).Value.ToString <> vbNullString Then
                ibs += 1
                If i > 0 Then sBenOld = Dgw_d.Rows(i - 1).Cells(1).Value.ToString
                sHao = Dgw_d.Rows(i).Cells(0).Value
                sBen = Dgw_d.Rows(i).Cells(1).Value
                ' The sum branches read sBen as five two-digit numbers spaced three characters
                ' apart, at positions 1, 4, 7, 10 and 13; for "01 02 03 04 05", s = 0 sums all
                ' five to 15.
                If s = 0 Then
                    '开奖合值

                    For imol = 1 To sBen.Length Step 3
                        ibh += Val(Mid(sBen, imol, 2))
                    Next
                ElseIf s = 1 Then
                    ' Characters 2 and 14 are the units digits of the first and fifth numbers; for
                    ' "03 11 20 27 35" this gives 3 + 5 = 8.
                    ibh = Val(Mid(sBen, 2, 1)) + Val(Mid(sBen, 2 * 7, 1))
                ElseIf s = 2 Then
                    '前3位合值
                    For imol = 1 To 2 * 3 + 1 Step 3
                        ' Positions 1, 4 and 7 are the first three numbers; "01 02 03 04 05" gives
                        ' 6.
                        ibh += Val(Mid(sBen, imol, 2))
                    Next
                ElseIf s = 3 Then
                    '中3位合值
                    For imol = 4 To 2 * 3 + 1 + 3 Step 3
                        ' Positions 4, 7 and 10 are the second to fourth numbers; the same draw
                        ' gives 9.
                        ibh += Val(Mid(sBen, imol, 2))
                    Next
                ElseIf s = 4 Then
                    '后3位合值
                    For imol = 7 To sBen.Length Step 3
                        ' Positions 7, 10 and 13 are the last three numbers; the same draw gives
                        ' 12.
                        ibh += Val(Mid(sBen, imol, 2))
                    Next
                ElseIf s = 5 Then
                    '间距值
                    ibh = KFun.F_jianqu(sBen, 1, 1)
                ElseIf s = 6 Then
                    '边距值
                    ibh = KFun.F_bju(sBen, 1)
                ElseIf s = 7 Then
                    '尾位积
                    ibh = KFun.F_WeiWeijihe(sBen, 1, 1)
                End If

                ' Keeping the last digit maps every metric onto slots 0 to 9, so a sum of 15 lands
                ' in slot 5; the KFun results must be non-negative, since Mod keeps the sign of
                ' its left operand.
                ibh = ibh Mod 10

                ' As in S_zs_jianju, the run that this hit ends is compared before the counter
                ' resets; runs still open at the last draw are merged after the loop.
                If iy(ibh) >= imax(ibh) Then imax(ibh) = iy(ibh)
                iy(ibh) = KW

                For j = 0 To iy.Length - 1
                    If iy(j) <> KW Then
                        iy(j) += 1
                    Else
                        iy(j) = 0
                    End If
                Next
                ' ibs counts non-empty draws here and gates the window as ii does in S_zs_jianju;
                ' the progress bar uses igs and idw instead.
                If ibs > (iq - itjs) Then
                    iqs += 1
                    Dgw_v.Rows.Add(sHao, sBen, ibh)
                    For j = 0 To iy.Length - 1
                        If iy(j) = 0 Then
                            ' iw counts window hits per digit and fills the 统计期 footer row.
                            iw(j) += 1
                            Dgw_v.Rows(iqs - 1).Cells(j + 3).Value = "●"
                            Dgw_v.Rows(iqs - 1).Cells(j + 3).Style.ForeColor = Color.Red
                        Else
                            If iy(j) > 154 Then
                                Dgw_v.Rows(iqs - 1).Cells(j + 3).Value = "○"
                            Else
                                Dgw_v.Rows(iqs - 1).Cells(j + 3).Value = iy(j)
                            End If
                        End If
                    Next
                End If
            End If


            ' igs counts every source row and idw counts completed hundreds, in step with
            ' Bar.Maximum.
            If igs Mod 100 = 0 Then
                idw += 1
                Bar.Value = idw
            End If
        Next

        For i = 0 To Dgw_v.RowCount - 1
            For j = 14 To Dgw_v.ColumnCount - 2 Step 2
                If Dgw_v.Rows(i).Cells(j).Value.ToString = "●" Then Dgw_v.Rows(i).Cells(j).Style.ForeColor = Color.Blue
                If Dgw_v.Rows(i).Cells(j + 1).Value.ToString = "●" Then Dgw_v.Rows(i).Cells(j + 1).Style.ForeColor = Color.Black
            Next
        Next

        ' setMaxyl gets imax before runs still open at the last draw are merged in by the loop
        ' below.
        Call setMaxyl(imax)
        For j = 0 To iy.Length - 1
            imax(j) = Math.Max(imax(j), iy(j))
        Next
        Bar.Value = 0
        Bar.Visible = False

        ' Same footer layout as S_zs_jianju: label row, blank row, window hit counts, then
        ' historical maximum misses.
        Dgw_v.Rows.Add("开奖期", "可模拟")
        Dgw_v.Rows.Add()
        S_setDgwData(Dgw_v, 3, 0, Color.Gainsboro, Color.Black, Nothing)

        Dgw_v.Rows.Add("统计期", iqs, "次数→")
        S_setDgwData(Dgw_v, 3, 0, Color.PaleGreen, Color.Black, iw)

        Dgw_v.Rows.Add("", "历史最大遗漏")
        S_setDgwData(Dgw_v, 3, 0, Color.Khaki, Color.Black, imax)

        If Dgw_v.RowCount > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub
    '24ca
    Private Sub S_zs_24ca()
        Dim ii As Integer
        Dim i As Integer
        ' Thirty-four columns; miss columns 3 to 33 show difference values 2 to 32, so column c
        ' holds slot c - 1, matching the header text i - 1.
        Dim wdt(33) As DataGridViewTextBoxColumn

        Dim ilx As Integer    '是否本连续
        Dim iq As Integer     '全部期数
        Dim ics As Integer    '重复次数
        Dim iqs As Integer    '统计期数
        Dim itjs As Integer   '实际统计行数
        Dim ibs As Integer    '百数
        Dim ig As Integer
        Dim idw As Integer
        Dim imol As Integer
        Dim ihao() As Integer    '临时数组
        Dim ihao1() As Integer    '连续期数
        Dim imax() As Integer
        Dim sHao As String
        Dim sBen As String
        Dim sBenOld As String

        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0

        For i = 0 To wdt.Length - 1
            wdt(i) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(wdt(i))
        Next

        Dgw_v.Columns(0).Width = 65
        Dgw_v.Columns(1).Width = 100
        Dgw_v.Columns(2).Width = 55

        Dgw_v.Columns(0).DividerWidth = 1
        Dgw_v.Columns(1).DividerWidth = 1
        Dgw_v.Columns(2).DividerWidth = 1

        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red

        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "前区开奖"
        Dgw_v.Columns(2).HeaderText = "2/4位差"
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightBlue
        Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue

        For i = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).HeaderText = (i - 1).ToString
            Dgw_v.Columns(i).DefaultCellStyle.ForeColor = Color.Gray
        Next

        iq = 0
        itjs = 0
        ibs = 0
        iqs = 0
        ig = 0
        idw = 0

        For i = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> vbNullString Then
                iq += 1
            End If
        Next

        If Cmb_d_q.Text = vbNullString Or Cmb_d_q.Text = "-----" Then
            itjs = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            itjs = iq
        Else
            itjs = Val(Cmb_d_q.Text)
        End If


        Bar.Value = 0
        Bar.Visible = True

        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        ig = 0

        ' Thirty-three slots index differences 0 to 32; slots 0 and 1 are counted but the display
        ' loop starts at slot 2.
        ReDim ihao(32)
        ReDim ihao1(32)
        ReDim imax(32)
        sHao = ""
        sBen = ""
        sBenOld = "01 02 03 04 05"

        For i = 0 To Dgw_d.RowCount - 1
            idw = 0
            ig += 1
            If i > 0 Then
                If Dgw_d.Rows(i - 1).Cells(1).Value.ToString <> vbNullString Then sBenOld = Dgw_d.Rows(i - 1).Cells(1).Value
            End If

            If Dgw_d.Rows(i).Cells(1).Value.ToString <> vbNullString Then
                ii += 1
                sHao = Dgw_d.Rows(i).Cells(0).Value
                sBen = Dgw_d.Rows(i).Cells(1).Value

                ' Position 10 holds the fourth number and position 4 the second, so "01 05 12 20
                ' 33" gives 20 - 5 = 15; the result must fall in 0 to 32 to index ihao.
                idw = Val(Mid(sBen, (2 * 4 + 2), 2)) - Val(Mid(sBen, 4, 2))

                ' The run that this hit ends is compared before the counter is tagged and reset,
                ' as in the other two routines.
                If ihao(idw) >= imax(idw) Then imax(idw) = ihao(idw)
                ihao(idw) = KW
                For k As Integer = 0 To ihao.Length - 1
                    If ihao(k) <> KW Then
                        ihao(k) += 1
                    Else
                        ihao(k) = 0
                    End If
                Next
                ' Only the last itjs non-empty draws are written, while the counters cover the
                ' full history.
                If ii > (iq - itjs) Then
                    iqs += 1
                    Dgw_v.Rows.Add(sHao, sBen, idw)
                    ' Display starts at slot 2 and writes slot k into column k + 1, so difference
                    ' 2 lands in column 3.
                    For k As Integer = 2 To ihao.Length - 1
                        If ihao(k) = 0 Then
                            ihao1(k) += 1
                            Dgw_v.Rows(iqs - 1).Cells(k + 1).Value = "●"
                            Dgw_v.Rows(iqs - 1).Cells(k + 1).Style.ForeColor = Color.Red
                        Else
                            If ihao(k) > 154 Then
                                Dgw_v.Rows(iqs - 1).Cells(k + 1).Value = "○"
                            Else
                                Dgw_v.Rows(iqs - 1).Cells(k + 1).Value = ihao(k)
                            End If
                        End If
                    Next
                End If
            End If


            If ig Mod 100 = 0 Then
                ibs += 1
                Bar.Value = ibs
            End If
        Next
        ' setMaxyl gets imax before open runs are merged; here the merge happens per cell in the
        ' last footer row, not in the array.
        Call setMaxyl(imax)
        Bar.Value = 0
        Bar.Visible = False

        For i = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

        ' These footer rows are filled directly with the same slot-to-column offset; the blank row
        ' after the label row repeats the difference labels i - 1 at the bottom.
        Dgw_v.Rows.Add("开奖期", "【点击可模拟】")
        Dgw_v.Rows.Add()
        For i = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = (i - 1).ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
        Next

        Dgw_v.Rows.Add("统计期", iqs, "次数→")
        For i = 3 To Dgw_v.ColumnCount - 1
            ' Column i shows ihao1(i - 1), the window hit count for difference i - 1.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = ihao1(i - 1)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.PaleGreen
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
        Next

        Dgw_v.Rows.Add("", "历史最大遗漏")
        For i = 3 To Dgw_v.ColumnCount - 1
            ' Math.Max folds in runs still open at the last draw: a difference unseen for the
            ' final 40 draws with an earlier maximum of 30 shows 40.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = Math.Max(imax(i - 1), ihao(i - 1))
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Khaki
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
        Next

        If Dgw_v.RowCount > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub
End Class
