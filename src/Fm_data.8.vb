' Builds two gap-analysis tables in the Dgw_v grid from the draw history in Dgw_d: one for a
' selectable index whose values run 0 to 4, and one for five-element classes at five draw
' positions. Both methods follow the same path. They count the non-empty draws, read a row limit
' from Cmb_d_q, and walk every draw while updating per-value gap counters through the KW marker.
' They append only the last L draws to the grid, then add summary rows for hit counts and longest
' gaps. The Bar progress bar steps once per 100 source rows and is hidden at the end, and each
' call rebuilds Dgw_v from nothing.
Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form


#Region "指数和五行"


    '  比例、指数走势
    Private Sub S_zs_toHeart(ByVal s As Integer)
        ' Rebuilds Dgw_v as a gap chart for one index chosen by s (0 to 4). Each draw's index
        ' value kq picks one of five columns, and every other column shows how many draws have
        ' passed since that value last appeared.
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0
        Dim m, n As Integer, kq As Integer = 0, zs As String = ""
        ' kh1 seeds the "previous draw" passed to F_boli and F_Acss, so the first row has
        ' something to compare against; later rows overwrite it with the row above.
        Dim kh1 As String = "01 02 03 04 05", kh2 As String = "", Ks As String = ""
        ' For s outside 0 to 4, zs stays empty and kq stays 0, so every draw is counted as a hit
        ' in column "0".
        If s = 0 Then
            zs = "向心指数"
        ElseIf s = 1 Then
            zs = "对称指数"
        ElseIf s = 2 Then
            zs = "聚合指数"
        ElseIf s = 3 Then
            zs = "同位波动指数"
        ElseIf s = 4 Then
            zs = "综合复杂指数"
        End If

        ' Eight columns: period, draw, index value, then columns 3 to 7 for the five possible kq
        ' values.
        Dim col(7) As DataGridViewTextBoxColumn
        For m = 0 To col.Length - 1
            col(m) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(col(m))
        Next
        Dgw_v.Columns(0).Width = 55
        Dgw_v.Columns(1).Width = 110
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(0).DividerWidth = 1
        Dgw_v.Columns(1).DividerWidth = 1
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "前区开奖"
        Me.Update()
        Dgw_v.Columns(2).DividerWidth = 1
        Dgw_v.Columns(2).HeaderText = zs
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightBlue
        Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue
        ' Headers 0 to 4 match the kq value that column m - 3 tracks.
        For m = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(m).HeaderText = (m - 3).ToString
            Dgw_v.Columns(m).DefaultCellStyle.ForeColor = Color.DarkGray
        Next

        Dim i As Integer = 0, j As Integer = 0, k As Integer = 0, p As Integer = 0, t As Integer = 0, L As Integer = 0
        Dim qh As String = "", kj As String = "", py As Integer

        ' Comparing a String with Nothing in VB treats Nothing as "", so i counts rows whose draw
        ' cell is non-empty.
        For m = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(m).Cells(1).Value.ToString <> Nothing Then
                i = i + 1
            End If
        Next

        ' Empty or "-----" shows 50 draws and "全部" shows all of them. Otherwise Val parses the
        ' text, and non-numeric text gives 0, so no data rows pass the window test below.
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            L = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            L = i
        Else : L = Val(Cmb_d_q.Text)
        End If
        Me.Bar.Value = 0
        Me.Bar.Visible = True
        ' k advances once per 100 rows, so it peaks at Int(RowCount/100). With 250 rows, Maximum
        ' is 3 and k reaches 2.
        Me.Bar.Maximum = Int(Me.Dgw_d.RowCount / 100) + 1

        ' a holds the current gap per value, b the longest gap seen, and c the hits inside the
        ' displayed window only.
        Dim a(4) As Integer
        Dim b(4) As Integer
        Dim c(4) As Integer

        For m = 0 To Dgw_d.RowCount - 1
            t = t + 1
            kq = 0
            ' Taken from the row directly above even when that row has an empty draw cell.
            If m > 0 Then kh1 = Dgw_d.Rows(m - 1).Cells(1).Value.ToString
            If Dgw_d.Rows(m).Cells(1).Value.ToString <> Nothing Then
                j = j + 1
                qh = Dgw_d.Rows(m).Cells(0).Value
                kj = Dgw_d.Rows(m).Cells(1).Value
                If s = 0 Then
                    kq = KFun.F_ToHeart(kj)
                ElseIf s = 1 Then
                    kq = KFun.F_symmetry(kj)
                ElseIf s = 2 Then
                    kq = KFun.F_Polymerize(kj)
                ElseIf s = 3 Then
                    kq = KFun.F_boli(kj, kh1)
                ElseIf s = 4 Then
                    kq = KFun.F_Acss(kj, kh1)
                End If
                ' b(kq) takes the gap that is just ending before it is reset. With kq running 2,
                ' 0, 2 from all-zero gaps: after the first draw a = 1,1,0,1,1. The second draw
                ' sets b(0)=1 and a = 0,2,1,2,2. The third sets b(2)=1. kq must lie in 0 to 4 to
                ' index these arrays.
                If Not a(kq) < b(kq) Then b(kq) = a(kq)
                ' KW marks the hit slot. The loop resets the marked slot to 0 and adds one to
                ' every other slot, so a(n)=0 means value n appeared in this draw.
                a(kq) = KW : For py = 0 To a.Length - 1
                    If Not a(py) = KW Then
                        a(py) = a(py) + 1
                    Else : a(py) = 0
                    End If
                Next
                ' Only draws numbered i-L+1 to i are shown. With i=300 and L=50 that is j=251 to
                ' 300, and when L≥i every draw is shown. Gaps still accumulate over the full
                ' history.
                If j > i - L Then
                    p = p + 1
                    Dgw_v.Rows.Add(qh, kj)
                    ' PadLeft(2) right-aligns single-digit values in the text cell.
                    Dgw_v.Rows(p - 1).Cells(2).Value = kq.ToString.PadLeft(2)
                    For n = 0 To a.Length - 1
                        If a(n) = 0 Then
                            c(n) = c(n) + 1
                            Dgw_v.Rows(p - 1).Cells(n + 3).Value = "●"
                            Dgw_v.Rows(p - 1).Cells(n + 3).Style.ForeColor = Color.Red
                        Else
                            ' Gaps of 154 or more are shown as "○" instead of the number.
                            If (a(n) < 154) Then
                                Dgw_v.Rows(p - 1).Cells(n + 3).Value = a(n)
                            Else : Dgw_v.Rows(p - 1).Cells(n + 3).Value = "○"
                            End If
                        End If
                    Next
                End If
            End If
            ' t counts every source row, including those with empty draws, so the bar tracks
            ' Dgw_d.RowCount.
            If (t Mod 100 = 0) Then
                k = k + 1
                Me.Bar.Value = k
            End If
        Next
        '----------------------------------------------------------
        Call setMaxyl(b)
        ' setMaxyl gets b before the still-open gaps are added. This loop then raises each b(n) to
        ' the current gap, so b(3)=20 with a(3)=25 becomes 25 in the final row.
        For n = 0 To a.Length - 1
            b(n) = Math.Max(b(n), a(n))
        Next

        Me.Bar.Value = 0
        Me.Bar.Visible = False

        For m = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(m).SortMode = DataGridViewColumnSortMode.NotSortable
            Dgw_v.Columns(m).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        ' Sorting happens before the summary rows are added, so only the data rows are ordered by
        ' period.
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        Dgw_v.Rows.Add("开奖期", "【点击可模拟】")
        ' p is the number of data rows actually displayed.
        Dgw_v.Rows.Add("统计期", p)
        Call S_setDgwData(Dgw_v, 3, 0, Color.Gainsboro, Color.Black, Nothing)

        Dgw_v.Rows.Add("", "次数")
        For m = 3 To Dgw_v.ColumnCount - 1
            ' Count, four spaces, then the share of displayed draws. c=12 and p=50 give "12
            ' 24%". Math.Max(p,1) avoids division by zero when no rows are displayed.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(m).Value = c(m - 3) & Space(4) & Format(c(m - 3) / Math.Max(p, 1) * 100, "0").PadLeft(2) & "%"
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(m).Style.BackColor = Color.PaleGreen
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(m).Style.ForeColor = Color.Black
        Next

        Dgw_v.Rows.Add("", "历史最大遗漏")
        ' The longest-gap row receives b, which now includes the open gaps.
        Call S_setDgwData(Dgw_v, 3, 0, Color.Khaki, Color.Black, b)

        ' Selecting the last row's first cell brings the summary rows into view.
        If Me.Dgw_v.RowCount > 0 Then Me.Dgw_v.CurrentCell = Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(0)

    End Sub

    Private Sub S_zs_wx()
        ' Rebuilds Dgw_v as a five-element gap chart. Each draw yields one element index per
        ' position for five positions, and each position has its own block of five columns and its
        ' own gap, longest-gap and hit arrays.
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0
        ' 28 columns: period, draw, element text, then five blocks of five, where position g uses
        ' columns 3+5g to 7+5g.
        Dim col(27) As DataGridViewTextBoxColumn
        For m As Integer = 0 To col.Length - 1
            col(m) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(col(m))
        Next

        '统计行 
        Dim i As Integer = 0, j As Integer = 0, k As Integer = 0, p As Integer = 0, t As Integer = 0, L As Integer = 0
        Dim qh As String = "", kj As String = "", wx As String = ""

        ' a to e are current gaps per position, r1 to r5 the longest gaps, and c1 to c5 the hits
        ' in the displayed window, each indexed by element 0 to 4.
        Dim a(4) As Integer, b(4) As Integer, c(4) As Integer, d(4) As Integer, e(4) As Integer
        Dim r1(4) As Integer, r2(4) As Integer, r3(4) As Integer, r4(4) As Integer, r5(4) As Integer
        Dim c1(4) As Integer, c2(4) As Integer, c3(4) As Integer, c4(4) As Integer, c5(4) As Integer

        '列标题设置
        Dgw_v.Columns(0).Width = 65
        Dgw_v.Columns(1).Width = 100
        Dgw_v.Columns(2).Width = 75
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(0).DividerWidth = 1
        Dgw_v.Columns(1).DividerWidth = 1
        Dgw_v.Columns(2).DividerWidth = 1
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightBlue
        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "开奖结果"
        Dgw_v.Columns(2).HeaderText = "五行"
        '列标题设置----------------
        For m As Integer = 2 To Dgw_v.Columns.Count - 1 Step 5
            Dgw_v.Columns(m).DividerWidth = 1
        Next
        For m As Integer = 3 To Dgw_v.Columns.Count - 1 Step 5
            Dgw_v.Columns(m).HeaderText = "金"
            Dgw_v.Columns(m + 1).HeaderText = "木"
            Dgw_v.Columns(m + 2).HeaderText = "水"
            Dgw_v.Columns(m + 3).HeaderText = "火"
            Dgw_v.Columns(m + 4).HeaderText = "土"
        Next
        For m As Integer = 3 To Dgw_v.Columns.Count - 1
            Dgw_v.Columns(m).DefaultCellStyle.ForeColor = Color.Gray
        Next
        ' Blocks for positions 2 and 4 (columns 8 to 12 and 18 to 22) get a blue background so
        ' adjacent blocks alternate.
        For m As Integer = 8 To 12
            Dgw_v.Columns(m).DefaultCellStyle.BackColor = Color.LightBlue
            Dgw_v.Columns(m + 10).DefaultCellStyle.BackColor = Color.LightBlue
        Next
        For m As Integer = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(m).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        ' The grid has no rows yet, so the data rows keep the order of Dgw_d.
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

        For m As Integer = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(m).Cells(1).Value.ToString <> Nothing Then
                i = i + 1
            End If
        Next
        ' Same row-limit rule as the index chart: 50 by default, all draws for "全部", otherwise the
        ' parsed number.
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            L = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            L = i
        Else : L = Val(Cmb_d_q.Text)
        End If
        '========================================================
        Me.Bar.Value = 0
        Me.Bar.Visible = True
        Me.Bar.Maximum = Int(Me.Dgw_d.RowCount / 100) + 1
        '=====================================================
        For m As Integer = 0 To Dgw_d.RowCount - 1
            t = t + 1
            qh = "" : kj = "" : wx = ""
            If Dgw_d.Rows(m).Cells(1).Value.ToString <> Nothing Then
                j = j + 1
                qh = Dgw_d.Rows(m).Cells(0).Value
                kj = Dgw_d.Rows(m).Cells(1).Value
                ' ar(g) is the element index for position g and must lie in 0 to 4. The same
                ' function called with a last argument of 1 yields the text written in column 2.
                Dim ar(4) As Integer
                ar = KFun.F_WX(kj, 4, 0)
                wx = KFun.F_WX(kj, 4, 1)

                ' Each position keeps the largest gap ending so far, before the hit slot is reset
                ' below.
                If Not a(ar(0)) < r1(ar(0)) Then r1(ar(0)) = a(ar(0))
                If Not b(ar(1)) < r2(ar(1)) Then r2(ar(1)) = b(ar(1))
                If Not c(ar(2)) < r3(ar(2)) Then r3(ar(2)) = c(ar(2))
                If Not d(ar(3)) < r4(ar(3)) Then r4(ar(3)) = d(ar(3))
                If Not e(ar(4)) < r5(ar(4)) Then r5(ar(4)) = e(ar(4))

                ' Positions are tracked independently, so the same element appearing at two
                ' positions marks a slot in two different arrays.
                a(ar(0)) = KW
                b(ar(1)) = KW
                c(ar(2)) = KW
                d(ar(3)) = KW
                e(ar(4)) = KW
                For py As Integer = 0 To 4
                    If Not a(py) = KW Then
                        a(py) = a(py) + 1
                    Else : a(py) = 0
                    End If
                    If Not b(py) = KW Then
                        b(py) = b(py) + 1
                    Else : b(py) = 0
                    End If
                    If Not c(py) = KW Then
                        c(py) = c(py) + 1
                    Else : c(py) = 0
                    End If
                    If Not d(py) = KW Then
                        d(py) = d(py) + 1
                    Else : d(py) = 0
                    End If
                    If Not e(py) = KW Then
                        e(py) = e(py) + 1
                    Else : e(py) = 0
                    End If
                Next

                ' k counts the displayed rows and is the row index for the cells written below.
                If j > i - L Then
                    k = k + 1
                    Dgw_v.Rows.Add(qh, kj, wx)
                    For m1 As Integer = 0 To 4
                        If a(m1) = 0 Then
                            c1(m1) = c1(m1) + 1
                            Dgw_v.Rows(k - 1).Cells(m1 + 3).Value = "●"
                        Else
                            ' Gaps above 358 are shown as "○" rather than the number.
                            If a(m1) > 358 Then
                                Dgw_v.Rows(k - 1).Cells(m1 + 3).Value = "○"
                            Else
                                Dgw_v.Rows(k - 1).Cells(m1 + 3).Value = a(m1)
                            End If
                        End If
                        If b(m1) = 0 Then
                            c2(m1) = c2(m1) + 1
                            Dgw_v.Rows(k - 1).Cells(m1 + 8).Value = "●"
                        Else
                            If b(m1) > 358 Then
                                Dgw_v.Rows(k - 1).Cells(m1 + 8).Value = "○"
                            Else
                                Dgw_v.Rows(k - 1).Cells(m1 + 8).Value = b(m1)
                            End If
                        End If
                        If c(m1) = 0 Then
                            c3(m1) = c3(m1) + 1
                            Dgw_v.Rows(k - 1).Cells(m1 + 13).Value = "●"
                        Else
                            If c(m1) > 358 Then
                                Dgw_v.Rows(k - 1).Cells(m1 + 13).Value = "○"
                            Else
                                Dgw_v.Rows(k - 1).Cells(m1 + 13).Value = c(m1)
                            End If
                        End If
                        If d(m1) = 0 Then
                            c4(m1) = c4(m1) + 1
                            Dgw_v.Rows(k - 1).Cells(m1 + 18).Value = "●"
                        Else
                            If d(m1) > 358 Then
                                Dgw_v.Rows(k - 1).Cells(m1 + 18).Value = "○"
                            Else
                                Dgw_v.Rows(k - 1).Cells(m1 + 18).Value = d(m1)
                            End If
                        End If
                        If e(m1) = 0 Then
                            c5(m1) = c5(m1) + 1
                            Dgw_v.Rows(k - 1).Cells(m1 + 23).Value = "●"
                        Else
                            If e(m1) > 358 Then
                                Dgw_v.Rows(k - 1).Cells(m1 + 23).Value = "○"
                            Else
                                Dgw_v.Rows(k - 1).Cells(m1 + 23).Value = e(m1)
                            End If
                        End If
                    Next
                End If
            End If
            ' In this method p counts hundreds of rows for the bar, while k counts displayed rows.
            If (t Mod 100 = 0) Then

                p = p + 1
                Me.Bar.Value = p
            End If
        Next

        '----------------------------------------------------------
        For m As Integer = 0 To 4
            ' Longest gaps above 358 are cleared to 0.
            If r1(m) > 358 Then r1(m) = 0
            If r2(m) > 358 Then r2(m) = 0
            If r3(m) > 358 Then r3(m) = 0
            If r4(m) > 358 Then r4(m) = 0
            If r5(m) > 358 Then r5(m) = 0
        Next

        Me.Bar.Value = 0
        Me.Bar.Visible = False

        ' Hit markers are coloured by element across all five blocks: 金 yellow, 木 dark goldenrod,
        ' 水 blue, 火 red, 土 indigo. At this point the grid holds only data rows.
        For m As Integer = 0 To Dgw_v.RowCount - 1
            For m1 As Integer = 3 To Dgw_v.ColumnCount - 1 Step 5
                If Dgw_v.Rows(m).Cells(m1).Value Is "●" Then Dgw_v.Rows(m).Cells(m1).Style.ForeColor = Color.Yellow
            Next
            For m1 As Integer = 4 To Dgw_v.ColumnCount - 1 Step 5
                If Dgw_v.Rows(m).Cells(m1).Value Is "●" Then Dgw_v.Rows(m).Cells(m1).Style.ForeColor = Color.DarkGoldenrod
            Next
            For m1 As Integer = 5 To Dgw_v.ColumnCount - 1 Step 5
                If Dgw_v.Rows(m).Cells(m1).Value Is "●" Then Dgw_v.Rows(m).Cells(m1).Style.ForeColor = Color.Blue
            Next
            For m1 As Integer = 6 To Dgw_v.ColumnCount - 1 Step 5
                If Dgw_v.Rows(m).Cells(m1).Value Is "●" Then Dgw_v.Rows(m).Cells(m1).Style.ForeColor = Color.Red
            Next
            For m1 As Integer = 7 To Dgw_v.ColumnCount - 1 Step 5
                If Dgw_v.Rows(m).Cells(m1).Value Is "●" Then Dgw_v.Rows(m).Cells(m1).Style.ForeColor = Color.Indigo
            Next
        Next
        Dgw_v.Rows.Add("开奖期", "可模拟")
        ' This row carries the displayed draw count, and its cells from column 3 on are relabelled
        ' with the element names, red in blocks 2 and 4.
        Dgw_v.Rows.Add("统计期数", k)
        For m As Integer = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(m).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(m).Style.BackColor = Color.Gainsboro
        Next
        For m As Integer = 8 To 12
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(m).Style.ForeColor = Color.Red
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(m + 10).Style.ForeColor = Color.Red
        Next
        For m As Integer = 3 To Dgw_v.ColumnCount - 1 Step 5
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(m).Value = "金"
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(m + 1).Value = "木"
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(m + 2).Value = "水"
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(m + 3).Value = "火"
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(m + 4).Value = "土"
        Next
        ' Hit counts per element and position within the displayed window, shown without
        ' percentages.
        Dgw_v.Rows.Add("", "次数→")
        For m As Integer = 0 To 4
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(m + 3).Value = c1(m)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(m + 8).Value = c2(m)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(m + 13).Value = c3(m)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(m + 18).Value = c4(m)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(m + 23).Value = c5(m)
        Next
        For m As Integer = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(m).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(m).Style.BackColor = Color.PaleGreen
        Next
        ' The clearing above applies only to r1 to r5, so the still-open gaps are unrestricted
        ' here. If r1(0)=400, it was cleared to 0, and with a(0)=5 the cell shows 5.
        Dgw_v.Rows.Add("", "历史最大遗漏")
        For m As Integer = 0 To 4
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(m + 3).Value = Math.Max(r1(m), a(m))
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(m + 8).Value = Math.Max(r2(m), b(m))
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(m + 13).Value = Math.Max(r3(m), c(m))
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(m + 18).Value = Math.Max(r4(m), d(m))
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(m + 23).Value = Math.Max(r5(m), e(m))
        Next
        For m As Integer = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(m).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(m).Style.BackColor = Color.Khaki
        Next
        If Me.Dgw_v.RowCount > 0 Then Me.Dgw_v.CurrentCell = Me.Dgw_v.Rows(Me.Dgw_v.RowCount - 1).Cells(0)
    End Sub


#End Region

End Class
