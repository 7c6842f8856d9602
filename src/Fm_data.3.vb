' Builds chart views in the Dgw_v grid from draw history rows held in Dgw_d, plus a click-driven
' marking aid and a table of number pairs. Each chart builder clears Dgw_v, keeps only the most
' recent rows chosen in Cmb_d_q (50 when unset), writes ● marks or counts per number column, and
' then appends footer rows: 开奖期, a 统计期 row whose numbered cells are painted Gainsboro, a 次数 row,
' and in the miss view a 历史最大遗漏 row. Dgw_v_CellClick depends on that footer layout, finding rows
' by their offset from the end and the first Gainsboro cell. The Bar progress bar is shown and
' advanced every 100 rows while a chart is filled.
Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds Dgw_v as a plain three-column listing (期号, front numbers, back numbers) of the rows
    ''' in Dgw_d whose back-number cell is non-empty, limited to the most recent no_YL of them.
    ''' </summary>
    Private Sub S_addcolumn_zs_h(ByVal colu As Integer)
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0
        Dim i As Integer
        Dim Scount As Integer = 0
        Dim Scount2 As Integer = 0
        Dim no_YL As Integer
        ' The array has colu + 1 slots, so colu + 1 columns are added; columns 0 to 2 are styled
        ' below, so colu must be at least 2.
        Dim col(colu) As DataGridViewTextBoxColumn

        For i = 0 To col.Length - 1
            col(i) = New DataGridViewTextBoxColumn()
            Dgw_v.Columns.Add(col(i))
        Next

        Dgw_v.Columns(0).Width = 60
        Dgw_v.Columns(1).Width = 105
        Dgw_v.Columns(2).Width = 60
        Dgw_v.Columns(0).DividerWidth = 1
        Dgw_v.Columns(2).DividerWidth = 1
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.Pink

        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "前区开奖"
        Dgw_v.Columns(2).HeaderText = "后区"

        ' Comparing a string to Nothing in VB treats Nothing as "", so this counts rows with
        ' non-empty text in cell 2; the total sets the window below.
        For i = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(i).Cells(2).Value.ToString <> Nothing Then
                Scount = Scount + 1
            End If
        Next

        ' Window size: 50 when the combo is empty or "-----", every filled row for 全部, otherwise
        ' Val of the text, which gives 0 and so no rows for non-numeric text.
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            no_YL = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            no_YL = Scount
        Else
            no_YL = Val(Cmb_d_q.Text)
        End If

        Dim HM As String
        Dim F_HM As String
        Dim R_HM As String

        For i = 0 To Dgw_d.RowCount - 1
            HM = ""
            F_HM = ""
            R_HM = ""

            If Dgw_d.Rows(i).Cells(2).Value.ToString <> Nothing Then
                Scount2 = Scount2 + 1
                HM = Dgw_d.Rows(i).Cells(0).Value
                F_HM = Dgw_d.Rows(i).Cells(1).Value
                R_HM = Dgw_d.Rows(i).Cells(2).Value

                ' Keeps the last no_YL filled rows, e.g. Scount 120 and no_YL 50 copies filled
                ' rows 71 to 120; a window of Scount or more copies all of them.
                If Scount2 > Scount - no_YL Then
                    Dgw_v.Rows.Add(HM, F_HM, R_HM)
                End If
            End If
        Next

        For i = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Dgw_v.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next

        ' Rows are ordered by the 期号 column after copying, whatever their order in Dgw_d.
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

    End Sub
    ''' <summary>
    ''' Toggles a ● mark in the 开奖期 footer row for the charts named in List_a, finding the footer
    ''' rows by counting back from the last grid row.
    ''' </summary>
    Private Sub Dgw_v_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Dgw_v.CellClick
        Dim i As Integer
        Dim ti As Integer = 0
        Dim col_i As Integer = 0
        ' Mid from position 4 drops the first three characters of the label, leaving the chart
        ' name compared below.
        Dim AL As String = Mid(lb_wn_data.Text, 4, lb_wn_data.Text.Length)
        ' 后区形态 ends with only its 开奖期 row and the numbered row, two rows lower than a miss view.
        Dim xt As Integer = If(AL = "后区形态", 2, 0)
        ' Mono raises CellClick before it selects the clicked cell, so the clicked cell is selected here.
        If e.RowIndex >= 0 And e.ColumnIndex >= 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(e.RowIndex).Cells(e.ColumnIndex)
        ' Only these chart names enable marking; ti stays 0 for any other label and the click
        ' changes nothing.
        Dim List_a() As String = {"前区开奖", "号遗漏", "尾遗漏", "常规个数", "和值分组", "号码分段", "散度", "偏度", "跨度", "AC值", "边距", "间距", "间距合", "边距合", _
                                  "尾位积合", "开奖合", "1/5位合", "前3位合", "中3位合", "后3位合", "2/4位差", "向心指数", "对称指数", "聚合指数", "同位波动指数", "综合复杂指数", _
                                  "后区开奖", "后号遗漏", "后尾遗漏", "定位开奖", "定位遗漏", "和值", "合值", "尾差", "后区跨度", "后区边距", "后区形态", "五行", "后区五行"}

        For i = 0 To List_a.Length - 1
            If AL = List_a(i) Then
                ti = ti + 1
                Exit For
            End If
        Next

        If ti > 0 Then
            ' col_i is the first column whose numbered footer cell is Gainsboro, so the 期号 and
            ' draw-text columns before it are never toggled; if none is found col_i stays 0.
            For i = 0 To Dgw_v.ColumnCount - 1
                If AL = "前区开奖" Or AL = "后区开奖" Or AL = "定位开奖" Then
                    If Dgw_v.Rows(Dgw_v.RowCount - 2).Cells(i).Style.BackColor = Color.Gainsboro Then
                        col_i = i
                        Exit For
                    End If
                Else
                    If Dgw_v.Rows(Dgw_v.RowCount - 3 + xt).Cells(i).Style.BackColor = Color.Gainsboro Then
                        col_i = i
                        Exit For
                    End If
                End If
            Next
        End If

        ' Any cell of the mark row that is selected and lies at or right of col_i is toggled: an
        ' empty one gets a magenta ●, a filled one is emptied.
        If Dgw_v.RowCount >= 2 Then
            If ti > 0 Then
                ' The click toggles ● in the 开奖期 row, three rows from the end here, four in
                ' miss views and two in 后区形态. Clearing Selected lets the next click on the same
                ' cell toggle it back.
                If AL = "前区开奖" Or AL = "后区开奖" Or AL = "定位开奖" Then
                    For i = col_i To Dgw_v.ColumnCount - 1
                        If Dgw_v.Rows(Dgw_v.RowCount - 3).Cells(i).Selected = True Then
                            If Dgw_v.Rows(Dgw_v.RowCount - 3).Cells(i).Value = Nothing Then
                                Dgw_v.Rows(Dgw_v.RowCount - 3).Cells(i).Value = "●"
                                Dgw_v.Rows(Dgw_v.RowCount - 3).Cells(i).Style.ForeColor = Color.Magenta
                                Dgw_v.Rows(Dgw_v.RowCount - 3).Cells(i).Selected = False
                            Else
                                Dgw_v.Rows(Dgw_v.RowCount - 3).Cells(i).Value = Nothing
                                Dgw_v.Rows(Dgw_v.RowCount - 3).Cells(i).Selected = False
                            End If
                        End If
                    Next
                Else
                    For i = col_i To Dgw_v.ColumnCount - 1
                        If Dgw_v.Rows(Dgw_v.RowCount - 4 + xt).Cells(i).Selected = True Then
                            If Dgw_v.Rows(Dgw_v.RowCount - 4 + xt).Cells(i).Value = Nothing Then
                                Dgw_v.Rows(Dgw_v.RowCount - 4 + xt).Cells(i).Value = "●"
                                Dgw_v.Rows(Dgw_v.RowCount - 4 + xt).Cells(i).Style.ForeColor = Color.Magenta
                                Dgw_v.Rows(Dgw_v.RowCount - 4 + xt).Cells(i).Selected = False
                            Else
                                Dgw_v.Rows(Dgw_v.RowCount - 4 + xt).Cells(i).Value = Nothing
                                Dgw_v.Rows(Dgw_v.RowCount - 4 + xt).Cells(i).Selected = False
                            End If
                        End If
                    Next
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Resets HTB, dropping its rows and columns, and leaves one String column named zix for the
    ''' rows added next.
    ''' </summary>
    Private Sub S_Cln_TZ()
        HTB.Reset()
        HTB.Columns.Add("zix", Type.GetType("System.String"))
    End Sub
    ''' <summary>
    ''' Fills HTB with every unordered pair of numbers 1 to 12, smaller first: xv runs 1 to 11 and
    ''' only yv above xv is kept, giving 11 + 10 + … + 1 = 66 rows from "01 02" to "11 12".
    ''' </summary>
    Private Sub S_HQ_Touzu()
        S_Cln_TZ()
        Dim xv, yv As Integer
        Dim rv As String = ""
        xv = 1
        Do
            yv = 2
            Do
                If xv < yv Then
                    ' Both numbers are zero-padded to two digits and joined by one space, e.g. 3
                    ' and 10 become "03 10".
                    rv = xv.ToString("00") & " " & yv.ToString("00")
                    HTB.Rows.Add(rv)
                End If
                yv = yv + 1
            Loop While yv <= 12
            xv = xv + 1
        Loop While xv <= 11
    End Sub

    ''' <summary>
    ''' Marks the drawn front numbers of each row already in Dgw_v with a red ● in columns 2 to 36,
    ''' counts each number's draws, and appends the footer rows.
    ''' </summary>
    Private Sub S_zs_jb()
        S_addcolumn_zs(36) '生成条目列
        Dim i, j As Integer 'i为列,j为行
        Dim v_i As Integer = 0 '统计总行数
        Dim v_sl As Integer = 0 '统计执行进度
        Dim v_r As String 'v_r："001 02 03 04 05"
        Dim v As Integer 'v为转化成的整数

        ' Column i shows number i - 1, so columns 2 to 36 are headed 01 to 35.
        For i = 2 To Dgw_v.ColumnCount - 1 '从“1”到最后一列，序号依次加一
            Dgw_v.Columns(i).HeaderText = (i - 1).ToString("#00")
        Next

        ' Dividers on columns 6, 11, 16 … fall after numbers 05, 10, 15 …, splitting the numbers
        ' into groups of five.
        For i = 6 To Dgw_v.ColumnCount - 1 Step 5
            Dgw_v.Columns(i).DividerWidth = 1 '每5列加个分割线
        Next

        ' Columns 7–11, 17–21 and 27–31 hold numbers 06–10, 16–20 and 26–30; tinting them
        ' alternates the groups of five.
        For i = 7 To 11

            Dgw_v.Columns(i).DefaultCellStyle.BackColor = Color.LightBlue
            Dgw_v.Columns(i + 10).DefaultCellStyle.BackColor = Color.LightBlue
            Dgw_v.Columns(i + 20).DefaultCellStyle.BackColor = Color.LightBlue
        Next

        ' Repaints the form before the long loop so the new headers show while rows are filled.
        Call Me.Update()
        Bar.Value = 0
        Bar.Visible = True
        ' One bar step per 100 rows, e.g. 250 rows gives Maximum 3 and the value reaches 2.
        Bar.Maximum = Int(Dgw_v.RowCount / 100) + 1 '移动进度条
        v_r = ""
        Dim v_m1(35) As Integer '统计次数
        For j = 0 To Dgw_v.RowCount - 1 '行
            v_i = v_i + 1 ' 每100期加1，用于移动进度条
            v_r = Dgw_v.Rows(j).Cells(1).Value.ToString 'v_r为第一列内容
            Dim k(5) As Integer
            Dim k_i As Integer = 0
            ' Numbers are read two characters at every third position, e.g. "03 11 17 25 33" gives
            ' k(1..5) = 3, 11, 17, 25, 33; k has room for five numbers.
            For i = 1 To v_r.Length Step 3

                v = Val(Mid(v_r, i, 2)) '将v_r分段，并转化成整数

                k_i = k_i + 1 '把分割的号码转化为数组
                k(k_i) = v
                v_m1(v) = v_m1(v) + 1
            Next

            ' A number n drawn in this row is marked in column n + 1, matching the headers.
            For i = 1 To 35
                For n = 1 To 5
                    If k(n) = i Then
                        Dgw_v.Rows(j).Cells(i + 1).Value = "●"
                        Dgw_v.Rows(j).Cells(i + 1).Style.ForeColor = Color.Red
                    End If

                Next
            Next

            If v_i Mod 100 = 0 Then
                v_sl = v_sl + 1
                Bar.Value = v_sl
                Bar.PerformStep()
            End If
        Next

        ' 开奖期 starts blank and is the row the cell-click handler marks; the 统计期 row holds the row
        ' count and its Gainsboro numbered cells let the handler find the first number column.
        Dgw_v.Rows.Add("开奖期", "【点击可模拟】") '加入两行显示号码出现次数
        Dgw_v.Rows.Add("统计期", v_i)
        For i = 2 To Dgw_v.ColumnCount - 1 '从1开始，最后一列
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = (i - 1).ToString("00")
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Gainsboro
        Next

        Dgw_v.Rows.Add("", "次数→")
        For i = 2 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = v_m1(i - 1)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.PaleGreen
        Next

        Bar.Value = 0
        Bar.Visible = False

        ' Moving the current cell to the last row scrolls the grid to the footer rows.
        If Dgw_v.RowCount > 0 Then
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If

    End Sub

    ''' <summary>
    ''' Builds the front-number miss chart: for every history row it tracks how many rows have
    ''' passed since each number 1 to 35 was last drawn, then shows those counts for the rows in the
    ''' chosen window.
    ''' </summary>
    Private Sub S_zs_yl()
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0

        Dim i, j As Integer 'i为行,j为列
        Dim v As Integer 'v为转化成的整数

        ' 37 columns: 期号, the draw text, and one column per number 1 to 35.
        Dim col(36) As DataGridViewTextBoxColumn

        For i = 0 To col.Length - 1
            col(i) = New DataGridViewTextBoxColumn()
            Dgw_v.Columns.Add(col(i))
        Next

        Dgw_v.Columns(0).Width = 55
        Dgw_v.Columns(1).Width = 105
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red

        Dgw_v.Columns(0).DividerWidth = 1
        Dgw_v.Columns(1).DividerWidth = 1
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque

        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "前区开奖"

        For i = 2 To Dgw_v.ColumnCount - 1 '从“1”到最后一列，序号依次加一
            Dgw_v.Columns(i).HeaderText = (i - 1).ToString("#00")
        Next

        For i = 6 To Dgw_v.ColumnCount - 1 Step 5
            Dgw_v.Columns(i).DividerWidth = 1 '每5列加个分割线
        Next

        For i = 7 To 11
            Dgw_v.Columns(i).DefaultCellStyle.BackColor = Color.LightBlue
            Dgw_v.Columns(i + 10).DefaultCellStyle.BackColor = Color.LightBlue
            Dgw_v.Columns(i + 20).DefaultCellStyle.BackColor = Color.LightBlue
        Next

        ' Starting miss counts for each number; each is incremented like any other count until the
        ' number's first draw sets it to 0.
        Dim NO_Y(35) As Integer
        NO_Y(1) = 12
        NO_Y(2) = 1
        NO_Y(3) = 0
        NO_Y(4) = 3
        NO_Y(5) = 11
        NO_Y(6) = 8
        NO_Y(7) = 16
        NO_Y(8) = 9
        NO_Y(9) = 2
        NO_Y(10) = 8
        NO_Y(11) = 0
        NO_Y(12) = 1
        NO_Y(13) = 1
        NO_Y(14) = 4
        NO_Y(15) = 7
        NO_Y(16) = 4
        NO_Y(17) = 0
        NO_Y(18) = 10
        NO_Y(19) = 0
        NO_Y(20) = 0
        NO_Y(21) = 0
        NO_Y(22) = 15
        NO_Y(23) = 8
        NO_Y(24) = 3
        NO_Y(25) = 1
        NO_Y(26) = 8
        NO_Y(27) = 18
        NO_Y(28) = 2
        NO_Y(29) = 2
        NO_Y(30) = 0
        NO_Y(31) = 8
        NO_Y(32) = 5
        NO_Y(33) = 0
        NO_Y(34) = 5
        NO_Y(35) = 0


        Dim v_i_count As Integer = 0
        Dim v_zc As Integer = 0
        Dim no_YL As Integer
        Dim v_r_count As Integer = 0
        Dim v_sl As Integer = 0 '统计执行进度
        Dim v_v_count As Integer = 0

        Dim hm As String
        Dim FR_hm As String
        ' Counts rows with non-empty front numbers; the window rule below matches the one in
        ' S_addcolumn_zs_h.
        For i = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then
                v_i_count = v_i_count + 1
            End If
        Next

        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            no_YL = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            no_YL = v_i_count
        Else
            no_YL = Val(Cmb_d_q.Text)
        End If

        Bar.Value = 0
        Bar.Visible = True
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1 '移动进度条

        Dim v_no_count(35) As Integer
        Dim v_max(35) As Integer

        ' All rows are scanned so the counts build up from the start of the history, even though
        ' only the last no_YL filled rows are shown.
        For i = 0 To Dgw_d.RowCount - 1 '行

            hm = ""
            FR_hm = ""
            v_v_count = v_v_count + 1
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then

                v_zc = v_zc + 1

                hm = Dgw_d.Rows(i).Cells(0).Value
                FR_hm = Dgw_d.Rows(i).Cells(1).Value

                For u = 1 To FR_hm.Length Step 3

                    v = Val(Mid(FR_hm, u, 2)) '将FR_hm分段，并转化成整数

                    ' The count a number carries when it is drawn is one finished gap; v_max keeps
                    ' the largest seen per number.
                    If NO_Y(v) >= v_max(v) Then
                        v_max(v) = NO_Y(v)
                    End If

                    ' A drawn number is tagged with KW so the pass below can tell it apart from
                    ' the others.
                    NO_Y(v) = KW


                Next
                ' Tagged numbers go to 0 and all others gain 1, e.g. a number drawn three rows ago
                ' and not since reads 3 here.
                For j = 1 To 35
                    If NO_Y(j) <> KW Then
                        NO_Y(j) += 1

                    Else
                        NO_Y(j) = 0
                    End If
                Next

                ' E.g. 300 filled rows and a window of 50 shows filled rows 251 to 300; 全部 shows
                ' all.
                If v_zc > v_i_count - no_YL Then
                    v_r_count = v_r_count + 1
                    Dgw_v.Rows.Add(hm, FR_hm)
                    For j = 1 To 35
                        If NO_Y(j) = 0 Then
                            v_no_count(j) = v_no_count(j) + 1
                            ' Dgw_v starts empty and gets one row per shown draw, so row v_r_count
                            ' - 1 is the one just added.
                            Dgw_v.Rows(v_r_count - 1).Cells(j + 1).Value = "●"
                            Dgw_v.Rows(v_r_count - 1).Cells(j + 1).Style.ForeColor = Color.Red
                        Else
                            ' Counts of 154 or more show ○ instead of the number.
                            If NO_Y(j) < 154 Then
                                Dgw_v.Rows(v_r_count - 1).Cells(j + 1).Value = NO_Y(j)
                            Else
                                Dgw_v.Rows(v_r_count - 1).Cells(j + 1).Value = "○"

                            End If
                        End If
                    Next

                End If

            End If


            If v_v_count Mod 100 = 0 Then
                v_sl = v_sl + 1
                Bar.Value = v_sl
                Bar.PerformStep()
            End If

        Next

        ' setMaxyl receives the largest finished gaps before the current open runs are folded in
        ' below.
        Call setMaxyl(v_max)

        For i = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Dgw_v.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next

        ' Sorting before the footer rows are added keeps 开奖期, 统计期, 次数 and 历史最大遗漏 at the bottom.
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

        Dgw_v.Rows.Add("开奖期", "【点击可模拟】") '加入两行显示号码出现次数
        Dgw_v.Rows.Add("统计期", v_r_count)
        For i = 2 To Dgw_v.ColumnCount - 1 '从1开始，最后一列
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = (i - 1).ToString("00")
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Gainsboro
        Next

        Dgw_v.Rows.Add("", "次数→")
        For i = 2 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = v_no_count(i - 1)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.PaleGreen
        Next

        Dgw_v.Rows.Add("", "历史最大遗漏")
        For i = 2 To Dgw_v.ColumnCount - 1
            ' The open run since each number's last draw is not in v_max yet, so it is included: a
            ' number undrawn for 40 rows with a past maximum of 30 shows 40.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = Math.Max(v_max(i - 1), NO_Y(i - 1))
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Khaki
        Next

        Bar.Value = 0
        Bar.Visible = False

        ' Selecting the last row scrolls the grid to the footer rows.
        If Dgw_v.RowCount > 0 Then
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If
    End Sub


End Class
