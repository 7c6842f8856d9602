' Fills the Dgw_v grid with statistics drawn from the rows of Dgw_d, where column 0 holds the
' period and column 1 holds the five front-zone numbers as text. S_TJ_weiHe lists the latest draws
' with the sum, or the last digit of the sum, of every 2-, 3- or 4-position combination, and marks
' values that repeat from the row above. The other four methods share one pattern. Each reduces
' every draw to one value, tallies how often each value occurs, tracks current and longest miss
' and hit streaks for each value over all data, and lists one row per value. Each method clears
' and rebuilds the grid's columns, and shows the Bar progress bar only while it works.
Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' w picks the combination size, and hw = 1 reduces every sum to its last digit; any other hw
    ''' keeps full sums. Only the latest jssj non-empty draws are listed, and a trailing 重出 column
    ''' counts how many combination cells equal the row above.
    ''' </summary>
    Private Sub S_TJ_weiHe(ByVal w As Integer, ByVal hw As Integer)     '2=两两统计，3=三三统计，4=四四统计
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0
        Dim n, x, i, k, kk, zs, m As Integer
        Dim n1 As Integer
        n1 = 0
        zs = 0
        ' n1 is the number of position combinations out of five: 10 for pairs, 10 for triples, 5
        ' for quadruples. Any other w leaves n1 at 0, so only the period, draw and 重出 columns are
        ' built.
        If w = 2 Or w = 3 Then
            n1 = 10
        ElseIf w = 4 Then
            n1 = 5
        End If
        ' Col_Text(n1 + 2) holds n1 + 3 columns: period, draw, n1 combination columns, then the
        ' repeat count, for example 13 for w = 2.
        Dim Col_Text(n1 + 2) As DataGridViewTextBoxColumn
        For x = 0 To Col_Text.Length - 1
            Col_Text(x) = New DataGridViewTextBoxColumn()
            Dgw_v.Columns.Add(Col_Text(x))
        Next
        Dgw_v.Columns(0).Width = 55
        Dgw_v.Columns(1).Width = 120
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(1).DividerWidth = 1
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(Dgw_v.ColumnCount - 1).DefaultCellStyle.BackColor = Color.LightBlue
        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "前区开奖"
        Dim Rtext(n1) As String
        ' Labels use 1-based positions in ascending order (1+2, 1+3, ... 4+5 for w = 2). The sum
        ' loops below walk the same order, so header n and the value in cell n refer to the same
        ' combination.
        If w = 2 Then
            For n = 1 To 4
                For i = 2 To 5
                    If i > n Then
                        zs = zs + 1
                        Rtext(zs - 1) = n.ToString + "+" + i.ToString
                    End If
                Next
            Next
        ElseIf w = 3 Then
            For x = 1 To 5
                For n = 1 To 5
                    For i = 1 To 5
                        If n > x And i > n Then
                            zs = zs + 1
                            Rtext(zs - 1) = x.ToString + "+" + n.ToString + "+" + i.ToString
                        End If
                    Next
                Next
            Next
        ElseIf w = 4 Then
            For x = 1 To 5
                For n = 1 To 5
                    For i = 1 To 5
                        For m = 1 To 5
                            If n > x And i > n And m > i Then
                                zs = zs + 1
                                Rtext(zs - 1) = x.ToString + "+" + n.ToString + "+" + i.ToString + "+" + m.ToString
                            End If
                        Next
                    Next
                Next
            Next
        End If
        For n = 2 To Dgw_v.ColumnCount - 2
            Dgw_v.Columns(n).HeaderText = Rtext(n - 2)
        Next
        Dgw_v.Columns(Dgw_v.ColumnCount - 1).HeaderText = "重出"
        Dgw_v.Columns(Dgw_v.ColumnCount - 2).DividerWidth = 1
        Dgw_v.Columns(Dgw_v.ColumnCount - 1).DefaultCellStyle.ForeColor = Color.Blue
        Dim qs, djs, jssj, jssz, js As Integer
        qs = 0
        djs = 0
        kk = 0
        ' qs counts draws whose column 1 is not empty. An empty string compares equal to Nothing
        ' here, so blank rows are left out of qs and of every later tally.
        For x = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(x).Cells(1).Value.ToString <> Nothing Then
                qs = qs + 1
            End If
        Next
        ' jssj is how many of the latest draws to list: 50 when nothing or the dash placeholder is
        ' chosen, all qs for 全部, and otherwise the number Val reads from the combo text.
        ' Non-numeric text reads as 0, so no rows are listed.
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            jssj = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            jssj = qs
        Else
            jssj = Val(Cmb_d_q.Text)
        End If
        ' One progress step stands for 100 rows of Dgw_d, so 250 rows give a maximum of 3.
        Bar.Value = 0 : Bar.Visible = True : Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        Dim n0, bq As String
        Dim jw(), h, ssz As Integer
        n0 = ""
        bq = ""
        kk = 0
        For x = 0 To Dgw_d.RowCount - 1
            n0 = ""
            bq = ""
            k = k + 1
            If Dgw_d.Rows(x).Cells(1).Value.ToString <> Nothing Then
                djs = djs + 1
                n0 = CStr(Dgw_d.Rows(x).Cells(0).Value) : bq = CStr(Dgw_d.Rows(x).Cells(1).Value)
                ReDim jw(4)
                h = 0 : jssz = 0
                ' Reads two-digit numbers at characters 1, 4, 7, 10 and 13, which means one
                ' separator character between numbers. For example, "03 12 18 25 33" gives jw = 3,
                ' 12, 18, 25, 33.
                For n = 1 To 14 Step 3
                    ssz = Val(Mid(bq, n, 2))
                    h = h + 1
                    jw(h - 1) = ssz
                Next
                ' djs is the 1-based index among non-empty draws, so this keeps only the last jssj
                ' of them. With qs = 200 and jssj = 50, draws 151 to 200 are listed. kk is the
                ' number of grid rows added so far.
                If djs > qs - jssj Then
                    kk = kk + 1
                    Dgw_v.Rows.Add(n0, bq) : jssz = 0 : h = 0
                    ' h counts the combinations from 1 up, and cell h + 1 is that combination's
                    ' column, so the first sum lands in column 2. With the jw above and w = 2, the
                    ' pair 1+2 gives 3 + 12 = 15, which is stored as 5 when hw = 1.
                    If w = 2 Then
                        For n1 = 0 To 4
                            jssz = 0
                            For n = 0 To 4
                                If n > n1 Then
                                    h = h + 1
                                    jssz = jw(n1) + jw(n)
                                    If hw = 1 Then jssz = jssz Mod 10

                                    Dgw_v.Rows(kk - 1).Cells(h + 1).Value = jssz
                                End If
                            Next
                        Next
                    ElseIf w = 3 Then
                        For n1 = 0 To 4
                            jssz = 0
                            For n = 0 To 4
                                For n3 = 0 To 4
                                    If n > n1 And n3 > n Then
                                        h = h + 1
                                        jssz = jw(n1) + jw(n) + jw(n3)
                                        If hw = 1 Then jssz = jssz Mod 10
                                        Dgw_v.Rows(kk - 1).Cells(h + 1).Value = jssz
                                    End If
                                Next
                            Next
                        Next
                    End If
                    If w = 4 Then
                        For n1 = 0 To 4
                            jssz = 0
                            For n = 0 To 4
                                For n3 = 0 To 4
                                    For n4 = 0 To 4
                                        If n > n1 And n3 > n And n4 > n3 Then
                                            h = h + 1
                                            jssz = jw(n1) + jw(n) + jw(n3) + jw(n4)
                                            If hw = 1 Then jssz = jssz Mod 10
                                            Dgw_v.Rows(kk - 1).Cells(h + 1).Value = jssz
                                        End If
                                    Next
                                Next
                            Next
                        Next
                    End If
                End If
            End If
            ' k counts every source row, blank ones included, so the bar advances once per 100
            ' rows of Dgw_d, in line with its maximum.
            If k Mod 100 = 0 Then js = js + 1 : Bar.Value = js
        Next
        ' Repeats are compared in the order the rows were added, before the sort below. Row 0 has
        ' nothing above it, so its 重出 cell stays empty. Each matching cell turns red and adds one
        ' to that row's count.
        If Dgw_v.RowCount > 0 Then
            For x = 1 To Dgw_v.RowCount - 1
                zs = 0
                For n = 2 To Dgw_v.ColumnCount - 2
                    If Dgw_v.Rows(x).Cells(n).Value = Dgw_v.Rows(x - 1).Cells(n).Value Then
                        zs = zs + 1
                        Dgw_v.Rows(x).Cells(n).Style.ForeColor = Color.Red
                    End If
                Next
                Dgw_v.Rows(x).Cells(Dgw_v.ColumnCount - 1).Value = zs
                If zs > 0 Then
                    Dgw_v.Rows(x).Cells(Dgw_v.ColumnCount - 1).Style.ForeColor = Color.Red
                    Dgw_v.Rows(x).Cells(Dgw_v.ColumnCount - 1).Style.Font = New Font("宋体", 9, FontStyle.Bold)
                End If
            Next
        End If
        ' Header-click sorting is turned off. The draw rows are then sorted by their period text
        ' before the two footer rows are added, so the footers stay at the bottom.
        For x = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(x).SortMode = DataGridViewColumnSortMode.NotSortable
            Dgw_v.Columns(x).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        ' Adds a 开奖期 row and then a row whose combination cells repeat the header labels, giving a
        ' label strip under the last draw.
        Dgw_v.Rows.Add("开奖期") : Dgw_v.Rows.Add()
        For n = 2 To Dgw_v.ColumnCount - 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(n).Value = Rtext(n - 2)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(n).Style.BackColor = Color.Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(n).Style.ForeColor = Color.Blue
        Next
        Bar.Value = 0 : Bar.Visible = False
        ' Setting the current cell to the last row brings the label strip into view.
        If Dgw_v.RowCount > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub

    ''' <summary>
    ''' Tallies, over every non-empty draw, the absolute difference between the second and fourth
    ''' front-zone numbers. For each difference from 2 to 32 it lists the count and the miss and hit
    ''' streak figures.
    ''' </summary>
    Private Sub S_TJ_24ca()
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0
        ' Update repaints the emptied grid before the long loop starts.
        Update()
        Dim x, z, y, n As Integer
        z = 0 : y = 0
        Dim Col_Text(6) As DataGridViewTextBoxColumn
        For x = 0 To Col_Text.Length - 1
            Col_Text(x) = New DataGridViewTextBoxColumn()
            Dgw_v.Columns.Add(Col_Text(x))
            Dgw_v.Columns(x).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(0).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(4).DefaultCellStyle.BackColor = Color.LightSteelBlue
        For x = 0 To Dgw_v.ColumnCount - 2
            Dgw_v.Columns(x).Width = 95
        Next
        Dgw_v.Columns(0).HeaderText = "2/4位差值"
        Dgw_v.Columns(1).HeaderText = "出现次数"
        Dgw_v.Columns(2).HeaderText = "最大遗漏"
        Dgw_v.Columns(3).HeaderText = "当前遗漏"
        Dgw_v.Columns(4).HeaderText = "最大连出"
        Dgw_v.Columns(5).HeaderText = "当前连出"
        Dgw_v.Columns(6).HeaderText = "[注：统计期数为全部数据]"
        Bar.Value = 0 : Bar.Visible = True : Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        ' These arrays are indexed by value. cf counts hits, ch1 is the current miss (draws since
        ' the last hit), and ch2 is the longest finished miss. ch4 is the current run of
        ' consecutive hits, and ch3 is the longest finished run.
        Dim cf(), ch1(), ch2(), ch3(), ch4() As Integer
        ReDim cf(32) : ReDim ch1(32) : ReDim ch2(32) : ReDim ch3(32) : ReDim ch4(32)
        For x = 0 To Dgw_d.RowCount - 1
            y = y + 1
            If Dgw_d.Rows(x).Cells(1).Value.ToString <> Nothing Then
                Dim c1, c2, cx As Integer
                Dim c0() As Integer
                ReDim c0(0 To 32)
                ' Characters 4-5 and 10-11 hold the second and fourth numbers, in the same layout
                ' S_TJ_weiHe reads. For "03 12 18 25 33" the difference is 25 - 12 = 13.
                c1 = Val(Mid(CStr(Dgw_d.Rows(x).Cells(1).Value), 4, 2))
                c2 = Val(Mid(CStr(Dgw_d.Rows(x).Cells(1).Value), 10, 2))
                cx = Math.Abs(c2 - c1)
                ' c0 is made fresh for each draw, so only this draw's value is flagged as a hit.
                cf(cx) = cf(cx) + 1 : c0(cx) = 1
                ' Values 1 to 32 are updated on every draw. A hit closes that value's miss streak
                ' and extends its run, and a miss closes the run and extends the miss. For
                ' example, hit, hit, miss, miss, miss, hit leaves count 3, longest miss 3, current
                ' miss 0, longest run 2, current run 1.
                For n = 1 To 32
                    If c0(n) = 1 Then
                        ' A longest value is only taken here when a streak ends. A miss or run
                        ' still going at the last draw is taken in when the rows are listed.
                        If ch1(n) >= ch2(n) Then ch2(n) = ch1(n)
                        ch1(n) = 0 : ch4(n) = ch4(n) + 1
                    ElseIf c0(n) = 0 Then
                        If ch4(n) >= ch3(n) Then ch3(n) = ch4(n)
                        ch4(n) = 0 : ch1(n) = ch1(n) + 1
                    End If
                Next
            End If
            If y Mod 100 = 0 Then z = z + 1 : Bar.Value = z : Bar.PerformStep()
        Next
        ' Numbers are padded to width 3 so the columns line up. Column 6 gets no value and only
        ' carries the note that all data is counted.
        For x = 2 To 32
            Dgw_v.Rows.Add(x.ToString, cf(x).ToString.PadLeft(3), Math.Max(ch2(x), ch1(x)).ToString.PadLeft(3), ch1(x).ToString.PadLeft(3), Math.Max(ch3(x), ch4(x)).ToString.PadLeft(3), ch4(x).ToString.PadLeft(3))
        Next
        Bar.Value = 0 : Bar.Visible = False
        If Dgw_v.RowCount > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub

    ''' <summary>
    ''' Uses the same tally as S_TJ_24ca, but the value for each draw is KFun.F_AC(bq, 1, 5), shown
    ''' under the front-zone AC header, with rows for values 0 to 6.
    ''' </summary>
    Private Sub S_tj_ac()
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0
        Update()
        Dim x, z, y, n As Integer
        z = 0 : y = 0
        Dim Col_Text(6) As DataGridViewTextBoxColumn
        For x = 0 To Col_Text.Length - 1
            Col_Text(x) = New DataGridViewTextBoxColumn()
            Dgw_v.Columns.Add(Col_Text(x))
            Dgw_v.Columns(x).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(0).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(4).DefaultCellStyle.BackColor = Color.LightSteelBlue
        For x = 0 To Dgw_v.ColumnCount - 2
            Dgw_v.Columns(x).Width = 95
        Next
        Dgw_v.Columns(0).HeaderText = "前区AC值"
        Dgw_v.Columns(1).HeaderText = "出现次数"
        Dgw_v.Columns(2).HeaderText = "最大遗漏"
        Dgw_v.Columns(3).HeaderText = "当前遗漏"
        Dgw_v.Columns(4).HeaderText = "最大连出"
        Dgw_v.Columns(5).HeaderText = "当前连出"
        Dgw_v.Columns(6).HeaderText = "[注：统计期数为全部数据]"
        Bar.Value = 0 : Bar.Visible = True : Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        Dim cf(), ch1(), ch2(), ch3(), ch4() As Integer
        ' The tally arrays cover 0 to 6, so each value returned by KFun.F_AC has to fall in that
        ' range to be indexed.
        ReDim cf(0 To 6) : ReDim ch1(0 To 6) : ReDim ch2(0 To 6) : ReDim ch3(0 To 6) : ReDim ch4(0 To 6)
        Dim bq As String : bq = ""
        For x = 0 To Dgw_d.RowCount - 1
            y = y + 1
            If Dgw_d.Rows(x).Cells(1).Value.ToString <> Nothing Then
                bq = CStr(Dgw_d.Rows(x).Cells(1).Value)
                ' c3 is made fresh for each draw, so only this draw's value is flagged. Unlike
                ' S_TJ_24ca, value 0 takes part in the streaks here.
                Dim c3(0 To 6) As Integer
                Dim kk As Integer : kk = KFun.F_AC(bq, 1, 5) : c3(kk) = 1
                cf(kk) = cf(kk) + 1
                For n = 0 To 6
                    If c3(n) = 1 Then
                        If ch1(n) >= ch2(n) Then ch2(n) = ch1(n)
                        ch1(n) = 0 : ch4(n) = ch4(n) + 1
                    ElseIf c3(n) = 0 Then
                        If ch4(n) >= ch3(n) Then ch3(n) = ch4(n)
                        ch4(n) = 0 : ch1(n) = ch1(n) + 1
                    End If
                Next
            End If
            If y Mod 100 = 0 Then z = z + 1 : Bar.Value = z : Bar.PerformStep()
        Next
        ' Every tracked value, 0 included, gets a row, in the same column layout as the difference
        ' table.
        For x = 0 To 6
            Dgw_v.Rows.Add(x.ToString, cf(x).ToString.PadLeft(3), Math.Max(ch2(x), ch1(x)).ToString.PadLeft(3), ch1(x).ToString.PadLeft(3), Math.Max(ch3(x), ch4(x)).ToString.PadLeft(3), ch4(x).ToString.PadLeft(3))
        Next
        Bar.Value = 0 : Bar.Visible = False
        If Dgw_v.RowCount > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub

    ''' <summary>
    ''' Uses the same pattern with the value from KFun.F_Kuadu(bq, 1), shown under the front-zone
    ''' span header. The arrays cover 0 to 34, and rows are listed for 4 to 34.
    ''' </summary>
    Private Sub S_tj_kuadu()
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0
        Update()
        Dim x, z, y, n As Integer
        z = 0 : y = 0
        Dim Col_Text(6) As DataGridViewTextBoxColumn
        For x = 0 To Col_Text.Length - 1
            Col_Text(x) = New DataGridViewTextBoxColumn()
            Dgw_v.Columns.Add(Col_Text(x))
            Dgw_v.Columns(x).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(0).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(4).DefaultCellStyle.BackColor = Color.LightSteelBlue
        For x = 0 To Dgw_v.ColumnCount - 2
            Dgw_v.Columns(x).Width = 95
        Next
        Dgw_v.Columns(0).HeaderText = "前区跨度"
        Dgw_v.Columns(1).HeaderText = "出现次数"
        Dgw_v.Columns(2).HeaderText = "最大遗漏"
        Dgw_v.Columns(3).HeaderText = "当前遗漏"
        Dgw_v.Columns(4).HeaderText = "最大连出"
        Dgw_v.Columns(5).HeaderText = "当前连出"
        Dgw_v.Columns(6).HeaderText = "[注：统计期数为全部数据]"
        Bar.Value = 0 : Bar.Visible = True : Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        Dim cf(), ch1(), ch2(), ch3(), ch4() As Integer
        ReDim cf(0 To 34) : ReDim ch1(0 To 34) : ReDim ch2(0 To 34) : ReDim ch3(0 To 34) : ReDim ch4(0 To 34)
        Dim bq As String : bq = ""
        For x = 0 To Dgw_d.RowCount - 1
            y = y + 1
            If Dgw_d.Rows(x).Cells(1).Value.ToString <> Nothing Then
                bq = CStr(Dgw_d.Rows(x).Cells(1).Value)
                Dim c3(0 To 34) As Integer
                ' The value indexes the 0 to 34 arrays directly. Values below 4 are still tallied
                ' and tracked, but they get no row below.
                Dim kk As Integer : kk = KFun.F_Kuadu(bq, 1) : c3(kk) = 1
                cf(kk) = cf(kk) + 1
                For n = 0 To 34
                    If c3(n) = 1 Then
                        If ch1(n) >= ch2(n) Then ch2(n) = ch1(n)
                        ch1(n) = 0 : ch4(n) = ch4(n) + 1
                    ElseIf c3(n) = 0 Then
                        If ch4(n) >= ch3(n) Then ch3(n) = ch4(n)
                        ch4(n) = 0 : ch1(n) = ch1(n) + 1
                    End If
                Next
            End If
            If y Mod 100 = 0 Then z = z + 1 : Bar.Value = z : Bar.PerformStep()
        Next
        For x = 4 To 34
            Dgw_v.Rows.Add(x.ToString, cf(x).ToString.PadLeft(3), Math.Max(ch2(x), ch1(x)).ToString.PadLeft(3), ch1(x).ToString.PadLeft(3), Math.Max(ch3(x), ch4(x)).ToString.PadLeft(3), ch4(x).ToString.PadLeft(3))
        Next
        Bar.Value = 0 : Bar.Visible = False
        If Dgw_v.RowCount > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub

    ''' <summary>
    ''' Uses the same pattern with the value from KFun.F_scatter(bq, 1), shown under the front-zone
    ''' scatter header. The arrays cover 0 to 31, and rows are listed for 1 to 31.
    ''' </summary>
    Private Sub S_tj_scat()
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0
        Update()
        Dim x, z, y, n As Integer
        z = 0 : y = 0
        Dim Col_Text(6) As DataGridViewTextBoxColumn
        For x = 0 To Col_Text.Length - 1
            Col_Text(x) = New DataGridViewTextBoxColumn()
            Dgw_v.Columns.Add(Col_Text(x))
            Dgw_v.Columns(x).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(0).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(4).DefaultCellStyle.BackColor = Color.LightSteelBlue
        For x = 0 To Dgw_v.ColumnCount - 2
            Dgw_v.Columns(x).Width = 95
        Next
        Dgw_v.Columns(0).HeaderText = "前区散度"
        Dgw_v.Columns(1).HeaderText = "出现次数"
        Dgw_v.Columns(2).HeaderText = "最大遗漏"
        Dgw_v.Columns(3).HeaderText = "当前遗漏"
        Dgw_v.Columns(4).HeaderText = "最大连出"
        Dgw_v.Columns(5).HeaderText = "当前连出"
        Dgw_v.Columns(6).HeaderText = "[注：统计期数为全部数据]"
        Bar.Value = 0 : Bar.Visible = True : Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        Dim cf(), ch1(), ch2(), ch3(), ch4() As Integer
        ReDim cf(0 To 31) : ReDim ch1(0 To 31) : ReDim ch2(0 To 31) : ReDim ch3(0 To 31) : ReDim ch4(0 To 31)
        Dim bq As String : bq = ""
        For x = 0 To Dgw_d.RowCount - 1
            y = y + 1
            If Dgw_d.Rows(x).Cells(1).Value.ToString <> Nothing Then
                bq = CStr(Dgw_d.Rows(x).Cells(1).Value)
                Dim c3(0 To 31) As Integer
                ' The value indexes the 0 to 31 arrays directly, so it has to fall in that range
                ' for the draw to be tallied.
                Dim kk As Integer : kk = KFun.F_scatter(bq, 1) : c3(kk) = 1
                cf(kk) = cf(kk) + 1
                For n = 0 To 31
                    If c3(n) = 1 Then
                        If ch1(n) >= ch2(n) Then ch2(n) = ch1(n)
                        ch1(n) = 0 : ch4(n) = ch4(n) + 1
                    ElseIf c3(n) = 0 Then
                        If ch4(n) >= ch3(n) Then ch3(n) = ch4(n)
                        ch4(n) = 0 : ch1(n) = ch1(n) + 1
                    End If
                Next
            End If
            If y Mod 100 = 0 Then z = z + 1 : Bar.Value = z : Bar.PerformStep()
        Next
        ' A value of 0 is tallied and tracked but gets no row, because the listing starts at 1.
        For x = 1 To 31
            Dgw_v.Rows.Add(x.ToString, cf(x).ToString.PadLeft(3), Math.Max(ch2(x), ch1(x)).ToString.PadLeft(3), ch1(x).ToString.PadLeft(3), Math.Max(ch3(x), ch4(x)).ToString.PadLeft(3), ch4(x).ToString.PadLeft(3))
        Next
        Bar.Value = 0 : Bar.Visible = False
        If Dgw_v.RowCount > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub
End Class
