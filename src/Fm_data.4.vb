' Builds two trend tables in the Dgw_v grid from the draw history in Dgw_d, where cell 0 holds the
' period text and cell 1 the draw as space-separated two-digit numbers. S_zs_weiyilou tracks, for
' each tail digit 0–9, how many draws have passed since it last appeared. S_zs_nums does the same
' for how many of a draw's numbers are odd, pass KFun.F_zh_int, exceed 17, repeat per F_TSame from
' the previous draw, or divide by 3. Both scan every history row, so gaps and record gaps cover
' the full history, but they add grid rows only for the last N non-empty draws chosen in Cmb_d_q.
' Each clears and rebuilds Dgw_v, advances the Bar progress bar once per 100 history rows, then
' appends summary rows and selects the last row.
Imports System.ComponentModel

Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

    '遗漏

    '走势:位遗漏
    Private Sub S_zs_weiyilou()
        ' Resetting both counts wipes the previous layout so the 15 new columns start at index 0:
        ' five info columns, then one column per tail digit at index 5 + digit.
        Me.Dgw_v.RowCount = 0
        Me.Dgw_v.ColumnCount = 0

        Dim bt(15 - 1) As DataGridViewTextBoxColumn
        Dim A, B As Integer

        '创建列name/标题
        For A = 0 To bt.Length - 1
            bt(A) = New DataGridViewTextBoxColumn
            Me.Dgw_v.Columns.Add(bt(A))
        Next

        Me.Dgw_v.Columns(0).Width = 55
        Me.Dgw_v.Columns(1).Width = 105
        Me.Dgw_v.Columns(2).Width = 70
        Me.Dgw_v.Columns(3).Width = 90
        Me.Dgw_v.Columns(4).Width = 70

        Me.Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red

        Me.Dgw_v.Columns(0).DividerWidth = 1
        Me.Dgw_v.Columns(1).DividerWidth = 1
        Me.Dgw_v.Columns(4).DividerWidth = 1

        Me.Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Me.Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque

        Me.Dgw_v.Columns(0).HeaderText = "期号"
        Me.Dgw_v.Columns(1).HeaderText = "前区开奖"
        Me.Dgw_v.Columns(2).HeaderText = "出期尾及" & vbCrLf & "期尾对码"
        Me.Dgw_v.Columns(3).HeaderText = "尾组长度"
        Me.Dgw_v.Columns(4).HeaderText = "尾组"

        Me.Dgw_v.Columns(3).DefaultCellStyle.BackColor = Color.LightBlue
        Me.Dgw_v.Columns(4).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Me.Dgw_v.Columns(4).DefaultCellStyle.ForeColor = Color.Blue
        Me.Dgw_v.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        ' Columns 5–14 are labelled with their digit, so column index minus 5 is the digit in
        ' every loop below.
        For A = 5 To Me.Dgw_v.ColumnCount - 1
            Me.Dgw_v.Columns(A).HeaderText = CStr(A - 5)
            Me.Dgw_v.Columns(A).DefaultCellStyle.ForeColor = Color.Gray
        Next

        Dim G As Integer
        G = 0
        Dim Q, ZL, QS, ysqs, Zt, zw, G1, zt_b, Sj(9), A1, lshyl(9), Cmin, Cc As Integer
        Dim Bj2(9) As Integer
        Dim tw1(5), tw2(9) As Integer

        Q = 0
        QS = 0
        ysqs = 0
        Zt = 0
        zw = 0
        G1 = 0
        Cc = 0

        ' Q counts only rows with a non-empty draw cell; blank rows are also skipped in the main
        ' loop, so the window is measured in draws, not grid rows.
        For B = 0 To Me.Dgw_d.RowCount - 1
            If Me.Dgw_d.Rows(B).Cells(1).Value.ToString <> "" Then Q += 1
        Next

        ' ZL is the window size: 50 by default, every draw for 全部, otherwise the typed number; Val
        ' of non-numeric text gives 0, which shows no rows, and a value above Q shows all.
        If Me.Cmb_d_q.Text = "" Or Me.Cmb_d_q.Text = "-----" Then
            ZL = 50
        ElseIf Me.Cmb_d_q.Text = "全部" Then
            ZL = Q
        Else
            ZL = Val(Me.Cmb_d_q.Text)
        End If
        ' Bj2 holds each digit's current gap (draws since its last hit) and starts from these
        ' fixed seed values rather than zero, so early gaps and the record gaps include them.
        Bj2(0) = 0
        Bj2(1) = 0
        Bj2(2) = 1
        Bj2(3) = 0
        Bj2(4) = 1
        Bj2(5) = 3
        Bj2(6) = 2
        Bj2(7) = 0
        Bj2(8) = 0
        Bj2(9) = 2

        ' One bar step per 100 history rows plus one, e.g. 250 rows gives Maximum Int(2.5)+1 = 3
        ' while the loop reaches only 2, so Value never exceeds Maximum.
        With Me.Bar
            .Value = 0
            .Visible = True
            .Maximum = CInt(Int(Me.Dgw_d.RowCount / 100) + 1)
        End With
        ' Sj pairs each digit with the digit five away, (d+5) mod 10, e.g. 3 → 8 and 7 → 2.
        Sj(0) = 5
        Sj(1) = 6
        Sj(2) = 7
        Sj(3) = 8
        Sj(4) = 9
        Sj(5) = 0
        Sj(6) = 1
        Sj(7) = 2
        Sj(8) = 3
        Sj(9) = 4
        Dim Zt_z, Hm, ztwe, ztkm As String
        Zt_z = ""
        Hm = ""
        ztwe = ""
        ztkm = "×" '出期码与走势码是否相同的对码
        Dim zhqs As String = "01 02 03 04 05"       '展开期码
        For B = 0 To Me.Dgw_d.RowCount - 1
            ' G counts every row, blank or not, and only paces the progress bar.
            G += 1
            If Me.Dgw_d.Rows(B).Cells(1).Value.ToString <> "" Then
                QS += 1
                Zt_z = "" : Hm = "" : ztwe = ""

                Zt_z = Me.Dgw_d.Rows(B).Cells(0).Value
                Hm = Me.Dgw_d.Rows(B).Cells(1).Value
                ' Zt is the last character of the period text read as a digit (a non-digit gives
                ' 0), and zw is its Sj partner; cell 0 must be non-empty, since Mid rejects a
                ' start of 0.
                Zt = Val(Mid(Zt_z, Zt_z.Length, 1))
                zw = Sj(Zt)
                ztkm = "×"

                '尾数展开期码
                Cmin = 0 : Cc = 0
                ' Declared inside the loop, so each draw starts from a fresh all-zero flag array.
                Dim xj2(9) As Integer
                ' Reads the 2nd, 5th, 8th… characters, the units digit of each "NN" number: "03 15
                ' 22 27 34" flags tails 3, 5, 2, 7, 4; repeated tails collapse to one flag.
                For A1 = 2 To Hm.Length Step 3
                    Dim XJ As Integer = Val(Mid(Hm, A1, 1))
                    xj2(XJ) = 1
                Next
                '展开完成xj2(9)

                For A1 = 0 To 9
                    '中还是不中
                    If xj2(A1) = 1 Then
                        '尾部尾中遗漏
                        If Bj2(A1) >= lshyl(A1) Then lshyl(A1) = Bj2(A1)
                        ' A tail matches when it equals the period's last digit or its partner,
                        ' e.g. a period ending in 4 matches tails 4 and 9.
                        If A1 = Zt Or A1 = zw Then
                            Cc += 1
                            ztkm &= A1.ToString
                        End If

                        ' Cmin ends as the number of distinct tails and ztwe lists them in
                        ' ascending order, e.g. "23457", so the two always agree in length.
                        Cmin += 1
                        Bj2(A1) = 0   '红色
                        ztwe &= A1.ToString
                    Else
                        ' Digits absent from this draw grow their gap by one; a hit resets it to 0
                        ' just above.
                        Bj2(A1) += 1
                    End If
                Next

                ' Keeps just the last ZL draws: with Q = 300 and ZL = 50, draws 251–300 get rows,
                ' while gaps still run from the first draw.
                If QS > Q - ZL Then
                    ysqs += 1

                    ' tw1 counts shown draws by number of distinct tails; its slots cover 0–5, so
                    ' the draw may hold at most five distinct tails.
                    tw1(ztwe.Length) += 1

                    ' ztkm is replaced by a bare "√" when any tail matched and otherwise stays
                    ' "×", so the column holds only those two marks, which the colouring loop
                    ' below tests.
                    If Cc > 0 Then
                        ztkm = "√" : G1 += 1
                    End If
                    ' ysqs − 1 is the new row's index because rows are added only here during the
                    ' loop; PadLeft(6) right-aligns the tail group.
                    Me.Dgw_v.Rows.Add(Zt_z, Hm, ztkm, Cmin, ztwe.PadLeft(6))

                    ' Per digit: a red ● for a hit this draw (gap 0, also counted in tw2), the gap
                    ' itself below 154, or ○ from 154 up.
                    For jc As Integer = 0 To 9
                        If Bj2(jc) = 0 Then
                            tw2(jc) += 1
                            Me.Dgw_v.Rows(ysqs - 1).Cells(jc + 5).Value = "●"
                            Me.Dgw_v.Rows(ysqs - 1).Cells(jc + 5).Style.ForeColor = Color.Red
                        Else
                            If Bj2(jc) < 154 Then
                                Me.Dgw_v.Rows(ysqs - 1).Cells(jc + 5).Value = Bj2(jc)
                            Else
                                Me.Dgw_v.Rows(ysqs - 1).Cells(jc + 5).Value = "○"
                            End If
                        End If
                    Next
                End If
            End If

            If G Mod 100 = 0 Then
                zt_b += 1
                Me.Bar.Value = zt_b
            End If
        Next

        ' lshyl takes each gap that ends in a hit; a digit's gap still open at the latest draw is
        ' taken in after setMaxyl. It covers every draw, not just the shown window.
        Call setMaxyl(lshyl)
        For A = 0 To 9
            lshyl(A) = Math.Max(lshyl(A), Bj2(A))
        Next

        '排序不可操作
        For A = 0 To Me.Dgw_v.ColumnCount - 1
            ' Header clicks cannot reorder the trend rows; the explicit Sort below orders them by
            ' column 0 ascending.
            Me.Dgw_v.Columns(A).SortMode = DataGridViewColumnSortMode.NotSortable
            Me.Dgw_v.Columns(A).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        Me.Dgw_v.Sort(Me.Dgw_v.Columns(0), ListSortDirection.Ascending)

        ' Column 2 holds "√" or "×" here, so matched draws get red text and the rest a grey
        ' background.
        For B = 0 To Me.Dgw_v.RowCount - 1
            If Me.Dgw_v.Rows(B).Cells(2).Value.ToString = "√" Then
                Me.Dgw_v.Rows(B).Cells(2).Style.ForeColor = Color.Red
            Else
                Me.Dgw_v.Rows(B).Cells(2).Style.BackColor = Color.LightGray

            End If
        Next

        ' Hm is reused for a four-line text, one line per distinct-tail count 2–5 with its count
        ' and percent of shown draws, e.g. tw1(3) = 12 of ysqs = 50 gives "【3】 12  24%"; Max(ysqs,
        ' 1) avoids dividing by zero when no rows are shown.
        Hm = ""
        For jc As Integer = 2 To 5
            Hm &= "【" & jc & "】" & tw1(jc).ToString.PadLeft(3) & Format(tw1(jc) / Math.Max(ysqs, 1) * 100, "0").PadLeft(4) & "%" & vbCrLf
        Next

        ' The label row is followed by an empty row that receives the digit labels 0–9 on a grey
        ' background, acting as a footer header for the summary rows.
        Me.Dgw_v.Rows.Add("开奖期", "【点击可模拟】")
        Me.Dgw_v.Rows.Add()

        For B = 5 To Me.Dgw_v.ColumnCount - 1
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(B).Value = (B - 5).ToString
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(B).Style.ForeColor = Color.Black
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(B).Style.BackColor = Color.Gainsboro
        Next

        ' Column 2 shows the match rate G1 / ysqs as a whole percent, e.g. 18 of 50 gives "36%";
        ' the row height of 55 set below lets the four-line Hm text show.
        Me.Dgw_v.Rows.Add("统计期", ysqs, Format(G1 / Math.Max(ysqs, 1) * 100, "0").PadLeft(2) & "%", Hm, "次数→")

        ' The per-digit hit counts go to S_setDgwData with start column 5 and the row colours; the
        ' call at 226 passes the record gaps the same way.
        Call S_setDgwData(Me.Dgw_v, 5, 0, Color.PaleGreen, Color.Black, tw2)
        Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Height = 55

        Me.Dgw_v.Rows.Add("", "历史最大遗漏")

        Call S_setDgwData(Me.Dgw_v, 5, 0, Color.Khaki, Color.Black, lshyl)

        With Me.Bar
            .Value = 0
            .Visible = False
        End With
        ' Selecting the last row's first cell brings the summary rows into view.
        If Me.Dgw_v.RowCount > 0 Then Me.Dgw_v.CurrentCell = Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(0)
    End Sub
    '走势号码
    Private Sub S_zs_nums()
        Dim A As Integer
        ' fu_xh counts non-empty draws, fu_tx is the window size, pre_zt numbers draws as they are
        ' met, ysqs counts shown rows, and qi_xh with hs pace the progress bar.
        Dim fu_xh, fu_tx, pre_zt, tmpIntX, hs, qi_xh, ysqs, qs_sl As Integer
        Dim qsHead As String = ""
        Dim hm As String = ""
        Dim zhqs As String = "01 02 03 04 05"
        ' Five property groups with six slots each, one per count 0–5: Z_* are current gaps, hyl_*
        ' record gaps, Qz1 and the like hit counts among shown draws.
        Dim Z_qz1(5), Z_dz1(5), z_da1(5), z_cd1(5), z_ys1(5) As Integer
        Dim hyl_qz1(5), hyl_dz1(5), hyl_da1(5), hyl_cd1(5), hyl_ys1(5) As Integer
        Dim Qz1(5), Dz1(5), Da1(5), Cd1(5), Ys1(5) As Integer

        Me.Dgw_v.RowCount = 0
        Me.Dgw_v.ColumnCount = 0
        ' 32 columns: period, draw, then five blocks of six starting at 2, 8, 14, 20 and 26, where
        ' column start + k shows count k.
        Dim bt(32 - 1) As DataGridViewTextBoxColumn
        Dim B As Integer
        For A = 0 To bt.Length - 1
            bt(A) = New DataGridViewTextBoxColumn
            Me.Dgw_v.Columns.Add(bt(A))
        Next

        Me.Dgw_v.Columns(0).Width = 60
        Me.Dgw_v.Columns(1).Width = 100

        Me.Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red

        Me.Dgw_v.Columns(0).DividerWidth = 1
        Me.Dgw_v.Columns(1).DividerWidth = 1

        Me.Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Me.Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque

        Me.Dgw_v.Columns(0).HeaderText = "期号"
        Me.Dgw_v.Columns(1).HeaderText = "开奖结果"

        ' Dividers land on columns 1, 7, 13, 19, 25 and 31, closing each block.
        For A = 1 To Me.Dgw_v.Columns.Count - 1 Step 6
            Me.Dgw_v.Columns(A).DividerWidth = 1
        Next

        ' The label is the column's offset within its block: column 2 gives 2 mod 6 − 2 = 0,
        ' column 7 gives 1 + 4 = 5, column 12 gives 0 + 4 = 4.
        For A = 2 To Me.Dgw_v.Columns.Count - 1
            If A Mod 6 > 1 Then
                Me.Dgw_v.Columns(A).HeaderText = (A Mod 6 - 2).ToString
            ElseIf A Mod 6 < 2 Then
                Me.Dgw_v.Columns(A).HeaderText = (A Mod 6 + 4).ToString
            End If
        Next

        Me.Dgw_v.Columns(2).HeaderText = "奇" & Me.Dgw_v.Columns(2).HeaderText
        Me.Dgw_v.Columns(8).HeaderText = "质" & Me.Dgw_v.Columns(8).HeaderText
        Me.Dgw_v.Columns(14).HeaderText = "大" & Me.Dgw_v.Columns(14).HeaderText
        Me.Dgw_v.Columns(20).HeaderText = "传" & Me.Dgw_v.Columns(20).HeaderText
        Me.Dgw_v.Columns(26).HeaderText = "余" & Me.Dgw_v.Columns(26).HeaderText

        ' Blocks 8–13 and 20–25 are red on light blue; the next loop greys only columns not
        ' already red, so it must run after this one.
        For A = 8 To 13
            Me.Dgw_v.Columns(A).DefaultCellStyle.BackColor = Color.LightBlue
            Me.Dgw_v.Columns(A).DefaultCellStyle.ForeColor = Color.Red
            Me.Dgw_v.Columns(A + 12).DefaultCellStyle.BackColor = Color.LightBlue
            Me.Dgw_v.Columns(A + 12).DefaultCellStyle.ForeColor = Color.Red
        Next
        For A = 2 To Me.Dgw_v.Columns.Count - 1
            If Me.Dgw_v.Columns(A).DefaultCellStyle.ForeColor <> Color.Red Then Me.Dgw_v.Columns(A).DefaultCellStyle.ForeColor = Color.Gray
        Next
        For A = 0 To Me.Dgw_v.ColumnCount - 1
            Me.Dgw_v.Columns(A).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        Me.Dgw_v.Sort(Me.Dgw_v.Columns(0), ListSortDirection.Ascending)

        For B = 0 To Me.Dgw_d.RowCount - 1
            If Me.Dgw_d.Rows(B).Cells(1).Value.ToString <> "" Then
                fu_xh += 1
            End If
        Next

        If Me.Cmb_d_q.Text = "" Or Me.Cmb_d_q.Text = "-----" Then
            fu_tx = 50
        ElseIf Me.Cmb_d_q.Text = "全部" Then
            fu_tx = fu_xh
        Else
            fu_tx = Val(Me.Cmb_d_q.Text)
        End If
        With Me.Bar
            .Value = 0
            .Visible = True
            .Maximum = CInt(Int(Me.Dgw_d.RowCount / 100) + 1)
        End With
        Dim tmpIntY As Integer
        For B = 0 To Me.Dgw_d.RowCount - 1
            qi_xh += 1
            qsHead = "" : hm = "" : qs_sl = 0
            ' zhqs ends up as the latest non-empty draw before row B, since a blank previous row
            ' leaves the earlier value; the first draw is compared with the initial "01 02 03 04
            ' 05".
            If B > 0 Then
                If Me.Dgw_d.Rows(B - 1).Cells(1).Value.ToString <> "" Then
                    zhqs = CStr(Me.Dgw_d.Rows(B - 1).Cells(1).Value)
                End If
            End If

            If Me.Dgw_d.Rows(B).Cells(1).Value.ToString <> "" Then
                pre_zt += 1
                qsHead = Me.Dgw_d.Rows(B).Cells(0).Value
                hm = Me.Dgw_d.Rows(B).Cells(1).Value

                Dim fuXing(4) As Integer '0奇数 1质数 2大于17 3传承数 4除3余0
                ' Steps through 1, 4, 7… to read each two-character number; "03 15 22 27 34" gives
                ' 3 odd, 3 above 17 and 3 divisible by 3, and every count must stay within 0–5 to
                ' index the arrays.
                For tmpIntX = 1 To hm.Length Step 3
                    tmpIntY = CInt(Val(Mid(hm, tmpIntX, 2)))
                    If tmpIntY Mod 2 = 1 Then fuXing(0) += 1
                    If KFun.F_zh_int(tmpIntY) = 1 Then fuXing(1) += 1
                    If tmpIntY > 17 Then fuXing(2) += 1
                    If tmpIntY Mod 3 = 0 Then fuXing(4) += 1
                Next tmpIntX

                ' The F_TSame result also indexes six-slot arrays, so it must fall within 0–5.
                fuXing(3) = CInt(F_TSame(zhqs, hm)) '取得当前传承
                ' Before a hit slot resets, its running gap is compared with the record, so hyl_*
                ' holds the longest completed gap.
                If Z_qz1(fuXing(0)) >= hyl_qz1(fuXing(0)) Then hyl_qz1(fuXing(0)) = Z_qz1(fuXing(0))
                If Z_dz1(fuXing(1)) >= hyl_dz1(fuXing(1)) Then hyl_dz1(fuXing(1)) = Z_dz1(fuXing(1))
                If z_da1(fuXing(2)) >= hyl_da1(fuXing(2)) Then hyl_da1(fuXing(2)) = z_da1(fuXing(2))
                If z_cd1(fuXing(3)) >= hyl_cd1(fuXing(3)) Then hyl_cd1(fuXing(3)) = z_cd1(fuXing(3))
                If z_ys1(fuXing(4)) >= hyl_ys1(fuXing(4)) Then hyl_ys1(fuXing(4)) = z_ys1(fuXing(4))

                ' KW marks the hit slot so the loop below can zero it while every other slot gains
                ' 1, which holds only while no real gap equals KW; e.g. odd count 2 turns slot 2
                ' to 0 and adds 1 to the other five.
                Z_qz1(fuXing(0)) = KW
                Z_dz1(fuXing(1)) = KW
                z_da1(fuXing(2)) = KW
                z_cd1(fuXing(3)) = KW
                z_ys1(fuXing(4)) = KW
                For tmpIntX = 0 To 5
                    If Z_qz1(tmpIntX) <> KW Then
                        Z_qz1(tmpIntX) = Z_qz1(tmpIntX) + 1
                    Else
                        Z_qz1(tmpIntX) = 0
                    End If
                    If Z_dz1(tmpIntX) <> KW Then
                        Z_dz1(tmpIntX) = Z_dz1(tmpIntX) + 1
                    Else
                        Z_dz1(tmpIntX) = 0
                    End If
                    If z_da1(tmpIntX) <> KW Then
                        z_da1(tmpIntX) = z_da1(tmpIntX) + 1
                    Else
                        z_da1(tmpIntX) = 0
                    End If
                    If z_cd1(tmpIntX) <> KW Then
                        z_cd1(tmpIntX) = z_cd1(tmpIntX) + 1
                    Else
                        z_cd1(tmpIntX) = 0
                    End If
                    If z_ys1(tmpIntX) <> KW Then
                        z_ys1(tmpIntX) = z_ys1(tmpIntX) + 1
                    Else
                        z_ys1(tmpIntX) = 0
                    End If

                Next tmpIntX
                ' Same window rule as the tail table: only the last fu_tx draws get rows.
                If pre_zt > fu_xh - fu_tx Then
                    ysqs += 1
                    Me.Dgw_v.Rows.Add(qsHead, hm)
                    ' Each block writes ● in its own colour for the slot hit this draw, the gap
                    ' below 154, or ○ from 154 up.
                    For tmpIntX = 0 To 5
                        If Z_qz1(tmpIntX) = 0 Then
                            Qz1(tmpIntX) = Qz1(tmpIntX) + 1
                            Me.Dgw_v.Rows(ysqs - 1).Cells(tmpIntX + 2).Value = "●"
                            Me.Dgw_v.Rows(ysqs - 1).Cells(tmpIntX + 2).Style.ForeColor = Color.SeaGreen
                        Else
                            If Z_qz1(tmpIntX) < 154 Then
                                Me.Dgw_v.Rows(ysqs - 1).Cells(tmpIntX + 2).Value = Z_qz1(tmpIntX)
                            Else
                                Me.Dgw_v.Rows(ysqs - 1).Cells(tmpIntX + 2).Value = "○"
                            End If
                        End If

                        If Z_dz1(tmpIntX) = 0 Then
                            Dz1(tmpIntX) = Dz1(tmpIntX) + 1
                            Me.Dgw_v.Rows(ysqs - 1).Cells(tmpIntX + 8).Value = "●"

                            Me.Dgw_v.Rows(ysqs - 1).Cells(tmpIntX + 8).Style.ForeColor = Color.Blue
                        Else
                            If Z_dz1(tmpIntX) < 154 Then
                                Me.Dgw_v.Rows(ysqs - 1).Cells(tmpIntX + 8).Value = Z_dz1(tmpIntX)
                            Else
                                Me.Dgw_v.Rows(ysqs - 1).Cells(tmpIntX + 8).Value = "○"
                            End If
                        End If
                        If z_da1(tmpIntX) = 0 Then
                            Da1(tmpIntX) = Da1(tmpIntX) + 1
                            Me.Dgw_v.Rows(ysqs - 1).Cells(tmpIntX + 14).Value = "●"

                            Me.Dgw_v.Rows(ysqs - 1).Cells(tmpIntX + 14).Style.ForeColor = Color.Red
                        Else
                            If z_da1(tmpIntX) < 154 Then
                                Me.Dgw_v.Rows(ysqs - 1).Cells(tmpIntX + 14).Value = z_da1(tmpIntX)
                            Else
                                Me.Dgw_v.Rows(ysqs - 1).Cells(tmpIntX + 14).Value = "○"
                            End If
                        End If
                        If z_cd1(tmpIntX) = 0 Then
                            Cd1(tmpIntX) = Cd1(tmpIntX) + 1
                            Me.Dgw_v.Rows(ysqs - 1).Cells(tmpIntX + 20).Value = "●"

                            Me.Dgw_v.Rows(ysqs - 1).Cells(tmpIntX + 20).Style.ForeColor = Color.Black
                        Else
                            If z_cd1(tmpIntX) < 154 Then
                                Me.Dgw_v.Rows(ysqs - 1).Cells(tmpIntX + 20).Value = z_cd1(tmpIntX)
                            Else
                                Me.Dgw_v.Rows(ysqs - 1).Cells(tmpIntX + 20).Value = "○"
                            End If
                        End If
                        If z_ys1(tmpIntX) = 0 Then
                            Ys1(tmpIntX) = Ys1(tmpIntX) + 1
                            Me.Dgw_v.Rows(ysqs - 1).Cells(tmpIntX + 26).Value = "●"

                            Me.Dgw_v.Rows(ysqs - 1).Cells(tmpIntX + 26).Style.ForeColor = Color.BlueViolet
                        Else
                            If z_ys1(tmpIntX) < 154 Then
                                Me.Dgw_v.Rows(ysqs - 1).Cells(tmpIntX + 26).Value = z_ys1(tmpIntX)
                            Else
                                Me.Dgw_v.Rows(ysqs - 1).Cells(tmpIntX + 26).Value = "○"
                            End If
                        End If
                    Next tmpIntX

                End If
            End If

            ' One bar step per 100 history rows, blank rows included, matching the Maximum set
            ' above.
            If qi_xh Mod 100 = 0 Then
                hs += 1
                Me.Bar.Value = hs
            End If
        Next B

        For A = 0 To 5
            ' Records above 154 are cleared to 0.
            If hyl_qz1(A) > 154 Then hyl_qz1(A) = 0
            If hyl_dz1(A) > 154 Then hyl_dz1(A) = 0
            If hyl_da1(A) > 154 Then hyl_da1(A) = 0
            If hyl_cd1(A) > 154 Then hyl_cd1(A) = 0
            If hyl_ys1(A) > 154 Then hyl_ys1(A) = 0
        Next

        With Me.Bar
            .Value = 0
            .Visible = False
        End With

        ' The 开奖期 row carries only its labels; the count labels 0–5 go on the 统计期 row added next.
        Me.Dgw_v.Rows.Add("开奖期", "可模拟")
        Me.Dgw_v.Rows.Add("统计期", ysqs)
        For A = 2 To Me.Dgw_v.ColumnCount - 1
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(A).Style.ForeColor = Color.Black
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(A).Style.BackColor = Color.Gainsboro
        Next

        ' Re-applies red to blocks 8–13 and 20–25 after the black text set on every cell above,
        ' matching the column styles.
        For A = 8 To 13
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(A).Style.ForeColor = Color.Red
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(A + 12).Style.ForeColor = Color.Red
        Next

        For A = 0 To 5
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(A + 2).Value = A.ToString
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(A + 8).Value = A.ToString
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(A + 14).Value = A.ToString
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(A + 20).Value = A.ToString
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(A + 26).Value = A.ToString
        Next

        Me.Dgw_v.Rows.Add("", "次数→")
        For A = 2 To Me.Dgw_v.ColumnCount - 1
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(A).Style.ForeColor = Color.Black
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(A).Style.BackColor = Color.PaleGreen
        Next

        For A = 8 To 13
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(A).Style.ForeColor = Color.Red
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(A + 12).Style.ForeColor = Color.Red
        Next

        ' Hit counts cover shown draws only, since they rise only inside the window branch.
        For A = 0 To 5
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(A + 2).Value = Qz1(A)
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(A + 8).Value = Dz1(A)
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(A + 14).Value = Da1(A)
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(A + 20).Value = Cd1(A)
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(A + 26).Value = Ys1(A)
        Next

        Me.Dgw_v.Rows.Add("", "历史最大遗漏")
        ' Each record is the larger of the longest completed gap and the gap still open at the
        ' last draw, so a slot not hit lately shows its current run; the open gap is not cleared
        ' above 154.
        For A = 0 To 5
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(A + 2).Value = Math.Max(hyl_qz1(A), Z_qz1(A))
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(A + 8).Value = Math.Max(hyl_dz1(A), Z_dz1(A))
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(A + 14).Value = Math.Max(hyl_da1(A), z_da1(A))
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(A + 20).Value = Math.Max(hyl_cd1(A), z_cd1(A))
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(A + 26).Value = Math.Max(hyl_ys1(A), z_ys1(A))
        Next
        For A = 2 To Me.Dgw_v.ColumnCount - 1
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(A).Style.ForeColor = Color.Black
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(A).Style.BackColor = Color.Khaki
        Next

        ' Selecting the last row's first cell brings the summary rows into view.
        If Me.Dgw_v.RowCount > 0 Then Me.Dgw_v.CurrentCell = Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(0)
    End Sub


End Class
