' Builds three back-zone analysis tables in Dgw_v from the draw history held in Dgw_d. The three
' tables show how long each back number has gone undrawn, how long each final digit of the back
' numbers has gone undrawn, and which value the first and second back numbers took. Each method
' clears and rebuilds Dgw_v's columns, reads Cmb_d_q to decide how many of the latest draws to
' list, and loops over Dgw_d rows in order while advancing Bar every 100 rows. It then appends
' summary rows below the listing. The two gap views pass their per-value maximum gaps to setMaxyl,
' and all three end by making the last summary row current.
Imports System.Data.OleDb
Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows, for each listed draw, how many draws have passed since each back number 1 to 12 came
    ''' up, with ● where it came up in that draw.
    ''' </summary>
    Private Sub S_zs_yl_h()
        '综 述
        '遗漏综述
        '期号 前区开奖 后区  后区1---12
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0
        Dim i, j As Integer
        ' Column_d(14) gives 15 columns: issue, front draw, back draw, then columns 3 to 14 for
        ' numbers 01 to 12.
        Dim Column_d(14) As DataGridViewTextBoxColumn
        For i = 0 To Column_d.Length - 1
            Column_d(i) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(Column_d(i))
        Next
        Dgw_v.Columns(0).Width = 60
        Dgw_v.Columns(1).Width = 105
        Dgw_v.Columns(2).Width = 60
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue

        Dgw_v.Columns(0).DividerWidth = 1
        Dgw_v.Columns(2).DividerWidth = 1
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.Pink

        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "前区开奖"
        Dgw_v.Columns(2).HeaderText = "后区"
        Me.Update()
        For i = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).HeaderText = (i - 2).ToString("#00")
        Next
        ' d_q is the running gap per back number, indexed 1 to 12 with slot 0 unused, and starts
        ' from these preset counts rather than zero.
        Dim d_q(12) As Integer
        d_q(1) = 0
        d_q(2) = 2
        d_q(3) = 11
        d_q(4) = 16
        d_q(5) = 6
        d_q(6) = 0
        d_q(7) = 1
        d_q(8) = 0
        d_q(9) = 9
        d_q(10) = 3
        d_q(11) = 21
        d_q(12) = 7
        Dim i_d_count, i_d_q_z, i_h, h_max, i_bar, n_j_a As Integer
        i_d_count = 0
        i_d_q_z = 0
        i_h = 0
        i_bar = 0
        n_j_a = 0

        ' i_d_count counts history rows whose front-draw cell is filled, and the listing window is
        ' measured against this total.
        For i = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> "" Then i_d_count = i_d_count + 1
        Next
        ' Window size: blank or "-----" lists 50 draws, "全部" lists every counted row, and
        ' otherwise the typed number is used; non-numeric text gives Val 0, so no draw is listed.
        If Cmb_d_q.Text = "" Or Cmb_d_q.Text = "-----" Then
            h_max = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            h_max = i_d_count
        Else
            h_max = Val(Cmb_d_q.Text)
        End If

        Bar.Value = 0
        Bar.Visible = True
        ' One more than the number of whole hundreds, e.g. 250 rows gives 3, while i_bar reaches
        ' only 2, so Value stays within range.
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        Dim s_qh, s_q, s_z, s As String
        s_qh = ""
        s_q = ""
        s_z = ""
        Dim k1, k_y(12), k_y_num(12) As Integer
        Dim d1, d2 As Integer
        For i = 0 To Dgw_d.RowCount - 1
            n_j_a = n_j_a + 1
            ' Only rows with a back-zone value take part; other rows only advance the progress
            ' counter.
            If Dgw_d.Rows(i).Cells(2).Value.ToString <> "" Then
                i_d_q_z = i_d_q_z + 1
                s_qh = Dgw_d.Rows(i).Cells(0).Value
                s_q = Dgw_d.Rows(i).Cells(1).Value
                s_z = Dgw_d.Rows(i).Cells(2).Value
                '后区遗漏分析
                For j = 1 To s_z.Length() Step 3
                    d1 = Val(Mid(s_z, j, 2))
                    ' The gap this draw closes is kept as the maximum if it is the largest so far,
                    ' and KW then marks the number as drawn for the next pass.
                    If d_q(d1) >= k_y_num(d1) Then
                        k_y_num(d1) = d_q(d1)
                    End If
                    d_q(d1) = KW
                Next
                ' Drawn numbers restart at 0 and all others grow by 1; e.g. number 5 at gap 6
                ' becomes 7 if not drawn and 0 if drawn.
                For j = 1 To 12
                    If Not d_q(j) = KW Then
                        d_q(j) = d_q(j) + 1
                    Else
                        d_q(j) = 0
                    End If
                Next
                ' Rows are listed once the back-zone counter passes i_d_count - h_max; e.g. 300
                ' and 50 list from the 251st onward, and "全部" makes the threshold 0.
                If i_d_q_z > (i_d_count - h_max) Then
                    i_h = i_h + 1
                    ' Dgw_v was emptied at the start and rows are appended in order, so i_h - 1 is
                    ' the row just added.
                    Dgw_v.Rows.Add(s_qh, s_q, s_z)
                    For j = 1 To 12
                        ' A gap of 0 means the number was drawn in this row; k_y counts hits only
                        ' inside the listed window, while k_y_num spans the whole history.
                        If d_q(j) = 0 Then
                            k_y(j) = k_y(j) + 1
                            Dgw_v.Rows(i_h - 1).Cells(j + 2).Value = "●"
                            Dgw_v.Rows(i_h - 1).Cells(j + 2).Style.ForeColor = Color.Blue
                        Else
                            Dgw_v.Rows(i_h - 1).Cells(j + 2).Value = d_q(j)
                        End If
                    Next
                End If
            End If
            If (n_j_a Mod 100) = 0 Then
                i_bar = i_bar + 1
                Bar.Value = i_bar
                Bar.PerformStep()
            End If
        Next

        ' setMaxyl receives each number's largest closed gap, indexed 1 to 12.
        Call setMaxyl(k_y_num)

        For i = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Dgw_v.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next

        ' Sorting happens before the summary rows are appended, so they stay below the listed
        ' draws.
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

        '统计
        Dgw_v.Rows.Add("开奖期", "【点击可模拟】")
        ' This blank row is then filled with the number labels 01 to 12 over the gap columns.
        Dgw_v.Rows.Add()
        '号码
        For i = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = (i - 2).ToString("00")
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
        Next
        Dgw_v.Rows.Add("统计期", i_h, "次数→")
        For i = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = k_y(i - 2)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.PaleGreen
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
        Next
        Dgw_v.Rows.Add("", "历史最大遗漏")
        For i = 3 To Dgw_v.ColumnCount - 1
            ' Taking the larger of the largest closed gap and the still-open gap covers a number
            ' that has now been missing longer than ever before, e.g. 15 closed versus 18 open
            ' shows 18.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = Math.Max(k_y_num(i - 2), d_q(i - 2))
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Khaki
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
        Next
        Bar.Value = 0
        Bar.Visible = False
        If Dgw_v.RowCount > 0 Then
            ' Selecting a cell in the last row scrolls the grid to the summary.
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If
    End Sub
    ''' <summary>
    ''' Builds the same kind of gap table as above, but per final digit 0 to 9 of the back numbers,
    ''' and adds each draw's tail-group length and digits.
    ''' </summary>
    Private Sub S_zs_weiyilou_h()
        '综 述
        '遗漏综述
        '期号 前区开奖 后区  尾组 4列、1--9列
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0
        Dim i, j As Integer
        ' Columns 3 and 4 hold the tail-group length and digits, and columns 5 to 14 hold the
        ' digits 0 to 9.
        Dim Column_d(14) As DataGridViewTextBoxColumn
        For i = 0 To Column_d.Length - 1
            Column_d(i) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(Column_d(i))
        Next
        Dgw_v.Columns(0).Width = 60
        Dgw_v.Columns(1).Width = 105
        Dgw_v.Columns(2).Width = 60
        Dgw_v.Columns(3).Width = 90
        Dgw_v.Columns(4).Width = 45
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue

        Dgw_v.Columns(0).DividerWidth = 1
        Dgw_v.Columns(2).DividerWidth = 1
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.Pink
        Dgw_v.Columns(3).DefaultCellStyle.BackColor = Color.LightBlue
        Dgw_v.Columns(4).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(4).DefaultCellStyle.ForeColor = Color.Blue
        Dgw_v.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "前区开奖"
        Dgw_v.Columns(2).HeaderText = "后区"
        Dgw_v.Columns(3).HeaderText = "尾组长度"
        Dgw_v.Columns(4).HeaderText = "尾组"
        For i = 5 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).HeaderText = (i - 5).ToString
            Dgw_v.Columns(i).DefaultCellStyle.ForeColor = Color.Gray
        Next
        Dim i_d_count, i_d_q_z, i_h, h_max, wz_max, i_bar As Integer
        i_d_count = 0
        i_d_q_z = 0
        i_h = 0

        For i = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> "" Then i_d_count = i_d_count + 1
        Next
        If Cmb_d_q.Text = "" Or Cmb_d_q.Text = "-----" Then
            h_max = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            h_max = i_d_count
        Else
            h_max = Val(Cmb_d_q.Text)
        End If
        ' These are preset gap counts per digit, with all ten slots 0 to 9 in use.
        Dim d_q(9) As Integer
        d_q(0) = 0
        d_q(1) = 0
        d_q(2) = 1
        d_q(3) = 0
        d_q(4) = 1
        d_q(5) = 3
        d_q(6) = 2
        d_q(7) = 0
        d_q(8) = 0
        d_q(9) = 2
        '初始
        Bar.Value = 0
        Bar.Visible = True
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        ' wz_len counts listed draws by tail-group length and is sized for groups of zero to two
        ' digits.
        Dim wz_len(2), k_y(9), k_y_num(9) As Integer
        Dim s_qh, s_q, s_z, s_wz As String
        s_qh = ""
        s_q = ""
        s_z = ""
        s_wz = ""
        Dim ds_z(9) As Integer '存放当期的尾组号码（本期开出的）
        Dim k1, i_j_a As Integer
        For i = 0 To Dgw_d.RowCount - 1
            i_j_a = i_j_a + 1
            ' Unlike the back-number view, rows here are selected by the front-draw cell.
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> "" Then
                i_d_q_z = i_d_q_z + 1
                s_qh = Dgw_d.Rows(i).Cells(0).Value
                s_q = Dgw_d.Rows(i).Cells(1).Value
                ' Calling ToString turns an empty cell into "", so the tail loop below runs zero
                ' times.
                s_z = Dgw_d.Rows(i).Cells(2).Value.ToString
                s_wz = ""
                wz_max = 0
                ' A Dim with bounds inside the loop creates a fresh zeroed array for each row, so
                ' marks from the previous draw do not carry over.
                Dim i_s_z(9) As Integer '尾组存放
                ' Starting at 2 and stepping by 3 reads the units digit of each number: "03 11"
                ' gives 3 and 1.
                For j = 2 To s_z.Length() Step 3
                    Dim k3 As Integer
                    k3 = Val(Mid(s_z, j, 1))
                    i_s_z(k3) = 1
                Next
                ' Scanning 0 to 9 removes duplicates and sorts the tail digits: "01 11" gives the
                ' group "1" with wz_max 1, and "08 03" gives "38".
                For k1 = 0 To 9
                    If i_s_z(k1) = 1 Then
                        ' As in the back-number view, the maximum takes the gap this hit closes.
                        If d_q(k1) >= k_y_num(k1) Then
                            k_y_num(k1) = d_q(k1)
                        End If
                        wz_max = wz_max + 1
                        d_q(k1) = KW
                        s_wz = s_wz + k1.ToString
                    End If
                Next
                '后区尾数遗漏分析
                For k1 = 0 To 9
                    If Not d_q(k1) = KW Then
                        d_q(k1) = d_q(k1) + 1
                    Else
                        d_q(k1) = 0
                    End If
                Next
                If i_d_q_z > (i_d_count - h_max) Then
                    i_h = i_h + 1
                    ' PadLeft(2) right-aligns a one-digit group, so "3" shows as " 3".
                    Dgw_v.Rows.Add(s_qh, s_q, s_z, wz_max, s_wz.PadLeft(2))
                    ' The group's length is used as the index, so each listed draw adds one to the
                    ' count for length 0, 1 or 2.
                    wz_len(s_wz.Length) = wz_len(s_wz.Length) + 1
                    For k1 = 0 To 9
                        If d_q(k1) = 0 Then
                            k_y(k1) = k_y(k1) + 1
                            Dgw_v.Rows(i_h - 1).Cells(k1 + 5).Value = "●"
                            Dgw_v.Rows(i_h - 1).Cells(k1 + 5).Style.ForeColor = Color.Blue
                        Else
                            Dgw_v.Rows(i_h - 1).Cells(k1 + 5).Value = d_q(k1)
                        End If
                    Next
                End If
            End If
            If (i_j_a Mod 100) = 0 Then
                i_bar = i_bar + 1
                Bar.Value = i_bar
                Bar.PerformStep()
            End If
        Next
        Call setMaxyl(k_y_num)
        For i = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Dgw_v.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next

        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

        '统计
        s_q = ""
        For i = 1 To 2
            If i = 1 Then
                s_q = s_q + "【" & i & "】" + wz_len(i).ToString.PadLeft(3) + Format(wz_len(i) / Math.Max(i_h, 1) * 100, "0").PadLeft(4) + "%" + vbCrLf + vbCrLf
            Else
                s_q = s_q + "【" & i & "】" + wz_len(i).ToString.PadLeft(3) + Format(wz_len(i) / Math.Max(i_h, 1) * 100, "0").PadLeft(4) + "%"
            End If
        Next
        Dgw_v.Rows.Add("开奖期", "【点击可模拟】")
        Dgw_v.Rows.Add() '间隔
        For i = 5 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = (i - 5).ToString
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Gainsboro
        Next
        Dgw_v.Rows.Add("统计期", i_h, "", s_q, "次数→")
        ' The taller row gives room for the two-line text placed in column 3.
        Dgw_v.Rows(Dgw_v.RowCount - 1).Height = 45
        For i = 5 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = k_y(i - 5)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.PaleGreen
        Next
        Dgw_v.Rows.Add("", "历史最大遗漏")
        For i = 5 To Dgw_v.ColumnCount - 1
            ' The current open gap is included so a digit missing longer than ever before still
            ' shows its true maximum.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = Math.Max(k_y_num(i - 5), d_q(i - 5))
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Khaki
        Next
        Bar.Value = 0
        Bar.Visible = False
        If Dgw_v.RowCount > 0 Then
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If
    End Sub
    ''' <summary>
    ''' Marks which value the first and second back numbers took in each listed draw, in two blocks
    ''' of 11 columns, and counts each value per position; no gaps are computed here.
    ''' </summary>
    Private Sub S_zs_dw_h()
        '综 述
        '定位遗漏
        Dim i, j, d, n_z, n_z_q As Integer
        Dim i_bar As Integer
        ' d_a counts first-position values and d_q counts second-position values; only indexes 1
        ' to 11 and 2 to 12 are used.
        Dim d_h, d_q_count, d_h_q_count, d_h_count, i_d_h_qi, i_yl_d, i_yl_w, d_q(12), d_q_max(12), d_a(12), d_a_max(12), i_j_a As Integer
        i_bar = 0
        d_q_count = 0
        d_h_count = 0
        d_h = 0
        i_d_h_qi = 0
        i_j_a = 0
        Dim s_qh, s_q, s_h As String
        s_qh = ""
        s_q = ""
        s_h = ""
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0
        ' There are 25 columns: columns 3 to 13 show the first number as 01 to 11, and columns 14
        ' to 24 show the second number as 02 to 12.
        Dim Column_d(24) As DataGridViewTextBoxColumn
        For i = 0 To Column_d.Length - 1
            Column_d(i) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(Column_d(i))
        Next
        Dgw_v.Columns(0).Width = 60
        Dgw_v.Columns(1).Width = 100
        Dgw_v.Columns(2).Width = 60
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue

        Dgw_v.Columns(2).DividerWidth = 1
        ' The wider divider after column 13 separates the two position blocks.
        Dgw_v.Columns(13).DividerWidth = 2
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque

        Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.Pink

        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "前区开奖"
        Dgw_v.Columns(2).HeaderText = "后区"

        For i = 3 To 13
            Dgw_v.Columns(i).HeaderText = (i - 2).ToString("00")
            Dgw_v.Columns(i).DefaultCellStyle.ForeColor = Color.Gray
        Next
        For i = 14 To 24
            Dgw_v.Columns(i).HeaderText = (i - 12).ToString("00")
            Dgw_v.Columns(i).DefaultCellStyle.ForeColor = Color.Gray
            Dgw_v.Columns(i).DefaultCellStyle.BackColor = Color.LightBlue
        Next

        For i = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

        For i = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> "" Then d_q_count = d_q_count + 1
        Next

        If Cmb_d_q.Text = "" Or Cmb_d_q.Text = "-----" Then
            d_h_q_count = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            d_h_q_count = d_q_count
        Else
            d_h_q_count = Val(Cmb_d_q.Text)
        End If
        '初始
        Bar.Value = 0
        Bar.Visible = True
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        For i = 0 To Dgw_d.RowCount - 1
            i_d_h_qi = i_d_h_qi + 1
            s_qh = ""
            s_q = ""
            n_z = 0
            n_z_q = 0
            If Not Dgw_d.Rows(i).Cells(2).Value.ToString = "" Then
                d_h_count = d_h_count + 1
                s_qh = Dgw_d.Rows(i).Cells(0).Value
                s_q = Dgw_d.Rows(i).Cells(1).Value
                s_h = Dgw_d.Rows(i).Cells(2).Value
                ' The layout is read as "NN NN", with characters 1 and 2 for the first number and
                ' 4 and 5 for the second; "03 07" gives 3 and 7.
                n_z = Val(Mid(s_h, 1, 2))
                n_z_q = Val(Mid(s_h, 4, 2))
                ' This applies the same window rule as the other views, comparing the back-zone
                ' counter with the front-draw total.
                If d_h_count > (d_q_count - d_h_q_count) Then
                    d_h = d_h + 1
                    Dgw_v.Rows.Add(s_qh, s_q, s_h)
                    ' The first number matches at j = n_z + 2, and the second at j = n_z_q + 1,
                    ' written to column j + 11; "03 07" marks columns 5 and 19, headed 03 and 07.
                    ' Values outside 1 to 11 or 2 to 12 are neither marked nor counted.
                    For j = 3 To 13
                        If n_z = j - 2 Then
                            d_a(n_z) = d_a(n_z) + 1
                            Dgw_v.Rows(d_h - 1).Cells(j).Value = "●"
                            Dgw_v.Rows(d_h - 1).Cells(j).Style.ForeColor = Color.Red
                        End If
                        If n_z_q = j - 1 Then
                            d_q(n_z_q) = d_q(n_z_q) + 1
                            Dgw_v.Rows(d_h - 1).Cells(j + 11).Value = "●"
                            Dgw_v.Rows(d_h - 1).Cells(j + 11).Style.ForeColor = Color.Blue
                        End If
                    Next
                End If
            End If
            ' Without PerformStep here, the bar moves one unit per 100 rows.
            If (i_d_h_qi Mod 100) = 0 Then
                i_bar = i_bar + 1
                Bar.Value = i_bar
            End If
        Next

        Bar.Value = 0
        Bar.Visible = False
        '遗漏总结
        Dgw_v.Rows.Add("开奖期", "可模拟")
        Dgw_v.Rows.Add() '间隔
        For i = 3 To 13
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = (i - 2).ToString("00")
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black

            ' The second block is labelled with i - 1, so its labels run 02 to 12 to match the
            ' headers of columns 14 to 24.
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 11).Value = (i - 1).ToString("00")
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 11).Style.BackColor = Color.Gainsboro
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 11).Style.ForeColor = Color.Red
        Next

        ' d_h is the number of listed draws, and each count below covers only those draws.
        Dgw_v.Rows.Add("统计期", d_h, "次数→")
        For i = 3 To 13
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Value = d_a(i - 2)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.BackColor = Color.PaleGreen
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i).Style.ForeColor = Color.Black

            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 11).Value = d_q(i - 1)
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 11).Style.BackColor = Color.PaleGreen
            Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(i + 11).Style.ForeColor = Color.Red
        Next

        If Dgw_v.RowCount > 0 Then
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If
    End Sub
End Class
