' Builds three back-area trend charts in the Dgw_v grid from the draw rows in Dgw_d. Each chart
' keys every draw by a different value: the difference of the two unit digits, the result of
' KFun.F_Kuadu, or the result of KFun.F_bju. All three methods follow the same steps: rebuild the
' columns, read from Cmb_d_q how many of the latest draws to show, walk every draw in order while
' updating one gap counter per value, and add a grid row only for draws inside that window. They
' then sort by issue number and append a label row, a hit-count row and a longest-gap row. Gap
' counters run over all draws, while hit counts cover only the shown rows; Bar advances once per
' 100 source rows.
Imports System.Data.OleDb
Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Tail-difference chart: columns 4 to 13 stand for the values 0 to 9, one per possible
    ''' absolute difference of two digits.
    ''' </summary>
    Private Sub S_zs_weica_h()
        ' Clearing rows and columns first lets each chart method rebuild Dgw_v with its own column
        ' count.
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0

        Dim I As Integer
        Dim J As Integer

        ' Col(13) holds 14 columns: four fixed info columns plus ten value columns, matching the
        ' ten slots of q_wc, zd_wc and lss_wc.
        Dim Col(13) As DataGridViewTextBoxColumn

        For I = 0 To Col.Length - 1
            Col(I) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(Col(I))
        Next
        Dgw_v.Columns(0).Width = 65
        Dgw_v.Columns(1).Width = 100
        Dgw_v.Columns(2).Width = 60
        Dgw_v.Columns(3).Width = 45

        Dgw_v.Columns(0).DividerWidth = 1
        Dgw_v.Columns(2).DividerWidth = 1
        Dgw_v.Columns(3).DividerWidth = 1

        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.Pink
        Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue
        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "前区开奖"
        Dgw_v.Columns(2).HeaderText = "后区"
        Dgw_v.Columns(3).HeaderText = "尾差"
        Dgw_v.Columns(3).DefaultCellStyle.BackColor = Color.LightBlue
        Dgw_v.Columns(3).DefaultCellStyle.ForeColor = Color.Blue

        For I = 4 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(I).HeaderText = (I - 4).ToString
            Dgw_v.Columns(I).DefaultCellStyle.ForeColor = Color.Gray
        Next

        Dim Shu As Integer = 0
        Dim Qs As Integer = 0
        Dim ZS As Integer = 0
        Dim Row_n As Integer = 0
        Dim Bar_n As Integer = 0
        Dim Ls As Integer = 0

        Dim Qh_wc As Integer = 0

        ' Shu counts rows with a front-area entry; in VB, comparing a string with Nothing treats
        ' it as an empty string, so blank cells are not counted.
        For I = 0 To Dgw_d.RowCount - 1
            If Not Dgw_d.Rows(I).Cells(1).Value.ToString = Nothing Then
                Shu += 1
            End If
        Next

        ' Qs is how many of the latest draws get a row: 50 when nothing or the placeholder is
        ' chosen, every draw for 全部, otherwise the number Val reads from the text.
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            Qs = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            Qs = Shu
        Else
            Qs = Val(Cmb_d_q.Text)
        End If
        Bar.Value = 0 : Bar.Visible = True
        ' One progress step per 100 source rows; e.g. 250 rows give Int(2.5) + 1 = 3 as the
        ' maximum, and Bar reaches 2 inside the loop.
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1

        ' q_wc holds each value's current gap, zd_wc its hits inside the shown window, lss_wc its
        ' longest closed gap; all are indexed by the value itself.
        Dim q_wc(9) As Integer
        Dim zd_wc(9) As Integer
        Dim lss_wc(9) As Integer

        Dim H_Qh As String = ""
        Dim H_Qq As String = ""
        Dim H_Hq As String = ""
        Dim Qh_Hq As String = "01 02"

        ' Every draw row is walked, including rows before the window, so the gaps in the first
        ' shown row already count earlier draws.
        For I = 0 To Dgw_d.RowCount - 1
            Qh_wc = 0
            Ls += 1
            If I > 0 Then
                If Not Dgw_d.Rows(I - 1).Cells(2).Value.ToString = Nothing Then
                    Qh_Hq = Dgw_d.Rows(I - 1).Cells(2).Value
                End If
            End If
            ' Only rows with a back-area entry count as draws; ZS numbers them from 1 in order.
            If Not Dgw_d.Rows(I).Cells(2).Value.ToString = Nothing Then
                ZS += 1
                H_Qh = Dgw_d.Rows(I).Cells(0).Value
                H_Qq = Dgw_d.Rows(I).Cells(1).Value
                H_Hq = Dgw_d.Rows(I).Cells(2).Value
                ' Mid is 1-based, so positions 2 and 5 are the unit digits of a back area written
                ' as two two-digit numbers and a space; e.g. "03 11" gives |3 - 1| = 2.
                Qh_wc = Math.Abs(Val(Mid(H_Hq, 2, 1)) - Val(Mid(H_Hq, 5, 1)))
                ' The longest gap is recorded when a value hits, just before its counter resets;
                ' a gap still running at the last draw is taken in when the summary row is written.
                If q_wc(Qh_wc) >= lss_wc(Qh_wc) Then
                    lss_wc(Qh_wc) = q_wc(Qh_wc)
                End If
                ' The hit value's counter is set to KW, and the loop below turns each counter
                ' equal to KW into 0 and adds one to the rest, so the hit value restarts at 0
                ' while every other gap grows by one.
                q_wc(Qh_wc) = KW
                For J = 0 To q_wc.Length - 1
                    If q_wc(J) <> KW Then
                        q_wc(J) += 1
                    Else
                        q_wc(J) = 0
                    End If
                Next

                ' Window check: with Shu = 200 and Qs = 50, draws 151 to 200 get rows; when Qs is
                ' at least Shu, every draw does.
                If ZS > Shu - Qs Then
                    Row_n += 1
                    ' Rows are appended in draw order and sorted only later, so Row_n - 1 is
                    ' the index of the row just added.
                    Dgw_v.Rows.Add(H_Qh, H_Qq, H_Hq, Qh_wc)

                    ' Each value cell shows ● for a hit in this draw, ○ for a gap above 99, and
                    ' the gap otherwise; zd_wc is raised only here, so it counts hits in shown
                    ' rows alone.
                    For J = 0 To q_wc.Length - 1
                        If q_wc(J) = 0 Then
                            zd_wc(J) += 1
                            Dgw_v.Rows(Row_n - 1).Cells(J + 4).Value = "●"
                        Else
                            If q_wc(J) > 99 Then
                                Dgw_v.Rows(Row_n - 1).Cells(J + 4).Value = "○"
                            Else
                                Dgw_v.Rows(Row_n - 1).Cells(J + 4).Value = q_wc(J)
                            End If
                        End If
                    Next
                End If
            End If
            If Ls Mod 100 = 0 Then
                Bar_n += 1
                Bar.Value = Bar_n
            End If
        Next

        ' Hit marks are recoloured after the loop by scanning for ●, which relies on every value
        ' cell of a draw row having been filled.
        For I = 0 To Dgw_v.RowCount - 1
            For J = 4 To Dgw_v.ColumnCount - 1
                If Dgw_v.Rows(I).Cells(J).Value.ToString = "●" Then
                    Dgw_v.Rows(I).Cells(J).Style.ForeColor = Color.Blue
                End If
            Next
        Next

        Bar.Value = 0 : Bar.Visible = False

        ' NotSortable keeps header clicks from reordering the grid, which would move the summary
        ' rows added below; the Sort call still works on such columns.
        For I = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(I).SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        ' Sorting by issue number happens before the summary rows are added, so those rows stay at
        ' the bottom.
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        Dgw_v.Rows.Add("开奖期", "【点击可模拟】")
        ' This blank row gets the value labels, repeating the headers directly above the summary
        ' rows.
        Dgw_v.Rows.Add()

        For I = 4 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Value = (I - 4).ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Style.BackColor = Color.Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Style.ForeColor = Color.Black
        Next

        ' Row_n is the number of shown draws; each value cell gets that value's hit count within
        ' them.
        Dgw_v.Rows.Add("统计期", Row_n, "次数→")
        For I = 4 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Value = zd_wc(I - 4)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Style.BackColor = Color.PaleGreen
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Style.ForeColor = Color.Black
        Next

        Dgw_v.Rows.Add("", "历史最大遗漏")
        For I = 4 To Dgw_v.ColumnCount - 1
            ' e.g. a longest closed gap of 25 and a current gap of 30 show 30, while a current gap
            ' of 4 shows 25.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Value = Math.Max(lss_wc(I - 4), q_wc(I - 4))
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Style.BackColor = Color.Khaki
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Style.ForeColor = Color.Black
        Next

        ' Making the first cell of the longest-gap row current brings the summary rows into view.
        If Dgw_v.RowCount > 0 Then
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If
    End Sub

    Private Sub S_zs_kuadu_h()
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0

        Dim I As Integer
        Dim J As Integer

        Dim Col(14) As DataGridViewTextBoxColumn

        For I = 0 To Col.Length - 1
            Col(I) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(Col(I))
        Next
        Dgw_v.Columns(0).Width = 65
        Dgw_v.Columns(1).Width = 100
        Dgw_v.Columns(2).Width = 60
        Dgw_v.Columns(3).Width = 45

        Dgw_v.Columns(0).DividerWidth = 1
        Dgw_v.Columns(2).DividerWidth = 1
        Dgw_v.Columns(3).DividerWidth = 1

        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.Pink
        Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue
        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "前区开奖"
        Dgw_v.Columns(2).HeaderText = "后区"
        Dgw_v.Columns(3).HeaderText = "跨度"
        Dgw_v.Columns(3).DefaultCellStyle.BackColor = Color.LightBlue
        Dgw_v.Columns(3).DefaultCellStyle.ForeColor = Color.Blue

        For I = 4 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(I).HeaderText = (I - 3).ToString
            Dgw_v.Columns(I).DefaultCellStyle.ForeColor = Color.Gray
        Next

        Dim Shu As Integer = 0
        Dim Qs As Integer = 0
        Dim ZS As Integer = 0
        Dim Row_n As Integer = 0
        Dim Bar_n As Integer = 0
        Dim Ls As Integer = 0

        Dim Qh_wc As Integer = 0

        For I = 0 To Dgw_d.RowCount - 1
            If Not Dgw_d.Rows(I).Cells(1).Value.ToString = Nothing Then
                Shu += 1
            End If
        Next

        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            Qs = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            Qs = Shu
        Else
            Qs = Val(Cmb_d_q.Text)
        End If
        Bar.Value = 0 : Bar.Visible = True
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1

        Dim q_wc(11) As Integer
        Dim zd_wc(11) As Integer
        Dim lss_wc(11) As Integer

        Dim H_Qh As String = ""
        Dim H_Qq As String = ""
        Dim H_Hq As String = ""
        Dim Qh_Hq As String = "01 02"

        For I = 0 To Dgw_d.RowCount - 1
            Qh_wc = 0
            Ls += 1
            If I > 0 Then
                If Not Dgw_d.Rows(I - 1).Cells(2).Value.ToString = Nothing Then
                    Qh_Hq = Dgw_d.Rows(I - 1).Cells(2).Value
                End If
            End If
            If Not Dgw_d.Rows(I).Cells(2).Value.ToString = Nothing Then
                ZS += 1
                H_Qh = Dgw_d.Rows(I).Cells(0).Value
                H_Qq = Dgw_d.Rows(I).Cells(1).Value
                H_Hq = Dgw_d.Rows(I).Cells(2).Value
                ' The result indexes the 12-slot arrays directly, so it must lie between 0 and 11.
                Qh_wc = KFun.F_Kuadu(H_Hq, 1)
                If q_wc(Qh_wc) >= lss_wc(Qh_wc) Then
                    lss_wc(Qh_wc) = q_wc(Qh_wc)
                End If
                ' Same marker step as in the tail-difference chart: the hit slot ends at 0 and
                ' every other slot grows by one.
                q_wc(Qh_wc) = KW
                For J = 0 To q_wc.Length - 1
                    If q_wc(J) <> KW Then
                        q_wc(J) += 1
                    Else
                        q_wc(J) = 0
                    End If
                Next

                If ZS > Shu - Qs Then
                    Row_n += 1
                    Dgw_v.Rows.Add(H_Qh, H_Qq, H_Hq, Qh_wc)
                    ' Starting at J = 1 with cell J + 3 maps value 1 to column 4; a hit on value 0
                    ' leaves no ● in the row.
                    For J = 1 To q_wc.Length - 1
                        If q_wc(J) = 0 Then
                            zd_wc(J) += 1
                            Dgw_v.Rows(Row_n - 1).Cells(J + 3).Value = "●"
                        Else
                            If q_wc(J) > 99 Then
                                Dgw_v.Rows(Row_n - 1).Cells(J + 3).Value = "○"
                            Else
                                Dgw_v.Rows(Row_n - 1).Cells(J + 3).Value = q_wc(J)
                            End If
                        End If
                    Next
                End If
            End If
            If Ls Mod 100 = 0 Then
                Bar_n += 1
                Bar.Value = Bar_n
            End If
        Next

        ' All value cells 4 to 14 were filled for every draw row, so reading Value here finds no
        ' empty cell.
        For I = 0 To Dgw_v.RowCount - 1
            For J = 4 To Dgw_v.ColumnCount - 1
                If Dgw_v.Rows(I).Cells(J).Value.ToString = "●" Then
                    Dgw_v.Rows(I).Cells(J).Style.ForeColor = Color.Blue
                End If
            Next
        Next

        Bar.Value = 0 : Bar.Visible = False

        For I = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(I).SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        Dgw_v.Rows.Add("开奖期", "【点击可模拟】")
        Dgw_v.Rows.Add()

        For I = 4 To Dgw_v.ColumnCount - 1
            ' Labels use I - 3 to match the column headers, so the label row reads 1 to 11.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Value = (I - 3).ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Style.BackColor = Color.Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Style.ForeColor = Color.Black
        Next

        Dgw_v.Rows.Add("统计期", Row_n, "次数→")
        For I = 4 To Dgw_v.ColumnCount - 1
            ' Indexes use I - 3 to match the header shift, e.g. column 4 reads zd_wc(1).
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Value = zd_wc(I - 3)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Style.BackColor = Color.PaleGreen
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Style.ForeColor = Color.Black
        Next

        Dgw_v.Rows.Add("", "历史最大遗漏")
        For I = 4 To Dgw_v.ColumnCount - 1
            ' The longest-gap row uses the same I - 3 shift, e.g. column 14 shows the larger of
            ' lss_wc(11) and q_wc(11).
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Value = Math.Max(lss_wc(I - 3), q_wc(I - 3))
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Style.BackColor = Color.Khaki
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Style.ForeColor = Color.Black
        Next

        If Dgw_v.RowCount > 0 Then
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If
    End Sub

    Private Sub S_zs_bju_h()
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0

        Dim I As Integer
        Dim J As Integer

        ' Col(14) gives 15 columns: four info columns plus eleven value columns, one per array
        ' slot.
        Dim Col(14) As DataGridViewTextBoxColumn

        For I = 0 To Col.Length - 1
            Col(I) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(Col(I))
        Next
        Dgw_v.Columns(0).Width = 65
        Dgw_v.Columns(1).Width = 100
        Dgw_v.Columns(2).Width = 60
        Dgw_v.Columns(3).Width = 45

        Dgw_v.Columns(0).DividerWidth = 1
        Dgw_v.Columns(2).DividerWidth = 1
        Dgw_v.Columns(3).DividerWidth = 1

        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.Pink
        Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue
        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "前区开奖"
        Dgw_v.Columns(2).HeaderText = "后区"
        Dgw_v.Columns(3).HeaderText = "边距"
        Dgw_v.Columns(3).DefaultCellStyle.BackColor = Color.LightBlue
        Dgw_v.Columns(3).DefaultCellStyle.ForeColor = Color.Blue

        For I = 4 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(I).HeaderText = (I - 4).ToString
            Dgw_v.Columns(I).DefaultCellStyle.ForeColor = Color.Gray
        Next

        Dim Shu As Integer = 0
        Dim Qs As Integer = 0
        Dim ZS As Integer = 0
        Dim Row_n As Integer = 0
        Dim Bar_n As Integer = 0
        Dim Ls As Integer = 0

        Dim Qh_wc As Integer = 0

        For I = 0 To Dgw_d.RowCount - 1
            If Not Dgw_d.Rows(I).Cells(1).Value.ToString = Nothing Then
                Shu += 1
            End If
        Next

        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            Qs = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            Qs = Shu
        Else
            Qs = Val(Cmb_d_q.Text)
        End If
        Bar.Value = 0 : Bar.Visible = True
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1

        ' Eleven slots, one per value column; the result of KFun.F_bju is used as an index, so it
        ' must lie between 0 and 10.
        Dim q_wc(10) As Integer
        Dim zd_wc(10) As Integer
        Dim lss_wc(10) As Integer

        Dim H_Qh As String = ""
        Dim H_Qq As String = ""
        Dim H_Hq As String = ""
        Dim Qh_Hq As String = "01 02"

        For I = 0 To Dgw_d.RowCount - 1
            Qh_wc = 0
            Ls += 1
            If I > 0 Then
                If Not Dgw_d.Rows(I - 1).Cells(2).Value.ToString = Nothing Then
                    Qh_Hq = Dgw_d.Rows(I - 1).Cells(2).Value
                End If
            End If
            If Not Dgw_d.Rows(I).Cells(2).Value.ToString = Nothing Then
                ZS += 1
                H_Qh = Dgw_d.Rows(I).Cells(0).Value
                H_Qq = Dgw_d.Rows(I).Cells(1).Value
                H_Hq = Dgw_d.Rows(I).Cells(2).Value
                ' The second argument 7 is passed as given; only the returned index matters to the
                ' counters below.
                Qh_wc = KFun.F_bju(H_Hq, 7)
                If q_wc(Qh_wc) >= lss_wc(Qh_wc) Then
                    lss_wc(Qh_wc) = q_wc(Qh_wc)
                End If
                q_wc(Qh_wc) = KW
                For J = 0 To q_wc.Length - 1
                    If q_wc(J) <> KW Then
                        q_wc(J) += 1
                    Else
                        q_wc(J) = 0
                    End If
                Next

                ' Same window rule as the other charts: draw number ZS gets a row only when it is
                ' among the last Qs draws.
                If ZS > Shu - Qs Then
                    Row_n += 1
                    Dgw_v.Rows.Add(H_Qh, H_Qq, H_Hq, Qh_wc)
                    ' Unlike the span chart, slot 0 has its own column here, so J runs from 0 and
                    ' cell J + 4 is used.
                    For J = 0 To q_wc.Length - 1
                        If q_wc(J) = 0 Then
                            zd_wc(J) += 1
                            Dgw_v.Rows(Row_n - 1).Cells(J + 4).Value = "●"
                        Else
                            If q_wc(J) > 99 Then
                                Dgw_v.Rows(Row_n - 1).Cells(J + 4).Value = "○"
                            Else
                                Dgw_v.Rows(Row_n - 1).Cells(J + 4).Value = q_wc(J)
                            End If
                        End If
                    Next
                End If
            End If
            If Ls Mod 100 = 0 Then
                Bar_n += 1
                Bar.Value = Bar_n
            End If
        Next

        For I = 0 To Dgw_v.RowCount - 1
            For J = 4 To Dgw_v.ColumnCount - 1
                If Dgw_v.Rows(I).Cells(J).Value.ToString = "●" Then
                    Dgw_v.Rows(I).Cells(J).Style.ForeColor = Color.Blue
                End If
            Next
        Next

        Bar.Value = 0 : Bar.Visible = False

        For I = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(I).SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        Dgw_v.Rows.Add("开奖期", "【点击可模拟】")
        Dgw_v.Rows.Add()

        For I = 4 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Value = (I - 4).ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Style.BackColor = Color.Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Style.ForeColor = Color.Black
        Next

        Dgw_v.Rows.Add("统计期", Row_n, "次数→")
        For I = 4 To Dgw_v.ColumnCount - 1
            ' Hit counts for the shown window, e.g. column 4 reads zd_wc(0).
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Value = zd_wc(I - 4)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Style.BackColor = Color.PaleGreen
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Style.ForeColor = Color.Black
        Next

        Dgw_v.Rows.Add("", "历史最大遗漏")
        For I = 4 To Dgw_v.ColumnCount - 1
            ' The larger of the longest closed gap and the still-running gap; e.g. 12 and 15 show
            ' 15.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Value = Math.Max(lss_wc(I - 4), q_wc(I - 4))
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Style.BackColor = Color.Khaki
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(I).Style.ForeColor = Color.Black
        Next

        If Dgw_v.RowCount > 0 Then
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If
    End Sub
End Class
