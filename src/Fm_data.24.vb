' Scores ten back-zone kill and hot-number predictions against the draws recorded in Dgw_d and
' lays the results out in Dgw_v. S_HQ_RC finds the last drawn row and builds a fourteen-column
' grid. For each period in the chosen window it builds an input string from three earlier rows,
' asks the F_HQ_* helpers for predictions, and marks each one as a hit or a miss against the
' actual back-zone pair. Miss totals, a miss-count histogram and run lengths build up in local
' arrays during that pass. Summary rows appended afterwards turn them into hit counts, rates and
' longest runs.
Imports System.Math
Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

#Region "  ----  连错 测试  ----  "
    ''' <summary>  一码连错换行
    '''  连错 测试 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub S_HQ_RC()
        ' Clearing both counts throws away any earlier result, so the grid is rebuilt from nothing
        ' on every call.
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0

        Dim i, j, k, l, q As Integer
        Dim f_q, q_t, c_z_m, c_z_z As Integer
        f_q = 0
        q_t = 0
        q = 0
        l = 0
        c_z_m = 0
        c_z_z = 0
        i = 0
        j = 0

        ' Find the last row with a front-zone draw; j becomes the row after it, so the loop below
        ' also covers the next undrawn row. If that last drawn row is the final grid row, the
        ' search goes on to the drawn row above it and j is the final row.
        For i = Dgw_d.RowCount - 1 To 0 Step -1
            ' In VB a string compared with Nothing counts as equal when it is empty, so this test
            ' means the draw cell is non-empty.
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then
                If i + 1 <= Dgw_d.RowCount - 1 Then j = i + 1 : Exit For
            End If
        Next
        ' cols(13) gives fourteen columns: period, front draw, back draw, the ten methods in
        ' columns 3 to 12, and the per-row miss total last.
        Dim cols(13) As DataGridViewTextBoxColumn
        For i = 0 To cols.Length - 1
            cols(i) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(cols(i))
        Next
        Dgw_v.Columns(0).Width = 60 : Dgw_v.Columns(1).Width = 105 : Dgw_v.Columns(2).Width = 45
        Dgw_v.Columns(Dgw_v.ColumnCount - 1).Width = 85

        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(0).DividerWidth = 1
        Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.Pink

        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "前区开奖"
        Dgw_v.Columns(2).HeaderText = "后区"
        Dgw_v.Columns(Dgw_v.ColumnCount - 1).HeaderText = "总错项"
        Dim sTxt(9) As String
        sTxt(0) = "杀跨度" : sTxt(1) = "杀和尾" : sTxt(2) = "杀尾差" : sTxt(3) = "杀A位" : sTxt(4) = "杀B位" : sTxt(5) = "杀奇偶"
        sTxt(6) = "杀质合" : sTxt(7) = "杀余数" : sTxt(8) = "通杀码" : sTxt(9) = "热出码"
        ' Columns 3 to ColumnCount-2 map one to one onto sTxt, so cols and sTxt must grow together
        ' if a method is added.
        For i = 3 To Dgw_v.ColumnCount - 2
            Dgw_v.Columns(i).HeaderText = sTxt(i - 3)
            Dgw_v.Columns(i).DefaultCellStyle.ForeColor = Color.Red
        Next
        Dgw_v.Columns(Dgw_v.ColumnCount - 1).DefaultCellStyle.ForeColor = Color.Blue
        Dgw_v.Columns(Dgw_v.ColumnCount - 1).DefaultCellStyle.BackColor = Color.LightBlue

        ' hj starts in the "nn nn" layout that the Mid offsets below depend on, and hz starts as a
        ' preset string that is used until three earlier rows exist.
        Dim ji As String = ""
        Dim sh As String = ""
        Dim hj As String = "01 02"
        Dim hz As String = "678842346784297865128912451587589726749589785259716597163224568975256781594576823634275682467865377572737399"

        Dim sPh, kills_T As String
        sPh = ""
        kills_T = ""

        Dim cou As Integer = 0
        ' The summary code further down addresses rows by position from the end, so header clicks
        ' must not reorder them.
        For i = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        '----
        For i = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then cou += 1
        Next
        ' An empty or "-----" choice means 50 periods, and "全部" means every drawn row. Any other
        ' text goes through Val, which reads only a leading number.
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            q = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            q = cou
        Else
            q = Val(Cmb_d_q.Text)
        End If

        Bar.Value = 0
        Bar.Visible = True
        ' The bar advances once per 100 loop passes, so its maximum is the row count divided by
        ' 100, plus one.
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        ' sa tallies drawn rows by their number of misses, and sc tallies hits per method.
        Dim ja, sa(11), sc(11) As Integer
        Dim bb(9), bx(9), bl(9), bll(9) As Integer
        Dim tm As Integer = 0
        For i = 0 To j
            c_z_z += 1
            l += 1
            ji = ""
            sh = ""
            tm = 0
            ' Example: with rows 0 to 99 drawn, cou=100 and q=50, rows with l from 51 to 101 pass,
            ' which are the 50 drawn rows 50 to 99 and the pending row 100.
            If l > cou - q Then
                If Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then ja += 1
                ' hz joins the front and back cells of rows i-1, i-3 and i-2, in that order.
                If i > 2 Then hz = Dgw_d.Rows(i - 1).Cells(1).Value.ToString & Dgw_d.Rows(i - 1).Cells(2).Value.ToString & Dgw_d.Rows(i - 3).Cells(1).Value.ToString & Dgw_d.Rows(i - 3).Cells(2).Value.ToString & Dgw_d.Rows(i - 2).Cells(1).Value.ToString & Dgw_d.Rows(i - 2).Cells(2).Value.ToString
                ji = Dgw_d.Rows(i).Cells(0).Value.ToString
                sh = Dgw_d.Rows(i).Cells(1).Value.ToString
                hj = Dgw_d.Rows(i).Cells(2).Value.ToString
                ' For i of 0 to 2 hz is not rebuilt, so F_StrN is applied to the preset string or
                ' to its own previous result.
                hz = KFun.F_StrN(hz)
                ' k_h holds two two-digit fields three characters apart, which the Step 3 loop
                ' reads. For "03 10", k_j becomes "10" and k_s becomes "01".
                Dim k_h = Mid(hj, 1, 2) & " " & Mid(hj, 4, 2)
                Dim k_j, k_b, k_s As String
                k_j = "" : k_b = "" : k_s = ""
                For k = 1 To k_h.Length Step 3
                    k_j &= (Val(Mid(k_h, k, 2)) Mod 2).ToString
                    k_b &= KFun.F_zh_str(Mid(k_h, k, 2)).ToString
                    k_s &= (Val(Mid(k_h, k, 2)) Mod 3).ToString
                Next
                Dim kaa, kbb, kda As Integer
                kaa = 0 : kbb = 0 : kda = 0
                ' For "03 10": kaa = (3+0) mod 10 = 3, kbb = 10-3 = 7, and kda = |3-0| = 3.
                kaa = Val(Mid(hj, 2, 1)) + Val(Mid(hj, 5, 1))
                kaa = kaa Mod 10
                kbb = Val(Mid(hj, 4, 2)) - Val(Mid(hj, 1, 2))
                kda = Abs(Val(Mid(hj, 2, 1)) - Val(Mid(hj, 5, 1)))
                Dim aaa(9), aa(9) As String
                kills_T = F_HQ_Kills(hz)
                aaa(0) = F_HQ_Kua(hz)
                aaa(1) = F_HQ_hew(hz)
                aaa(2) = F_HQ_Wca(hz)

                aaa(3) = F_HQ_KA(hz, kills_T)
                aaa(4) = F_HQ_KB(hz, kills_T)
                aaa(5) = F_HQ_xt(hz, "奇偶")
                aaa(6) = F_HQ_xt(hz, "质合")
                aaa(7) = F_HQ_xt(hz, "012")
                aaa(8) = kills_T
                aaa(9) = F_HQ_hot(hz, kills_T)

                ' A kill method misses, marked ×, when the actual value equals the one it named;
                ' otherwise it scores √.
                f_q = 0
                If kbb.ToString = aaa(0) Then f_q = 1
                If f_q > 0 Then aa(0) = "×" Else aa(0) = "√"
                f_q = 0
                If kaa.ToString = aaa(1) Then f_q = 1
                If f_q > 0 Then aa(1) = "×" Else aa(1) = "√"
                f_q = 0
                If kda.ToString = aaa(2) Then f_q = 1
                If f_q > 0 Then aa(2) = "×" Else aa(2) = "√"
                f_q = 0
                If Mid(hj, 1, 2) = aaa(3) Then f_q = 1
                If f_q > 0 Then aa(3) = "×" Else aa(3) = "√"
                f_q = 0
                If Mid(hj, 4, 2) = aaa(4) Then f_q = 1
                If f_q > 0 Then aa(4) = "×" Else aa(4) = "√"
                f_q = 0
                If k_j = aaa(5) Then f_q = 1
                If f_q > 0 Then aa(5) = "×" Else aa(5) = "√"
                f_q = 0
                If k_b = aaa(6) Then f_q = 1
                If f_q > 0 Then aa(6) = "×" Else aa(6) = "√"
                f_q = 0
                If k_s = aaa(7) Then f_q = 1
                If f_q > 0 Then aa(7) = "×" Else aa(7) = "√"
                f_q = 0
                ' One back number found in the kill list is enough for a miss. Exit For leaves
                ' only the inner loop, but f_q stays 1.
                For kk = 1 To hj.Length Step 3
                    For kka = 1 To aaa(8).Length Step 3
                        If Mid(hj, kk, 2) = Mid(aaa(8), kka, 2) Then f_q = 1 : Exit For
                    Next
                Next
                If f_q > 0 Then aa(8) = "×" Else aa(8) = "√"
                f_q = 0
                ' The hot list is scored the other way round: it misses only when neither back
                ' number appears in aaa(9).
                For kk = 1 To hj.Length Step 3
                    For kka = 1 To aaa(9).Length Step 3
                        If Mid(hj, kk, 2) = Mid(aaa(9), kka, 2) Then f_q += 1
                    Next
                Next
                If f_q = 0 Then aa(9) = "×" Else aa(9) = "√"

                ' Every row in the window is added, drawn or pending, but only drawn rows get
                ' marks, a total and entries in the run and histogram arrays.
                Dgw_v.Rows.Add(ji, sh, hj)
                If Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then
                    ' bb and bl hold the current miss and hit runs of the drawn rows; their maxima
                    ' are updated when the opposite result ends a run, and the runs still open at
                    ' the last drawn row are taken in when the maxima are shown.
                    For kk = 0 To aa.Length - 1
                        If aa(kk) = "×" Then
                            tm += 1
                            If bl(kk) >= bll(kk) Then bll(kk) = bl(kk)
                            bl(kk) = 0
                            bb(kk) += 1 ' 为阐错误进行计数
                        Else
                            If bb(kk) >= bx(kk) Then bx(kk) = bb(kk)
                            bb(kk) = 0
                            bl(kk) += 1  '为阐正确进行计数
                        End If
                    Next
                    q_t += 1 ' 为统计正确进行计数
                    For ii = 3 To Dgw_v.ColumnCount - 2
                        Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(ii).Value = aa(ii - 3)
                    Next
                    ' tm, from 0 to 10, is shown as the row's total and also counted into sa.
                    Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Dgw_v.ColumnCount - 1).Value = tm
                    sa(tm) += 1
                Else
                    ' The pending row gets "?" marks and no total, so it adds nothing to any
                    ' statistic.
                    For ii = 3 To Dgw_v.ColumnCount - 2
                        Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(ii).Value = "?"
                    Next
                End If
            End If

            ' c_z_z counts every loop pass, including rows outside the window, which keeps the bar
            ' in step with Maximum.
            If c_z_z Mod 100 = 0 Then
                c_z_m += 1
                Bar.Value = c_z_m
            End If
        Next

        Bar.Value = 0
        Bar.Visible = False

        ' A total of 0 means every method hit, and that total turns red; the pending row's empty
        ' total never matches.
        For i = 0 To Dgw_v.RowCount - 1
            If Dgw_v.Rows(i).Cells(Dgw_v.ColumnCount - 1).Value = "0" Then _
            Dgw_v.Rows(i).Cells(Dgw_v.ColumnCount - 1).Style.ForeColor = Color.Red
        Next
        ' The last grid row, pending or drawn, is highlighted before the summary rows are appended
        ' below it.
        For ii = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(ii).Style.BackColor = Color.PaleGreen
        Next
        ' Only "√" counts as a hit, so the pending row's "?" marks do not and a drawn last row does.
        For i = 0 To Dgw_v.RowCount - 1
            For ii = 3 To Dgw_v.ColumnCount - 2
                If Dgw_v.Rows(i).Cells(ii).Value = "×" Then
                    Dgw_v.Rows(i).Cells(ii).Style.ForeColor = Color.Black
                    Dgw_v.Rows(i).Cells(ii).Style.BackColor = Color.LightGray
                ElseIf Dgw_v.Rows(i).Cells(ii).Value = "√" Then
                    sc(ii - 3) += 1
                End If
            Next
        Next
        ' ja is the number of drawn rows in the window, placed on a label row whose method cells
        ' repeat the headers.
        Dgw_v.Rows.Add("统计期", ja)
        For kk = 3 To Dgw_v.ColumnCount - 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(kk).Value = sTxt(kk - 3)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(kk).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(kk).Style.BackColor = Color.Gainsboro
        Next
        Dgw_v.Rows(Dgw_v.RowCount - 1).Height = 30
        Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Dgw_v.ColumnCount - 1).Value = "错项/次/比率"

        Dgw_v.Rows.Add("当前:", "正确期数")
        For kk = 3 To Dgw_v.ColumnCount - 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(kk).Value = sc(kk - 3)
        Next

        Dgw_v.Rows.Add("", "当前胜率")
        For kk = 3 To Dgw_v.ColumnCount - 2
            ' The rate is hits over drawn rows; for example, sc=35 and q_t=50 give " 70%" after
            ' rounding.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(kk).Value = Format(sc(kk - 3) / q_t * 100, "0").PadLeft(2) & "%"
        Next

        Dgw_v.Rows.Add()
        Dgw_v.Rows.Add("", "最大连错")
        For kk = 3 To Dgw_v.ColumnCount - 2
            ' Max with bb takes in a miss run that is still open at the last drawn row.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(kk).Value = Math.Max(bx(kk - 3), bb(kk - 3)).ToString.PadLeft(3)
        Next
        Dgw_v.Rows.Add("", "最大连对")
        For kk = 3 To Dgw_v.ColumnCount - 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(kk).Value = Math.Max(bll(kk - 3), bl(kk - 3)).ToString.PadLeft(3)
        Next

        ' The last five rows, 正确期数 through 最大连对, carry the histogram in the total column. Row k
        ' shows the miss count k, how many drawn rows had it, and the share of q_t; sa(2)=12 with
        ' q_t=50 gives "2】 12  24%". Counts of five or more are not listed.
        tm = 0
        For i = Dgw_v.RowCount - 5 To Dgw_v.RowCount - 1
            tm += 1
            Dgw_v.Rows(i).Cells(Dgw_v.ColumnCount - 1).Value = tm - 1 & "】" & sa(tm - 1).ToString.PadLeft(3) & Space(2) & _
            Format(sa(tm - 1) / q_t * 100, "0").PadLeft(2) & "%"
        Next

        ' These are the same five histogram rows, shaded as one block.
        For i = Dgw_v.RowCount - 1 To Dgw_v.RowCount - 5 Step -1
            For ii = 0 To Dgw_v.ColumnCount - 1
                Dgw_v.Rows(i).Cells(ii).Style.BackColor = Color.Khaki
            Next
        Next

        ' Setting CurrentCell on the last row scrolls the grid so the summary is in view.
        If Dgw_v.ColumnCount > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)

    End Sub

#End Region


End Class
