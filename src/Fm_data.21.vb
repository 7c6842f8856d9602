' Builds a back-test grid in Dgw_v from the draw history in Dgw_d. For each period from a chosen
' start row, S_JH_RC feeds earlier draws to seventeen exclusion predictions and compares each one
' with that period's actual five numbers. A cell gets × when the prediction failed and √ when it
' held. Streaks, correct counts and a histogram of errors per period build up in local arrays
' while rows are added, and are written out as summary rows after the loop. The three F_HQ_
' functions interleave their input with a fixed digit table, sum digit windows and use the
' remainder as an index into a code list.
Imports System.ComponentModel
Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The Mid offsets below read cell 1 of Dgw_d as five two-digit numbers separated by single
    ''' spaces, as in "03 11 17 25 32". The numbers start at characters 1, 4, 7, 10 and 13, and
    ''' their units digits sit at 2, 5, 8, 11 and 14. Cell 0 holds the period label.
    ''' </summary>
    Private Sub S_JH_RC()
        Dgw_v.RowCount = 0 '设置表格
        Dgw_v.ColumnCount = 0
        '---------------
        Dim n, k, m, JS3, sd_i, I, JS1, yc_i, hh As Integer
        Dim qs As Integer = 0
        Dim TS As Integer = 0
        Dim qh_i As Integer = 0
        JS3 = 0                   '当期正确
        sd_i = 0                  '统计期数
        JS1 = 0                   '当期错误计数
        I = 0
        yc_i = 0
        Dim bar_i As Integer = 0
        Dim ts_i As Integer = 0
        hh = 0
        Dim Col() As DataGridViewTextBoxColumn
        Dim TH_q, SN, sqhm, SX, hqhm, TSM As String
        Dim JS2(), zq_t(), lc_t(), js_i(), sp(), hm_i() As Integer
        '-----------------
        For n = Dgw_d.RowCount - 1 To 0 Step -1
            ' hh becomes the index just after the last drawn row, so the main loop also visits the
            ' first empty row, which is shown as the upcoming period with ? cells. Example: 101
            ' rows with rows 0–99 drawn gives hh = 100. If the last grid row is itself drawn, the
            ' test fails there and the drawn row above sets hh. With no drawn row, hh stays 0.
            If Dgw_d.Rows(n).Cells(1).Value.ToString <> Nothing Then
                If n + 1 <= Dgw_d.RowCount - 1 Then
                    hh = n + 1
                    Exit For
                End If
            End If
        Next n
        '-------生成表格
        ReDim Col(20 - 1)
        ' Column 0 is the period, column 1 the draw, columns 2–18 one criterion each in TF_w
        ' order, and column 19 the error total. A criterion's index in TF_w, TF_r and TF_z is its
        ' column index minus 2.
        For n = 0 To Col.Length - 1
            Col(n) = New DataGridViewTextBoxColumn()
            Dgw_v.Columns.Add(Col(n))
        Next n
        Dgw_v.Columns(0).Width = 60
        Dgw_v.Columns(1).Width = 105
        Dgw_v.Columns(Dgw_v.ColumnCount - 1).Width = 85
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(0).DividerWidth = 1
        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "前区开奖"
        Dgw_v.Columns(Dgw_v.ColumnCount - 1).HeaderText = "总错项"
        ' These labels also fill the 统计期 row of the summary block at the end.
        Dim TF_w(16) As String
        TF_w(0) = "杀跨度"
        TF_w(1) = "杀偏度"
        TF_w(2) = "杀和尾"
        TF_w(3) = "杀1/5合"
        TF_w(4) = "杀2/4差"
        TF_w(5) = "杀间合"
        TF_w(6) = "杀首码"
        TF_w(7) = "杀中码"
        TF_w(8) = "杀尾码"
        TF_w(9) = "出号尾"
        TF_w(10) = "杀1/5" & vbNewLine & "奇偶"
        TF_w(11) = "杀1/5" & vbNewLine & "质合"
        TF_w(12) = "杀1/5" & vbNewLine & "余数"
        TF_w(13) = "杀区间"
        TF_w(14) = "通杀码"
        TF_w(15) = "杀组合"
        TF_w(16) = "热出码"
        For n = 2 To Dgw_v.ColumnCount - 2
            Dgw_v.Columns(n).HeaderText = TF_w(n - 2)
            Dgw_v.Columns(n).DefaultCellStyle.ForeColor = Color.Red
        Next n
        Dgw_v.Columns(Dgw_v.ColumnCount - 1).DefaultCellStyle.ForeColor = Color.Blue
        Dgw_v.Columns(Dgw_v.ColumnCount - 1).DefaultCellStyle.BackColor = Color.LightBlue
        SN = ""        '期号
        SX = ""       '开奖号码
        sqhm = "01 02 03 04 05"      '上期开奖号码
        ' This starting value is the predictor input until rows with three earlier draws are
        ' reached.
        hqhm = "678842346784297865128912451587589726749589785259716597163224568975256781594576823634275682467865377572737399"         '和值取值列
        TH_q = "" '偏度基码
        TSM = ""    '通杀码
        For n = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(n).SortMode = DataGridViewColumnSortMode.NotSortable
        Next n
        '-------------
        Dgw_v.Sort(Dgw_v.Columns(0), ListSortDirection.Ascending) '排序
        '---------有效期数
        For n = 0 To Dgw_d.RowCount - 1
            ' qs is the reference for the start-row test inside the main loop.
            If Dgw_d.Rows(n).Cells(1).Value.ToString <> Nothing Then
                qs = qs + 1
            End If
        Next n
        '--------读取起始数
        If (Cmb_d_q.Text = Nothing) Or (Cmb_d_q.Text = "-----") Then
            TS = 50
        Else
            If (Cmb_d_q.Text = "全部") Then

                TS = qs
            Else
                TS = Val(Cmb_d_q.Text)
            End If
        End If

        Bar.Value = 0
        Bar.Visible = True
        ' The bar advances one step per 100 loop passes. For 250 rows the maximum is Int(2.5) + 1
        ' = 3, and the bar reaches 2.
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        '开始循环跑数据
        ReDim JS2(18 - 1)
        ReDim zq_t(18 - 1)
        ReDim lc_t(17 - 1)
        ReDim js_i(17 - 1)
        ReDim sp(17 - 1)
        ReDim hm_i(17 - 1)
        For n = 0 To hh
            ts_i = ts_i + 1
            ' qh_i always equals n + 1, the one-based position of the current row.
            qh_i = qh_i + 1
            SN = ""
            SX = ""
            JS1 = 0
            If n > 0 Then
                ' sqhm is the previous row's draw, or the fixed starting draw for row 0. Only the
                ' 偏度 test uses it.
                sqhm = Dgw_d.Rows(n - 1).Cells(1).Value.ToString '上期开奖号码
            End If
            ' Example: qs = 300 and TS = 50 give qh_i > 250, so evaluation starts at row 250. When
            ' TS is at least qs, every row is evaluated.
            If qh_i > qs - TS Then          '从起始行开始
                If Dgw_d.Rows(n).Cells(1).Value.ToString <> Nothing Then
                    sd_i = sd_i + 1   '-----选号数
                End If
                If n > 2 Then       '检查下期号码缓冲值并检查偏度-上期头选码
                    ' The input is the draws of rows n−1, n−3 and n−2 in that order, so each
                    ' prediction uses only earlier periods. For n ≤ 2, hqhm keeps its earlier
                    ' value, and F_StrN is applied again to its own previous output.
                    hqhm = Dgw_d.Rows(n - 1).Cells(1).Value.ToString & Dgw_d.Rows(n - 3).Cells(1).Value.ToString & Dgw_d.Rows(n - 2).Cells(1).Value.ToString
                End If
                hqhm = KFun.F_StrN(hqhm)
                SN = Dgw_d.Rows(n).Cells(0).Value.ToString : SX = Dgw_d.Rows(n).Cells(1).Value.ToString  '期号与开奖号码
                Dim S1, S2, S3, Z1, Z2, Z3, KS As Integer
                S1 = 0 : S2 = 0 : S3 = 0 : Z1 = 0 : Z2 = 0 : Z3 = 0 : KS = 0
                ' Example "03 11 17 25 32": 3 + 1 + 7 + 5 + 2 = 18, so S1 = 8.
                For k = 2 To SX.Length Step 3      '计算和值的尾数值
                    S1 = S1 + Val(Mid(SX, k, 1))
                Next k
                S1 = S1 Mod 10
                ' For the same draw, S2 = 3 + 2 = 5 and S3 = 25 − 11 = 14. S3 is not reduced, and
                ' it is negative if the fourth number is the smaller.
                S2 = Val(Mid(SX, 2, 1)) + Val(Mid(SX, 14, 1))  '1/5合
                S2 = S2 Mod 10
                S3 = Val(Mid(SX, 10, 2)) - Val(Mid(SX, 4, 2))          '2与4同位差
                Dim n2_t(10 - 1) As Integer
                ' n2_t flags each units digit present in the draw. The example flags 1, 2, 3, 5
                ' and 7.
                For k = 2 To SX.Length Step 3
                    n2_t(Val(Mid(SX, k, 1))) = 1
                Next k
                Dim jg1 As String                   '1/5码
                Dim jg2 As String                   '1/5奇偶
                Dim jg3 As String                   '1/5质合
                Dim Nn As String
                ' For the example, jg1 = "03 32", jg2 = "10" and Nn = "02". jg3 joins the F_zh_str
                ' result of each number.
                jg1 = Mid(SX, 1, 2) & " " & Mid(SX, 13, 2)
                jg2 = "" : jg3 = "" : Nn = ""
                For k = 1 To jg1.Length Step 3
                    jg2 = jg2 & (Val(Mid(jg1, k, 2)) Mod 2).ToString
                    jg3 = jg3 & KFun.F_zh_str(Mid(jg1, k, 2)).ToString
                    Nn = Nn & (Val(Mid(jg1, k, 2)) Mod 3).ToString
                Next k       '计算1/5的奇偶、质合与余数
                '------计算分区0-1-2
                KS = 0 : Z1 = 0 : Z2 = 0 : Z3 = 0
                ' The zones are below 13, 13–24, and 25 and above. The example gives jg4 =
                ' "2-1-2".
                For k = 1 To SX.Length Step 3
                    If Val(Mid(SX, k, 2)) < 13 Then
                        Z1 = Z1 + 1
                    ElseIf (Val(Mid(SX, k, 2)) > 12) And (Val(Mid(SX, k, 2)) < 25) Then
                        Z2 = Z2 + 1
                    Else
                        Z3 = Z3 + 1
                    End If
                Next k
                Dim jg4 As String
                jg4 = Z1.ToString & "-" & Z2.ToString & "-" & Z3.ToString
                '--------------
                Dim TF_r(17 - 1) As String        '结果列表数组长度
                Dim TF_z(17 - 1) As String         '排除判断数组长度
                ' TSM is computed first because the 首, 中, 尾, 组合 and 热出 predictions take it as a
                ' second argument. TF_r(14) is TSM itself.
                TSM = F_JH_Kill(hqhm)
                TF_r(0) = F_JH_kuadu(hqhm) '跨度杀
                TF_r(1) = F_JH_slant(hqhm) '偏度杀
                TF_r(2) = F_JH_hew(hqhm) '和尾杀
                TF_r(3) = F_JH_swhe(hqhm)  '1/5合杀
                TF_r(4) = F_JH_24ca(hqhm)  '2/4差杀
                TF_r(5) = F_JH_jianju(hqhm) '间距杀
                TF_r(6) = F_JH_Sou(hqhm, TSM) '首码杀
                TF_r(7) = F_JH_zhong(hqhm, TSM)  '中码杀
                TF_r(8) = F_JH_end(hqhm, TSM)  '尾码杀
                TF_r(9) = F_JH_cuwei(hqhm)  '出号尾
                TF_r(10) = F_JH_xt(hqhm, "奇偶")  '1/5 奇偶
                TF_r(11) = F_JH_xt(hqhm, "质合") '1/5 质合
                TF_r(12) = F_JH_xt(hqhm, "012")  '1/5 012路
                TF_r(13) = F_JH_qujian(hqhm) '区间杀
                TF_r(14) = TSM   '通杀码
                TF_r(15) = F_JH_zuhe(hqhm, TSM)   '杀组合
                TF_r(16) = F_JH_hot(hqhm, TSM)    '热出码算法

                '---------------------------------
                I = 0
                If KFun.F_Kuadu(SX, 1).ToString = TF_r(0) Then
                    I = 1
                End If
                If I > 0 Then
                    TF_z(0) = "×"
                Else
                    TF_z(0) = "√"
                End If
                '-----------------------------------
                I = 0
                If KFun.F_slant(SX, sqhm, 1).ToString = TF_r(1) Then
                    I = 1
                End If
                If I > 0 Then
                    TF_z(1) = "×"
                Else
                    TF_z(1) = "√"
                End If
                '-----------------------------------
                I = 0
                If S1.ToString = TF_r(2) Then
                    I = 1
                End If
                If I > 0 Then
                    TF_z(2) = "×"
                Else
                    TF_z(2) = "√"
                End If
                '------------------------------------
                I = 0
                If S2.ToString = TF_r(3) Then
                    I = 1
                End If
                If I > 0 Then
                    TF_z(3) = "×"
                Else
                    TF_z(3) = "√"
                End If
                '-------------------------------------
                I = 0
                If S3.ToString = TF_r(4) Then      '2/4差排除
                    I = 1
                End If
                If I > 0 Then
                    TF_z(4) = "×"
                Else
                    TF_z(4) = "√"
                End If
                '-------------------------------------
                I = 0
                If KFun.F_jianqu(SX, 1, 1).ToString = TF_r(5) Then
                    I = 1
                End If
                If I > 0 Then
                    TF_z(5) = "×"
                Else
                    TF_z(5) = "√"
                End If
                '--------------------------------------
                I = 0
                ' The first, third and fifth numbers are compared as two-character text, so a
                ' prediction of "5" would not match "05".
                If Mid(SX, 1, 2) = TF_r(6) Then
                    I = 1
                End If
                If I > 0 Then
                    TF_z(6) = "×"
                Else
                    TF_z(6) = "√"
                End If
                '--------------------------------------
                I = 0
                If Mid(SX, 7, 2) = TF_r(7) Then
                    I = 1
                End If
                If I > 0 Then
                    TF_z(7) = "×"
                Else
                    TF_z(7) = "√"
                End If
                '-------------------------------------
                I = 0
                If Mid(SX, 13, 2) = TF_r(8) Then
                    I = 1
                End If
                If I > 0 Then
                    TF_z(8) = "×"
                Else
                    TF_z(8) = "√"
                End If
                '-------------------------------------
                I = 0
                Dim wh_i As Integer
                ' This test runs the other way: TF_r(9) lists digits expected to appear, and × is
                ' set only when none of them is among the units digits. Example: TF_r(9) = "49"
                ' against units {1, 2, 3, 5, 7} gives ×. Val turns any non-digit character into a
                ' check of digit 0.
                For k = 1 To TF_r(9).Length
                    wh_i = Val(Mid(TF_r(9), k, 1))              '匹配出号尾
                    If n2_t(wh_i) = 1 Then
                        I = 1 : Exit For
                    End If
                Next k
                If I = 0 Then
                    TF_z(9) = "×"
                Else
                    TF_z(9) = "√"
                End If
                '---------------------------------------
                I = 0
                If jg2 = TF_r(10) Then
                    I = 1
                End If
                If I > 0 Then
                    TF_z(10) = "×"
                Else
                    TF_z(10) = "√"
                End If
                '-------------------------------------------
                I = 0
                If jg3 = TF_r(11) Then
                    I = 1
                End If
                If I > 0 Then
                    TF_z(11) = "×"
                Else
                    TF_z(11) = "√"
                End If
                '---------------------------------------------
                I = 0
                If Nn = TF_r(12) Then
                    I = 1
                End If
                If I > 0 Then
                    TF_z(12) = "×"
                Else
                    TF_z(12) = "√"
                End If
                '--------------------------------------------------
                I = 0
                If TF_r(13) = jg4 Then
                    I = 1
                End If
                If I > 0 Then
                    TF_z(13) = "×"
                Else
                    TF_z(13) = "√"
                End If
                '----------------------开奖码是任意被杀码
                I = 0
                For k = 1 To SX.Length Step 3
                    For m = 1 To TF_r(14).Length Step 3
                        If Mid(SX, k, 2) = Mid(TF_r(14), m, 2) Then
                            I = 1 : Exit For
                        End If
                    Next m
                Next k
                If I > 0 Then
                    TF_z(14) = "×"
                Else
                    TF_z(14) = "√"
                End If
                '------------------------杀组合
                I = 0 : Z1 = 0 : Z2 = 0 : Z3 = 0
                Dim hm_s As String
                For k = 1 To SX.Length Step 3
                    hm_s = Mid(SX, k, 2)
                    ' m takes 1 and 4. TF_r(15) is therefore read as three pairs: characters 1–2
                    ' and 4–5 for group 1, 7 and 10 for group 2, and 13 and 16 for group 3.
                    For m = 1 To 5 Step 3
                        If hm_s = Mid(TF_r(15), m, 2) Then
                            Z1 = Z1 + 1           '匹配第一组
                        End If
                        If hm_s = Mid(TF_r(15), m + 6, 2) Then
                            Z2 = Z2 + 1           '匹配第二组
                        End If
                        If hm_s = Mid(TF_r(15), m + 12, 2) Then
                            Z3 = Z3 + 1           '匹配第三组
                        End If
                    Next m
                Next k
                ' A group counts only when both of its numbers are in the draw. Example: TF_r(15)
                ' = "03 11 05 07 20 30" against "03 11 17 25 32" scores 2, 0 and 0, so the cell is
                ' ×.
                If Z1 = 2 Then
                    Z1 = 1
                Else
                    Z1 = 0
                End If
                If Z2 = 2 Then
                    Z2 = 1
                Else
                    Z2 = 0
                End If
                If Z3 = 2 Then
                    Z3 = 1
                Else
                    Z3 = 0
                End If
                I = Z1 + Z2 + Z3
                If I > 0 Then           '三组匹配任意一组
                    TF_z(15) = "×"
                Else
                    TF_z(15) = "√"
                End If
                '----开奖号码与热出码匹配个数
                I = 0 : Z1 = 0
                For k = 1 To SX.Length Step 3
                    For m = 1 To TF_r(16).Length Step 3
                        If Mid(SX, k, 2) = Mid(TF_r(16), m, 2) Then
                            Z1 = Z1 + 1
                        End If
                    Next m
                Next k
                ' The cell is √ when one to four of the draw's numbers are in the hot list. It is
                ' × when none are, or when all five are.
                If Z1 = 0 Or Z1 > 4 Then
                    I = 1
                End If
                If I > 0 Then
                    TF_z(16) = "×"
                Else
                    TF_z(16) = "√"
                End If
                '---------------------------
                Dgw_v.Rows.Add(SN, SX)   '填充内容
                ' An undrawn row gets ? cells and an empty total. It leaves streaks, JS1's
                ' histogram and JS3 untouched, so the upcoming period does not affect the rates.
                If Dgw_d.Rows(n).Cells(1).Value.ToString <> Nothing Then
                    ' sp and lc_t hold the current runs of right and wrong over the drawn rows. hm_i
                    ' and js_i keep the longest runs. A longest run is recorded when the opposite
                    ' outcome ends it; the runs still open at the end are taken in when it is shown.
                    For k = 0 To TF_z.Length - 1     '判断排除项与计数
                        If TF_z(k) = "×" Then
                            ' JS1 ends as the number of × cells in this row and becomes the value
                            ' of the total column.
                            JS1 = JS1 + 1 '当期错误
                            If Not (sp(k) < hm_i(k)) Then       ' 最大连对
                                hm_i(k) = sp(k)
                            End If
                            sp(k) = 0
                            lc_t(k) = lc_t(k) + 1
                        Else
                            If Not (lc_t(k) < js_i(k)) Then    ' 最大连错
                                js_i(k) = lc_t(k)
                            End If
                            lc_t(k) = 0
                            sp(k) = sp(k) + 1     '连续正确次数
                        End If
                    Next k
                    '-------------------------------------------
                    JS3 = JS3 + 1  '当期正确
                    For k = 2 To Dgw_v.ColumnCount - 2
                        Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(k).Value = TF_z(k - 2)
                    Next k
                    Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Dgw_v.ColumnCount - 1).Value = JS1 '总计错误
                    ' JS2 is a histogram: slot k counts the evaluated periods with exactly k
                    ' failed criteria.
                    JS2(JS1) = JS2(JS1) + 1   '各错项情况次数
                Else
                    For k = 2 To Dgw_v.ColumnCount - 2
                        Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(k).Value = "?"
                    Next k
                End If
            End If
            If (ts_i Mod 100) = 0 Then        '更新进度
                bar_i = bar_i + 1
                Bar.Value = bar_i
            End If
        Next n
        '-4----------------
        Bar.Value = 0                          '跑完后更新
        Bar.Visible = False
        ' Rows whose error total is zero get a red total.
        For n = 0 To Dgw_v.RowCount - 1  ' 0错显示为红字
            If Dgw_v.Rows(n).Cells(Dgw_v.ColumnCount - 1).Value = "0" Then
                Dgw_v.Rows(n).Cells(Dgw_v.ColumnCount - 1).Style.ForeColor = Color.Red
            End If
        Next n
        '----------
        For k = 0 To Dgw_v.ColumnCount - 1
            ' This marks the row added last by the loop. When hh points past the last draw, that
            ' is the upcoming ? row.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(k).Style.BackColor = Color.PaleGreen
        Next k
        ' Counts the √ cells of every row, so a drawn bottom row counts and the ? of an undrawn
        ' row does not.
        For n = 0 To Dgw_v.RowCount - 1
            For k = 2 To Dgw_v.ColumnCount - 2
                If Dgw_v.Rows(n).Cells(k).Value = "×" Then
                    Dgw_v.Rows(n).Cells(k).Style.ForeColor = Color.Black
                    Dgw_v.Rows(n).Cells(k).Style.BackColor = Color.LightGray
                ElseIf Dgw_v.Rows(n).Cells(k).Value = "√" Then
                    zq_t(k - 2) = zq_t(k - 2) + 1       '列正确累加
                End If
            Next k
        Next n
        '-------------------------20列
        Dgw_v.Rows.Add("统计期", sd_i)
        For n = 2 To Dgw_v.ColumnCount - 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(n).Value = TF_w(n - 2)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(n).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(n).Style.BackColor = Color.Gainsboro
        Next n
        Dgw_v.Rows(Dgw_v.RowCount - 1).Height = 30
        Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Dgw_v.ColumnCount - 1).Value = "错项/次/比率"
        Dgw_v.Rows.Add("当前:", "正确期数")
        For n = 2 To Dgw_v.ColumnCount - 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(n).Value = zq_t(n - 2) '正确
        Next n
        '------------------
        Dgw_v.Rows.Add("", "当前胜率")
        For n = 2 To Dgw_v.ColumnCount - 2
            ' Example: 38 correct out of JS3 = 50 gives "76%". The rate is rounded to a whole
            ' number and padded to two characters.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(n).Value = Format((zq_t(n - 2) / JS3) * 100, "0").PadLeft(2) & "%"
        Next n
        '--------------------------
        Dgw_v.Rows.Add()
        '------------------
        Dgw_v.Rows.Add("", "最大连错")
        For n = 2 To Dgw_v.ColumnCount - 2
            ' The run still open at the end is included. Example: a criterion that failed in the
            ' last three periods, with an earlier longest run of 2, shows 3.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(n).Value = Math.Max(js_i(n - 2), lc_t(n - 2)).ToString.PadLeft(3)
        Next n
        '-------------------
        Dgw_v.Rows.Add("", "最大连对")
        For n = 2 To Dgw_v.ColumnCount - 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(n).Value = Math.Max(hm_i(n - 2), sp(n - 2)).ToString.PadLeft(3)
        Next n
        '---------------
        I = 0
        ' The last five summary rows, from 当前 down to 最大连对, receive histogram slots 0–4 in the
        ' total column, under the label written on the 统计期 row. Each entry shows the error count,
        ' the number of periods and the percentage. Example: JS2(1) = 12 and JS3 = 50 give "1】 12
        ' 24%". Slots above 4 are not shown.
        For n = Dgw_v.RowCount - 5 To Dgw_v.RowCount - 1
            I = I + 1
            Dgw_v.Rows(n).Cells(Dgw_v.ColumnCount - 1).Value = CStr(I - 1) & "】" & JS2(I - 1).ToString.PadLeft(3) & Space(2) & Format((JS2(I - 1) / JS3) * 100, "0").PadLeft(2) & "%"
        Next n
        ' Khaki covers the same five rows that carry the histogram.
        For n = Dgw_v.RowCount - 1 To Dgw_v.RowCount - 5 Step -1
            For k = 0 To Dgw_v.ColumnCount - 1
                Dgw_v.Rows(n).Cells(k).Style.BackColor = Color.Khaki
            Next k
        Next n
        If Dgw_v.ColumnCount > 0 Then
            ' Making the last summary row current scrolls the grid to the bottom.
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If
    End Sub
    ''' <summary>
    ''' Returns one code from kmp chosen from the input string. Since no return type is declared,
    ''' the String comes back as an Object.
    ''' </summary>
    Public Function F_HQ_Kills(ByVal str As String)
        ' 杀码 计算
        Dim SN As Integer = 0
        ' The twelve entries are the codes 01 to 12, each used once, indexed by a sum modulo 12.
        Dim kmp() As String = {"08", "02", "07", "12", "10", "04", "09",
     "03", "11", "05", "06", "01"}
        '--------------------------------------------------------------------------------------
        Dim num As String = "2568164579716843659715689781131268974595874549792568962158975597659349864435789872367945196"
        Dim str2 As String = ""     '直接给杀码
        '---------号码与数列排列 得到杀码
        For al As Integer = 1 To num.Length
            For bl As Integer = 1 To str.Length
                If bl > al Then
                    str2 = str2 & Mid(num, al, 1) & Mid(str, bl, 1)
                End If
            Next bl
        Next al
        '-------------------------------------------
        For bl As Integer = str2.Length - 3 To 5 Step -1
            SN = SN + Val(Mid(str2, bl, 1))
        Next bl
        SN = SN Mod 12      'mod
        str2 = ""
        str2 = kmp(SN)
        Return Trim(str2)
    End Function
    ''' <summary>
    ''' Five window sums each pick one code from five disjoint lists that together hold 01 to 12, so
    ''' the five codes differ. A parity value zl is passed along with them.
    ''' </summary>
    Public Function F_HQ_hot(ByVal str As String, skill As String)
        Dim QS As Integer
        Dim zl As Integer = 0
        Dim ds_jg() As String = {"05", "03"}
        Dim fs_jg() As String = {"10", "06", "11"}
        Dim zl_jg() As String = {"02", "07", "12"}
        Dim mm_jg() As String = {"01", "08"}
        Dim gm_jg() As String = {"04", "09"}
        Dim js(4) As Integer
        Dim num As String = "6797634679164597656356865646794545422979463567356974967823356486717165484455548245565964521245588464597474"
        Dim str2 As String = ""     '直接给杀码
        For al As Integer = 1 To num.Length
            For bl As Integer = 1 To str.Length
                If bl > al Then
                    str2 = str2 & Mid(num, al, 1) & Mid(str, bl, 1)
                End If
            Next bl
        Next al
        '------------------------------------------
        For QS = 3 To 20
            zl = zl + Val(Mid(str2, QS, 1))
        Next QS
        zl = zl Mod 2
        For QS = 4 To str2.Length - 36
            js(0) = js(0) + Val(Mid(str2, QS, 1))      '+
        Next QS
        For QS = str2.Length - 4 To 2 Step -1
            js(1) = js(1) + Val(Mid(str2, QS, 1))
        Next QS
        For QS = 8 To 23
            js(2) = js(2) + Val(Mid(str2, QS, 1))
        Next QS
        For QS = str2.Length - 5 To 34 Step -1
            js(3) = js(3) + Val(Mid(str2, QS, 1))
        Next QS
        For QS = str2.Length - 8 To 30 Step -1
            js(4) = js(4) + Val(Mid(str2, QS, 1))
        Next QS
        str2 = ""
        ' The moduli match the list lengths of 2, 3, 3, 2 and 2, so each index stays in range.
        js(0) = js(0) Mod 2 '求值再赋码 奇
        js(1) = js(1) Mod 3 '求值再赋码 质
        js(2) = js(2) Mod 3 '路
        js(3) = js(3) Mod 2 '求值再赋码 奇
        js(4) = js(4) Mod 2 '求值再赋码 奇
        str2 = ds_jg(js(0)) & " " & fs_jg(js(1)) & " " & zl_jg(js(2)) & " " & mm_jg(js(3)) & " " & gm_jg(js(4))
        str2 = Trim(str2)
        ' The five-code string, skill and zl go to KFun.F_SDKr_ltcHQ with a count of 5.
        str2 = KFun.F_SDKr_ltcHQ(str2, skill, 5, zl)    '5码过程
        Return Trim(str2)
    End Function

    ''' <summary>
    ''' Uses the same interleaving with a third table. The parity of digits 2–19 becomes zl, and the
    ''' sum from the fourth-from-last character back to 16, modulo 6, picks one of 01–06.
    ''' </summary>
    Public Function F_HQ_KA(ByVal str As String, skill As String)
        Dim QS As Integer
        Dim zl As Integer = 0
        Dim ds As Integer = 0
        Dim ds_jg() As String = {"02", "05", "06", "03", "04", "01"}
        '1/3杀码
        Dim num As String = "8925666894665975597419676524654689791254679124156748713649745546126989875495497822688463568974559"
        Dim str2 As String = ""     '直接给杀码
        For al As Integer = 1 To num.Length
            For bl As Integer = 1 To str.Length
                If bl > al Then
                    str2 = str2 & Mid(num, al, 1) & Mid(str, bl, 1)
                End If
            Next bl
        Next al
        For QS = 2 To 19
            zl = zl + Val(Mid(str2, QS, 1))
        Next QS
        zl = zl Mod 2
        For QS = str2.Length - 3 To 16 Step -1
            ds = ds + Val(Mid(str2, QS, 1))      '+
        Next QS
        ds = ds Mod 6
        str2 = ""
        str2 = ds_jg(ds)
        '------------------------  KA 1/3码
        str2 = KFun.F_SDKr_A(str2, skill, 1, zl)
        Return Trim(str2)
    End Function
End Class
