' Builds frequency tables in the Dgw_v grid from every draw string in column 1 of Dgw_d, with one
' sub per measure. The measures are a skew value from KFun.F_slant, the sum of all five numbers,
' and the last digit of the sum of the first and fifth, first three, middle three or last three
' numbers. Each sub rebuilds the same seven-column layout and walks Dgw_d top to bottom, keeping
' per-value counts, absence runs and consecutive runs, then writes one row per value in its range.
' Numbers are read as two-digit fields at character positions 1, 4, 7, 10 and 13. The subs share
' only the two grids and the Bar control, and each wipes the previous table first, so any of them
' can be called on its own.
Imports System.Drawing.Color
Imports System.Drawing
Imports System.Math
Imports System.Windows.Forms
Imports System.Type
Imports talrania.KFUN
Imports System.Convert
Imports System.Environment
Imports talrania.Shua_FZ_zhibiao
Imports talrania.Shua_ZS_zhibiao
Imports talrania.Func_fiter

Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form
    '-------------------------------------------------------------------------------------
    Private Sub S_tj_slant()
        ' Clears the previous table before the new columns are built. Me.Update repaints the
        ' emptied grid straight away, because the loop below runs to the end without yielding to
        ' the message loop.
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0 : Me.Update()
        Dim i As Integer = 0 : Dim i_z As Integer = 0 : Dim i_bar As Integer
        ' dgvc(6) declares seven columns, indices 0 to 6. The last one carries only the note
        ' header and gets no cell values, since Rows.Add below passes six.
        Dim dgvc(6) As DataGridViewTextBoxColumn
        For i = 0 To dgvc.Length - 1
            dgvc(i) = New DataGridViewTextBoxColumn()
            Dgw_v.Columns.Add(dgvc(i))
            Dgw_v.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        ' Column 0, which holds the value, is red on turquoise. Columns 2 and 4, the two maxima,
        ' are shaded.
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(0).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(4).DefaultCellStyle.BackColor = Color.LightSteelBlue
        ' Stops at ColumnCount - 2 so that the note column 6 keeps its default width.
        For i = 0 To Dgw_v.ColumnCount - 2
            Dgw_v.Columns(i).Width = 95
        Next

        ' Only the column 0 header names the measure; headers 1 to 6 are the same in all six subs.
        Dgw_v.Columns(0).HeaderText = "前区偏度"
        Dgw_v.Columns(1).HeaderText = "出现次数"
        Dgw_v.Columns(2).HeaderText = "最大遗漏"
        Dgw_v.Columns(3).HeaderText = "当前遗漏"
        Dgw_v.Columns(4).HeaderText = "最大连出"
        Dgw_v.Columns(5).HeaderText = "当前连出"
        Dgw_v.Columns(6).HeaderText = "[注：统计期数为全部数据]"
        ' Allows one bar step per 100 grid rows plus one spare. For example, 250 rows gives
        ' Int(2.5) + 1 = 3, with steps landing at rows 100 and 200.
        Bar.Value = 0 : Bar.Visible = True : Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        ' All five arrays are indexed by the skew value 0 to 30 and start at zero on each call.
        ' counts holds occurrences, lou_num the open absence run, lou_num_max the longest closed
        ' absence run, lian_num the open consecutive run and lian_num_max the longest closed one.
        Dim counts(30), lou_num(30), lou_num_max(30), lian_num(30), lian_num_max(30) As Integer
        ' Both start as a placeholder draw. On the first row re_str_prev keeps this value because
        ' there is no previous row.
        Dim re_str As String = "01 02 03 04 05"
        Dim re_str_prev As String = "01 02 03 04 05"
        For i = 0 To Dgw_d.RowCount - 1
            i_z += 1
            If i > 0 Then
                ' re_str_prev is the previous row's draw, so each row's skew is computed against the
                ' row before it. A blank previous row leaves the last non-blank draw in place.
                If Dgw_d.Rows(i - 1).Cells(1).Value.ToString() <> Nothing Then re_str_prev = Dgw_d.Rows(i - 1).Cells(1).Value.ToString()
            End If
            ' In VB a string compared with Nothing equals the empty string, so rows with an empty
            ' draw cell are skipped entirely. They add no count and advance no absence or streak.
            If Dgw_d.Rows(i).Cells(1).Value.ToString() <> Nothing Then
                re_str = Dgw_d.Rows(i).Cells(1).Value
                '----------------------开始具体统计指标-----------------
                Dim Exist_num(30) As Integer
                ' The result of F_slant, which compares this draw with re_str_prev, is used
                ' directly as an array index, so it has to fall within 0 to 30.
                Dim slant_int As Integer = CInt(KFun.F_slant(re_str, re_str_prev, 1))
                ' Exist_num is created fresh for each row, so exactly one value is flagged per
                ' non-blank draw.
                Exist_num(slant_int) = 1
                counts(slant_int) += 1
                ' For the value that appeared, its absence run ends and its streak grows. For
                ' every other value, the streak ends and the absence grows. The maxima change here
                ' only when a run ends; the run still open at the last row is taken in when the
                ' rows are listed.
                For j As Integer = 0 To 30
                    ' Example: a value seen in rows 1 and 2 and absent in rows 3 to 5 ends row 2
                    ' with lian_num 2. Row 3 then stores lian_num_max 2 and starts lou_num at 1,
                    ' which reaches 3 by row 5.
                    If Exist_num(j) = 1 Then
                        If lou_num(j) >= lou_num_max(j) Then lou_num_max(j) = lou_num(j)
                        lou_num(j) = 0
                        lian_num(j) += 1
                    ElseIf Exist_num(j) = 0 Then
                        If lian_num(j) >= lian_num_max(j) Then lian_num_max(j) = lian_num(j)
                        lian_num(j) = 0
                        lou_num(j) += 1
                    End If
                Next j
                '-----------结束具体统计指标----------------------------
            End If
            ' i_z counts every row, blank or not, so a step lands every 100 grid rows.
            If i_z Mod 100 = 0 Then
                ' i_bar counts the completed hundreds of rows and is written to Bar.Value before
                ' stepping.
                i_bar += 1 : Bar.Value = i_bar : Bar.PerformStep()
            End If
        Next
        ' Lists every value from 0 to 30, including ones never seen. Such a value shows a count of
        ' 0, and its current absence equals the number of non-blank rows, because lou_num grew on
        ' each of them.
        For i = 0 To 30
            ' PadLeft(3) pads each number to three characters so short numbers line up in the
            ' centred cells.
            Dgw_v.Rows.Add(i.ToString(), counts(i).ToString().PadLeft(3), Max(lou_num_max(i), lou_num(i)).ToString().PadLeft(3), lou_num(i).ToString().PadLeft(3), Max(lian_num_max(i), lian_num(i)).ToString().PadLeft(3), lian_num(i).ToString().PadLeft(3))
        Next
        ' Resets and hides the bar so the next statistic starts from an empty bar.
        Bar.Value = 0 : Bar.Visible = False
        ' Selects the last listed row so the grid scrolls to it. The guard skips this when the
        ' grid is empty.
        If Dgw_v.RowCount > 0 Then Me.Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub
    '-----------------------------------------------------------------------------------
    Private Sub S_TJ_he()
        ' Uses the same layout reset and column setup as S_tj_slant; only the column 0 header and
        ' the value range differ.
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0 : Me.Update()
        Dim i As Integer = 0 : Dim i_z As Integer = 0 : Dim i_bar As Integer
        Dim dgvc(6) As DataGridViewTextBoxColumn
        For i = 0 To dgvc.Length - 1
            dgvc(i) = New DataGridViewTextBoxColumn()
            Dgw_v.Columns.Add(dgvc(i))
            Dgw_v.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(0).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(4).DefaultCellStyle.BackColor = Color.LightSteelBlue
        For i = 0 To Dgw_v.ColumnCount - 2
            Dgw_v.Columns(i).Width = 95
        Next

        Dgw_v.Columns(0).HeaderText = "前区和值"
        Dgw_v.Columns(1).HeaderText = "出现次数"
        Dgw_v.Columns(2).HeaderText = "最大遗漏"
        Dgw_v.Columns(3).HeaderText = "当前遗漏"
        Dgw_v.Columns(4).HeaderText = "最大连出"
        Dgw_v.Columns(5).HeaderText = "当前连出"
        Dgw_v.Columns(6).HeaderText = "[注：统计期数为全部数据]"
        ' Uses the same sizing as the skew table, one step per 100 rows plus one.
        Bar.Value = 0 : Bar.Visible = True : Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        ' Sized 0 to 165 and indexed by the raw sum of the draw's numbers.
        Dim counts(165), lou_num(165), lou_num_max(165), lian_num(165), lian_num_max(165) As Integer
        For i = 0 To Dgw_d.RowCount - 1
            i_z += 1
            ' Empty draw cells are skipped as in S_tj_slant. No previous row is needed, because
            ' each sum depends on its own draw only.
            If Dgw_d.Rows(i).Cells(1).Value.ToString() <> Nothing Then
                Dim re_str As String = Dgw_d.Rows(i).Cells(1).Value
                Dim re_sum As Integer = 0
                ' Reads a two-digit field every three characters. For "01 02 03 04 05", j takes 1,
                ' 4, 7, 10 and 13, and the sum is 1+2+3+4+5 = 15. Val returns 0 for a field with
                ' no leading digits, so such a field adds nothing.
                For j As Integer = 1 To re_str.Length Step 3
                    Dim F_temp As Integer = Val(Mid(re_str, j, 2))
                    re_sum += F_temp
                Next
                Dim Exist_num(165) As Integer
                ' The sum itself is the index, so it must lie within 0 to 165.
                counts(re_sum) += 1
                Exist_num(re_sum) = 1

                ' Runs are tracked only for sums 15 to 165, the same range listed below.
                For j As Integer = 15 To 165
                    If Exist_num(j) = 1 Then
                        If lou_num(j) >= lou_num_max(j) Then lou_num_max(j) = lou_num(j)
                        lou_num(j) = 0
                        lian_num(j) += 1
                    ElseIf Exist_num(j) = 0 Then
                        If lian_num(j) >= lian_num_max(j) Then lian_num_max(j) = lian_num(j)
                        lian_num(j) = 0
                        lou_num(j) += 1
                    End If
                Next j
            End If
            If i_z Mod 100 = 0 Then
                i_bar += 1 : Bar.Value = i_bar : Bar.PerformStep()
            End If
        Next
        ' Lists sums 15 to 165. 15 = 1+2+3+4+5 and 165 = 31+32+33+34+35 are the smallest and
        ' largest sums of five different numbers up to 35.
        For i = 15 To 165
            ' Max folds in runs still open after the last row. For example, a sum last seen 40
            ' rows ago with a longest closed gap of 25 shows 40 in both absence columns.
            Dgw_v.Rows.Add(i.ToString(), counts(i).ToString().PadLeft(3), Max(lou_num_max(i), lou_num(i)).ToString().PadLeft(3), lou_num(i).ToString().PadLeft(3), Max(lian_num_max(i), lian_num(i)).ToString().PadLeft(3), lian_num(i).ToString().PadLeft(3))
        Next
        Bar.Value = 0 : Bar.Visible = False
        If Dgw_v.RowCount > 0 Then Me.Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub

    Private Sub S_TJ_15hew()
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0 : Me.Update()
        Dim i As Integer = 0 : Dim i_z As Integer = 0 : Dim i_bar As Integer
        Dim dgvc(6) As DataGridViewTextBoxColumn
        For i = 0 To dgvc.Length - 1
            dgvc(i) = New DataGridViewTextBoxColumn()
            Dgw_v.Columns.Add(dgvc(i))
            Dgw_v.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(0).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(4).DefaultCellStyle.BackColor = Color.LightSteelBlue
        For i = 0 To Dgw_v.ColumnCount - 2
            Dgw_v.Columns(i).Width = 95
        Next

        Dgw_v.Columns(0).HeaderText = "首尾合值"
        Dgw_v.Columns(1).HeaderText = "出现次数"
        Dgw_v.Columns(2).HeaderText = "最大遗漏"
        Dgw_v.Columns(3).HeaderText = "当前遗漏"
        Dgw_v.Columns(4).HeaderText = "最大连出"
        Dgw_v.Columns(5).HeaderText = "当前连出"
        Dgw_v.Columns(6).HeaderText = "[注：统计期数为全部数据]"
        Bar.Value = 0 : Bar.Visible = True : Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        ' Indexed by a single digit 0 to 9.
        Dim counts(9), lou_num(9), lou_num_max(9), lian_num(9), lian_num_max(9) As Integer
        For i = 0 To Dgw_d.RowCount - 1
            i_z += 1
            If Dgw_d.Rows(i).Cells(1).Value.ToString() <> Nothing Then
                Dim re_str As String = Dgw_d.Rows(i).Cells(1).Value
                ' Adds the numbers at positions 1 and 13, the first and fifth fields. If the
                ' string is shorter than 13 characters, Mid returns an empty string and Val treats
                ' it as 0.
                Dim re_hew As Integer = Val(Mid(re_str, 1, 2)) + Val(Mid(re_str, 13, 2))
                ' Keeps the last digit. 07 + 33 = 40 gives 40 - 4*10 = 0, and 12 + 29 = 41 gives
                ' 1. Int floors the quotient, which equals truncation for these non-negative sums.
                re_hew = re_hew - Int(re_hew / 10) * 10
                Dim Exist_num(9) As Integer
                counts(re_hew) += 1
                Exist_num(re_hew) = 1

                ' All ten digits are updated on every non-blank row, so lou_num for a digit counts
                ' the draws since it last appeared.
                For j As Integer = 0 To 9
                    If Exist_num(j) = 1 Then
                        If lou_num(j) >= lou_num_max(j) Then lou_num_max(j) = lou_num(j)
                        lou_num(j) = 0
                        lian_num(j) += 1
                    ElseIf Exist_num(j) = 0 Then
                        If lian_num(j) >= lian_num_max(j) Then lian_num_max(j) = lian_num(j)
                        lian_num(j) = 0
                        lou_num(j) += 1
                    End If
                Next j
            End If
            If i_z Mod 100 = 0 Then
                i_bar += 1 : Bar.Value = i_bar : Bar.PerformStep()
            End If
        Next
        ' Writes ten rows, one per last digit; unseen digits show a count of 0.
        For i = 0 To 9
            Dgw_v.Rows.Add(i.ToString(), counts(i).ToString().PadLeft(3), Max(lou_num_max(i), lou_num(i)).ToString().PadLeft(3), lou_num(i).ToString().PadLeft(3), Max(lian_num_max(i), lian_num(i)).ToString().PadLeft(3), lian_num(i).ToString().PadLeft(3))
        Next
        Bar.Value = 0 : Bar.Visible = False
        ' Selection of the last row follows the same rule as the other tables.
        If Dgw_v.RowCount > 0 Then Me.Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub
    '------------------------------------------------------------------------------

    '-----------------------------------------------------------------------------------
    Private Sub S_TJ_123hew()
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0 : Me.Update()
        Dim i As Integer = 0 : Dim i_z As Integer = 0 : Dim i_bar As Integer
        Dim dgvc(6) As DataGridViewTextBoxColumn
        For i = 0 To dgvc.Length - 1
            dgvc(i) = New DataGridViewTextBoxColumn()
            Dgw_v.Columns.Add(dgvc(i))
            Dgw_v.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        Dgw_v.Columns(0).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(4).DefaultCellStyle.BackColor = Color.LightSteelBlue
        For i = 0 To Dgw_v.ColumnCount - 2
            Dgw_v.Columns(i).Width = 95
        Next

        Dgw_v.Columns(0).HeaderText = "前三位合值"
        Dgw_v.Columns(1).HeaderText = "出现次数"
        Dgw_v.Columns(2).HeaderText = "最大遗漏"
        Dgw_v.Columns(3).HeaderText = "当前遗漏"
        Dgw_v.Columns(4).HeaderText = "最大连出"
        Dgw_v.Columns(5).HeaderText = "当前连出"
        Dgw_v.Columns(6).HeaderText = "[注：统计期数为全部数据]"
        Bar.Value = 0 : Bar.Visible = True : Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        Dim counts(9), lou_num(9), lou_num_max(9), lian_num(9), lian_num_max(9) As Integer
        For i = 0 To Dgw_d.RowCount - 1
            i_z += 1
            If Dgw_d.Rows(i).Cells(1).Value.ToString() <> Nothing Then
                Dim re_str As String = Dgw_d.Rows(i).Cells(1).Value
                ' Positions 1, 4 and 7 hold the first three numbers. For "01 02 03 04 05" the sum
                ' is 6, so the digit is 6.
                Dim re_hew As Integer = Val(Mid(re_str, 1, 2)) + Val(Mid(re_str, 4, 2)) + Val(Mid(re_str, 7, 2))
                ' Uses the same last-digit reduction as S_TJ_15hew, so a sum of 58 becomes 8.
                re_hew = re_hew - Int(re_hew / 10) * 10
                Dim Exist_num(9) As Integer
                counts(re_hew) += 1
                Exist_num(re_hew) = 1

                ' Exactly one digit is flagged per row. Every other digit lengthens its absence
                ' run, so a digit last drawn five rows back now shows lou_num 6.
                For j As Integer = 0 To 9
                    If Exist_num(j) = 1 Then
                        If lou_num(j) >= lou_num_max(j) Then lou_num_max(j) = lou_num(j)
                        lou_num(j) = 0
                        lian_num(j) += 1
                    ElseIf Exist_num(j) = 0 Then
                        If lian_num(j) >= lian_num_max(j) Then lian_num_max(j) = lian_num(j)
                        lian_num(j) = 0
                        lou_num(j) += 1
                    End If
                Next j
            End If
            If i_z Mod 100 = 0 Then
                i_bar += 1 : Bar.Value = i_bar : Bar.PerformStep()
            End If
        Next
        ' Lists digits 0 to 9, with Max supplying any run still open at the last row.
        For i = 0 To 9
            Dgw_v.Rows.Add(i.ToString(), counts(i).ToString().PadLeft(3), Max(lou_num_max(i), lou_num(i)).ToString().PadLeft(3), lou_num(i).ToString().PadLeft(3), Max(lian_num_max(i), lian_num(i)).ToString().PadLeft(3), lian_num(i).ToString().PadLeft(3))
        Next
        Bar.Value = 0 : Bar.Visible = False
        If Dgw_v.RowCount > 0 Then Me.Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub
    '---------------------------------------------------------------------------------------
    Private Sub S_TJ_234hew()
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0 : Me.Update()
        Dim i As Integer = 0 : Dim i_z As Integer = 0 : Dim i_bar As Integer
        Dim dgvc(6) As DataGridViewTextBoxColumn
        For i = 0 To dgvc.Length - 1
            dgvc(i) = New DataGridViewTextBoxColumn()
            Dgw_v.Columns.Add(dgvc(i))
            Dgw_v.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        Dgw_v.Columns(0).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(4).DefaultCellStyle.BackColor = Color.LightSteelBlue
        For i = 0 To Dgw_v.ColumnCount - 2
            Dgw_v.Columns(i).Width = 95
        Next

        Dgw_v.Columns(0).HeaderText = "中三位合值"
        Dgw_v.Columns(1).HeaderText = "出现次数"
        Dgw_v.Columns(2).HeaderText = "最大遗漏"
        Dgw_v.Columns(3).HeaderText = "当前遗漏"
        Dgw_v.Columns(4).HeaderText = "最大连出"
        Dgw_v.Columns(5).HeaderText = "当前连出"
        Dgw_v.Columns(6).HeaderText = "[注：统计期数为全部数据]"
        Bar.Value = 0 : Bar.Visible = True : Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        Dim counts(9), lou_num(9), lou_num_max(9), lian_num(9), lian_num_max(9) As Integer
        For i = 0 To Dgw_d.RowCount - 1
            i_z += 1
            If Dgw_d.Rows(i).Cells(1).Value.ToString() <> Nothing Then
                Dim re_str As String = Dgw_d.Rows(i).Cells(1).Value
                ' Positions 4, 7 and 10 hold the second, third and fourth numbers. For "01 02 03
                ' 04 05" this gives 2+3+4 = 9.
                Dim re_hew As Integer = Val(Mid(re_str, 4, 2)) + Val(Mid(re_str, 7, 2)) + Val(Mid(re_str, 10, 2))
                ' The sum is reduced to its last digit, which is the index for the arrays sized 0
                ' to 9.
                re_hew = re_hew - Int(re_hew / 10) * 10
                Dim Exist_num(9) As Integer
                counts(re_hew) += 1
                Exist_num(re_hew) = 1

                For j As Integer = 0 To 9
                    If Exist_num(j) = 1 Then
                        If lou_num(j) >= lou_num_max(j) Then lou_num_max(j) = lou_num(j)
                        lou_num(j) = 0
                        lian_num(j) += 1
                    ElseIf Exist_num(j) = 0 Then
                        If lian_num(j) >= lian_num_max(j) Then lian_num_max(j) = lian_num(j)
                        lian_num(j) = 0
                        lou_num(j) += 1
                    End If
                Next j
            End If
            If i_z Mod 100 = 0 Then
                i_bar += 1 : Bar.Value = i_bar : Bar.PerformStep()
            End If
        Next
        ' Lists all ten digits in order, whether or not they appeared.
        For i = 0 To 9
            Dgw_v.Rows.Add(i.ToString(), counts(i).ToString().PadLeft(3), Max(lou_num_max(i), lou_num(i)).ToString().PadLeft(3), lou_num(i).ToString().PadLeft(3), Max(lian_num_max(i), lian_num(i)).ToString().PadLeft(3), lian_num(i).ToString().PadLeft(3))
        Next
        Bar.Value = 0 : Bar.Visible = False
        If Dgw_v.RowCount > 0 Then Me.Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub
    '----------------------------------------------------------------------------------------------

    '-----------------------------------------------------------------------------------
    Private Sub S_TJ_345hew()
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0 : Me.Update()
        Dim i As Integer = 0 : Dim i_z As Integer = 0 : Dim i_bar As Integer
        Dim dgvc(6) As DataGridViewTextBoxColumn
        For i = 0 To dgvc.Length - 1
            dgvc(i) = New DataGridViewTextBoxColumn()
            Dgw_v.Columns.Add(dgvc(i))
            Dgw_v.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        Dgw_v.Columns(0).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(4).DefaultCellStyle.BackColor = Color.LightSteelBlue
        For i = 0 To Dgw_v.ColumnCount - 2
            Dgw_v.Columns(i).Width = 95
        Next

        Dgw_v.Columns(0).HeaderText = "后三位合值"
        Dgw_v.Columns(1).HeaderText = "出现次数"
        Dgw_v.Columns(2).HeaderText = "最大遗漏"
        Dgw_v.Columns(3).HeaderText = "当前遗漏"
        Dgw_v.Columns(4).HeaderText = "最大连出"
        Dgw_v.Columns(5).HeaderText = "当前连出"
        Dgw_v.Columns(6).HeaderText = "[注：统计期数为全部数据]"
        Bar.Value = 0 : Bar.Visible = True : Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        Dim counts(9), lou_num(9), lou_num_max(9), lian_num(9), lian_num_max(9) As Integer
        For i = 0 To Dgw_d.RowCount - 1
            i_z += 1
            If Dgw_d.Rows(i).Cells(1).Value.ToString() <> Nothing Then
                Dim re_str As String = Dgw_d.Rows(i).Cells(1).Value
                ' Positions 7, 10 and 13 hold the third, fourth and fifth numbers. For "01 02 03
                ' 04 05" this gives 3+4+5 = 12, reduced to digit 2.
                Dim re_hew As Integer = Val(Mid(re_str, 7, 2)) + Val(Mid(re_str, 10, 2)) + Val(Mid(re_str, 13, 2))
                re_hew = re_hew - Int(re_hew / 10) * 10
                Dim Exist_num(9) As Integer
                counts(re_hew) += 1
                Exist_num(re_hew) = 1

                ' Uses the same run bookkeeping as the other subs: the drawn digit closes its
                ' absence run, and every other digit closes its streak.
                For j As Integer = 0 To 9
                    If Exist_num(j) = 1 Then
                        If lou_num(j) >= lou_num_max(j) Then lou_num_max(j) = lou_num(j)
                        lou_num(j) = 0
                        lian_num(j) += 1
                    ElseIf Exist_num(j) = 0 Then
                        If lian_num(j) >= lian_num_max(j) Then lian_num_max(j) = lian_num(j)
                        lian_num(j) = 0
                        lou_num(j) += 1
                    End If
                Next j
            End If
            If i_z Mod 100 = 0 Then
                i_bar += 1 : Bar.Value = i_bar : Bar.PerformStep()
            End If
        Next
        ' Lists digits 0 to 9 with the open runs folded into the maxima.
        For i = 0 To 9
            Dgw_v.Rows.Add(i.ToString(), counts(i).ToString().PadLeft(3), Max(lou_num_max(i), lou_num(i)).ToString().PadLeft(3), lou_num(i).ToString().PadLeft(3), Max(lian_num_max(i), lian_num(i)).ToString().PadLeft(3), lian_num(i).ToString().PadLeft(3))
        Next
        Bar.Value = 0 : Bar.Visible = False
        ' Leaves the cursor on the digit 9 row, the last one listed.
        If Dgw_v.RowCount > 0 Then Me.Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub

End Class
