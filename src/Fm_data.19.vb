' Builds a back-test table in Dgw_v that checks seven prediction rules, period by period, against
' the draws listed in Dgw_d. S_YC_Nzj reads each draw row and gets the rule outputs from three
' earlier draws through the F_JH_* functions. It marks each output "√" or "×" and updates per-rule
' streak arrays while it fills the grid. After the loop it counts hits and appends summary rows
' with hit counts, rates and the longest losing and winning runs. Each call clears and rebuilds
' the grid, and Bar advances once per 100 source rows.
Imports kdn_colset.Clcolset
Imports kdn_class.kdn_class
Imports System.ComponentModel
Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

    '======================================================================================================================== 杀号验证 
    Private Sub S_YC_Nzj()
        ' Clearing rows and columns first lets each call rebuild the 16-column layout from
        ' nothing.
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0
        Dim S_Col, S_Row, S_x, ZS_x, MS_col, Cs_ok, C_ok, S_ok, K_xz, ZQ_ok, ZH_i, S_rows, S_end, S_qs As Integer
        S_qs = 0 : S_x = 0 : ZS_x = 0 : Cs_ok = 0 : C_ok = 0 : S_ok = 0 : K_xz = 0 : ZQ_ok = 0 : ZH_i = 0 : S_rows = 0
        Dim S_Y_LxA(15) As DataGridViewTextBoxColumn
        Dim g_name() As String
        Dim S_QH, S_qu, S_haoma, S_j_haoma, S_hb_haoma As String
        Dim S_Lx, S_Yz, S_ck, S_Lzx, S_Ltx As Integer()
        '上一行停止处，开始行
        S_end = Dgw_d.RowCount - 1
        ' Scans upward for the last row whose draw cell is filled. S_rows becomes the row after
        ' it, the first undrawn period, which the main loop still shows. If that filled row is the
        ' grid's last row, S_rows stays 0.
        For S_Row = S_end To 0 Step -1
            If Dgw_d.Rows(S_Row).Cells(1).Value.ToString <> Nothing Then
                If S_Row + 1 <= Dgw_d.RowCount - 1 Then S_rows = S_Row + 1 : Exit For
            End If
        Next S_Row
        ' Column 0 holds the period and column 1 the front-zone draw. Columns 2 to 15 form seven
        ' pairs, each a rule output followed by its verdict.
        For S_Col = 0 To S_Y_LxA.Length - 1
            S_Y_LxA(S_Col) = New System.Windows.Forms.DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(S_Y_LxA(S_Col))
        Next
        Dgw_v.Columns(0).Width = 60 : Dgw_v.Columns(1).Width = 100
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque : Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(0).DividerWidth = 1 : Dgw_v.Columns(0).HeaderText = "期号" : Dgw_v.Columns(1).HeaderText = "前区开奖"
        g_name = {"杀首码", "杀中码", "杀尾码", "出号尾", "杀形态" + vbCrLf + "1/5奇偶", "杀形态" + vbCrLf + "1/5质合", "杀形态" + vbCrLf + "1/5余数"}
        ' Steps through 2, 4, … 14, so the seven pairs take the g_name entries in order, with S_x
        ' - 1 as the name index.
        S_x = 0 : For S_Col = 2 To Dgw_v.ColumnCount - 2 Step 2
            S_x += 1 : Dgw_v.Columns(S_Col).HeaderText = g_name(S_x - 1)
            Dgw_v.Columns(S_Col + 1).DividerWidth = 1 : Dgw_v.Columns(S_Col + 1).Width = 45 : Dgw_v.Columns(S_Col + 1).HeaderText = "验证"
            Dgw_v.Columns(S_Col).DefaultCellStyle.ForeColor = Color.Blue : Dgw_v.Columns(S_Col).DefaultCellStyle.BackColor = Color.LightBlue
            Dgw_v.Columns(S_Col + 1).DefaultCellStyle.ForeColor = Color.Red
        Next
        S_QH = "" : S_qu = "" : S_j_haoma = "" : S_haoma = ""
        ' Seed input for the rule functions, used on the first rows, where three earlier draws do
        ' not exist.
        S_hb_haoma = "678842346784297865128912451587589726749589785259716597163224568975256781594576823634275682467865377572737399"
        ' The marker text reaches the rows of the last periods only when KJHSDAKW is 0.
        If KJHSDAKW = 0 Then S_j_haoma = "[注册]"
        ' Header clicks are disabled on every column, and the Sort call runs while the grid is
        ' still empty.
        For S_Col = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(S_Col).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        Dgw_v.Sort(Dgw_v.Columns(0), ListSortDirection.Ascending)
        '*********************************************************** 总期数 
        For S_Row = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(S_Row).Cells(1).Value.ToString <> Nothing Then ZH_i += 1
        Next S_Row
        '读取期数 
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            S_qs = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            S_qs = ZH_i
        Else
            S_qs = Val(Cmb_d_q.Text)
        End If
        'ZH_i 总期数
        Bar.Value = 0 : Bar.Visible = True : Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        ' Each array has one slot per rule. S_Lx and S_ck hold the current winning and losing
        ' runs, S_Ltx and S_Lzx the longest ones, and S_Yz the hit count. A longest run is
        ' recorded when the opposite result ends it; the runs still open at the end are taken in
        ' when the longest ones are shown.
        S_Lx = New Integer(6) {} : S_Yz = New Integer(6) {} : S_ck = New Integer(6) {} : S_Lzx = New Integer(6) {} : S_Ltx = New Integer(6) {}
        Dim QU_K As String
        ' The loop runs through S_rows inclusive, so the first undrawn period also gets a row.
        S_x = 0 : For S_Row = 0 To S_rows
            ZS_x += 1 : S_x += 1
            S_QH = "" : S_qu = ""
            ' Only rows past the first ZH_i - S_qs are shown. For example, ZH_i = 200 and S_qs =
            ' 50 require S_x > 150, so display starts at row 150.
            If S_x > ZH_i - S_qs Then
                If Dgw_d.Rows(S_Row).Cells(1).Value.ToString <> Nothing Then S_ok += 1
                '读取期号前区后区糖
                S_QH = Dgw_d.Rows(S_Row).Cells(0).Value.ToString : S_qu = Dgw_d.Rows(S_Row).Cells(1).Value.ToString
                Dim num(9) As Integer
                '开奖号号打包
                For S_Col = 2 To S_qu.Length Step 3 : num(Val(Mid(S_qu, S_Col, 1))) = 1 : Next
                ' Joins the first number (chars 1-2) and the fifth (chars 13-14) with a space, so
                ' the step-3 loop below reads both.
                QU_K = Mid(S_qu, 1, 2) + " " + Mid(S_qu, 13, 2)
                Dim S_qj As String = "" : Dim S_qz As String = "" : Dim S_qy As String = ""
                '分析奇偶质合，大小，012，走势
                For S_Col = 1 To QU_K.Length Step 3 : S_qj += (Val(Mid(QU_K, S_Col, 2)) Mod 2).ToString : S_qz += KFun.F_zh_str(Mid(QU_K, S_Col, 2)).ToString : S_qy += (Val(Mid(QU_K, S_Col, 2)) Mod 3).ToString : Next
                ' The rule input is the draws one, three and two rows back, in that order. From
                ' row 3 onward it no longer depends on the seed.
                If S_Row > 2 Then S_hb_haoma = Dgw_d.Rows(S_Row - 1).Cells(1).Value.ToString + Dgw_d.Rows(S_Row - 3).Cells(1).Value.ToString + Dgw_d.Rows(S_Row - 2).Cells(1).Value.ToString
                S_hb_haoma = KFun.F_StrN(S_hb_haoma)
                ' K_g holds rule outputs at the even indexes 0-12 and their verdicts at the
                ' following odd indexes. F_JH_Sou, F_JH_zhong and F_JH_end also take the F_JH_Kill
                ' result.
                Dim K_g(13) As String : S_haoma = F_JH_Kill(S_hb_haoma)
                K_g(0) = F_JH_Sou(S_hb_haoma, S_haoma) : K_g(2) = F_JH_zhong(S_hb_haoma, S_haoma) : K_g(4) = F_JH_end(S_hb_haoma, S_haoma) : K_g(6) = F_JH_cuwei(S_hb_haoma)
                K_g(8) = F_JH_xt(S_hb_haoma, "奇偶") : K_g(10) = F_JH_xt(S_hb_haoma, "质合") : K_g(12) = F_JH_xt(S_hb_haoma, "012")
                '*************************************************************
                K_xz = 0 : If Mid(S_qu, 1, 2) = K_g(0) Then K_xz = 1
                If K_xz > 0 Then K_g(1) = "×" Else K_g(1) = "√"
                K_xz = 0 : If Mid(S_qu, 1, 2) = K_g(0) Then K_xz = 1
                If K_xz > 0 Then K_g(1) = "×" Else K_g(1) = "√"
                ' A kill rule fails ("×") when the killed value equals the drawn one. Chars 7-8
                ' are the third number and chars 13-14 the fifth.
                K_xz = 0 : If Mid(S_qu, 7, 2) = K_g(2) Then K_xz = 1
                If K_xz > 0 Then K_g(3) = "×" Else K_g(3) = "√"
                K_xz = 0 : If Mid(S_qu, 13, 2) = K_g(4) Then K_xz = 1
                If K_xz > 0 Then K_g(5) = "×" Else K_g(5) = "√"
                ' This rule has the opposite sense: it succeeds when any digit of its output is a
                ' units digit flagged in num. Val of a single digit keeps the index within 0-9.
                K_xz = 0 : For S_Col = 1 To K_g(6).Length : ZQ_ok = Val(Mid(K_g(6), S_Col, 1)) : If num(ZQ_ok) = 1 Then K_xz = 1 : Exit For
                Next S_Col
                If K_xz = 0 Then K_g(7) = "×" Else K_g(7) = "√"
                ' The shape rules compare the whole two-character pattern, so "×" needs the first
                ' and fifth numbers both to match.
                K_xz = 0 : If S_qj = K_g(8) Then K_xz = 1
                If K_xz > 0 Then K_g(9) = "×" Else K_g(9) = "√"
                K_xz = 0 : If S_qz = K_g(10) Then K_xz = 1
                If K_xz > 0 Then K_g(11) = "×" Else K_g(11) = "√"
                K_xz = 0 : If S_qy = K_g(12) Then K_xz = 1
                If K_xz > 0 Then K_g(13) = "×" Else K_g(13) = "√"
                '*******************************************************************************************************************************************
                If KJHSDAKW = 1 Then
                    Dgw_v.Rows.Add(S_QH, S_qu)
                    If Dgw_d.Rows(S_Row).Cells(1).Value.ToString <> Nothing Then
                        For S_Col = 1 To K_g.Length - 1 Step 2
                            ' Maps verdict index 1, 3, … 13 to rule slot 0-6. For example, index 5
                            ' gives slot 2.
                            MS_col = (S_Col + 1) / 2 - 1
                            ' A miss closes the current winning run and lengthens the losing run,
                            ' and a hit does the reverse.
                            If K_g(S_Col) = "×" Then
                                If S_Lx(MS_col) >= S_Ltx(MS_col) Then S_Ltx(MS_col) = S_Lx(MS_col) '最大连对 
                                S_Lx(MS_col) = 0 : S_ck(MS_col) = S_ck(MS_col) + 1
                            Else : If S_ck(MS_col) >= S_Lzx(MS_col) Then S_Lzx(MS_col) = S_ck(MS_col) '最大连错 
                                S_ck(MS_col) = 0 : S_Lx(MS_col) = S_Lx(MS_col) + 1
                            End If
                        Next
                        ' C_ok counts only drawn rows and is the denominator of the win rate.
                        C_ok += 1 '正确期数 
                        For S_Col = 2 To Dgw_v.ColumnCount - 1
                            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(S_Col).Value = K_g(S_Col - 2)
                        Next
                    Else
                        ' An undrawn period shows the rule outputs with "?" verdicts, which makes
                        ' those outputs the forecast.
                        For S_Col = 2 To Dgw_v.ColumnCount - 2 Step 2
                            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(S_Col).Value = K_g(S_Col - 2)
                            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(S_Col + 1).Value = "?"
                        Next
                    End If
                Else
                    '历史期数过滤 
                    If S_Row < S_rows - 2 Then
                        Dgw_v.Rows.Add(S_QH, S_qu)
                        For S_Col = 1 To K_g.Length - 1 Step 2
                            MS_col = (S_Col + 1) / 2 - 1
                            If K_g(S_Col) = "×" Then
                                If S_Lx(MS_col) >= S_Ltx(MS_col) Then S_Ltx(MS_col) = S_Lx(MS_col) '最大连对 
                                S_Lx(MS_col) = 0 : S_ck(MS_col) = S_ck(MS_col) + 1
                            Else : If S_ck(MS_col) >= S_Lzx(MS_col) Then S_Lzx(MS_col) = S_ck(MS_col) '最大连错 
                                S_ck(MS_col) = 0 : S_Lx(MS_col) = S_Lx(MS_col) + 1
                            End If
                        Next
                        If Dgw_d.Rows(S_Row).Cells(1).Value.ToString <> Nothing Then
                            C_ok += 1 '正确期数 
                            For S_Col = 2 To Dgw_v.ColumnCount - 1
                                Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(S_Col).Value = K_g(S_Col - 2)
                            Next
                        Else
                            For S_Col = 2 To Dgw_v.ColumnCount - 2 Step 2
                                Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(S_Col).Value = K_g(S_Col - 2)
                                Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(S_Col + 1).Value = "?"
                            Next
                        End If
                    Else
                        Dgw_v.Rows.Add(S_QH, S_qu, S_j_haoma)
                    End If
                End If
            End If
            ' ZS_x counts every row visited, shown or not, so the bar advances once per 100 rows.
            If ZS_x Mod 100 = 0 Then Cs_ok += 1 : Bar.Value = Cs_ok
        Next S_Row
        Bar.Value = 0 : Bar.Visible = False
        ' Highlights the last data row, which is the row for S_rows.
        For S_Col = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(S_Col).Style.BackColor = Color.PaleGreen
        Next
        ' Only a "√" verdict counts as a hit, so the "?" of an undrawn row and the empty cells of
        ' the marker rows count as none.
        For S_Row = 0 To Dgw_v.RowCount - 1
            For S_Col = 3 To Dgw_v.ColumnCount - 1 Step 2
                If Dgw_v.Rows(S_Row).Cells(S_Col).Value = "×" Then
                    Dgw_v.Rows(S_Row).Cells(S_Col).Style.ForeColor = Color.Black
                    Dgw_v.Rows(S_Row).Cells(S_Col).Style.BackColor = Color.LightGray
                ElseIf Dgw_v.Rows(S_Row).Cells(S_Col).Value = "√" Then
                    ' Verdict column 3 maps to slot 0, and column 15 maps to slot 6.
                    S_Yz((S_Col - 1) / 2 - 1) += 1
                End If
            Next
        Next S_Row

        ' Header row that repeats the rule names above the summary, with the count of drawn
        ' periods in column 1.
        Dgw_v.Rows.Add("统计期", C_ok)
        S_x = 0 : Dgw_v.Rows(Dgw_v.RowCount - 1).Height = 35
        For S_Col = 3 To Dgw_v.ColumnCount - 1 Step 2
            S_x += 1 : Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(S_Col - 1).Value = g_name(S_x - 1)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(S_Col - 1).Style.BackColor = Color.Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(S_Col - 1).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(S_Col).Value = "验证"
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(S_Col).Style.BackColor = Color.Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(S_Col).Style.ForeColor = Color.Blue
        Next
        Dgw_v.Rows.Add("当前:", "正确期数")
        For S_Col = 3 To Dgw_v.ColumnCount - 1 Step 2 : Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(S_Col).Value = S_Yz((S_Col - 1) / 2 - 1) : Next
        Dgw_v.Rows.Add("", "当前胜率")
        For S_Col = 3 To Dgw_v.ColumnCount - 1 Step 2
            ' Hits over drawn periods as a whole percentage. For example, 38 hits out of 50 gives
            ' "76%".
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(S_Col).Value = Format((S_Yz((S_Col - 1) / 2 - 1) / C_ok) * 100, "0").PadLeft(2) + "%"
        Next
        Dgw_v.Rows.Add() : Dgw_v.Rows.Add("", "最大连错")
        For S_Col = 3 To Dgw_v.ColumnCount - 1 Step 2 : Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(S_Col).Value = Math.Max(S_Lzx((S_Col - 1) / 2 - 1), S_ck((S_Col - 1) / 2 - 1)).ToString.PadLeft(3) : Next
        Dgw_v.Rows.Add("", "最大连对")
        For S_Col = 3 To Dgw_v.ColumnCount - 1 Step 2 : Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(S_Col).Value = Math.Max(S_Ltx((S_Col - 1) / 2 - 1), S_Lx((S_Col - 1) / 2 - 1)).ToString.PadLeft(3) : Next
        ' Colors the five rows from "当前:" down to the last, which leaves the header row with its
        ' Gainsboro cells.
        For S_Row = Dgw_v.RowCount - 1 To Dgw_v.RowCount - 5 Step -1
            For S_Col = 0 To Dgw_v.ColumnCount - 1
                Dgw_v.Rows(S_Row).Cells(S_Col).Style.BackColor = Color.Khaki
            Next
        Next
        ' Moving the current cell to the last row scrolls the grid to the summary.
        If Dgw_v.ColumnCount > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub
End Class
