' Builds trend tables in the Dgw_v grid from the draws listed in Dgw_d, one table per integer
' statistic that KFun computes for each draw. Each method clears Dgw_v, lays out fixed columns and
' walks every Dgw_d row in order. For each non-empty draw it updates per-value miss counters
' (draws since that value last appeared), hit counts and longest closed gaps. Every draw feeds the
' counters, but only the last N non-empty draws, chosen through Cmb_d_q, become rows, so shown
' gaps include earlier history. After the loop the gap maxima go to setMaxyl, rows are sorted on
' column 0, and label, hit-count and longest-gap rows are appended, with Bar showing progress
' meanwhile.
Imports System.ComponentModel

Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

#Region "排列状态"

    ''' <summary>
    ''' Builds 34 columns: issue, draw, the statistic value, then 31 tracking columns headed 1 to
    ''' 31, so value v is drawn in cell v + 2 and index 0 of the arrays never gets a column.
    ''' </summary>
    Private Sub S_zs_scat()

        ' Clearing both rows and columns first matters because later rows are addressed as jgb -
        ' 1, which holds only while the grid contains nothing but rows appended by this pass.
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0

        Dim colume(33) As DataGridViewTextBoxColumn
        Dim a, b As Integer
        Dim j1, mmt As Integer
        Dim qs, mnm, jgb As Integer
        Dim sjn, trr, mmm As Integer
        Dim verd(), vejd() As Integer
        Dim cod_bse() As Integer
        Dim qh, oldz, kjh1 As String

        For a = 0 To colume.Length - 1
            colume(a) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(colume(a))
        Next

        Dgw_v.Columns.Item(0).Width = 65
        Dgw_v.Columns.Item(1).Width = 100
        Dgw_v.Columns.Item(2).Width = 45
        Dgw_v.Columns(0).DividerWidth = 1            ' 设置分隔符宽度
        Dgw_v.Columns(1).DividerWidth = 1            ' 设置分隔符宽度
        Dgw_v.Columns(2).DividerWidth = 1            ' 设置分隔符宽度
        Dgw_v.Columns.Item(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns.Item(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns.Item(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns.Item(0).HeaderText = "期号"
        Dgw_v.Columns.Item(1).HeaderText = "前区开奖"
        Dgw_v.Columns(2).HeaderText = "散度"
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightBlue
        Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue

        For a = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns.Item(a).HeaderText = (a - 2).ToString
            Dgw_v.Columns.Item(a).DefaultCellStyle.ForeColor = Color.Gray
        Next

        qs = 0
        sjn = 0
        mnm = 0
        mmm = 0
        jgb = 0
        mmt = 0

        ' qs counts non-empty draws so the display window can be measured back from the end; every
        ' Dgw_d row needs a non-Nothing value in column 1, or ToString throws here.
        For a = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows.Item(a).Cells(1).Value.ToString <> vbNullString Then
                qs = qs + 1
            End If
        Next

        ' j1 is the window size: blank or "-----" gives 50, "全部" gives every draw, any other text
        ' goes through Val, so non-numeric text gives 0 and no data rows.
        If Cmb_d_q.Text = vbNullString Or Cmb_d_q.Text = "-----" Then
            j1 = 50
        Else
            If Cmb_d_q.Text = "全部" Then
                j1 = qs
            Else
                j1 = Val(Cmb_d_q.Text)
            End If
        End If

        Bar.Value = 0
        Bar.Visible = True
        ' One step per 100 source rows; for 350 rows the maximum is 4 and the bar reaches 3.
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1

        ' Indices run 0 to 31, but the update and render loops below start at 1.
        ReDim verd(31)
        ReDim vejd(31)
        ReDim cod_bse(31)

        qh = ""
        oldz = ""

        kjh1 = "01 02 03 04 05"

        For a = 0 To Dgw_d.RowCount - 1

            mmt = 0
            mnm = mnm + 1

            If a > 0 Then
                If Dgw_d.Rows.Item(a - 1).Cells(1).Value.ToString <> vbNullString Then
                    kjh1 = CType(Dgw_d.Rows.Item(a - 1).Cells(1).Value, String)
                End If
            End If

            If Dgw_d.Rows.Item(a).Cells(1).Value.ToString = vbNullString Then
                GoTo hhh
            End If

            mmm = mmm + 1

            qh = Dgw_d.Rows.Item(a).Cells(0).Value
            oldz = Dgw_d.Rows.Item(a).Cells(1).Value

            ' mmt indexes verd and cod_bse directly, so F_scatter must return a value from 0 to 31
            ' or the array access throws.
            mmt = KFun.F_scatter(oldz, 1)

            ' A gap is compared with the longest so far only when it closes with a hit. The gap
            ' still open after the last draw is taken in when the summary row is written.
            If verd(mmt) >= cod_bse(mmt) Then
                cod_bse(mmt) = verd(mmt)
            End If

            ' Marking the drawn value first lets one pass reset it to 0 and add 1 to every other
            ' entry; e.g. if verd(3) was 4 and 3 is drawn, cod_bse(3) becomes at least 4, verd(3)
            ' becomes 0 and verd(9) goes from 2 to 3.
            verd(mmt) = KW
            For b = 1 To verd.Length - 1
                If verd(b) <> KW Then
                    verd(b) = verd(b) + 1
                Else
                    verd(b) = 0
                End If
            Next

            ' Counters are updated for every draw, but only draws past the first qs - j1 are
            ' shown; with qs = 200 and j1 = 50, draws 151 to 200 become rows.
            If mmm <= qs - j1 Then
                GoTo hhh
            End If

            jgb = jgb + 1
            Dgw_v.Rows.Add(qh, oldz, mmt)

            ' A 0 means a hit this draw: a red dot, counted in vejd, which therefore covers only
            ' the shown window; gaps above 154 show as a hollow circle, others as the number.
            For b = 1 To verd.Length - 1
                If verd(b) = 0 Then
                    vejd(b) = vejd(b) + 1
                    Dgw_v.Rows(jgb - 1).Cells(b + 2).Value = "●"
                    Dgw_v.Rows(jgb - 1).Cells(b + 2).Style.ForeColor = Color.Red
                Else
                    If verd(b) > 154 Then
                        Dgw_v.Rows(jgb - 1).Cells(b + 2).Value = "○"
                    Else
                        Dgw_v.Rows(jgb - 1).Cells(b + 2).Value = verd(b)
                    End If
                End If
            Next
hhh:
            ' mnm counts every source row, empty ones included, so the bar tracks rows scanned
            ' rather than draws.
            If mnm Mod 100 = 0 Then
                sjn = sjn + 1
                Bar.Value = sjn
            End If
        Next
        ' setMaxyl receives only gaps closed by a hit; the gap still open at the end is merged
        ' into the footer row further down.
        setMaxyl(cod_bse)
        Bar.Value = 0
        Bar.Visible = False

        ' NotSortable stops header clicks from reordering; the single programmatic sort runs
        ' before the footer rows are added, so those rows stay at the bottom.
        For a = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(a).SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        Dgw_v.Sort(Dgw_v.Columns(0), ListSortDirection.Ascending)

        Dgw_v.Rows.Add("开奖期", "【点击可模拟】")
        Dgw_v.Rows.Add()

        ' This blank row repeats the column headings 1 to 31 above the totals.
        For a = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows.Item(Dgw_v.RowCount - 1).Cells(a).Value = (a - 2).ToString
            Dgw_v.Rows.Item(Dgw_v.RowCount - 1).Cells(a).Style.BackColor = Color.Gainsboro
            Dgw_v.Rows.Item(Dgw_v.RowCount - 1).Cells(a).Style.ForeColor = Color.Black
        Next

        Dgw_v.Rows.Add("统计期", jgb, "次数→")

        ' vejd(a - 2) lines the hit count for value v up with its column v + 2.
        For a = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Rows.Item(Dgw_v.RowCount - 1).Cells(a).Value = vejd(a - 2)
            Dgw_v.Rows.Item(Dgw_v.RowCount - 1).Cells(a).Style.BackColor = Color.PaleGreen
            Dgw_v.Rows.Item(Dgw_v.RowCount - 1).Cells(a).Style.ForeColor = Color.Black
        Next

        Dgw_v.Rows.Add("", "历史最大遗漏")

        For a = 3 To Dgw_v.ColumnCount - 1
            ' Taking the larger of the closed maximum and the open gap means a value missing for
            ' the last 15 draws shows 15 even if its longest closed gap was 12.
            Dgw_v.Rows.Item(Dgw_v.RowCount - 1).Cells(a).Value = Math.Max(cod_bse(a - 2), verd(a - 2))
            Dgw_v.Rows.Item(Dgw_v.RowCount - 1).Cells(a).Style.BackColor = Color.Khaki
            Dgw_v.Rows.Item(Dgw_v.RowCount - 1).Cells(a).Style.ForeColor = Color.Black
        Next

        If Dgw_v.RowCount > 0 Then
            ' Selecting the last row scrolls the grid to the footer.
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If
    End Sub
#End Region

#Region "偏度状态"
    ''' <summary>
    ''' Same flow as S_zs_scat, but the 31 tracking columns are headed 0 to 30 and value v sits in
    ''' cell v + 3, so index 0 is tracked and shown too.
    ''' </summary>
    Private Sub S_zs_slant()

        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0

        Dim colume(33) As DataGridViewTextBoxColumn
        Dim a, b As Integer
        Dim j1, mmt As Integer
        Dim qs, mnm, jgb As Integer
        Dim sjn, trr, mmm As Integer
        Dim verd(), vejd() As Integer
        Dim cod_bse() As Integer
        Dim qh, oldz, kjh1 As String

        For a = 0 To colume.Length - 1
            colume(a) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(colume(a))
        Next

        Dgw_v.Columns.Item(0).Width = 65
        Dgw_v.Columns.Item(1).Width = 100
        Dgw_v.Columns.Item(2).Width = 45
        Dgw_v.Columns(0).DividerWidth = 1            ' 设置分隔符宽度
        Dgw_v.Columns(1).DividerWidth = 1            ' 设置分隔符宽度
        Dgw_v.Columns(2).DividerWidth = 1            ' 设置分隔符宽度
        Dgw_v.Columns.Item(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns.Item(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns.Item(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns.Item(0).HeaderText = "期号"
        Dgw_v.Columns.Item(1).HeaderText = "前区开奖"
        Dgw_v.Columns(2).HeaderText = "偏度"
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightBlue
        Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue

        For a = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns.Item(a).HeaderText = (a - 3).ToString
            Dgw_v.Columns.Item(a).DefaultCellStyle.ForeColor = Color.Gray
        Next

        qs = 0
        sjn = 0
        mnm = 0
        mmm = 0
        jgb = 0
        mmt = 0

        For a = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows.Item(a).Cells(1).Value.ToString <> vbNullString Then
                qs = qs + 1
            End If
        Next

        If Cmb_d_q.Text = vbNullString Or Cmb_d_q.Text = "-----" Then
            j1 = 50
        Else
            If Cmb_d_q.Text = "全部" Then
                j1 = qs
            Else
                j1 = Val(Cmb_d_q.Text)
            End If
        End If

        Bar.Value = 0
        Bar.Visible = True
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1

        ReDim verd(30)
        ReDim vejd(30)
        ReDim cod_bse(30)

        qh = ""
        oldz = ""

        ' kjh1 holds the previous non-empty draw; the first draw is compared against this fixed
        ' starting string instead.
        kjh1 = "01 02 03 04 05"

        For a = 0 To Dgw_d.RowCount - 1

            mmt = 0
            mnm = mnm + 1

            If a > 0 Then
                ' An empty row does not overwrite kjh1, so a draw after a gap is still compared
                ' with the last real draw.
                If Dgw_d.Rows.Item(a - 1).Cells(1).Value.ToString <> vbNullString Then
                    kjh1 = CType(Dgw_d.Rows.Item(a - 1).Cells(1).Value, String)
                End If
            End If

            If Dgw_d.Rows.Item(a).Cells(1).Value.ToString = vbNullString Then
                GoTo hhh
            End If

            mmm = mmm + 1

            qh = Dgw_d.Rows.Item(a).Cells(0).Value
            oldz = Dgw_d.Rows.Item(a).Cells(1).Value

            ' F_slant takes the current and previous draws, and its result must lie in 0 to 30 to
            ' index the arrays.
            mmt = KFun.F_slant(oldz, kjh1, 1)

            If verd(mmt) >= cod_bse(mmt) Then
                cod_bse(mmt) = verd(mmt)
            End If

            verd(mmt) = KW
            ' This loop starts at 0, so every index from 0 to 30 ages by one draw per non-empty
            ' row.
            For b = 0 To verd.Length - 1
                If verd(b) <> KW Then
                    verd(b) = verd(b) + 1
                Else
                    verd(b) = 0
                End If
            Next

            If mmm <= qs - j1 Then
                GoTo hhh
            End If

            jgb = jgb + 1
            Dgw_v.Rows.Add(qh, oldz, mmt)

            For b = 0 To verd.Length - 1
                If verd(b) = 0 Then
                    vejd(b) = vejd(b) + 1
                    Dgw_v.Rows(jgb - 1).Cells(b + 3).Value = "●"
                    Dgw_v.Rows(jgb - 1).Cells(b + 3).Style.ForeColor = Color.Red
                Else
                    ' The number is shown up to 154 inclusive; only longer gaps become a hollow
                    ' circle.
                    If verd(b) > 154 Then
                        Dgw_v.Rows(jgb - 1).Cells(b + 3).Value = "○"
                    Else
                        Dgw_v.Rows(jgb - 1).Cells(b + 3).Value = verd(b)
                    End If

                End If
            Next
hhh:
            If mnm Mod 100 = 0 Then
                sjn = sjn + 1
                Bar.Value = sjn
            End If
        Next

        ' setMaxyl is called before the merge, so it sees only closed gaps, while the footer shows
        ' the merged values.
        setMaxyl(cod_bse)
        For b = 0 To verd.Length - 1
            cod_bse(b) = Math.Max(cod_bse(b), verd(b))
        Next
        Bar.Value = 0
        Bar.Visible = False

        For a = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(a).SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        Dgw_v.Sort(Dgw_v.Columns(0), ListSortDirection.Ascending)

        Dgw_v.Rows.Add("开奖期", "【点击可模拟】")
        Dgw_v.Rows.Add()
        ' Each footer row is added first and then filled from column 3 by S_setDgwData with its
        ' colours; the label row passes Nothing instead of an array.
        S_setDgwData(Dgw_v, 3, 0, Color.Gainsboro, Color.Black, Nothing)

        Dgw_v.Rows.Add("统计期", jgb, "次数→")
        S_setDgwData(Dgw_v, 3, 0, Color.PaleGreen, Color.Black, vejd)

        Dgw_v.Rows.Add("", "历史最大遗漏")
        S_setDgwData(Dgw_v, 3, 0, Color.Khaki, Color.Black, cod_bse)

        If Dgw_v.RowCount > 0 Then
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If

        If Dgw_v.RowCount > 0 Then
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If

    End Sub
#End Region

#Region "AC值状态"
    ''' <summary>
    ''' Ten columns: issue, draw, the statistic value and seven tracking columns headed 0 to 6, with
    ''' value v in cell v + 3.
    ''' </summary>
    Private Sub S_zs_ac()


        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0

        Dim colume(9) As DataGridViewTextBoxColumn
        Dim a, b As Integer
        Dim j1, mmt As Integer
        Dim qs, mnm, jgb As Integer
        Dim sjn, trr, mmm As Integer
        Dim verd(), vejd() As Integer
        Dim cod_bse() As Integer
        Dim qh, oldz As String

        For a = 0 To colume.Length - 1
            colume(a) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(colume(a))
        Next

        Dgw_v.Columns.Item(0).Width = 55
        Dgw_v.Columns.Item(1).Width = 110
        Dgw_v.Columns.Item(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(0).DividerWidth = 1            ' 设置分隔符宽度
        Dgw_v.Columns(1).DividerWidth = 1            ' 设置分隔符宽度
        Dgw_v.Columns.Item(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns.Item(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns.Item(0).HeaderText = "期号"
        Dgw_v.Columns.Item(1).HeaderText = "前区开奖"
        ' Repaints the form partway through the column setup.
        Me.Update()
        Dgw_v.Columns(2).DividerWidth = 1            ' 设置分隔符宽度
        Dgw_v.Columns(2).HeaderText = "AC值"
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightBlue
        Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue

        For a = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns.Item(a).HeaderText = (a - 3).ToString
            Dgw_v.Columns.Item(a).DefaultCellStyle.ForeColor = Color.DarkGray
        Next

        qs = 0
        sjn = 0
        mnm = 0
        mmm = 0
        jgb = 0
        mmt = 0

        For a = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows.Item(a).Cells(1).Value.ToString <> vbNullString Then
                qs = qs + 1
            End If
        Next

        If Cmb_d_q.Text = vbNullString Or Cmb_d_q.Text = "-----" Then
            j1 = 50
        Else
            If Cmb_d_q.Text = "全部" Then
                j1 = qs
            Else
                j1 = Val(Cmb_d_q.Text)
            End If
        End If

        Bar.Value = 0
        Bar.Visible = True
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1

        ' Miss counters for 4, 5 and 6 start at 1, 3 and 2 rather than zero, so their first shown
        ' gaps and first closed-gap maxima carry these offsets.
        ReDim verd(6)
        verd(0) = 0
        verd(1) = 0
        verd(2) = 0
        verd(3) = 0
        verd(4) = 1
        verd(5) = 3
        verd(6) = 2
        ReDim vejd(6)
        ReDim cod_bse(6)

        qh = ""
        oldz = ""

        For a = 0 To Dgw_d.RowCount - 1
            mnm = mnm + 1
            If Dgw_d.Rows.Item(a).Cells(1).Value.ToString <> vbNullString Then
                mmm = mmm + 1
                qh = Dgw_d.Rows.Item(a).Cells(0).Value
                oldz = Dgw_d.Rows.Item(a).Cells(1).Value
                ' F_AC's result indexes the seven-entry arrays, so it must lie in 0 to 6.
                Dim mtp As Integer = KFun.F_AC(oldz, 1, 5)

                If verd(mtp) >= cod_bse(mtp) Then
                    cod_bse(mtp) = verd(mtp)
                End If

                verd(mtp) = KW
                For b = 0 To verd.Length - 1
                    If verd(b) <> KW Then
                        verd(b) = verd(b) + 1
                    Else
                        verd(b) = 0
                    End If
                Next

                ' Draws before the window still update the counters above; the jump skips only row
                ' output.
                If mmm <= qs - j1 Then GoTo kkk
                jgb = jgb + 1

                Dgw_v.Rows.Add(qh, oldz)
                ' The value is padded to width two for alignment in the centred column.
                Dgw_v.Rows(jgb - 1).Cells(2).Value = mtp.ToString.PadLeft(2)

                For b = 0 To verd.Length - 1
                    If verd(b) = 0 Then
                        vejd(b) = vejd(b) + 1
                        Dgw_v.Rows(jgb - 1).Cells(b + 3).Value = "●"
                        Dgw_v.Rows(jgb - 1).Cells(b + 3).Style.ForeColor = Color.Red
                    Else
                        ' Here a gap of exactly 154 already shows as a hollow circle, while the
                        ' other tables still print 154 as a number.
                        If verd(b) < 154 Then
                            Dgw_v.Rows(jgb - 1).Cells(b + 3).Value = verd(b)
                        Else
                            Dgw_v.Rows(jgb - 1).Cells(b + 3).Value = "○"
                        End If
                    End If
                Next
            End If
kkk:
            If mnm Mod 100 = 0 Then
                ' trr is this method's progress counter, stepping once per 100 source rows as sjn
                ' does elsewhere.
                trr = trr + 1
                Bar.Value = trr
            End If
        Next

        setMaxyl(cod_bse)
        For b = 0 To verd.Length - 1
            cod_bse(b) = Math.Max(cod_bse(b), verd(b))
        Next
        Bar.Value = 0
        Bar.Visible = False

        For a = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(a).SortMode = DataGridViewColumnSortMode.NotSortable
            Dgw_v.Columns(a).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next

        Dgw_v.Sort(Dgw_v.Columns(0), ListSortDirection.Ascending)

        oldz = ""
        ' Builds one text line per value 3 to 6 with its hit count and share of shown draws; e.g.
        ' 20 hits in 50 draws gives "【4】 20  40%". Math.Max(jgb, 1) avoids dividing by zero when
        ' no rows are shown.
        For a = 3 To 6
            oldz = oldz & "【" & a & "】" & vejd(a).ToString.PadLeft(3) & Format(vejd(a) / Math.Max(jgb, 1) * 100, "0").PadLeft(4) & "%" & vbCrLf
        Next

        Dgw_v.Rows.Add("开奖期", "【点击可模拟】")

        ' No blank label row is added here; the Gainsboro call below is applied to this
        ' issue-count row instead.
        Dgw_v.Rows.Add("统计期", jgb)

        S_setDgwData(Dgw_v, 3, 0, Color.Gainsboro, Color.Black, Nothing)

        Dgw_v.Rows.Add("", "次数", oldz)

        S_setDgwData(Dgw_v, 3, 0, Color.PaleGreen, Color.Black, vejd)
        ' Taller row so the four lines of summary text in column 2 can be read.
        Dgw_v.Rows(Dgw_v.RowCount - 1).Height = 55

        Dgw_v.Rows.Add("", "历史最大遗漏")

        S_setDgwData(Dgw_v, 3, 0, Color.Khaki, Color.Black, cod_bse)

        If Dgw_v.RowCount > 0 Then
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If

    End Sub
#End Region

#Region "上下边距状态"
    ''' <summary>
    ''' Same flow as S_zs_slant, with the statistic taken from the current draw alone and tracked
    ''' over values 0 to 30.
    ''' </summary>
    Private Sub S_zs_bju()

        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0

        Dim colume(33) As DataGridViewTextBoxColumn
        Dim a, b As Integer
        Dim j1, mmt As Integer
        Dim qs, mnm, jgb As Integer
        Dim sjn, trr, mmm As Integer
        Dim verd(), vejd() As Integer
        Dim cod_bse() As Integer
        Dim qh, oldz, kjh1 As String

        For a = 0 To colume.Length - 1
            colume(a) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(colume(a))
        Next

        Dgw_v.Columns.Item(0).Width = 65
        Dgw_v.Columns.Item(1).Width = 100
        Dgw_v.Columns.Item(2).Width = 45
        Dgw_v.Columns(0).DividerWidth = 1            ' 设置分隔符宽度
        Dgw_v.Columns(1).DividerWidth = 1            ' 设置分隔符宽度
        Dgw_v.Columns(2).DividerWidth = 1            ' 设置分隔符宽度
        Dgw_v.Columns.Item(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns.Item(1).DefaultCellStyle.BackColor = Color.Bisque
        Dgw_v.Columns.Item(1).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns.Item(0).HeaderText = "期号"
        Dgw_v.Columns.Item(1).HeaderText = "前区开奖"
        Dgw_v.Columns(2).HeaderText = "边距"
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightBlue
        Dgw_v.Columns(2).DefaultCellStyle.ForeColor = Color.Blue

        For a = 3 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns.Item(a).HeaderText = (a - 3).ToString
            Dgw_v.Columns.Item(a).DefaultCellStyle.ForeColor = Color.Gray
        Next

        qs = 0     '开奖总期数
        sjn = 0    '进度条时间
        mnm = 0
        mmm = 0
        jgb = 0    '统计期数
        mmt = 0    '当期边距值


        For a = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows.Item(a).Cells(1).Value.ToString <> vbNullString Then
                qs = qs + 1
            End If
        Next

        If Cmb_d_q.Text = vbNullString Or Cmb_d_q.Text = "-----" Then
            j1 = 50
        Else
            If Cmb_d_q.Text = "全部" Then
                j1 = qs
            Else
                j1 = Val(Cmb_d_q.Text)
            End If
        End If

        Bar.Value = 0
        Bar.Visible = True
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1

        ReDim verd(30)
        ReDim vejd(30)
        ReDim cod_bse(30)

        qh = ""
        oldz = ""

        kjh1 = "01 02 03 04 05"

        For a = 0 To Dgw_d.RowCount - 1

            mmt = 0
            mnm = mnm + 1

            If a > 0 Then
                If Dgw_d.Rows.Item(a - 1).Cells(1).Value.ToString <> vbNullString Then
                    kjh1 = CType(Dgw_d.Rows.Item(a - 1).Cells(1).Value, String)
                End If
            End If

            If Dgw_d.Rows.Item(a).Cells(1).Value.ToString = vbNullString Then
                GoTo hhh
            End If

            mmm = mmm + 1

            qh = Dgw_d.Rows.Item(a).Cells(0).Value
            oldz = Dgw_d.Rows.Item(a).Cells(1).Value

            ' F_bju's result indexes arrays sized 0 to 30, so it must stay in that range.
            mmt = KFun.F_bju(oldz, 1)

            If verd(mmt) >= cod_bse(mmt) Then
                cod_bse(mmt) = verd(mmt)
            End If

            verd(mmt) = KW
            For b = 0 To verd.Length - 1
                If verd(b) <> KW Then
                    verd(b) = verd(b) + 1
                Else
                    verd(b) = 0
                End If
            Next

            ' Only the last j1 non-empty draws are written; earlier ones still shape the gap
            ' counts.
            If mmm <= qs - j1 Then
                GoTo hhh
            End If

            jgb = jgb + 1
            Dgw_v.Rows.Add(qh, oldz, mmt)

            For b = 0 To verd.Length - 1
                If verd(b) = 0 Then
                    vejd(b) = vejd(b) + 1
                    Dgw_v.Rows(jgb - 1).Cells(b + 3).Value = "●"
                    Dgw_v.Rows(jgb - 1).Cells(b + 3).Style.ForeColor = Color.Red
                Else
                    ' Gaps above 154 become a hollow circle; a zero gap was handled above as a
                    ' hit.
                    If verd(b) > 154 Then
                        Dgw_v.Rows(jgb - 1).Cells(b + 3).Value = "○"
                    Else
                        Dgw_v.Rows(jgb - 1).Cells(b + 3).Value = verd(b)
                    End If
                End If
            Next
hhh:
            If mnm Mod 100 = 0 Then
                sjn = sjn + 1
                Bar.Value = sjn
            End If
        Next

        ' As in the other tables, setMaxyl gets closed gaps only, and the open trailing gap is
        ' merged in afterwards for the footer.
        setMaxyl(cod_bse)
        For b = 0 To verd.Length - 1
            cod_bse(b) = Math.Max(cod_bse(b), verd(b))
        Next
        Bar.Value = 0
        Bar.Visible = False

        For a = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(a).SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        Dgw_v.Sort(Dgw_v.Columns(0), ListSortDirection.Ascending)

        Dgw_v.Rows.Add("开奖期", "【点击可模拟】")
        Dgw_v.Rows.Add()
        ' The blank row just added takes the column labels; the next two calls fill the hit counts
        ' and longest gaps.
        S_setDgwData(Dgw_v, 3, 0, Color.Gainsboro, Color.Black, Nothing)

        Dgw_v.Rows.Add("统计期", jgb, "次数→")
        S_setDgwData(Dgw_v, 3, 0, Color.PaleGreen, Color.Black, vejd)

        Dgw_v.Rows.Add("", "历史最大遗漏")
        S_setDgwData(Dgw_v, 3, 0, Color.Khaki, Color.Black, cod_bse)

        If Dgw_v.RowCount > 0 Then
            Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
        End If
    End Sub
#End Region

End Class
