' Builds a back-test table in Dgw_v that checks four kinds of prediction against each drawn
' front-area result held in Dgw_d. For each row up to the one after the last drawn result, it
' builds an input string from the three previous results and asks F_JH_qujian, F_JH_Kill,
' F_JH_zuhe and F_JH_hot for a zone pattern, a kill list, pair combinations and hot numbers. Each
' of these is marked "√" or "×" against that row's numbers, and right and wrong runs are tracked
' per check as rows are added. A second pass over the grid colours misses and counts hits. Summary
' rows are then appended with the period count, hits, hit rate and longest runs, while Cmb_d_q
' limits how many recent rows are shown and Bar reports progress.
Imports System.Drawing.Color
Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

    Private Sub S_YC_Nf()
        '分析 热度 连错 数字 杀 函数            
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0
        Dim X, N, J1, k1, N2 As Integer
        Dim j, k, kj, N1, C1, D1, Z1, H1 As Integer
        Dim start_no As Integer      '开始行号

        start_no = 0
        j = 0
        k = 0
        C1 = 0
        D1 = 0
        Z1 = 0
        H1 = 0
        J1 = 0
        N1 = 0
        start_no = 0
        '判断取的数据行数是否大于原始数据的行数

        For k1 = Dgw_d.RowCount - 1 To 0 Step -1
            ' Scans upward for the last row with a result and sets start_no to the row below it,
            ' the pending period. If that row is the grid's final row, the index below is out of
            ' range, so the scan keeps going upward and start_no lands on a drawn row; with no
            ' result at all it stays 0.
            If Dgw_d.Rows(k1).Cells(1).Value.ToString <> vbNullString Then
                If Not (k1 + 1) > (Dgw_d.RowCount - 1) Then
                    start_no = k1 + 1
                    Exit For
                End If
            End If
        Next
        '设置列数 
        Dim c00(10) As DataGridViewTextBoxColumn

        ' c00 has indices 0 to 10, giving eleven columns: period, drawn numbers, four
        ' prediction/verdict pairs in columns 2-9, and the hot-number hit count in column 10.
        For k1 = 0 To c00.Length - 1
            c00(k1) = New DataGridViewTextBoxColumn()
            Dgw_v.Columns.Add(c00(k1))
        Next
        Dgw_v.Columns(0).Width = 60
        Dgw_v.Columns(1).Width = 100
        Dgw_v.Columns(2).Width = 50
        Dgw_v.Columns(4).Width = 70
        Dgw_v.Columns(6).Width = 105
        Dgw_v.Columns(8).Width = 140

        Dgw_v.Columns(0).DefaultCellStyle.BackColor = PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Bisque
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Red
        Dgw_v.Columns(Dgw_v.ColumnCount - 1).DefaultCellStyle.ForeColor = Red

        Dgw_v.Columns(0).DividerWidth = 1
        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "前区开奖"
        Dgw_v.Columns(2).HeaderText = "杀区间"
        Dgw_v.Columns(4).HeaderText = "通杀号码"
        Dgw_v.Columns(6).HeaderText = "杀组合码"
        Dgw_v.Columns(8).HeaderText = "热出号码"
        Dgw_v.Columns(10).HeaderText = "热出个数"
        Dim tit(4) As String
        tit(0) = "杀区间"
        tit(1) = "通杀号码"
        tit(2) = "杀组合码"
        tit(3) = "热出号码"
        tit(4) = "热出个数"

        k1 = 0
        ' N1 takes 2, 4, 6 and 8, so tit(0) to tit(3) title the four prediction columns and each
        ' following odd column becomes a verdict column; column 10 keeps the header set above.
        For N1 = 2 To Dgw_v.ColumnCount - 3 Step 2
            k1 = k1 + 1
            Dgw_v.Columns(N1).HeaderText = tit(k1 - 1)
            Dgw_v.Columns(N1 + 1).DividerWidth = 1
            Dgw_v.Columns(N1 + 1).Width = 45
            Dgw_v.Columns(N1 + 1).HeaderText = "验证"
            Dgw_v.Columns(N1).DefaultCellStyle.ForeColor = Blue
            Dgw_v.Columns(N1).DefaultCellStyle.BackColor = LightBlue
            Dgw_v.Columns(N1 + 1).DefaultCellStyle.ForeColor = Red

        Next

        Dim Q, r, z10, Z2, Z3 As String
        Q = ""
        r = ""
        ' Fixed digit string used as predictor input for shown rows with N1 up to 2, where three
        ' earlier results are not available.
        z10 = "678842346784297865128912451587589726749589785259716597163224568975256781594576823634275682467865377572737399"

        z2 = ""
        Z3 = ""
        ' When KJHSDAKW is 0, z2 holds the marker text that replaces predictions in the last rows;
        ' otherwise it stays empty.
        If KJHSDAKW = 0 Then z2 = "[注册]"
        For N = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(N).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        ' kj counts the drawn rows and, together with k, decides which rows are shown below.
        For N = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(N).Cells(1).Value.ToString <> vbNullString Then kj = kj + 1
        Next
        ' k is how many of the latest rows to show: 50 when nothing is chosen, every drawn row for
        ' "全部", and otherwise the chosen number.
        If Cmb_d_q.Text = vbNullString Or Cmb_d_q.Text = "-----" Then
            k = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            k = kj
        Else
            k = Val(Cmb_d_q.Text)
        End If
        Bar.Value = 0
        Bar.Visible = True
        ' One bar step per 100 source rows, matching the H1 Mod 100 update inside the loop.
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1


        ' Index 0-3 in these arrays is the check in verdict columns 3, 5, 7 and 9. B collects the
        ' "√" count in the colouring pass, and the other four hold the runs described at the
        ' verdict loop.
        Dim B(4 - 1), B1(4 - 1), Z(4 - 1), S(4 - 1), S1(4 - 1) As Integer ' 当前许中连对 连错 
        Dim W(6 - 1), W1(3 - 1) As Integer
        '开始 
        k1 = 0
        Dim K2, K3, K4, K5, N7, N9, N8, N11, N12 As Integer
        ' Runs through start_no inclusive, so the pending period, whose result cell is empty, also
        ' gets a row of predictions.
        For N1 = 0 To start_no
            H1 = H1 + 1
            k1 = k1 + 1
            Q = ""
            r = ""
            ' k1 is the 1-based row position, so only the last positions are filled: with kj = 200
            ' and k = 50, rows from k1 = 151 on are shown, which is N1 from 150.
            If k1 > kj - k Then
                If Dgw_d.Rows(N1).Cells(1).Value.ToString <> vbNullString Then J1 = J1 + 1
                Q = Dgw_d.Rows(N1).Cells(0).Value.ToString
                r = Dgw_d.Rows(N1).Cells(1).Value.ToString

                Dim strK As String
                K2 = 0
                K3 = 0
                K4 = 0
                K5 = 0
                strK = ""
                N12 = r.Length
                ' Numbers sit every 3 characters as two digits, and each is binned into 1-12,
                ' 13-24 or 25 and up to give the zone pattern strK. For example, "03 15 22 27 33"
                ' gives 1-2-2, and an empty result gives 0-0-0.
                For N = 1 To N12 Step 3
                    If Val(Mid(r, N, 2)) < 13 Then
                        K2 = K2 + 1
                    ElseIf Val(Mid(r, N, 2)) > 12 And Val(Mid(r, N, 2)) < 25 Then
                        K3 = K3 + 1
                    Else
                        K4 = K4 + 1
                    End If
                Next
                strK = K2.ToString & "-" & K3.ToString & "-" & K4.ToString
                ' The input joins the results of rows N1-1, N1-3 and N1-2 in that order; requiring
                ' N1 > 2 keeps N1-3 inside the grid.
                If N1 > 2 Then
                    z10 = Dgw_d.Rows(N1 - 1).Cells(1).Value.ToString & Dgw_d.Rows(N1 - 3).Cells(1).Value.ToString & Dgw_d.Rows(N1 - 2).Cells(1).Value.ToString
                End If
                z10 = KFun.F_StrN(z10)
                Dim z33(7) As String

                ' Even slots of z33 hold predictions and odd slots hold their verdicts. The kill
                ' list z33(2) is also passed to the combination and hot predictors, so F_JH_Kill
                ' has to run before them.
                z33(0) = F_JH_qujian(z10)
                z33(2) = F_JH_Kill(z10)
                z33(4) = F_JH_zuhe(z10, z33(2))
                z33(6) = F_JH_hot(z10, z33(2))
                K4 = 0
                ' The zone prediction is a pattern to rule out, so a match with the drawn pattern
                ' counts as a miss.
                If z33(0) = strK Then K4 = 1
                If K4 > 0 Then
                    z33(1) = "×"
                Else
                    z33(1) = "√"
                End If
                K4 = 0
                N12 = r.Length
                ' Any drawn number found in the kill list makes the kill check a miss; K4 is the
                ' number of such hits.
                For N = 1 To N12 Step 3
                    For N7 = 1 To z33(2).Length Step 3
                        If Mid(r, N, 2) = Mid(z33(2), N7, 2) Then K4 = K4 + 1
                    Next
                Next
                W1(K4) = W1(K4) + 1

                If K4 > 0 Then
                    z33(3) = "×"
                Else
                    z33(3) = "√"
                End If
                K4 = 0
                Dim K7, K8, K9 As Integer
                K7 = 0
                K8 = 0
                K9 = 0
                N12 = r.Length
                For N = 1 To N12 Step 3
                    Dim z44 As String = Mid(r, N, 2)
                    ' z33(4) is read as three pairs: with N7 = 1 and 4, the pairs sit at
                    ' characters 1/4, 7/10 and 13/16. A pair fails only when both of its numbers
                    ' were drawn, so for "01 02 03 04 05 06" a draw holding 01 and 02 gives K7 = 2
                    ' and a "×".
                    For N7 = 1 To 5 Step 3
                        If z44 = Mid(z33(4), N7, 2) Then K7 = K7 + 1
                        If z44 = Mid(z33(4), N7 + 6, 2) Then K8 = K8 + 1
                        If z44 = Mid(z33(4), N7 + 12, 2) Then K9 = K9 + 1
                    Next
                Next
                If K7 = 2 Then K7 = 1 Else K7 = 0
                If K8 = 2 Then K8 = 1 Else K8 = 0
                If K9 = 2 Then K9 = 1 Else K9 = 0
                K4 = K7 + K8 + K9
                If K4 > 0 Then
                    z33(5) = "×"
                Else
                    z33(5) = "√"
                End If
                K4 = 0
                K2 = 0

                N12 = r.Length
                For N = 1 To N12 Step 3

                    For N7 = 1 To z33(6).Length Step 3
                        If Mid(r, N, 2) = Mid(z33(6), N7, 2) Then K2 = K2 + 1
                    Next
                Next
                W(K2) = W(K2) + 1
                ' The hot check passes only when 1 to 4 drawn numbers are among the hot list. K2
                ' is also the value written into column 10.
                If K2 = 0 Or K2 > 4 Then K4 = 1
                If K4 > 0 Then
                    z33(7) = "×"
                Else
                    z33(7) = "√"
                End If
                ' A value of 1 fills every shown row. Any other value fills only rows more than
                ' two before start_no, and writes just the period, numbers and z2 into the rest.
                If KJHSDAKW = 1 Then

                    Dgw_v.Rows.Add(Q, r)
                    If Dgw_d.Rows(N1).Cells(1).Value.ToString <> vbNullString Then
                        ' X maps verdict slots 1, 3, 5, 7 to checks 0-3. Z and S are the current
                        ' right and wrong runs of the drawn rows. B1 and S1 keep their longest, taken
                        ' when the opposite verdict ends a run; the runs still open are taken in when
                        ' shown.
                        For N = 1 To z33.Length - 1 Step 2
                            X = (N + 1) / 2 - 1
                            If z33(N) = "×" Then
                                If Z(X) >= B1(X) Then B1(X) = Z(X)
                                Z(X) = 0
                                S(X) = S(X) + 1
                            Else
                                If S(X) >= S1(X) Then S1(X) = S(X)
                                S(X) = 0
                                Z(X) = Z(X) + 1
                            End If
                        Next
                        D1 = D1 + 1
                        Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Dgw_v.ColumnCount - 1).Value = K2
                        For N = 2 To Dgw_v.ColumnCount - 2
                            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(N).Value = z33(N - 2)
                        Next
                    Else
                        ' On the pending row, predictions are shown with "?" verdicts, column 10
                        ' stays empty and the run counters are left untouched.
                        For N = 2 To Dgw_v.ColumnCount - 3 Step 2
                            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(N).Value = z33(N - 2)
                            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(N + 1).Value = "?"
                        Next
                    End If

                Else
                    If N1 < (start_no - 2) Then
                        Dgw_v.Rows.Add(Q, r)
                        For N = 1 To z33.Length - 1 Step 2
                            X = (N + 1) / 2 - 1
                            If z33(N) = "×" Then
                                If Z(X) >= B1(X) Then B1(X) = Z(X)
                                Z(X) = 0
                                S(X) = S(X) + 1
                            Else
                                If S(X) >= S1(X) Then S1(X) = S(X)
                                S(X) = 0
                                Z(X) = Z(X) + 1
                            End If
                        Next

                        If Dgw_d.Rows(N1).Cells(1).Value.ToString <> vbNullString Then
                            D1 = D1 + 1
                            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(Dgw_v.ColumnCount - 1).Value = K2
                            For N = 2 To Dgw_v.ColumnCount - 2
                                Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(N).Value = z33(N - 2)
                            Next
                        Else
                            For N = 2 To Dgw_v.ColumnCount - 3 Step 2
                                Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(N).Value = z33(N - 2)
                                Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(N + 1).Value = "?"
                            Next
                        End If
                    Else

                        Dgw_v.Rows.Add(Q, r, z2)

                    End If


                End If
            End If
            ' H1 counts every source row, shown or not, so the bar keeps pace with Bar.Maximum.
            If H1 Mod 100 = 0 Then
                C1 = C1 + 1
                Bar.Value = C1
            End If
        Next


        Bar.Value = 0
        Bar.Visible = False

        ' The last row added is the last one the loop reached, normally the pending period, and it
        ' is highlighted.
        For N = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(N).Style.BackColor = PaleGreen
        Next
        ' Stops before the pending row so its "?" marks are not counted. B counts the "√" cells,
        ' so the marker rows add none.
        For N = 0 To Dgw_v.RowCount - 2
            For N1 = 3 To Dgw_v.ColumnCount - 1 Step 2
                If Dgw_v.Rows(N).Cells(N1).Value = "×" Then
                    Dgw_v.Rows(N).Cells(N1).Style.ForeColor = Color.Black
                    Dgw_v.Rows(N).Cells(N1).Style.BackColor = Color.LightGray
                ElseIf Dgw_v.Rows(N).Cells(N1).Value = "√" Then
                    B((N1 - 1) / 2 - 1) = B((N1 - 1) / 2 - 1) + 1
                End If
            Next
        Next

        ' Column 10 defaults to red, so a zero hot count is set apart in black.
        For N = 0 To Dgw_v.RowCount - 2
            If Dgw_v.Rows(N).Cells(Dgw_v.ColumnCount - 1).Value = "0" Then Dgw_v.Rows(N).Cells(Dgw_v.ColumnCount - 1).Style.ForeColor = Color.Black
        Next

        ' D1 counts the drawn rows that got verdicts, and it is the base for the hit rate.
        Dgw_v.Rows.Add("统计期", D1)
        k1 = 0
        For N = 3 To Dgw_v.ColumnCount - 1 Step 2
            k1 = k1 + 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(N - 1).Value = tit(k1 - 1)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(N - 1).Style.BackColor = Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(N - 1).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(N).Value = "验证"
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(N).Style.BackColor = Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(N).Style.ForeColor = Color.Blue
        Next

        Dgw_v.Rows.Add("当前:", "正确期数")
        For N = 3 To Dgw_v.ColumnCount - 1 Step 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(N).Value = B((N - 1) / 2 - 1)
        Next

        Dgw_v.Rows.Add("", "当前胜率")
        For N = 3 To Dgw_v.ColumnCount - 1 Step 2
            ' The hit rate is B over D1 as a whole percent padded to two characters; for example,
            ' 30 hits in 50 periods gives "60%".
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(N).Value = Format(B((N - 1) / 2 - 1) / D1 * 100, "0").PadLeft(2) & "%"
        Next
        ' A blank spacer row separates the rate row from the run rows.
        Dgw_v.Rows.Add()
        Dgw_v.Rows.Add("", "最大连错")
        For N = 3 To Dgw_v.ColumnCount - 1 Step 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(N).Value = Math.Max(S1((N - 1) / 2 - 1), S((N - 1) / 2 - 1)).ToString.PadLeft(3)
        Next

        Dgw_v.Rows.Add("", "最大连对")
        For N = 3 To Dgw_v.ColumnCount - 1 Step 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(N).Value = Math.Max(B1((N - 1) / 2 - 1), Z((N - 1) / 2 - 1)).ToString.PadLeft(3)
        Next
        ' Colours the last five rows (both run rows, the spacer, the rate row and the hit-count
        ' row), leaving out the 统计期 row above them.
        For N = Dgw_v.RowCount - 1 To Dgw_v.RowCount - 5 Step -1
            For N2 = 0 To Dgw_v.ColumnCount - 1
                Dgw_v.Rows(N).Cells(N2).Style.BackColor = Color.Khaki
            Next
        Next
        ' Selecting the first cell of the last row scrolls the grid down to the summary.
        If Dgw_v.ColumnCount > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)

    End Sub

End Class
