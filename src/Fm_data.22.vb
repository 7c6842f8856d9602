' Generates back-zone kill numbers from earlier draws and back-tests them in a grid. Each F_HQ_
' function mixes its input string with a fixed digit string. It then sums the digits in a fixed
' window of that mix and reduces the sum by a modulus to pick a value. S_YC_Hn12345 walks the rows
' of Dgw_d and builds each row's input from the three rows before it. It runs five of these
' predictors, marks each one against the actual back-zone pair, and fills Dgw_v with the rows
' followed by hit counts, hit rates and longest runs.
Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

    '跨区数字和位码的头球号码生成函数(12 08 10 11 09 07) 二位码
    Function F_HQ_KB(ByVal str As String, ByVal skill As String) As Object
        Dim i As Integer, ab As Integer = 0, c As Integer = 0
        Dim sw(5) As String
        sw(0) = "12" : sw(1) = "08" : sw(2) = "10"
        sw(3) = "11" : sw(4) = "09" : sw(5) = "07"
        Dim sjs As String = "7912415678955974196725666894665976524622688463554689791254648715546126936497489876897455954954978"
        Dim strN As String = ""
        ' The nested loops pair each digit position i of sjs with every later character of str. An
        ' input of n characters gives n(n-1)/2 pairs and a mix n(n-1) long: "abc" yields s1 b s1 c
        ' s2 c, where s1 and s2 are the first two digits of sjs. Positions past the end read as
        ' empty through Mid and count 0 through Val, and a window whose end lies before its start
        ' adds nothing.
        For i = 1 To sjs.Length
            For ii As Integer = 1 To str.Length
                If ii > i Then strN = strN + Mid(sjs, i, 1) + Mid(str, ii, 1)
            Next
        Next
        ' ab is the parity, 0 or 1, of the digits at positions 4 to 41, and it is handed to
        ' KFun.F_SDKr_B with the selected code.
        For i = 4 To 41
            ab = ab + Val(Mid(strN, i, 1))
        Next
        ab = ab Mod 2

        ' c sums from position 9 to four before the end and is reduced mod 6 so it indexes one of
        ' the six entries of sw; a sum of 29 gives 5 and "07".
        For i = 9 To strN.Length - 4
            c = c + Val(Mid(strN, i, 1))
        Next
        c = c Mod 6
        strN = "" : strN = sw(c)
        strN = KFun.F_SDKr_B(strN, skill, 1, ab)
        Return Trim(strN)
    End Function
    '跨区数字和位码的跨度号码生成函数(11 2 9 8 3 6 1 4 5 10 7)
    Function F_HQ_Kua(ByVal str As String) As Object
        Dim i As Integer, c As Integer = 0
        Dim sw As String() = {"11", "2", "9", "8", "3", "6", "1", "4", "5", "10", "7"}
        Dim sjs As String = "78522314245469897334684556787997884785229369782656996865656974679764745559445663456973568989"
        Dim strN As String = ""
        For i = 1 To sjs.Length
            For ii As Integer = 1 To str.Length
                If ii > i Then strN = strN + Mid(sjs, i, 1) + Mid(str, ii, 1)
            Next
        Next
        ' Uses the same pairing as F_HQ_KB, then sums backward from two before the end down to
        ' position 34. Mod 11 indexes the 11 entries of sw, which carry no leading zero so they
        ' can equal the span's Integer.ToString in S_YC_Hn12345. A sum of 47 gives 3 and "8", and
        ' a mix shorter than 36 characters leaves the sum 0 and returns "11".
        For i = strN.Length - 2 To 34 Step -1
            c = c + Val(Mid(strN, i, 1))
        Next
        c = c Mod 11
        strN = sw(c)
        Return Trim(strN)
    End Function
    '跨区和位码的和尾数和号码生成函数
    Function F_HQ_hew(ByVal str As String) As Object
        Dim i As Integer, c As Integer = 0
        Dim sjs As String = "46912348575548795898162343466748978712645657895934556128438797524672341264512389418978544565689516795"
        Dim strN As String = ""
        For i = 1 To sjs.Length
            For ii As Integer = 1 To str.Length
                If ii > i Then strN = strN + Mid(sjs, i, 1) + Mid(str, ii, 1)
            Next
        Next
        ' The window runs from three before the end down to 30, and the sum mod 10 is returned as
        ' one digit; 83 gives "3", and a mix shorter than 33 characters gives "0".
        For i = strN.Length - 3 To 30 Step -1
            c = c + Val(Mid(strN, i, 1))
        Next
        c = c Mod 10
        strN = c.ToString
        Return Trim(strN)
    End Function
    '尾差数位码和号码生成函数
    Function F_HQ_Wca(ByVal str As String) As Object
        Dim i As Integer, c As Integer = 0
        Dim sjs As String = "34346674897871263485755487955629593455645657846912898126451238941897812856568951679438797524672341445"
        Dim strN As String = ""
        For i = 1 To sjs.Length
            For ii As Integer = 1 To str.Length
                If ii > i Then strN = strN + Mid(sjs, i, 1) + Mid(str, ii, 1)
            Next
        Next
        ' The window runs from 30 before the end down to 8, so a mix shorter than 38 characters
        ' leaves the loop empty and returns "0".
        For i = strN.Length - 30 To 8 Step -1
            c = c + Val(Mid(strN, i, 1))
        Next
        c = c Mod 10
        strN = c.ToString
        Return Trim(strN)
    End Function
    '生成奇偶，质合，012路数字组合
    Function F_HQ_xt(ByVal str As String, ByVal kd As String) As Object
        Dim i As Integer, C(1) As Integer
        Dim sjs As String = "497542132278638984671689515798548726654454675548726871659437555478297187165943258646456716526544546951591687985"
        Dim strS As String = ""
        Dim strN As String = ""
        For i = 1 To sjs.Length
            For ii As Integer = 1 To str.Length
                If ii > i Then strS = strS + Mid(sjs, i, 1) + Mid(str, ii, 1)
            Next
        Next
        ' kd chooses one of three pairs of windows, and each choice yields two characters; any
        ' other kd returns an empty string.
        If kd = "奇偶" Then
            For i = 5 To 67
                C(0) = C(0) + Val(Mid(strS, i, 1))
            Next
            For i = 6 To strS.Length - 8
                C(1) = C(1) + Val(Mid(strS, i, 1))
            Next
            ' Each sum is taken mod 10 and then mod 2, so sums 37 and 52 give "10".
            For i = 0 To 1
                C(i) = C(i) Mod 10
                strN = strN & C(i) Mod 2
            Next
        ElseIf kd = "质合" Then
            For i = strS.Length - 7 To 35 Step -1
                C(0) = C(0) + Val(Mid(strS, i, 1))
            Next
            For i = 9 To strS.Length - 30
                C(1) = C(1) + Val(Mid(strS, i, 1))
            Next
            ' Each sum mod 10 goes through KFun.F_zh_int, and the two results are concatenated.
            For i = 0 To 1
                C(i) = C(i) Mod 10
                strN = strN & KFun.F_zh_int(C(i))
            Next
        ElseIf kd = "012" Then
            For i = strS.Length - 11 To 12 Step -1
                C(0) = C(0) + Val(Mid(strS, i, 1))
            Next
            For i = 16 To strS.Length - 29
                C(1) = C(1) + Val(Mid(strS, i, 1))
            Next
            ' Each sum mod 3 gives a digit from 0 to 2, so 40 and 27 give "10".
            For i = 0 To 1
                C(i) = C(i) Mod 3
                strN = strN + C(i).ToString
            Next
        End If

        Return Trim(strN)
    End Function

    ''' <summary>
    ''' Back-tests five kill predictors over the last idq drawn rows of Dgw_d plus the row after
    ''' them, writing one grid row per draw and then a block of statistics. A kill is marked √ when
    ''' the actual value differs from it and × when they match.
    ''' </summary>
    Private Sub S_YC_Hn12345()
        Dgw_v.RowCount = 0 : Dgw_v.ColumnCount = 0
        Dim i As Integer, ii As Integer, iii As Integer, x As Integer
        Dim iyic As Integer = 0, idq As Integer = 0, y As Integer, z As Integer, xh As Integer, xs As Integer = 0
        Dim n1 As Integer = 0, n2 As Integer = 0, tjq As Integer = 0, smax As Integer = 0, xmax As Integer = 0
        ' tjq becomes the row after the lowest non-empty draw row when such a row follows. Exit
        ' For belongs to the single-line If, so a filled last row is passed over and the search
        ' continues upward.
        For i = Dgw_d.RowCount - 1 To 0 Step -1
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then
                If i + 1 <= Dgw_d.RowCount - 1 Then tjq = i + 1 : Exit For
            End If
        Next

        ' The grid has 13 columns: period, front draw and back zone, then five prediction/check
        ' pairs in columns 3 to 12.
        Dim dgwColumn(12) As DataGridViewTextBoxColumn
        For i = 0 To dgwColumn.Length - 1
            dgwColumn(i) = New DataGridViewTextBoxColumn()
            Dgw_v.Columns.Add(dgwColumn(i))
        Next

        Dgw_v.Columns(0).Width = 60
        Dgw_v.Columns(1).Width = 100
        Dgw_v.Columns(2).Width = 45

        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(0).DividerWidth = 1
        Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.Pink
        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "前区开奖"
        Dgw_v.Columns(2).HeaderText = "后区"
        Dim bth As String() = {"杀跨度", "杀和尾", "杀尾差", "杀A位码", "杀B位码"}
        x = 0
        ' i runs 4, 6, 8, 10 and 12, so bth labels columns 3, 5, 7, 9 and 11, and each following
        ' column becomes a check column.
        For i = 4 To Dgw_v.ColumnCount - 1 Step 2
            x += 1 : Dgw_v.Columns(i - 1).HeaderText = bth(x - 1) : Dgw_v.Columns(i).HeaderText = "验证"
        Next
        For i = 3 To Dgw_v.ColumnCount - 2 Step 2
            Dgw_v.Columns(i + 1).DividerWidth = 1
            Dgw_v.Columns(i + 1).Width = 55 : Dgw_v.Columns(i + 1).HeaderText = "验证"
            Dgw_v.Columns(i).DefaultCellStyle.ForeColor = Color.Blue
            Dgw_v.Columns(i).DefaultCellStyle.BackColor = Color.LightBlue
            Dgw_v.Columns(i + 1).DefaultCellStyle.ForeColor = Color.Red
        Next
        Dim QHs As String = ""
        Dim QH As String = ""
        Dim NHou As String = "01 02"
        Dim nQ As String = "01 02 03 04 05"
        Dim sjs As String = "678842346784297865128912451587589726749589785259716597163224568975256781594576823634275682467865377572737399"
        Dim KD As String = ""
        For i = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        For i = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then iyic += 1
        Next

        ' idq is the window size: 50 when nothing is chosen, every drawn row for 全部, and otherwise
        ' the number typed in the box.
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            idq = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            idq = iyic
        Else
            idq = Val(Cmb_d_q.Text)
        End If


        Bar.Value = 0 : Bar.Visible = True
        ' Bar advances once per 100 loop passes, so with 250 rows it reaches 2 against a maximum
        ' of 3.
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1

        Dim Ybc(4) As Integer, Ybze(4) As Integer, Yblz(4) As Integer, Yblc(4) As Integer, Yblz2(4) As Integer
        x = 0
        For i = 0 To tjq
            n2 += 1 : x += 1 : QHs = "" : QH = ""
            If i > 0 Then nQ = Dgw_d.Rows(i - 1).Cells(1).Value.ToString
            ' x equals i+1, so rows with index at least iyic-idq are processed; with 300 drawn
            ' rows and idq 50, that means row 250 onward.
            If x > iyic - idq Then
                If Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then xs += 1
                ' From row 3 on, the input is rows i-1, i-3 and i-2, front then back, in that
                ' order. For rows 0 to 2, sjs carries over from the previous pass, starting from
                ' the literal, and goes through F_StrN again.
                If i > 2 Then
                    sjs = Dgw_d.Rows(i - 1).Cells(1).Value.ToString + Dgw_d.Rows(i - 1).Cells(2).Value.ToString _
                            + Dgw_d.Rows(i - 3).Cells(1).Value.ToString + Dgw_d.Rows(i - 3).Cells(2).Value.ToString _
                            + Dgw_d.Rows(i - 2).Cells(1).Value.ToString + Dgw_d.Rows(i - 2).Cells(2).Value.ToString
                End If
                sjs = KFun.F_StrN(sjs)
                Dim yc(9) As String
                ' KD from F_HQ_Kills is the skill argument shared by F_HQ_KA and F_HQ_KB.
                KD = F_HQ_Kills(sjs)
                QHs = Dgw_d.Rows(i).Cells(0).Value.ToString
                QH = Dgw_d.Rows(i).Cells(1).Value.ToString
                NHou = Dgw_d.Rows(i).Cells(2).Value.ToString
                y = 0 : z = 0 : xh = 0
                ' NHou holds two two-digit numbers with one character between them. For "03 11", y
                ' is the units-digit sum mod 10 (3+1=4), z is the second minus the first (8) and
                ' xh is the units-digit difference (2). These are checked against yc(2), yc(0) and
                ' yc(4).
                y = Val(Mid(NHou, 2, 1)) + Val(Mid(NHou, 5, 1))
                y = y Mod 10
                z = Val(Mid(NHou, 4, 2)) - Val(Mid(NHou, 1, 2))
                xh = Math.Abs(Val(Mid(NHou, 2, 1)) - Val(Mid(NHou, 5, 1)))
                yc(0) = F_HQ_Kua(sjs) : yc(2) = F_HQ_hew(sjs) : yc(4) = F_HQ_Wca(sjs)
                yc(6) = F_HQ_KA(sjs, KD) : yc(8) = F_HQ_KB(sjs, KD)
                Dim tkt As Integer = 0
                ' Each kill is compared as text, so a predictor's string must match the Integer's
                ' ToString exactly.
                If z.ToString = yc(0) Then tkt = 1
                If tkt > 0 Then yc(1) = "×" Else yc(1) = "√"
                tkt = 0
                If y.ToString = yc(2) Then tkt = 1
                If tkt > 0 Then yc(3) = "×" Else yc(3) = "√"
                tkt = 0
                If xh.ToString = yc(4) Then tkt = 1
                If tkt > 0 Then yc(5) = "×" Else yc(5) = "√"
                tkt = 0
                ' The A and B kills are compared with the raw first and second two-character
                ' fields, leading zeros included.
                If Mid(NHou, 1, 2) = yc(6) Then tkt = 1
                If tkt > 0 Then yc(7) = "×" Else yc(7) = "√"
                tkt = 0
                If Mid(NHou, 4, 2) = yc(8) Then tkt = 1
                If tkt > 0 Then yc(9) = "×" Else yc(9) = "√"
                Dgw_v.Rows.Add(New Object() {QHs, QH, NHou})
                ' Only drawn rows update the run counters and smax; an undrawn row shows its
                ' predictions with ? in every check column.
                If Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then
                    For ii = 1 To yc.Length - 1 Step 2
                        ' Maps check positions 1, 3, 5, 7 and 9 to counters 0 to 4. Ybze and Yblc
                        ' hold the current miss and hit runs of the drawn rows, Yblz and Yblz2
                        ' their maxima.
                        iii = (ii + 1) / 2 - 1
                        If yc(ii) = "×" Then

                            ' A maximum run is recorded when the opposite result breaks that run;
                            ' the runs still open at the end are taken in when it is shown.
                            If Yblc(iii) >= Yblz2(iii) Then Yblz2(iii) = Yblc(iii)
                            Yblc(iii) = 0

                            Ybze(iii) += 1

                        Else
                            If Ybze(iii) >= Yblz(iii) Then Yblz(iii) = Ybze(iii)
                            Ybze(iii) = 0
                            Yblc(iii) += 1

                        End If
                    Next
                    ' smax counts the drawn rows in the window and is the divisor for the hit
                    ' rate; it ends equal to xs.
                    smax += 1
                    For ii = 3 To Dgw_v.ColumnCount - 1
                        Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(ii).Value = yc(ii - 3)
                    Next
                Else
                    For ii = 3 To Dgw_v.ColumnCount - 2 Step 2
                        Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(ii).Value = yc(ii - 3)
                        Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(ii + 1).Value = "?"
                    Next
                End If

            End If
            If n2 Mod 100 = 0 Then
                n1 += 1 : Bar.Value = n1
            End If
        Next
        Bar.Value = 0 : Bar.Visible = False
        ' The newest data row is shaded before the statistics rows are appended below it.
        For ii = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(ii).Style.BackColor = Color.PaleGreen
        Next
        ' Only √ counts as a hit, so the undrawn prediction's ? does not and a drawn final row does.
        For i = 0 To Dgw_v.RowCount - 1
            For ii = 4 To Dgw_v.ColumnCount - 1 Step 2
                If Dgw_v.Rows(i).Cells(ii).Value = "×" Then
                    Dgw_v.Rows(i).Cells(ii).Style.ForeColor = Color.Black
                    Dgw_v.Rows(i).Cells(ii).Style.BackColor = Color.LightGray
                ElseIf Dgw_v.Rows(i).Cells(ii).Value = "√" Then
                    ' ii/2-2 maps check columns 4, 6, 8, 10 and 12 to counters 0 to 4.
                    Ybc(ii / 2 - 2) += 1
                End If
            Next
        Next

        ' The 统计期 row also repeats the column labels in columns 3 to 12.
        Dgw_v.Rows.Add(New Object() {"统计期", xs})
        x = 0
        For i = 4 To Dgw_v.ColumnCount - 1 Step 2
            x += 1 : Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i - 1).Value = bth(x - 1)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i - 1).Style.BackColor = Color.Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i - 1).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = "验证"
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Blue
        Next


        Dgw_v.Rows.Add(New Object() {"当前:", "正确期数"})
        For i = 4 To Dgw_v.ColumnCount - 1 Step 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = Ybc(i / 2 - 2)
        Next
        Dgw_v.Rows.Add(New Object() {"", "当前胜率"})
        For i = 4 To Dgw_v.ColumnCount - 1 Step 2
            ' The hit rate is hits over drawn rows as a whole percent, so 40 of 50 gives "80%";
            ' PadLeft(2) aligns single-digit rates.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = Format(Ybc(i / 2 - 2) / smax * 100, "0").PadLeft(2) + "%"
        Next
        Dgw_v.Rows.Add()
        Dgw_v.Rows.Add(New Object() {"", "最大连错"})
        For i = 4 To Dgw_v.ColumnCount - 1 Step 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = Math.Max(Yblz(i / 2 - 2), Ybze(i / 2 - 2)).ToString.PadLeft(3)
        Next
        Dgw_v.Rows.Add(New Object() {"", "最大连对"})
        For i = 4 To Dgw_v.ColumnCount - 1 Step 2
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = Math.Max(Yblz2(i / 2 - 2), Yblc(i / 2 - 2)).ToString.PadLeft(3)
        Next
        ' The five rows from 当前 to 最大连对 are shaded, while the 统计期 row keeps its Gainsboro cells.
        For i = Dgw_v.RowCount - 1 To Dgw_v.RowCount - 5 Step -1
            For ii = 0 To Dgw_v.ColumnCount - 1
                Dgw_v.Rows(i).Cells(ii).Style.BackColor = Color.Khaki
            Next
        Next
        ' Selecting the first cell of the last row scrolls the grid down to the statistics.
        If Dgw_v.ColumnCount > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub
End Class
