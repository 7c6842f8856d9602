' Rebuilds the Dgw_v grid from the draw history in Dgw_d. For each row in a chosen window, it
' derives the back-area patterns, builds five kinds of prediction from the three preceding rows,
' and marks each prediction with a check or a cross. Each prediction sits in an odd column from 3
' to 11 with its mark in the next column, and column 13 holds how many back numbers hit the hot
' list. While filling rows it keeps per-kind counters for checks, miss runs and hit runs, plus the
' H_hit tally, and then appends summary rows built from them. The row after the last filled one in
' Dgw_d gets predictions with "?" marks.
Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clears Dgw_v completely first, so calling this again replaces the old table instead of
    ''' appending to it.
    ''' </summary>
    Private Sub S_YC_Hn67890()
        Me.Dgw_v.RowCount = 0
        Me.Dgw_v.ColumnCount = 0
        Dim i, ii, j, s As Integer
        ' coutNNh counts filled rows, coutNN is the window size, coutN the filled rows inside the
        ' window, and coutNN_Y the verified rows that every rate below divides by.
        Dim coutNNh, coutNN, coutN, coutN_Y, coutNN_Y, i_k As Integer
        s = 0 : coutNNh = 0 : i_k = 0
        Dim kk As Integer = 0
        Dim d_end As Integer = 0

        ' Finds d_end, the first row after the last row with a front draw in column 1. If the
        ' filled rows reach the final row, d_end stays 0 and the main loop covers only row 0.
        For i = Me.Dgw_d.RowCount - 1 To 0 Step -1
            If Me.Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then
                If i + 1 <= Me.Dgw_d.RowCount - 1 Then
                    d_end = i + 1 : Exit For
                End If
            End If
        Next

        '创建预测表所需列
        Dim k_n(13) As DataGridViewTextBoxColumn
        ' Fourteen columns: issue, front, back, then five prediction/verification pairs in columns
        ' 3 to 12, and the hot-hit count in column 13.
        For i = 0 To k_n.Length - 1
            k_n(i) = New DataGridViewTextBoxColumn()
            Me.Dgw_v.Columns.Add(k_n(i))
        Next
        Me.Dgw_v.Columns(0).Width = 60
        Me.Dgw_v.Columns(1).Width = 100
        Me.Dgw_v.Columns(2).Width = 45
        ' With 14 columns these are column 11, the hot-list prediction, and column 13, the hit
        ' count.
        Me.Dgw_v.Columns(Me.Dgw_v.ColumnCount - 3).Width = 90
        Me.Dgw_v.Columns(Me.Dgw_v.ColumnCount - 1).Width = 60

        Me.Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Me.Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Me.Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Me.Dgw_v.Columns(0).DividerWidth = 1
        Me.Dgw_v.Columns(Me.Dgw_v.ColumnCount - 1).DefaultCellStyle.ForeColor = Color.Red

        Me.Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue
        Me.Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.Pink

        Me.Dgw_v.Columns(0).HeaderText = "期号"
        Me.Dgw_v.Columns(1).HeaderText = "前区开奖"
        Me.Dgw_v.Columns(2).HeaderText = "后区"

        Dim str_ As String() = {"杀奇偶", "杀质合", "杀余数", "通杀码", "热出码", "出个数"}
        j = 0
        For i = 4 To Me.Dgw_v.ColumnCount - 1 Step 2
            j += 1 : Me.Dgw_v.Columns(i - 1).HeaderText = str_(j - 1) : Me.Dgw_v.Columns(i).HeaderText = "验证"
        Next

        ' Styles each pair: the prediction column blue on light blue, and its verification column
        ' narrow with red text.
        For i = 3 To Me.Dgw_v.ColumnCount - 3 Step 2
            Me.Dgw_v.Columns(i + 1).DividerWidth = 1
            Me.Dgw_v.Columns(i + 1).Width = 45
            Me.Dgw_v.Columns(i + 1).HeaderText = "验证"
            Me.Dgw_v.Columns(i).DefaultCellStyle.ForeColor = Color.Blue
            Me.Dgw_v.Columns(i).DefaultCellStyle.BackColor = Color.LightBlue
            Me.Dgw_v.Columns(i + 1).DefaultCellStyle.ForeColor = Color.Red
        Next

        Dim qh_ As String = "", hq As String = ""
        Dim str, lNN, ln, ls As String
        ' Start values used for rows 0 to 2, where there are not three earlier rows to build the
        ' history from.
        Dim lNN_tun As String = "01 02"
        Dim s_history As String = "678842346784297865128912451587589726749589785259716597163224568975256781594576823634275682467865377572737399"
        Dim htjs As String = ""
        Dim l_t As String = ""

        ' htjs goes into column 3 of the last three rows when KJHSDAKW is not 1, in place of their
        ' predictions.
        If Me.KJHSDAKW = 0 Then
            htjs = "[注册]"
        End If

        '禁止排序
        For i = 0 To Me.Dgw_v.ColumnCount - 1
            ' Rows must not be reordered by header clicks, because the summary rows and the
            ' styling below find rows by position.
            Me.Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        '排序
        Me.Dgw_v.Sort(Me.Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

        For i = 0 To Me.Dgw_d.RowCount - 1
            If Me.Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then
                coutNNh += 1
            End If
        Next

        ' Window size is 50 by default or when the placeholder is shown, every filled row for 全部,
        ' and otherwise the number typed. Val gives 0 for non-numeric text, which leaves only rows
        ' past the filled ones.
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            coutNN = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            coutNN = coutNNh
        Else
            coutNN = Val(Cmb_d_q.Text)
        End If

        Me.Bar.Value = 0 : Me.Bar.Visible = True
        ' One step per 100 rows: 350 rows give a maximum of 4, and the loop steps the bar when kk
        ' reaches 100, 200 and 300.
        Me.Bar.Maximum = Int(Me.Dgw_d.RowCount / 100) + 1

        ' Indexed 0 to 4 by prediction kind in slot order (parity, 质合, remainder, kill list, hot
        ' list); H_hit is indexed by the hot-hit count.
        Dim y_HitTotal(4), n_HitTotal(4), hNmNY(4), hNmYN(4), hNmYN_max(4) As Integer
        Dim H_hit(2) As Integer

        j = 0
        For i = 0 To d_end
            kk += 1 : j += 1 : qh_ = "" : hq = ""
            ' j equals i + 1, so with filled rows at the top only the last coutNN of them pass.
            ' With 300 filled rows and a window of 50, the test is j > 250, which keeps rows 250
            ' onward up to d_end.
            If j > coutNNh - coutNN Then
                If Me.Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then coutN += 1

                ' The history for row i joins front and back of rows i-1, i-3 and i-2, in that
                ' order, and then passes through KFun.F_StrN, so the predictions for a row never
                ' use that row's own draw.
                If i > 2 Then
                    s_history = _
                    Me.Dgw_d.Rows(i - 1).Cells(1).Value.ToString & Me.Dgw_d.Rows(i - 1).Cells(2).Value.ToString & _
                        Me.Dgw_d.Rows(i - 3).Cells(1).Value.ToString & Me.Dgw_d.Rows(i - 3).Cells(2).Value.ToString & _
                        Me.Dgw_d.Rows(i - 2).Cells(1).Value.ToString & Me.Dgw_d.Rows(i - 2).Cells(2).Value.ToString
                End If

                qh_ = Me.Dgw_d.Rows(i).Cells(0).Value.ToString
                hq = Me.Dgw_d.Rows(i).Cells(1).Value.ToString
                lNN_tun = Me.Dgw_d.Rows(i).Cells(2).Value.ToString
                s_history = KFun.F_StrN(s_history)

                '标准码验证 s
                str = Mid(lNN_tun, 1, 2) & " " & Mid(lNN_tun, 4, 2)
                ln = "" : lNN = "" : ls = ""

                ' str holds the first two back numbers as "NN NN", so s takes 1 and 4. For each
                ' number, ln gets its parity, ls its remainder Mod 3, and lNN the KFun.F_zh_str
                ' result. For "03 08", ln is "10" and ls is "02".
                For s = 1 To str.Length Step 3
                    ln += (Val(Mid(str, s, 2)) Mod 2).ToString
                    lNN += KFun.F_zh_str(Mid(str, s, 2)).ToString
                    ls += (Val(Mid(str, s, 2)) Mod 3).ToString
                Next
                ' Even slots hold the five predictions and each odd slot the mark for the slot
                ' before it. The kill list is computed once and also passed to F_HQ_hot.
                Dim str_YZ(9) As String
                l_t = F_HQ_Kills(s_history)
                str_YZ(0) = F_HQ_xt(s_history, "奇偶")
                str_YZ(2) = F_HQ_xt(s_history, "质合")
                str_YZ(4) = F_HQ_xt(s_history, "012")
                str_YZ(6) = l_t
                str_YZ(8) = F_HQ_hot(s_history, l_t)

                ' The first three are kill predictions, so a cross means the predicted pattern did
                ' appear: ln "10" against a prediction of "10" gives "×".
                coutN_Y = 0
                If ln = str_YZ(0) Then coutN_Y = 1
                If coutN_Y > 0 Then str_YZ(1) = "×" Else str_YZ(1) = "√"
                coutN_Y = 0
                If lNN = str_YZ(2) Then coutN_Y = 1
                If coutN_Y > 0 Then str_YZ(3) = "×" Else str_YZ(3) = "√"
                coutN_Y = 0
                If ls = str_YZ(4) Then coutN_Y = 1
                If coutN_Y > 0 Then str_YZ(5) = "×" Else str_YZ(5) = "√"
                coutN_Y = 0

                ' Gives a cross if any back number equals any two-character entry of the kill
                ' list, reading entries at every third character. Exit For leaves only the inner
                ' loop, but the flag stays 1.
                For s = 1 To lNN_tun.Length Step 3
                    For ii = 1 To str_YZ(6).Length Step 3
                        If Mid(lNN_tun, s, 2) = Mid(str_YZ(6), ii, 2) Then coutN_Y = 1 : Exit For
                    Next
                Next
                If coutN_Y > 0 Then str_YZ(7) = "×" Else str_YZ(7) = "√"
                coutN_Y = 0

                ' Counts how many of the two back numbers appear in the hot list (0 to 2). The
                ' count indexes H_hit for each drawn row that coutNN_Y counts, and zero means "×".
                For s = 1 To lNN_tun.Length Step 3
                    For ii = 1 To str_YZ(8).Length Step 3
                        If Mid(lNN_tun, s, 2) = Mid(str_YZ(8), ii, 2) Then coutN_Y += 1
                    Next
                Next
                If coutN_Y = 0 Then str_YZ(9) = "×" Else str_YZ(9) = "√"

                ' KJHSDAKW = 1 shows every row in the window, and the hot count is written to the
                ' last column even on the blank row.
                If Me.KJHSDAKW = 1 Then
                    Dgw_v.Rows.Add(qh_, hq, lNN_tun)
                    Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Dgw_v.ColumnCount - 1).Value = coutN_Y
                    If Me.Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then
                        '-------------------------------------- v
                        For s = 1 To str_YZ.Length - 1 Step 2
                            ' Maps odd slots 1, 3, 5, 7 and 9 to kinds 0 to 4; (s + 1) / 2 is
                            ' always whole here.
                            Dim j_r As Integer = (s + 1) / 2 - 1
                            ' n_HitTotal holds the current run of misses and hNmYN the current run of
                            ' hits over the drawn rows. A run's length is saved into its maximum when
                            ' the opposite result breaks it; the runs still open are taken in when
                            ' the maxima are shown.
                            If str_YZ(s) = "×" Then
                                ' Marks √ √ × √ raise hNmYN to 2. The cross then saves 2 into
                                ' hNmYN_max and resets the run, and the final √ opens a new run of
                                ' 1.
                                If hNmYN(j_r) >= hNmYN_max(j_r) Then
                                    hNmYN_max(j_r) = hNmYN(j_r)
                                End If
                                hNmYN(j_r) = 0
                                n_HitTotal(j_r) += 1
                            Else
                                If n_HitTotal(j_r) >= hNmNY(j_r) Then
                                    hNmNY(j_r) = n_HitTotal(j_r)
                                End If
                                n_HitTotal(j_r) = 0
                                hNmYN(j_r) += 1
                            End If
                        Next
                        '-------------------------------------- ^
                        coutNN_Y += 1 : H_hit(coutN_Y) += 1
                        ' Copies slots 0 to 9 into columns 3 to 12.
                        For s = 3 To Me.Dgw_v.ColumnCount - 2 Step 1
                            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(s).Value = str_YZ(s - 3)
                        Next
                    Else
                        ' The blank row has no draw to check, so only the predictions are shown
                        ' and each mark is "?".
                        For s = 3 To Me.Dgw_v.ColumnCount - 3 Step 2
                            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(s).Value = str_YZ(s - 3)
                            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(s + 1).Value = "?"
                        Next
                    End If
                Else
                    ' In this mode, rows from d_end - 2 to d_end are added with only the draw
                    ' columns and htjs.
                    If i < d_end - 2 Then
                        Dgw_v.Rows.Add(qh_, hq, lNN_tun)
                        '-------------------------------------- v
                        For s = 1 To str_YZ.Length - 1 Step 2
                            Dim j_r As Integer = (s + 1) / 2 - 1
                            If str_YZ(s) = "×" Then
                                If hNmYN(j_r) >= hNmYN_max(j_r) Then
                                    hNmYN_max(j_r) = hNmYN(j_r)
                                End If
                                hNmYN(j_r) = 0
                                n_HitTotal(j_r) += 1
                            Else
                                If n_HitTotal(j_r) >= hNmNY(j_r) Then
                                    hNmNY(j_r) = n_HitTotal(j_r)
                                End If
                                n_HitTotal(j_r) = 0
                                hNmYN(j_r) += 1
                            End If
                        Next
                        '-------------------------------------- ^

                        If Me.Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then
                            coutNN_Y += 1 : H_hit(coutN_Y) += 1
                            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Dgw_v.ColumnCount - 1).Value = coutN_Y
                            For s = 3 To Me.Dgw_v.ColumnCount - 2 Step 1
                                Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(s).Value = str_YZ(s - 3)
                            Next
                        Else
                            For s = 3 To Me.Dgw_v.ColumnCount - 3 Step 2
                                Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(s).Value = str_YZ(s - 3)
                                Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(s + 1).Value = "?"
                            Next
                        End If
                    Else
                        Dgw_v.Rows.Add(qh_, hq, lNN_tun, htjs)
                    End If
                End If
            End If

            If kk Mod 100 = 0 Then
                i_k += 1 : Me.Bar.Value = i_k
            End If
        Next
        Me.Bar.Value = 0 : Me.Bar.Visible = False

        ' Highlights the last row added, which is normally the d_end row.
        For j = 0 To Me.Dgw_v.ColumnCount - 1
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(j).Style.BackColor = Color.PaleGreen
        Next

        ''计算xt各个码型个数
        For i = 0 To Me.Dgw_v.RowCount - 2
            ' Walks verification columns 4 to 12 on every row but the last; j / 2 - 2 maps column
            ' 4 to 0 and column 12 to 4. Crosses are greyed and checks are counted into
            ' y_HitTotal.
            For j = 4 To Me.Dgw_v.ColumnCount - 2 Step 2
                If Me.Dgw_v.Rows(i).Cells(j).Value = "×" Then
                    Me.Dgw_v.Rows(i).Cells(j).Style.ForeColor = Color.Black
                    Me.Dgw_v.Rows(i).Cells(j).Style.BackColor = Color.LightGray
                ElseIf Me.Dgw_v.Rows(i).Cells(j).Value = "√" Then
                    y_HitTotal(j / 2 - 2) += 1
                End If
            Next
        Next

        '验证结果为0用黑字
        For i = 0 To Me.Dgw_v.RowCount - 2
            ' The count is stored as an Integer, and the late-bound comparison with "0" still
            ' matches zero counts.
            If Me.Dgw_v.Rows(i).Cells(Me.Dgw_v.ColumnCount - 1).Value = "0" Then
                Me.Dgw_v.Rows(i).Cells(Me.Dgw_v.ColumnCount - 1).Style.ForeColor = Color.Black
            End If
        Next

        ' The summary block starts here; coutN is the number of filled rows in the window.
        Me.Dgw_v.Rows.Add("统计期", coutN)
        j = 0
        For i = 4 To Me.Dgw_v.ColumnCount - 1 Step 2
            j += 1 : Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(i - 1).Value = str_(j - 1) '"杀奇偶", "杀质合", "杀余数", "通杀码", "热出码", "出个数"
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(i - 1).Style.BackColor = Color.Gainsboro
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(i - 1).Style.ForeColor = Color.Black

            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(i).Value = "验证"
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Gainsboro
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Blue
        Next

        Me.Dgw_v.Rows.Add("当前:", "正确期数")
        For i = 4 To Me.Dgw_v.ColumnCount - 2 Step 2
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(i).Value = y_HitTotal(i / 2 - 2)
        Next
        '--------------------------------------------------- v
        Me.Dgw_v.Rows.Add("", "当前胜率")
        Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(Me.Dgw_v.ColumnCount - 1).Value = "个/次数/比率"
        For i = 4 To Me.Dgw_v.ColumnCount - 2 Step 2
            ' Rate per kind over coutNN_Y verified rows: 38 checks in 50 rows show "76%".
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(i).Value = Format(y_HitTotal(i / 2 - 2) / coutNN_Y * 100, "0").PadLeft(2) & "%"
        Next
        '--------------------------------------------------- ^
        Me.Dgw_v.Rows.Add() : Me.Dgw_v.Rows.Add("", "最大连错")
        For i = 4 To Me.Dgw_v.ColumnCount - 2 Step 2
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(i).Value = Math.Max(hNmNY(i / 2 - 2), n_HitTotal(i / 2 - 2)).ToString.PadLeft(3)
        Next
        Me.Dgw_v.Rows.Add("", "最大连对")
        For i = 4 To Me.Dgw_v.ColumnCount - 2 Step 2
            Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(i).Value = Math.Max(hNmYN_max(i / 2 - 2), hNmYN(i / 2 - 2)).ToString.PadLeft(3)
        Next

        ' Paints the last five rows: correct counts, win rates, the blank row and both run rows.
        For i = Me.Dgw_v.RowCount - 1 To Me.Dgw_v.RowCount - 5 Step -1
            For j = 0 To Me.Dgw_v.ColumnCount - 1
                Me.Dgw_v.Rows(i).Cells(j).Style.BackColor = Color.Khaki
            Next
        Next

        Dim hj_sl(2) As String
        For i = 0 To H_hit.Length - 1
            ' One text per hit count: for H_hit(1) = 20 and coutNN_Y = 50 this gives "1】  20
            ' 40%".
            hj_sl(i) = i.ToString & "】" & H_hit(i).ToString.PadLeft(4) & Format(H_hit(i) / coutNN_Y * 100, "0").PadLeft(4) & "%"
        Next
        i_k = 0
        ' Puts counts 0, 1 and 2 in the last column of the blank row and the two run rows, under
        ' the 个/次数/比率 label.
        For i = Me.Dgw_v.RowCount - 3 To Me.Dgw_v.RowCount - 1
            i_k += 1
            Me.Dgw_v.Rows(i).Cells(Me.Dgw_v.ColumnCount - 1).Value = hj_sl(i_k - 1)
            Me.Dgw_v.Rows(i).Cells(Me.Dgw_v.ColumnCount - 1).Style.ForeColor = Color.Blue
        Next

        ' Selecting the first cell of the last row scrolls the grid down to the summary.
        If Me.Dgw_v.ColumnCount > 0 Then Me.Dgw_v.CurrentCell = Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(0)
    End Sub

End Class
