' Computes per-draw and per-number statistics from draw strings and shows them in the view grid
' Dgw_v, reporting progress on Bar. S_tj_offen works on draws already listed in Dgw_v column 1 and
' fills computed columns beside them. The other three routines rebuild Dgw_v from scratch, reading
' draws from Dgw_d column 1 (and issue numbers from column 0), with the last row treated as the
' latest draw. A draw string holds two-digit numbers at a three-character pitch, such as "03 12 18
' 25 33". Several measures come from KFun, and every routine ends by hiding Bar and selecting the
' first cell of the last row.
Imports System.ComponentModel

Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

#Region "统计"
    ''' <summary>
    ''' Fills one row of measures per draw already in Dgw_v. The header loop maps column n to
    ''' s_zs(n-2), so the grid from S_addcolumn_zs must have at most 21 columns after the first two.
    ''' </summary>
    Private Sub S_tj_offen()
        Call S_addcolumn_zs(22)
        Dim i As Integer, k As Integer, j As Integer
        Dim k_tj_dc As Integer = 0, k_tj_jjc As Integer = 0
        ' Index n of s_zs is the label for column n+2 and for int_tj(n). The header loop, the
        ' value loop and the footer row all rely on this single mapping.
        Dim s_zs(20) As String
        s_zs(0) = "AC值" : s_zs(1) = "跨度" : s_zs(2) = "散度"
        s_zs(3) = "偏度" : s_zs(4) = "和值" : s_zs(5) = "尾和"
        s_zs(6) = "奇和" : s_zs(7) = "偶和" : s_zs(8) = "质和"
        s_zs(9) = "合和" : s_zs(10) = "大和" : s_zs(11) = "小和"
        s_zs(12) = "尾组" : s_zs(13) = "连数" : s_zs(14) = "连组"
        s_zs(15) = "大邻" : s_zs(16) = "小邻"
        s_zs(17) = "间距" : s_zs(18) = "向心" : s_zs(19) = "对称" : s_zs(20) = "聚合"
        '数据列设置
        For i = 2 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).HeaderText = s_zs(i - 2)
        Next
        ' Splits the width left after columns 0 and 1 evenly over the data columns, allowing one
        ' pixel per column for borders. For example, a 900-wide grid with 60+120 in the first two
        ' columns and 23 columns gives (900-180-23)/21 ≈ 33.19, stored as 33.
        k_tj_dc = (Dgw_v.Width - (Dgw_v.Columns(0).Width + Dgw_v.Columns(1).Width) - Dgw_v.ColumnCount) / (Dgw_v.ColumnCount - 2)
        ' Step 2 means only the even-indexed data columns get the colours and the computed width;
        ' odd ones keep their existing width.
        For i = 2 To Dgw_v.ColumnCount - 1 Step 2
            Dgw_v.Columns(i).DefaultCellStyle.BackColor = Color.LightBlue
            Dgw_v.Columns(i).DefaultCellStyle.ForeColor = Color.Red
            Dgw_v.Columns(i).Width = k_tj_dc
        Next
        ' Dividers fall after 偏度, 大和, 连数 and 小邻 (columns 5, 12, 15, 18), grouping the measures
        ' visually.
        Dgw_v.Columns(5).DividerWidth = 1
        Dgw_v.Columns(12).DividerWidth = 1
        Dgw_v.Columns(15).DividerWidth = 1
        Dgw_v.Columns(18).DividerWidth = 1
        k_tj_dc = 0
        ' Bar advances once per 100 rows, so a maximum of rows/100 + 1 keeps the value in range:
        ' 250 rows give Maximum 3, and the value reaches 2.
        Bar.Value = 0 : Bar.Visible = True : Bar.Maximum = Int(Dgw_v.RowCount / 100) + 1
        Dim s_hm, s_hm_prev, ss As String
        s_hm = "" : s_hm_prev = "" : ss = ""
        For i = 0 To Dgw_v.RowCount - 1
            k_tj_jjc = k_tj_jjc + 1
            s_hm = Dgw_v.Rows(i).Cells(1).Value
            s_hm_prev = "" : ss = ""
            If i > 0 Then
                ' In VB, a String compared with Nothing is compared as "". An empty previous cell
                ' therefore leaves s_hm_prev empty, as it is for row 0.
                If Dgw_v.Rows(i - 1).Cells(1).Value.ToString <> Nothing Then s_hm_prev = Dgw_v.Rows(i - 1).Cells(1).Value
            End If
            ' Arrays declared with bounds inside the loop are allocated again, zero-filled, for
            ' each row. z_num starts at 35, the top number, so the first pair difference always
            ' replaces it.
            Dim int_hm(4) As Integer
            Dim x_num As Integer
            Dim int_wh(4) As Integer
            Dim y_num As Integer = 0
            Dim z_num As Integer = 35
            ' Number n starts at character 3n-2. Five numbers fill int_hm(0..4); a sixth group
            ' would index past the array.
            For k = 1 To s_hm.Length Step 3
                x_num = Val(Mid(s_hm, k, 2))
                y_num = y_num + 1
                int_hm(y_num - 1) = x_num
            Next k
            y_num = 0
            For k = 1 To s_hm_prev.Length Step 3
                x_num = Val(Mid(s_hm_prev, k, 2))
                y_num = y_num + 1
                int_wh(y_num - 1) = x_num
            Next k
            Dim int_tj(20) As Integer
            y_num = 0
            ' Over all pairs with j>k, z_num keeps the smallest difference and y_num the largest
            ' difference between neighbours. For 03 12 18 25 33 the neighbour gaps are 9, 6, 7, 8,
            ' so y_num=9 and z_num=6.
            For k = 0 To 3
                For j = 1 To 4
                    If j > k Then
                        x_num = int_hm(j) - int_hm(k)
                        If x_num <= z_num Then z_num = x_num
                    End If
                    If j - k = 1 Then
                        x_num = int_hm(j) - int_hm(k)
                        If x_num >= y_num Then y_num = x_num
                    End If
                Next
            Next
            int_tj(15) = y_num
            int_tj(16) = z_num
            'AC
            int_tj(0) = KFun.F_AC(s_hm, 1, 5)
            '跨度
            int_tj(1) = int_hm(4) - int_hm(0)
            '散度
            int_tj(2) = KFun.F_scatter(s_hm, 1)
            '偏度
            int_tj(3) = KFun.F_slant(s_hm, s_hm_prev, 1)
            '和值
            For k = 0 To int_hm.Length - 1
                ' Sum of the five numbers: 3+12+18+25+33 = 91.
                int_tj(4) = int_tj(4) + int_hm(k)
            Next
            '尾和
            For k = 2 To s_hm.Length Step 3
                ' The second character of each group is the number's last digit: 3+2+8+5+3 = 21.
                int_tj(5) = int_tj(5) + Val(Mid(s_hm, k, 1))
            Next
            '奇和
            For k = 0 To int_hm.Length - 1
                ' Odd numbers 3, 25, 33 give 61; the even sum below is the remainder, 91-61 = 30.
                If ((int_hm(k)) Mod 2) = 1 Then int_tj(6) = int_tj(6) + int_hm(k)
            Next
            int_tj(7) = int_tj(4) - int_tj(6)
            '质和
            For k = 0 To int_hm.Length - 1
                If KFun.F_zh_int(int_hm(k)) = 1 Then
                    int_tj(8) = int_tj(8) + int_hm(k)
                End If
            Next
            ' Everything not counted by F_zh_int as 1 falls into the complementary sum.
            int_tj(9) = int_tj(4) - int_tj(8)
            '大和
            For k = 0 To int_hm.Length - 1
                ' Numbers above 17 count as big: 18+25+33 = 76. The small sum is 91-76 = 15.
                If int_hm(k) > 17 Then int_tj(10) = int_tj(10) + int_hm(k)
            Next
            int_tj(11) = int_tj(4) - int_tj(10)

            '尾组
            Dim int_zhh(9) As Integer
            Dim n_w As Integer
            ' Marks each last digit once, so repeats collapse. Digits 3, 2, 8, 5, 3 leave four
            ' marks, giving 尾组 = 4.
            For k = 2 To s_hm.Length Step 3
                n_w = Val(Mid(s_hm, k, 1))
                int_zhh(n_w) = 1
            Next
            For k = 0 To 9
                If int_zhh(k) > 0 Then int_tj(12) = int_tj(12) + 1
            Next
            '连数
            y_num = 0
            ' ss gets one character per neighbouring pair: "1" when the pair differs by exactly 1,
            ' otherwise "0".
            For k = 0 To int_hm.Length - 2
                x_num = int_hm(k + 1) - int_hm(k)
                If x_num = 1 Then
                    y_num = y_num + 1
                Else
                    x_num = 0
                End If
                ss = ss & x_num.ToString
            Next
            int_tj(13) = y_num
            '连组
            If y_num = 4 Or y_num = 1 Then
                int_tj(14) = 1
            ElseIf y_num = 0 Then
                int_tj(14) = 0
            Else
                For k = 1 To ss.Length - 1
                    If Mid(ss, k, 1) = "1" And Mid(ss, k + 1, 1) = "0" Then int_tj(14) = int_tj(14) + 1
                Next
                ' And binds tighter than Or, so this adds one whenever the last character is "1",
                ' closing a run that reaches the end.
                If Mid(ss, ss.Length - 1, 1) = "1" And Mid(ss, ss.Length, 1) = "1" Or Mid(ss, ss.Length - 1, 1) = "0" And Mid(ss, ss.Length, 1) = "1" Then int_tj(14) = int_tj(14) + 1
            End If

            '间距
            For k = 0 To 3
                ' Sums the empty slots between neighbours, which equals span minus 4: 8+5+6+7 = 26
                ' = 30-4.
                int_tj(17) = int_tj(17) + (int_hm(k + 1) - int_hm(k) - 1)
            Next
            '向心
            int_tj(18) = KFun.F_ToHeart(s_hm)
            '对称
            int_tj(19) = KFun.F_symmetry(s_hm)
            '聚合
            int_tj(20) = KFun.F_Polymerize(s_hm)
            ' Columns 6 to 12 hold the sums, which can reach three digits, so they are padded to
            ' 3. The rest are padded to 2.
            For j = 2 To Dgw_v.ColumnCount - 1
                If j > 5 And j < 13 Then
                    Dgw_v.Rows(i).Cells(j).Value = int_tj(j - 2).ToString.PadLeft(3)
                Else
                    Dgw_v.Rows(i).Cells(j).Value = int_tj(j - 2).ToString.PadLeft(2)
                End If
            Next
            ' k_tj_dc is reused here as the progress counter after its width role ends.
            If k_tj_jjc Mod 100 = 0 Then
                k_tj_dc = k_tj_dc + 1
                Bar.Value = k_tj_dc : Bar.PerformStep()
            End If
        Next
        Bar.Value = 0 : Bar.Visible = False
        ' Appends a marker row and a grey footer row repeating the headers, so the labels stay
        ' visible below the data.
        Dgw_v.Rows.Add("开奖期")
        Dgw_v.Rows.Add()
        For i = 2 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = s_zs(i - 2)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Gainsboro
        Next
        If Dgw_v.RowCount > 0 Then
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If
    End Sub

    ''' <summary>
    ''' Lists, for each number 1 to 35 across all Dgw_d draws, its hit count, longest and current
    ''' gap, and longest and current consecutive run.
    ''' </summary>
    Private Sub S_tj_nc()
        Dgw_v.RowCount = 0 : Dgw_v.ColumnCount = 0
        Me.Update()
        Dim i As Integer : Dim jjc As Integer = 0
        Dim k_tj_jjc As Integer
        ' Seven columns; the width loop stops before the last one, so the note column keeps its
        ' default width.
        Dim Cls(6) As DataGridViewTextBoxColumn
        For i = 0 To Cls.Length - 1
            Cls(i) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(Cls(i))
            Dgw_v.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(0).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(4).DefaultCellStyle.BackColor = Color.LightSteelBlue
        For i = 0 To Dgw_v.ColumnCount - 2
            Dgw_v.Columns(i).Width = 95
        Next
        Dgw_v.Columns(0).HeaderText = "前区号码"
        Dgw_v.Columns(1).HeaderText = "出现次数"
        Dgw_v.Columns(2).HeaderText = "最大遗漏"
        Dgw_v.Columns(3).HeaderText = "当前遗漏"
        Dgw_v.Columns(4).HeaderText = "最大连出"
        Dgw_v.Columns(5).HeaderText = "当前连出"
        Dgw_v.Columns(6).HeaderText = "[注：统计期数为全部数据]"
        Bar.Value = 0 : Bar.Visible = True : Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        ' Arrays are indexed by the number itself. int_yl and int_lc hold closed-run maxima, while
        ' int_lhzd and int_lczd hold the open miss and hit runs.
        Dim int_Cs(35) As Integer
        Dim int_yl(35) As Integer
        Dim int_lhzd(35) As Integer
        Dim int_lczd(35) As Integer
        Dim int_lc(35) As Integer
        For i = 0 To Dgw_d.RowCount - 1
            jjc = jjc + 1
            ' Empty rows are skipped outright and count as neither a hit nor a miss for any
            ' number.
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then
                Dim s_hm As String
                s_hm = Dgw_d.Rows(i).Cells(1).Value
                Dim int_tj(35) As Integer
                For n_x = 1 To s_hm.Length Step 3
                    Dim m_x As Integer
                    m_x = Val(Mid(s_hm, n_x, 2))
                    ' int_Cs counts every occurrence, while int_tj only flags presence for the run
                    ' logic.
                    int_Cs(m_x) = int_Cs(m_x) + 1
                    int_tj(m_x) = 1
                Next
                ' A maximum is updated here only when a run ends. A run still open at the last
                ' draw is taken into the maximum when the rows are listed.
                For n_x = 1 To 35
                    If int_tj(n_x) = 1 Then
                        If int_lhzd(n_x) >= int_yl(n_x) Then int_yl(n_x) = int_lhzd(n_x)
                        int_lhzd(n_x) = 0
                        int_lczd(n_x) = int_lczd(n_x) + 1
                    ElseIf int_tj(n_x) = 0 Then
                        If int_lczd(n_x) >= int_lc(n_x) Then int_lc(n_x) = int_lczd(n_x)
                        int_lczd(n_x) = 0
                        int_lhzd(n_x) = int_lhzd(n_x) + 1
                    End If
                Next n_x
            End If
            If jjc Mod 100 = 0 Then
                k_tj_jjc = k_tj_jjc + 1
                Bar.Value = k_tj_jjc : Bar.PerformStep()
            End If
        Next
        For i = 1 To 35
            ' The maxima include the still-open run. Hits in draws 1 to 2 followed by misses in
            ' draws 3 to 5 give a max gap of 3, a current gap of 3, a max run of 2 and a current
            ' run of 0.
            Dgw_v.Rows.Add(i.ToString("#00"), int_Cs(i).ToString.PadLeft(3), Math.Max(int_yl(i), int_lhzd(i)).ToString.PadLeft(3), int_lhzd(i).ToString.PadLeft(3), Math.Max(int_lc(i), int_lczd(i)).ToString.PadLeft(3), int_lczd(i).ToString.PadLeft(3))
        Next i
        Bar.Value = 0 : Bar.Visible = False
        If Dgw_v.RowCount > 0 Then
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If

    End Sub
    '分区 、号尾
    Private Sub S_tj_ncw()
        ' Same statistics as S_tj_nc, but keyed by the last digit 0 to 9 of each number.
        Dgw_v.RowCount = 0 : Dgw_v.ColumnCount = 0
        Me.Update()
        Dim i As Integer : Dim jjc As Integer = 0
        Dim k_tj_jjc As Integer
        Dim Cls(6) As DataGridViewTextBoxColumn
        For i = 0 To Cls.Length - 1
            Cls(i) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(Cls(i))
            Dgw_v.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(0).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(4).DefaultCellStyle.BackColor = Color.LightSteelBlue
        For i = 0 To Dgw_v.ColumnCount - 2
            Dgw_v.Columns(i).Width = 95
        Next
        Dgw_v.Columns(0).HeaderText = "前区号尾"
        Dgw_v.Columns(1).HeaderText = "出现次数"
        Dgw_v.Columns(2).HeaderText = "最大遗漏"
        Dgw_v.Columns(3).HeaderText = "当前遗漏"
        Dgw_v.Columns(4).HeaderText = "最大连出"
        Dgw_v.Columns(5).HeaderText = "当前连出"
        Dgw_v.Columns(6).HeaderText = "[注：统计期数为全部数据]"
        Bar.Value = 0 : Bar.Visible = True : Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1

        Dim int_Cs(9) As Integer
        Dim int_yl(9) As Integer
        Dim int_lhzd(9) As Integer
        Dim int_lczd(9) As Integer
        Dim int_lc(9) As Integer

        For i = 0 To Dgw_d.RowCount - 1
            jjc = jjc + 1
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then
                Dim s_hm As String
                s_hm = Dgw_d.Rows(i).Cells(1).Value
                Dim int_tj(9) As Integer
                ' The second character of each three-character group is the last digit.
                For n_x = 2 To s_hm.Length Step 3
                    Dim m_x As Integer
                    m_x = Val(Mid(s_hm, n_x, 1))
                    int_tj(m_x) = 1
                Next
                ' Unlike S_tj_nc, a digit is counted once per draw even if two numbers share it,
                ' as the note in row 0 states.
                For n_x = 0 To 9
                    If int_tj(n_x) = 1 Then
                        int_Cs(n_x) = int_Cs(n_x) + 1
                    End If
                Next

                For n_x = 0 To 9
                    If int_tj(n_x) = 1 Then
                        If int_lhzd(n_x) >= int_yl(n_x) Then int_yl(n_x) = int_lhzd(n_x)
                        int_lhzd(n_x) = 0
                        int_lczd(n_x) = int_lczd(n_x) + 1
                    ElseIf int_tj(n_x) = 0 Then
                        If int_lczd(n_x) >= int_lc(n_x) Then int_lc(n_x) = int_lczd(n_x)
                        int_lczd(n_x) = 0
                        int_lhzd(n_x) = int_lhzd(n_x) + 1
                    End If
                Next n_x
            End If
            If jjc Mod 100 = 0 Then
                k_tj_jjc = k_tj_jjc + 1
                Bar.Value = k_tj_jjc : Bar.PerformStep()
            End If

        Next
        For i = 0 To 9
            Dgw_v.Rows.Add(i.ToString, int_Cs(i).ToString.PadLeft(3), Math.Max(int_yl(i), int_lhzd(i)).ToString.PadLeft(3), int_lhzd(i).ToString.PadLeft(3), Math.Max(int_lc(i), int_lczd(i)).ToString.PadLeft(3), int_lczd(i).ToString.PadLeft(3))
        Next i
        Dgw_v.Rows(0).Cells(6).Value = "注:同一期如出相同尾号只计数一次!"
        Bar.Value = 0 : Bar.Visible = False
        If Dgw_v.RowCount > 0 Then
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If
    End Sub

    ''' <summary>
    ''' For each recent draw, looks up how many draws each of its five numbers had been missing,
    ''' then sums those gaps over every w-position combination. With hw=1 only the last digit of
    ''' each sum is kept. A final column counts the combination cells that repeat the row above.
    ''' </summary>
    Private Sub S_TJ_weiylHe(ByVal w As Integer, ByVal hw As Integer)
        Dgw_v.RowCount = 0 : Dgw_v.ColumnCount = 0
        Dim i As Integer, j As Integer, k As Integer, p As Integer, b As Integer, w_num As Integer
        w_num = 0
        ' C(5,2) = C(5,3) = 10 and C(5,4) = 5. Any other w leaves only the issue, draw and 重出
        ' columns.
        If w = 2 Or w = 3 Then
            w_num = 10
        ElseIf w = 4 Then
            w_num = 5
        End If
        Dim cs(w_num + 2) As DataGridViewTextBoxColumn
        For i = 0 To cs.Length - 1
            cs(i) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(cs(i))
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
        Dim s_tjfy(w_num) As String
        ' Labels name draw positions (1-based) in lexicographic order. This must match the order
        ' in which the value loops below fill cells z_x+1.
        If w = 2 Then
            For i = 1 To 4
                For j = 2 To 5
                    If j > i Then
                        b = b + 1
                        s_tjfy(b - 1) = i.ToString & "+" & j.ToString
                    End If
                Next
            Next
        ElseIf w = 3 Then
            For i = 1 To 5
                For j = 1 To 5
                    For k = 1 To 5
                        If j > i And k > j Then
                            b = b + 1
                            s_tjfy(b - 1) = i.ToString & "+" & j.ToString & "+" & k.ToString
                        End If
                    Next
                Next
            Next
        ElseIf w = 4 Then
            For i = 1 To 5
                For j = 1 To 5
                    For k = 1 To 5
                        For p = 1 To 5
                            If j > i And k > j And p > k Then
                                b = b + 1
                                s_tjfy(b - 1) = i.ToString & "+" & j.ToString & "+" & k.ToString & "+" & p.ToString
                            End If
                        Next
                    Next
                Next
            Next
        End If
        For i = 2 To Dgw_v.ColumnCount - 2
            Dgw_v.Columns(i).HeaderText = s_tjfy(i - 2)
        Next
        Dgw_v.Columns(Dgw_v.ColumnCount - 1).HeaderText = "重出"
        Dgw_v.Columns(Dgw_v.ColumnCount - 2).DividerWidth = 1
        Dgw_v.Columns(Dgw_v.ColumnCount - 1).DefaultCellStyle.ForeColor = Color.Blue
        Dim k_tj_dc As Integer = 0
        Dim k_tj_ds As Integer = 0
        Dim Kt_num As Integer = 0
        Dim k_tj_bar As Integer
        Dim k_tj_jjc As Integer
        For i = 0 To Dgw_d.RowCount - 1
            ' Counts non-empty draws, so the display window below is measured in draws rather than
            ' grid rows.
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then k_tj_dc = k_tj_dc + 1
        Next
        Dim k_tj_xs As Integer
        ' Sets how many latest draws to show: 50 when nothing is chosen, all for "全部", otherwise
        ' the numeric text. Non-numeric text gives 0, so no rows are shown.
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            k_tj_xs = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            k_tj_xs = k_tj_dc
        Else
            k_tj_xs = Val(Cmb_d_q.Text)
        End If

        Bar.Value = 0 : Bar.Visible = True : Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        Dim s_hm As String = "" : Dim s_qh As String = ""
        Kt_num = 0
        Dim w_yl(35) As Integer
        ' Sets the starting gap count for each number 1 to 35 before the first row is read.
        w_yl(1) = 12 : w_yl(2) = 1 : w_yl(3) = 0 : w_yl(4) = 3 : w_yl(5) = 11 : w_yl(6) = 8 : w_yl(7) = 16
        w_yl(8) = 9 : w_yl(9) = 2 : w_yl(10) = 8 : w_yl(11) = 0 : w_yl(12) = 1 : w_yl(13) = 1 : w_yl(14) = 4
        w_yl(15) = 7 : w_yl(16) = 4 : w_yl(17) = 0 : w_yl(18) = 10 : w_yl(19) = 0 : w_yl(20) = 0 : w_yl(21) = 0
        w_yl(22) = 15 : w_yl(23) = 8 : w_yl(24) = 3 : w_yl(25) = 1 : w_yl(26) = 8 : w_yl(27) = 18 : w_yl(28) = 2
        w_yl(29) = 2 : w_yl(30) = 0 : w_yl(31) = 8 : w_yl(32) = 5 : w_yl(33) = 0 : w_yl(34) = 5 : w_yl(35) = 0
        For i = 0 To Dgw_d.RowCount - 1
            s_hm = "" : s_qh = ""
            k_tj_jjc = k_tj_jjc + 1
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then
                k_tj_ds = k_tj_ds + 1
                s_qh = Dgw_d.Rows(i).Cells(0).Value
                s_hm = Dgw_d.Rows(i).Cells(1).Value
                Dim int_sdm(35) As Integer
                Dim int_sdw(4) As Integer
                Dim str_data(5) As Integer
                Dim z_x, x_num As Integer
                z_x = 0 : x_num = 0
                ' Reads exactly five numbers at positions 1, 4, 7, 10 and 13, keeping draw order
                ' in str_data(1..5).
                For j = 1 To 14 Step 3
                    x_num = Val(Mid(s_hm, j, 2))
                    z_x = z_x + 1
                    int_sdm(x_num) = KW
                    str_data(z_x) = x_num
                Next j
                z_x = 0
                ' Reads each drawn number's gap before the update loop resets it; the order
                ' matters, or every value here would be 0.
                For j = 1 To str_data.Length - 1
                    If int_sdm(str_data(j)) = KW Then
                        z_x = z_x + 1
                        int_sdw(z_x - 1) = w_yl(str_data(j))
                    End If
                Next
                ' Advances every gap across all rows, including those not displayed, so the values
                ' in the shown window reflect the full history.
                For j = 1 To int_sdm.Length - 1
                    If int_sdm(j) = KW Then
                        w_yl(j) = 0
                    Else
                        w_yl(j) += 1
                    End If
                Next
                ' With 200 non-empty draws and a window of 50, draws 151 to 200 are shown.
                If k_tj_ds > k_tj_dc - k_tj_xs Then
                    Kt_num = Kt_num + 1
                    Dgw_v.Rows.Add(s_qh, s_hm)
                    x_num = 0 : z_x = 0
                    If w = 2 Then
                        For k = 0 To 4
                            x_num = 0
                            For j = 0 To 4
                                If j > k Then
                                    z_x = z_x + 1
                                    ' Example: gaps 3, 0, 7, 12, 1 give "1+2" = 3 and "1+3" = 10,
                                    ' which becomes 0 when hw=1.
                                    x_num = int_sdw(k) + int_sdw(j)
                                    If hw = 1 Then x_num = x_num Mod 10
                                    Dgw_v.Rows(Kt_num - 1).Cells(z_x + 1).Value = x_num
                                End If
                            Next j
                        Next k
                    ElseIf w = 3 Then
                        For p = 0 To 4
                            x_num = 0
                            For j = 0 To 4
                                For k = 0 To 4
                                    If j > p And k > j Then
                                        z_x = z_x + 1
                                        x_num = int_sdw(p) + int_sdw(j) + int_sdw(k)
                                        If hw = 1 Then x_num = x_num Mod 10
                                        Dgw_v.Rows(Kt_num - 1).Cells(z_x + 1).Value = x_num
                                    End If
                                Next
                            Next
                        Next
                    End If
                    If w = 4 Then
                        For p = 0 To 4
                            x_num = 0
                            For j = 0 To 4
                                For k = 0 To 4
                                    For b = 0 To 4
                                        If j > p And k > j And b > k Then
                                            z_x = z_x + 1
                                            x_num = int_sdw(p) + int_sdw(j) + int_sdw(k) + int_sdw(b)
                                            If hw = 1 Then x_num = x_num Mod 10
                                            Dgw_v.Rows(Kt_num - 1).Cells(z_x + 1).Value = x_num
                                        End If
                                    Next
                                Next
                            Next
                        Next

                    End If
                End If
            End If
            If k_tj_jjc Mod 100 = 0 Then
                k_tj_bar = k_tj_bar + 1 : Bar.Value = k_tj_bar
            End If
        Next
        If Dgw_v.RowCount > 0 Then

            ' Compares each combination cell with the same cell in the previous displayed row. Row
            ' 0 has nothing to compare, so its 重出 cell stays empty.
            For j = 1 To Dgw_v.RowCount - 1
                p = 0
                For k = 2 To Dgw_v.ColumnCount - 2
                    If Dgw_v.Rows(j).Cells(k).Value = Dgw_v.Rows(j - 1).Cells(k).Value Then
                        p = p + 1
                        Dgw_v.Rows(j).Cells(k).Style.ForeColor = Color.Red
                    End If
                Next
                Dgw_v.Rows(j).Cells(Dgw_v.ColumnCount - 1).Value = p
                If p > 0 Then
                    Dgw_v.Rows(j).Cells(Dgw_v.ColumnCount - 1).Style.ForeColor = Color.Red
                    Dgw_v.Rows(j).Cells(Dgw_v.ColumnCount - 1).Style.Font = New Font("宋体", 9, FontStyle.Bold)
                End If
            Next

        End If
        For i = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Dgw_v.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        ' The sort comes after the repeat marking, so the counts reflect the order in which rows
        ' were read from Dgw_d. NotSortable only blocks header clicks, not this call.
        Dgw_v.Sort(Dgw_v.Columns(0), ListSortDirection.Ascending)
        ' Adds the same marker and footer rows as S_tj_offen, labelling the combination columns.
        Dgw_v.Rows.Add("开奖期")
        Dgw_v.Rows.Add()
        For i = 2 To Dgw_v.ColumnCount - 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = s_tjfy(i - 2)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Blue
        Next
        Bar.Value = 0 : Bar.Visible = False
        If Dgw_v.RowCount > 0 Then
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If
    End Sub
#End Region

End Class
