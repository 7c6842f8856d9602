' Builds token predictions from a seed string, and checks six per-row predictions against the rows
' recorded in Dgw_d, writing the outcome into Dgw_v. F_JH_zuhe and F_JH_hot interleave a fixed
' digit string with their input and sum digit windows into slot positions. They pick one
' two-character token per slot from fixed tables and pass the joined tokens with a parity value to
' KFun.F_SDKr_ltc. S_YC_N123456 walks Dgw_d from top to bottom and feeds each row's preceding rows
' to the F_JH_* predictors. It marks each prediction against a value taken from the row, keeps hit
' and miss run counters per rule across the walk, and appends summary rows.
Option Strict Off
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports System.Data.OleDb
Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns three slash-joined pairs shaped "t1/t4 t2/t5 t3/t6" from six tokens picked out of
    ''' jz. It has no declared return type, so with Option Strict Off the String comes back typed as
    ''' Object.
    ''' </summary>
    Function F_JH_zuhe(ByVal str As String, ByVal skill As String)
        ''前区全组合 运算
        Dim i As Integer
        ' Parity (0 or 1) of one digit window of tmp, passed through to KFun.F_SDKr_ltc.
        Dim jiaoyan As Integer = 0
        ' Row 0 holds five two-character tokens and rows 1 to 5 hold six, which is why slot 0 is
        ' reduced Mod 5 and the rest Mod 6.
        Dim jz(5) As String
        jz(0) = "18 12 11 24 07"
        jz(1) = "01 30 13 22 25 16"
        jz(2) = "02 05 14 19 26 23"
        jz(3) = "03 04 15 21 28 33"
        jz(4) = "09 10 31 20 27 34"
        jz(5) = "08 06 17 32 29 35"
        Dim jz_site(5) As Integer
        Dim jzresult(5) As String

        Dim sjshu As String = "64971234597559759789595468248799427468123456572367121494686871622157978963879356798989747949565551987454497"

        Dim tmp As String = ""
        Dim str3 As String = ""
        Dim str4 As String = ""
        Dim str5 As String = ""

        ' Pairs the digit of sjshu at i with each character of str after position i, so a str of
        ' length L gives L(L-1)/2 pairs and L(L-1) characters. For example "12345" yields 10 pairs
        ' and 20 characters, and a str of one character leaves tmp empty.
        For i = 1 To sjshu.Length
            For n As Integer = 1 To str.Length
                If n > i Then tmp += Mid(sjshu, i, 1) + Mid(str, n, 1)
            Next
        Next
        ' Positions past the end of tmp read as "", and Val of an empty or non-digit character is
        ' 0, so a short tmp gives smaller sums instead of an error.
        For i = 2 To 29
            jiaoyan = jiaoyan + Val(Mid(tmp, i, 1))
        Next
        jiaoyan = jiaoyan Mod 2
        For i = 3 To 36
            jz_site(0) = jz_site(0) + Val(Mid(tmp, i, 1))
        Next
        ' This window counts down from near the end of tmp. When tmp is too short for the start to
        ' reach the lower bound, the loop runs zero times and the sum stays 0.
        For i = (tmp.Length - 6) To 11 Step -1
            jz_site(1) = jz_site(1) + Val(Mid(tmp, i, 1))
        Next
        For i = 19 To 68
            jz_site(2) = jz_site(2) + Val(Mid(tmp, i, 1))
        Next
        For i = (tmp.Length - 1) To 5 Step -1
            jz_site(3) = jz_site(3) + Val(Mid(tmp, i, 1))
        Next
        For i = 8 To 59
            jz_site(4) = jz_site(4) + Val(Mid(tmp, i, 1))
        Next
        For i = (tmp.Length - 4) To 9 Step -1
            jz_site(5) = jz_site(5) + Val(Mid(tmp, i, 1))
        Next
        tmp = ""
        ' Turns each sum into a 1-based token index: 1..5 for slot 0 and 1..6 for the others. For
        ' example a sum of 23 gives 23 Mod 6 + 1 = 6.
        jz_site(0) = ((jz_site(0) Mod 5) + 1)
        For i = 1 To (jz_site.Length - 1)
            jz_site(i) = ((jz_site(i) Mod 6) + 1)
        Next

        For i = 0 To jz_site.Length - 1
            ' Token k starts at character 3k-2 because each token is two characters plus a space;
            ' jz_site(1) = 2 reads Mid(jz(1), 4, 2) = "30".
            jzresult(i) = Mid(jz(i), ((jz_site(i) - 1) * 2 + jz_site(i)), 2)
        Next
        tmp = ""
        For i = 0 To jzresult.Length - 1
            tmp = tmp + jzresult(i) + " "
        Next
        ' The slicing below reads two-character fields at offsets 1, 4, 7, 10, 13 and 16 of the
        ' KFun result. It pairs the first field with the fourth, the second with the fifth and the
        ' third with the sixth.
        tmp = KFun.F_SDKr_ltc(Trim(tmp), skill, 6, jiaoyan)
        str3 = Mid(tmp, 1, 2) + "/" + Mid(tmp, 10, 2)
        str4 = Mid(tmp, 4, 2) + "/" + Mid(tmp, 13, 2)
        str5 = Mid(tmp, 7, 2) + "/" + Mid(tmp, 16, 2)
        tmp = str3 + " " + str4 + " " + str5
        Return Trim(tmp)

    End Function

    ''' <summary>
    ''' Picks one token from each of the ten jz rows the same way F_JH_zuhe does, but returns the
    ''' KFun.F_SDKr_ltc result for all ten tokens without re-pairing them.
    ''' </summary>
    Function F_JH_hot(ByVal str As String, ByVal skill As String)
        Dim i As Integer
        Dim jz(9) As String
        jz(0) = "28 22 31"
        jz(1) = "34 09 12"
        jz(2) = "27 02 16"
        jz(3) = "18 13 11"
        jz(4) = "04 35 12"
        jz(5) = "23 05 10 14"
        jz(6) = "32 20 25 06"
        jz(7) = "07 19 01 30"
        jz(8) = "08 03 21 26"
        jz(9) = "29 24 17 33"
        Dim jz_site(9) As Integer

        Dim sjshu As String = "7656352455679794635673569784646648716548797634679564679454542459741645968665964521245496782335445554821587"
        Dim jiaoyan As Integer = 0
        Dim tmp As String = ""

        ' Same interleaving as F_JH_zuhe but over a different digit string, so the same str
        ' produces different window sums here.
        For i = 1 To sjshu.Length
            For n As Integer = 1 To str.Length
                If n > i Then tmp += Mid(sjshu, i, 1) + Mid(str, n, 1)
            Next
        Next
        ' Parity of positions 12 to 43; as in the slot windows below, positions past the end of
        ' tmp add 0.
        For i = 12 To 43
            jiaoyan = jiaoyan + Val(Mid(tmp, i, 1))
        Next
        jiaoyan = jiaoyan Mod 2
        For i = 3 To 26
            jz_site(0) = jz_site(0) + Val(Mid(tmp, i, 1))
        Next
        For i = (tmp.Length - 6) To 32 Step -1
            jz_site(1) = jz_site(1) + Val(Mid(tmp, i, 1))
        Next
        For i = 8 To 57
            jz_site(2) = jz_site(2) + Val(Mid(tmp, i, 1))
        Next
        For i = (tmp.Length - 11) To 8 Step -1
            jz_site(3) = jz_site(3) + Val(Mid(tmp, i, 1))
        Next
        ' This window runs forward to a bound measured from the end of tmp, so it is empty when
        ' tmp has fewer than 27 characters.
        For i = 15 To (tmp.Length - 12)
            jz_site(4) = jz_site(4) + Val(Mid(tmp, i, 1))
        Next
        For i = (tmp.Length - 14) To 9 Step -1
            jz_site(5) = jz_site(5) + Val(Mid(tmp, i, 1))
        Next
        For i = (tmp.Length - 7) To 18 Step -1
            jz_site(6) = jz_site(6) + Val(Mid(tmp, i, 1))
        Next
        For i = 9 To 25
            jz_site(7) = jz_site(7) + Val(Mid(tmp, i, 1))
        Next
        For i = (tmp.Length - 2) To 18 Step -1
            jz_site(8) = jz_site(8) + Val(Mid(tmp, i, 1))
        Next
        For i = (tmp.Length - 19) To 3 Step -1
            jz_site(9) = jz_site(9) + Val(Mid(tmp, i, 1))
        Next

        tmp = ""
        ' Slots 0 to 4 pick one of three tokens, slots 5 to 9 one of four.
        For i = 0 To 4
            jz_site(i) = ((jz_site(i) Mod 3) + 1)
            jz_site(i + 5) = (jz_site(i + 5) Mod 4) + 1
        Next

        For i = 0 To jz_site.Length - 1
            ' Token k of a row starts at 3k-2; jz_site(5) = 4 reads "14" from jz(5).
            tmp = tmp + Mid(jz(i), ((jz_site(i) - 1) * 2 + jz_site(i)), 2) + " "
        Next
        tmp = Trim(tmp)
        ' Passes 10, the number of tokens joined here, where F_JH_zuhe passes 6 for its six
        ' tokens.
        tmp = KFun.F_SDKr_ltc(tmp, skill, 10, jiaoyan)
        Return Trim(tmp)

    End Function

    ''' <summary>
    ''' Rebuilds Dgw_v as a row-by-row check of six predictors over the last rows of Dgw_d chosen in
    ''' Cmb_d_q, then appends summary rows.
    ''' </summary>
    Private Sub S_YC_N123456()


        Dim i As Integer
        Dim n As Integer
        Dim str_sy As String
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0
        Dim shujuku_hanglieshu As Integer = 0
        Dim shedinghang As Integer = 0
        Dim huanhang As Integer = 0
        Dim tongji As Integer = 0
        Dim yanzheng_q As Integer = 0
        Dim zhengque_q As Integer = 0
        Dim chuxiansite1 As Integer = 0
        Dim jk_hang As Integer
        Dim kj_hang As Integer = 0
        Dim bar_i As Integer = 0
        Dim tongji_q As Integer = 0
        ' Finds the row after the last filled row, capped at the grid's last index. With rows 0 to
        ' 299 filled in a 301-row grid, kj_hang becomes 300 and the loop also visits that pending
        ' row. If the last grid row is itself filled, the scan moves up and kj_hang ends at that
        ' last row; with no filled row it stays 0.
        For i = Dgw_d.RowCount - 1 To 0 Step -1
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then
                If Not i + 1 > Dgw_d.RowCount - 1 Then
                    kj_hang = i + 1
                    Exit For
                End If
            End If
        Next
        ' Column 0 is 期号 and column 1 is 前区开奖, followed by six pairs of a prediction column (even
        ' index) and its mark column (odd index).
        Dim dgw_v_lie(13) As DataGridViewTextBoxColumn
        For i = 0 To dgw_v_lie.Length - 1
            dgw_v_lie(i) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(dgw_v_lie(i))
        Next

        Dgw_v.Columns(0).Width = 60

        Dgw_v.Columns(1).Width = 100

        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque

        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(0).DividerWidth = 1

        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "前区开奖"
        Dim yongci(5) As String

        yongci(0) = "杀跨度"
        yongci(1) = "杀偏度"
        yongci(2) = "杀和尾"
        yongci(3) = "杀1/5合"
        yongci(4) = "杀2/4差"
        yongci(5) = "杀间距合"
        tongji = 0
        ' i runs 3, 5 … 13, so tongji 1 to 6 picks the yongci label for prediction column i-1.
        For i = 3 To Dgw_v.ColumnCount - 1 Step 2
            tongji = tongji + 1
            Dgw_v.Columns(i - 1).HeaderText = yongci(tongji - 1)
            Dgw_v.Columns(i).HeaderText = "验证"
        Next
        For i = 2 To Dgw_v.ColumnCount - 2 Step 2
            Dgw_v.Columns(i + 1).DividerWidth = 1
            Dgw_v.Columns(i + 1).Width = 55
            Dgw_v.Columns(i + 1).HeaderText = "验证"
            Dgw_v.Columns(i).DefaultCellStyle.ForeColor = Color.Blue
            Dgw_v.Columns(i).DefaultCellStyle.BackColor = Color.LightBlue
            Dgw_v.Columns(i + 1).DefaultCellStyle.ForeColor = Color.Red
        Next
        Dim chk_str1 As String
        chk_str1 = ""
        str_sy = ""
        Dim chk_str3 As String
        ' chk_str3 is the previous-row input to F_slant and keeps this value for row 0. chk_str4
        ' keeps its current value for rows 0 to 2, where three earlier rows do not exist.
        chk_str3 = "01 02 03 04 05"
        Dim chk_str4 As String
        chk_str4 = "678842346784297865128912451587589726749589785259716597163224568975256781594576823634275682467865377572737399"
        For i = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        For i = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then
                shujuku_hanglieshu = shujuku_hanglieshu + 1
            End If
        Next
        ' Window size: blank or "-----" means 50, "全部" means every filled row, and anything else
        ' goes through Val, so non-numeric text gives 0.
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            shedinghang = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            shedinghang = shujuku_hanglieshu
        Else
            shedinghang = Val(Cmb_d_q.Text)
        End If
        Bar.Value = 0
        Bar.Visible = True
        ' One progress step per 100 loop iterations; 250 grid rows give a maximum of 3.
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1

        Dim zhengque_q_(5) As Integer
        Dim zhengjifu(5) As Integer
        Dim zhengji_lk_l(5) As Integer
        Dim zhengque_l(5) As Integer
        Dim zhengji_lk_z(5) As Integer
        tongji = 0
        ' tongji equals i + 1, so the test below keeps rows past filled minus window. With 300
        ' filled rows and a window of 50, that is i = 250 up to kj_hang.
        For i = 0 To kj_hang


            huanhang = huanhang + 1
            tongji = tongji + 1
            chk_str1 = ""
            str_sy = ""

            If i > 0 Then chk_str3 = Dgw_d.Rows(i - 1).Cells(1).Value.ToString


            If (tongji > shujuku_hanglieshu - shedinghang) Then


                If Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then
                    tongji_q = tongji_q + 1
                End If

                ' Joins rows i-1, i-3 and i-2 in that order. For i <= 2, chk_str4 keeps its
                ' previous value, which goes through KFun.F_StrN again.
                If i > 2 Then chk_str4 = Dgw_d.Rows(i - 1).Cells(1).Value.ToString + Dgw_d.Rows(i - 3).Cells(1).Value.ToString + Dgw_d.Rows(i - 2).Cells(1).Value.ToString

                chk_str4 = KFun.F_StrN(chk_str4)
                Dim chk_result(11) As String
                chk_str1 = Dgw_d.Rows(i).Cells(0).Value.ToString
                str_sy = Dgw_d.Rows(i).Cells(1).Value.ToString
                Dim yuchuli_shijian1 As Integer = 0
                Dim yuchuli_shijian2 As Integer = 0
                Dim yuchuli_shijian3 As Integer = 0
                ' Position 2 and every third position after it hold the second digit of each "aa
                ' bb cc dd ee" token, so this sums unit digits Mod 10: "03 11 17 25 32" gives 18,
                ' then 8.
                For n = 2 To str_sy.Length Step 3
                    yuchuli_shijian1 = yuchuli_shijian1 + Val(Mid(str_sy, n, 1))
                Next
                yuchuli_shijian1 = yuchuli_shijian1 Mod 10
                ' Unit digits of the first and fifth tokens, Mod 10; for the same example, 3 + 2 =
                ' 5.
                yuchuli_shijian2 = Val(Mid(str_sy, 2, 1)) + Val(Mid(str_sy, 14, 1))
                yuchuli_shijian2 = yuchuli_shijian2 Mod 10
                ' Fourth token minus second token with no Mod applied: 25 - 11 = 14 for the
                ' example.
                yuchuli_shijian3 = Val(Mid(str_sy, 10, 2)) - Val(Mid(str_sy, 4, 2))
                ' Even slots hold the six predictions from chk_str4; the odd slot after each
                ' receives its mark.
                chk_result(0) = F_JH_kuadu(chk_str4)

                chk_result(2) = F_JH_slant(chk_str4)


                chk_result(4) = F_JH_hew(chk_str4)


                chk_result(6) = F_JH_swhe(chk_str4)

                chk_result(8) = F_JH_24ca(chk_str4)

                chk_result(10) = F_JH_jianju(chk_str4)

                ' A value equal to its prediction is marked "×" and any other value "√", so "√"
                ' means the row's value differs from the prediction.
                yanzheng_q = 0
                If KFun.F_Kuadu(str_sy, 1).ToString = chk_result(0) Then
                    yanzheng_q = 1
                End If
                If yanzheng_q > 0 Then
                    chk_result(1) = "×"

                Else
                    chk_result(1) = "√"
                End If



                yanzheng_q = 0
                If KFun.F_slant(str_sy, chk_str3, 1).ToString = chk_result(2) Then
                    yanzheng_q = 1
                End If
                If yanzheng_q > 0 Then

                    chk_result(3) = "×"
                Else
                    chk_result(3) = "√"

                End If


                yanzheng_q = 0
                If yuchuli_shijian1.ToString = chk_result(4) Then
                    yanzheng_q = 1
                End If
                If yanzheng_q > 0 Then

                    chk_result(5) = "×"
                Else
                    chk_result(5) = "√"

                End If



                yanzheng_q = 0
                If yuchuli_shijian2.ToString = chk_result(6) Then
                    yanzheng_q = 1
                End If
                If yanzheng_q > 0 Then

                    chk_result(7) = "×"
                Else
                    chk_result(7) = "√"

                End If

                yanzheng_q = 0
                If yuchuli_shijian3.ToString = chk_result(8) Then
                    yanzheng_q = 1
                End If
                If yanzheng_q > 0 Then

                    chk_result(9) = "×"
                Else
                    chk_result(9) = "√"

                End If


                yanzheng_q = 0
                If KFun.F_jianqu(str_sy, 1, 1).ToString = chk_result(10) Then
                    yanzheng_q = 1
                End If
                If yanzheng_q > 0 Then

                    chk_result(11) = "×"
                Else
                    chk_result(11) = "√"

                End If

                ' Adds the issue and drawn value; the prediction and mark cells of this new last
                ' row are filled below.
                Dgw_v.Rows.Add(chk_str1, str_sy)

                ' A pending row with an empty drawn value shows its predictions with "?" marks. It
                ' stays out of the run counters and out of chuxiansite1.
                If Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then
                    ' n = 1, 3 ... 11 maps to rules 0..5 over the drawn rows. Each mark ends the
                    ' opposite run, and a best run is recorded when it is ended that way; the runs
                    ' still open are taken in when the best runs are shown.
                    For n = 1 To chk_result.Length - 1 Step 2
                        ' n = 7 gives (8 / 2) - 1 = 3, the fourth rule's counters.
                        jk_hang = (n + 1) / 2 - 1
                        If chk_result(n) = "×" Then
                            If zhengque_l(jk_hang) >= zhengji_lk_z(jk_hang) Then zhengji_lk_z(jk_hang) = zhengque_l(jk_hang)
                            zhengque_l(jk_hang) = 0
                            zhengjifu(jk_hang) = zhengjifu(jk_hang) + 1
                        Else
                            If zhengjifu(jk_hang) >= zhengji_lk_l(jk_hang) Then zhengji_lk_l(jk_hang) = zhengjifu(jk_hang)
                            zhengjifu(jk_hang) = 0
                            zhengque_l(jk_hang) = zhengque_l(jk_hang) + 1

                        End If
                    Next

                    chuxiansite1 = chuxiansite1 + 1

                    ' Copies all twelve results, so column n shows chk_result(n - 2).
                    For n = 2 To Dgw_v.ColumnCount - 1
                        Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(n).Value = chk_result(n - 2)
                    Next


                Else

                    For n = 2 To Dgw_v.ColumnCount - 2 Step 2

                        Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(n).Value = chk_result(n - 2)
                        Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(n + 1).Value = "?"
                    Next

                End If

            End If

            ' huanhang counts every iteration, including rows outside the window, so the bar
            ' advances across the whole scan.
            If huanhang Mod 100 = 0 Then
                bar_i = bar_i + 1
                Bar.Value = bar_i

            End If

        Next
        Bar.Value = 0
        Bar.Visible = False
        For n = 0 To Dgw_v.ColumnCount - 1
            ' Highlights the last added row, which is the pending row when kj_hang points past the
            ' last filled row.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(n).Style.BackColor = Color.PaleGreen
        Next
        ' Only "√" counts as a hit, so the pending row's "?" marks do not and a drawn last row does.
        For i = 0 To Dgw_v.RowCount - 1
            For n = 3 To Dgw_v.ColumnCount - 1 Step 2
                If Dgw_v.Rows(i).Cells(n).Value = "×" Then
                    Dgw_v.Rows(i).Cells(n).Style.ForeColor = Color.Black
                    Dgw_v.Rows(i).Cells(n).Style.BackColor = Color.LightGray
                ElseIf Dgw_v.Rows(i).Cells(n).Value = "√" Then
                    zhengque_q_(((n - 1) / 2) - 1) = zhengque_q_(((n - 1) / 2) - 1) + 1
                End If
            Next
        Next
        ' chuxiansite1 counts only drawn rows inside the window and is the divisor for the rate
        ' row.
        Dgw_v.Rows.Add("统计期", chuxiansite1)
        tongji = 0
        For i = 3 To Dgw_v.ColumnCount - 1 Step 2
            tongji = tongji + 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i - 1).Value = yongci(tongji - 1)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i - 1).Style.BackColor = Color.Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i - 1).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = "验证"
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Blue

        Next
        Dgw_v.Rows.Add("当前:", "正确期数")
        For i = 3 To Dgw_v.ColumnCount - 1 Step 2

            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = zhengque_q_(((i - 1) / 2) - 1)
        Next
        Dgw_v.Rows.Add("", "当前胜率")
        For i = 3 To Dgw_v.ColumnCount - 1 Step 2
            ' Hits over drawn rows, rounded by the "0" format: 2 of 3 is 66.67, shown as "67%".
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = Format((zhengque_q_(((i - 1) / 2) - 1) / chuxiansite1) * 100, "0").PadLeft(2) & "%"
        Next
        Dgw_v.Rows.Add()
        Dgw_v.Rows.Add("", "最大连错")
        For i = 3 To Dgw_v.ColumnCount - 1 Step 2
            ' Taking the Max with zhengjifu includes a miss run still open at the last drawn row,
            ' so 5 trailing misses beat a recorded best of 4.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = Math.Max(zhengji_lk_l(((i - 1) / 2) - 1), zhengjifu(((i - 1) / 2) - 1)).ToString.PadLeft(3)
        Next

        Dgw_v.Rows.Add("", "最大连对")
        For i = 3 To Dgw_v.ColumnCount - 1 Step 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = Math.Max(zhengji_lk_z(((i - 1) / 2) - 1), zhengque_l(((i - 1) / 2) - 1)).ToString.PadLeft(3)

        Next

        ' Colours the last five rows, from 最大连对 back to 当前:, which leaves the 统计期 row out.
        For n = Dgw_v.RowCount - 1 To Dgw_v.RowCount - 5 Step -1
            For i = 0 To Dgw_v.ColumnCount - 1
                Dgw_v.Rows(n).Cells(i).Style.BackColor = Color.Khaki
            Next
        Next

        ' Making a last-row cell current scrolls the grid down to the summary rows.
        If Dgw_v.ColumnCount > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub

End Class
