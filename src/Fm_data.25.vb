' Backtests a filter on the back-area pair for each drawn period and shows the results in the
' Dgw_v grid. S_HQ_Onekey walks the draw rows of Dgw_d and takes reference values from the draws
' before each one. It cuts the HTB candidate table with six elimination rules and records how many
' candidates survive. It then checks whether the real back-area pair would have passed the same
' rules and marks the period √ or ×. Counters kept across the walk feed the footer rows with
' per-rule misses, streaks, averages and win rate. S_TEST separately prints a histogram of
' KFun.F_Acss over every ascending five-number combination from 01 to 35.
Imports System.ComponentModel

Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

    '2011-03-22 按历史推荐

    Private Sub S_HQ_Onekey()
        Dim i, j, k, n, erow, bcnt As Integer
        Dim okcnt, fred, mofc, mfred As Integer	'总记录数，当前连错，最大连对，最大连错
        Dim lfs, ofs, lfc, ofc, vlfc As Integer '总期数，统计期数，已统计期数，当前连对，错误期数
        Dim ncmp, nvmp, tmcnt As Integer '杀码符合，热码符合，注数合计
        Dim maxcnt, mincnt As Integer '最多注，最少注
        ' Indexes 0 to 5 line up with the ArMs labels and with the order in which the rules are
        ' tried on the real result, so ArM(i) counts periods where rule i was the first to reject
        ' it.
        Dim ArM() As Integer	'统计不符合的个数
        Dim Wc1, Wc2, Wc3, Wc4, Wc5, Wc6, Wc7, Wc8, vok_s As String
        Dim Dd_v As DataGridViewTextBoxColumn()

        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0 '清
        maxcnt = -1 : mincnt = 100
        ' ReDim with upper bound 5 creates six columns; only the first five get widths, colours
        ' and headers.
        ReDim Dd_v(5)
        For i = 0 To Dd_v.Length - 1                  '设置列
            Dd_v(i) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(Dd_v(i))
        Next
        Dgw_v.Columns(0).Width = 60
        Dgw_v.Columns(1).Width = 100
        Dgw_v.Columns(2).Width = 50
        Dgw_v.Columns(3).Width = 120
        Dgw_v.Columns(4).Width = 130
        Dgw_v.Columns(2).DividerWidth = 1
        Dgw_v.Columns(3).DividerWidth = 1
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.Pink
        Dgw_v.Columns(3).DefaultCellStyle.ForeColor = Color.Blue
        Dgw_v.Columns(4).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "前区开奖"
        Dgw_v.Columns(2).HeaderText = "后区"
        Dgw_v.Columns(3).HeaderText = "(后区)一键中奖" & vbCrLf & "注数"
        Dgw_v.Columns(4).HeaderText = "(后区)一键中奖" & vbCrLf & "验证"
        For i = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next                                            '全设为不能排序
        Dgw_v.Sort(Dgw_v.Columns(0), ListSortDirection.Ascending)              '设置排序,按第1列

        ' A row counts only when its front-area text is not empty; Nothing compared as a string
        ' equals "".
        For i = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then
                okcnt = okcnt + 1
            End If
        Next                                            '求总记录数
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            ofs = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            ofs = okcnt
        Else
            ofs = Val(Cmb_d_q.Text)
        End If

        Wc1 = "" : Wc3 = "" : Wc4 = "" : Wc2 = "" : Wc5 = "" : Wc6 = "" : Wc7 = "" : Wc8 = ""
        vok_s = "678842346784297865128912451587589726749589785259716597163224568975256781594576823634275682467865377572737399"
        '历史 胆杀 杀 B   尾差     和   上 A
        Bar.Value = 0 : Bar.Visible = True
        ' One bar step per 100 rows of Dgw_d, e.g. 250 rows gives a maximum of 3 and two steps.
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        ReDim ArM(5)                                                        '求历史上A
        Dim ArMs() As String = {"历史：", "胆杀：", "杀 B：", "尾差：", "上和：", "上 A："}

        For i = 0 To Dgw_d.RowCount - 1
            erow = erow + 1
            k = -1 : n = 0	'求之间间隔记录
            If i > 0 Then k = i - 1
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then
                lfs = lfs + 1                                                   '总期数
                ' Only the last ofs non-empty rows are evaluated: with okcnt 200 and ofs 50, rows
                ' whose lfs is 151 to 200.
                If lfs > okcnt - ofs Then
                    lfc = lfc + 1
                    '初始变量:历史5,胆1,杀14
                    If i > 0 Then Wc2 = Dgw_d.Rows(i - 1).Cells(2).Value.ToString		'生成上期后区
                    ' The guard keeps rows i-1 to i-3 in range; for rows 0 to 2 the earlier
                    ' content of vok_s is passed to F_StrN again.
                    If i > 2 Then vok_s = Dgw_d.Rows(i - 1).Cells(1).Value.ToString & Dgw_d.Rows(i - 1).Cells(2).Value.ToString _
                    & Dgw_d.Rows(i - 3).Cells(1).Value.ToString & Dgw_d.Rows(i - 3).Cells(2).Value.ToString _
                    & Dgw_d.Rows(i - 2).Cells(1).Value.ToString & Dgw_d.Rows(i - 2).Cells(2).Value.ToString   '生成前3期开奖
                    vok_s = CStr(KFun.F_StrN(vok_s))                            '排前区
                    Wc1 = Dgw_d.Rows(i).Cells(0).Value.ToString				'生成期号
                    Wc3 = Dgw_d.Rows(i).Cells(1).Value.ToString				'生成前区
                    Wc4 = Dgw_d.Rows(i).Cells(2).Value.ToString				'生成后区
                    '----------------------------------------------------------------------------------------
                    '比对数字
                    ncmp = 0 : n = 0
                    Wc5 = CStr(F_HQ_Kills(vok_s))		'生成杀码
                    ' Values are read as "NN NN", so "03 11" gives a sum of 3+11 = 14.
                    Wc6 = (Val(Mid(Wc2, 1, 2)) + Val(Mid(Wc2, 4, 2))).ToString	'生前B
                    Wc7 = (Val(Mid(Wc4, 1, 2)) + Val(Mid(Wc4, 4, 2))).ToString	'生后A
                    ' Uses the second digit of each number: "03 11" gives |3-1| = 2.
                    Wc8 = Math.Abs(Val(Mid(Wc4, 2, 1)) - Val(Mid(Wc4, 5, 1))).ToString	'生后尾差
                    Dim col As New Collection '历史5个

                    ' Walks backward from the previous row and keeps the five most recent
                    ' non-empty back-area values.
                    For p = k To 0 Step -1
                        If Dgw_d.Rows(p).Cells(2).Value.ToString <> Nothing Then
                            n = n + 1
                            If n < 6 Then col.Add(Dgw_d.Rows(p).Cells(2).Value)
                        End If
                    Next                                                       '前5期结果
                    ' Called on every evaluated period, before HTB is filtered.
                    S_HQ_Touzu()                                                    '投注范围总数ftzhs

                    ' Holds the kill list, F_HQ_hot, F_HQ_KB and F_HQ_Wca results, each derived
                    ' from vok_s and shared by the candidate filter and the check on the real
                    ' result.
                    Dim old As String() = {Wc5, F_HQ_hot(vok_s, Wc5), F_HQ_KB(vok_s, Wc5), F_HQ_Wca(vok_s)}
                    ' Runs from the last row down, so removing row m leaves the indexes of rows
                    ' not yet visited unchanged.
                    For m = HTB.Rows.Count - 1 To 0 Step -1
                        Dim mn As String = HTB.Rows(m)(0)
                        Dim mc As String = Math.Abs(Val(Mid(mn, 2, 1)) - Val(Mid(mn, 5, 1))).ToString '尾差
                        Dim mh As String = Val(CDbl(Mid(mn, 1, 2)) + Val(Mid(mn, 4, 2))).ToString  '两数和
                        n = 0
                        For p = 1 To col.Count
                            Dim vm As String = col(p)
                            If vm = mn Then n = 1 : Exit For
                        Next 'Next p

                        '统计不符合的个数
                        If n > 0 Then GoTo L1
                        ' A candidate is dropped when it repeats one of the five recent results,
                        ' when it contains a kill number but no hot number, when its second number
                        ' equals old(2), when its tail difference equals old(3), when its sum
                        ' equals the previous sum, or when its first number repeats the previous
                        ' first number.
                        ncmp = 0 : n = 0 : nvmp = 0
                        '统计杀 B
                        For j1 = 1 To mn.Length Step 3      '统计的个数
                            For j2 = 1 To Wc5.Length Step 3 '杀码的个数
                                If Mid(mn, j1, 2) = Mid(Wc5, j2, 2) Then ncmp = 1
                            Next 'Next j2
                            For j2 = 1 To old(1).Length Step 3
                                If Mid(mn, j1, 2) = Mid(old(1), j2, 2) Then nvmp = 1
                            Next 'Next j2
                        Next 'Next j1
                        ' n becomes 1 only when no hot number was found; ncmp + n exceeds 1 only
                        ' when a kill number was found as well.
                        If nvmp = 0 Then n = 1 Else n = 0
                        If ncmp + n > 1 Then n = 1 Else n = 0
                        If n > 0 Then GoTo L1
                        n = 0 : If Mid(mn, 4, 2) = old(2) Then n = 1 '胆码
                        If n > 0 Then GoTo L1
                        n = 0 : If mc = old(3) Then n = 1  '统计杀 B
                        If n > 0 Then GoTo L1
                        n = 0 : If mh = Wc6 Then n = 1  '统计杀 B
                        If n > 0 Then GoTo L1
                        n = 0 : If Mid(mn, 1, 2) = Mid(Wc2, 1, 2) Then n = 1  '统计公式
                        If n > 0 Then GoTo L1

' Every rule jumps here with n set, and falling past the last rule arrives with n from that rule,
' so n alone decides removal.
L1:                     If n > 0 Then HTB.Rows.Remove(HTB.Rows(m))
                    Next 'm
                    '统计最多最少注数
                    If HTB.Rows.Count <= mincnt Then mincnt = HTB.Rows.Count
                    If HTB.Rows.Count >= maxcnt Then maxcnt = HTB.Rows.Count
                    tmcnt = tmcnt + HTB.Rows.Count
                    ' Adds the period row before its verdict; the verdict goes into the last row,
                    ' which is this one.
                    Dgw_v.Rows.Add(Wc1, Wc3, Wc4, HTB.Rows.Count) '生成基本
                    n = 0 : ncmp = 0
                    ' The real result is tested against the same rules in the same order as the
                    ' candidates; the first rule that would have removed it is counted and marks
                    ' the period ×.
                    For p = 1 To col.Count
                        Dim sc As String = col(p)
                        If sc = Wc4 Then n = 1 : Exit For
                    Next 'Next p
                    If n > 0 Then ArM(0) = ArM(0) + 1 : GoTo L2	'符合公式+1
                    '----------------------------------------------------------------------------------------
                    ncmp = 0 : n = 0 : nvmp = 0
                    '统计杀 B
                    For j1 = 1 To Wc4.Length Step 3		'统计的个数
                        For j2 = 1 To Wc5.Length Step 3	'杀码的个数
                            If Mid(Wc4, j1, 2) = Mid(Wc5, j2, 2) Then ncmp = 1
                        Next 'Next j2
                        For j2 = 1 To old(1).Length Step 3	'推算的个数
                            If Mid(Wc4, j1, 2) = Mid(old(1), j2, 2) Then nvmp = 1
                        Next 'Next j2
                    Next 'Next j1
                    If nvmp = 0 Then n = 1 Else n = 0 '杀码没全杀为同号
                    If ncmp + n > 1 Then n = 1 Else n = 0 '不同号，个数大于1
                    If n > 0 Then ArM(1) = ArM(1) + 1 : GoTo L2	'+1
                    n = 0
                    '统计胆码
                    If Mid(Wc4, 4, 2) = old(2) Then n = 1
                    If n > 0 Then ArM(2) = ArM(2) + 1 : GoTo L2	'+1
                    '----------------------------------------------------------------------------------------
                    n = 0
                    '统计杀 B
                    If Wc8 = old(3) Then n = 1
                    If n > 0 Then ArM(3) = ArM(3) + 1 : GoTo L2	'+1
                    '------------------------------------------------------------------------------------
                    n = 0
                    '杀B 上和
                    If Wc7 = Wc6 Then n = 1
                    If n > 0 Then ArM(4) = ArM(4) + 1 : GoTo L2	'+1
                    '------------------------------------------------------------------------------------
                    n = 0
                    '统计公式
                    If Mid(Wc2, 1, 2) = Mid(Wc4, 1, 2) Then n = 1
                    If n > 0 Then ArM(5) = ArM(5) + 1 : GoTo L2	'+1
                    '----------------------------------------------------------------------------------------
L2:                 If n > 0 Then
                        vlfc = vlfc + 1
                        Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(4).Value = "×"
                        ' The running streak of the other kind is saved into its maximum before it
                        ' resets, so every streak is counted when it ends.
                        If ofc >= mofc Then mofc = ofc  '求最大对数
                        ofc = 0 : fred = fred + 1
                    Else
                        If fred >= mfred Then mfred = fred '求最大错数
                        fred = 0 : ofc = ofc + 1
                        Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(4).Value = "√"
                    End If
                End If
            End If

            If erow Mod 100 = 0 Then
                bcnt = bcnt + 1
                Bar.Value = bcnt
            End If
        Next 'i次
        ' Closes the streak still running after the last period, which no later switch would
        ' record.
        If ofc >= mofc Then mofc = ofc
        If fred >= mfred Then mfred = fred
        ' Greys the × cells after the walk, so the colour follows the final value in the
        ' verification column.
        For i = 0 To Dgw_v.RowCount - 1
            If Dgw_v.Rows(i).Cells(4).Value = "×" Then
                Dgw_v.Rows(i).Cells(4).Style.ForeColor = System.Drawing.Color.Black
                Dgw_v.Rows(i).Cells(4).Style.BackColor = Color.LightGray
            End If
        Next

        ' Placeholder row for the next period, kept green and outside the khaki block.
        Dgw_v.Rows.Add("预测期", "?")                  '生成列尾统计信息
        For j = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(j).Style.BackColor = System.Drawing.Color.PaleGreen
        Next '设置行背景色
        Wc3 = ""                                                        '生成信息
        For i = 0 To ArM.Length - 1
            If ArM(i) > 0 Then
                Wc3 = Wc3 + ArMs(i) + CStr(ArM(i)) + " "
            End If
        Next
        ' Math.Max keeps the average and the win rate from dividing by zero when no draw was
        ' evaluated.
        Dgw_v.Rows.Add("统计期:", lfc, "", "平均注数:" & Int(tmcnt / Math.Max(lfc, 1)), "最多注:" & CStr(maxcnt) & "  最少注:" & CStr(mincnt))
        Dgw_v.Rows.Add("当前:", "正确期数:", "", "", (lfc - vlfc).ToString.PadLeft(3))
        ' Rounded to a whole percent: 50 periods with 12 misses give 38/50 = 76%.
        Dgw_v.Rows.Add("", "当前胜率:", "", "", Format((lfc - vlfc) / Math.Max(lfc, 1) * 100, "0").PadLeft(2) & "%")
        Dgw_v.Rows.Add()
        Dgw_v.Rows.Add("", "最大连错:", "", "", mfred.ToString.PadLeft(3))
        Dgw_v.Rows.Add("", "最大连对:", "", "", mofc.ToString.PadLeft(3))

        ' Covers exactly the six summary rows added after the placeholder row, including the blank
        ' one.
        For m = Dgw_v.RowCount - 1 To Dgw_v.RowCount - 6 Step -1
            For j = 0 To Dgw_v.ColumnCount - 1
                Dgw_v.Rows(m).Cells(j).Style.BackColor = System.Drawing.Color.Khaki
            Next
        Next
        Bar.Value = 0 : Bar.Visible = False
        If Dgw_v.ColumnCount > 0 Then
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If
    End Sub

    ''' <summary>
    ''' Prints how often each F_Acss result occurs when every five-number set is compared with "01
    ''' 02 03 04 05".
    ''' </summary>
    Private Sub S_TEST()
        Dim V As String = ""
        Dim i, n As Integer
        n = 0 : i = -1
        ' Indexes run 0 to 230, so a value returned by F_Acss outside that range makes the
        ' increment throw.
        Dim arz(230) As Integer
        Dim rnr As String = "01 02 03 04 05"
        ' The loop bounds overlap and only strictly ascending tuples pass, so each of the 324,632
        ' sets of five from 35 is counted once.
        For i1 = 1 To 31
            For i2 = 2 To 32
                For i3 = 3 To 33
                    For i4 = 4 To 34
                        For i5 = 5 To 35
                            If i1 < i2 And i2 < i3 And i3 < i4 And i4 < i5 Then
                                V = i1.ToString("00") & " " & i2.ToString("00") & " " & _
                                i3.ToString("00") & " " & i4.ToString("00") & " " & i5.ToString("00")
                                n = KFun.F_Acss(V, rnr)
                                arz(n) = arz(n) + 1
                            End If
                        Next
                    Next
                Next
            Next
        Next
        ' Only nonzero counts are written, one "value: count" line each.
        For i = 0 To arz.Length - 1
            If arz(i) <> 0 Then Console.WriteLine(CStr(i) & ": " & CStr(arz(i)))
        Next
    End Sub

End Class
