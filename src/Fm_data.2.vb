' Routes tree-view selections to the view-building routines of the partial Fm_data form, and
' rebuilds the shown grid when the range combo changes. TVW_AfterSelect ignores category and
' separator nodes, calls the routine whose node text matches, and records that text in lb_wn_data
' after a three-character prefix. Cmb_d_q's handler reloads data through S_dataSource, reads the
' node text back out of that label and passes it to S_changcQ, which repeats the same
' text-to-routine table. S_addcolumn_zs prepares Dgw_v for a view: it resets the grid, adds the
' period and draw columns, and copies the last rows of Dgw_d that the combo selects.
Option Strict Off
Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

    Private Sub TVW_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TVW.AfterSelect

        ' These are category and separator nodes with no view of their own. tvwSkip(9) declares ten
        ' elements, indexes 0 to 9.
        Dim tvwSkip(9) As String
        tvwSkip(0) = "走势"
        tvwSkip(1) = "统计"
        tvwSkip(2) = "预测"
        tvwSkip(3) = "前区走势图"
        tvwSkip(4) = "前区统计表"
        tvwSkip(5) = "后区走势图"
        tvwSkip(6) = "后区统计表"
        tvwSkip(7) = "前区预测"
        tvwSkip(8) = "后区预测"
        tvwSkip(9) = "----------"

        ' A match against any skip entry leaves before the label update, so lb_wn_data keeps
        ' naming the last real view, which is the one the range combo later redraws.
        Dim ina As Integer
        For ina = 0 To tvwSkip.Length - 1
            If e.Node.Text = tvwSkip(ina) Then Exit Sub
        Next

        ' The node texts below are distinct, so at most one routine runs per selection, though
        ' every If is still tested. A new view must be added both here and in S_changcQ with the
        ' same text, or changing the range combo will not redraw it.
        If e.Node.Text = "前区开奖" Then S_zs_jb()
        If e.Node.Text = "号遗漏" Then S_zs_yl()
        If e.Node.Text = "尾遗漏" Then S_zs_weiyilou()

        If e.Node.Text = ("常规个数") Then S_zs_nums()
        If e.Node.Text = "和值分组" Then S_zs_heZu()
        If e.Node.Text = "号码分段" Then S_zs_haoDuan()
        If e.Node.Text = "散度" Then S_zs_scat()
        If e.Node.Text = "偏度" Then S_zs_slant()
        If e.Node.Text = "跨度" Then S_zs_kuadu()
        If e.Node.Text = "AC值" Then S_zs_ac()
        If e.Node.Text = "边距" Then S_zs_bju()
        If e.Node.Text = "间距" Then S_zs_jianju()
        ' S_zs_weihe takes indexes 0 to 7 and S_zs_toHeart 0 to 4 across this table; S_changcQ
        ' must pass the same number for the same text.
        If e.Node.Text = "间距合" Then S_zs_weihe(5)
        If e.Node.Text = "边距合" Then S_zs_weihe(6)
        If e.Node.Text = "尾位积合" Then S_zs_weihe(7)

        If e.Node.Text = "开奖合" Then S_zs_weihe(0)
        If e.Node.Text = "1/5位合" Then S_zs_weihe(1)
        If e.Node.Text = "前3位合" Then S_zs_weihe(2)
        If e.Node.Text = "中3位合" Then S_zs_weihe(3)
        If e.Node.Text = "后3位合" Then S_zs_weihe(4)
        If e.Node.Text = "2/4位差" Then S_zs_24ca()
        If e.Node.Text = "向心指数" Then S_zs_toHeart(0)

        If e.Node.Text = "对称指数" Then S_zs_toHeart(1)
        If e.Node.Text = "聚合指数" Then S_zs_toHeart(2)
        If e.Node.Text = "同位波动指数" Then S_zs_toHeart(3)
        If e.Node.Text = "综合复杂指数" Then S_zs_toHeart(4)
        If e.Node.Text = "五行" Then S_zs_wx()

        If e.Node.Text = "常规" Then S_tj_offen()
        If e.Node.Text = "前号次数" Then S_tj_nc()
        If e.Node.Text = "前尾次数" Then S_tj_ncw()
        If e.Node.Text = "2/4差" Then S_TJ_24ca()
        If e.Node.Text = "前AC值" Then S_tj_ac()
        If e.Node.Text = "前跨度" Then S_tj_kuadu()
        If e.Node.Text = "前散度" Then S_tj_scat()
        If e.Node.Text = "前偏度" Then S_tj_slant()
        If e.Node.Text = "前区和" Then S_TJ_he()
        If e.Node.Text = "首尾合" Then S_TJ_15hew()
        If e.Node.Text = "前3合" Then S_TJ_123hew()
        If e.Node.Text = "中3合" Then S_TJ_234hew()
        If e.Node.Text = "后3合" Then S_TJ_345hew()
        If e.Node.Text = "五项重合" Then S_TJ_fiveHe()
        If e.Node.Text = "尾组重现" Then S_TJ_hiscwei()
        ' The first argument is the position count named in the text (2, 3 or 4); the second is 0
        ' or 1 and separates the paired texts that differ in one character.
        If e.Node.Text = "两位和" Then S_TJ_weiHe(2, 0)
        If e.Node.Text = "三位和" Then S_TJ_weiHe(3, 0)
        If e.Node.Text = "四位和" Then S_TJ_weiHe(4, 0)
        If e.Node.Text = "两位合" Then S_TJ_weiHe(2, 1)
        If e.Node.Text = "三位合" Then S_TJ_weiHe(3, 1)
        If e.Node.Text = "四位合" Then S_TJ_weiHe(4, 1)
        If e.Node.Text = "两位遗漏和" Then S_TJ_weiylHe(2, 0)
        If e.Node.Text = "三位遗漏和" Then S_TJ_weiylHe(3, 0)
        If e.Node.Text = "四位遗漏和" Then S_TJ_weiylHe(4, 0)
        If e.Node.Text = "两位遗漏合" Then S_TJ_weiylHe(2, 1)
        If e.Node.Text = "三位遗漏合" Then S_TJ_weiylHe(3, 1)
        If e.Node.Text = "四位遗漏合" Then S_TJ_weiylHe(4, 1)

        If e.Node.Text = "后区开奖" Then S_zs_award_h()
        If e.Node.Text = "后号遗漏" Then S_zs_yl_h()
        If e.Node.Text = "后尾遗漏" Then S_zs_weiyilou_h()
        If e.Node.Text = "定位开奖" Then S_zs_dw_h()
        If e.Node.Text = "定位遗漏" Then S_zs_dwyl_h()
        If e.Node.Text = "和值" Then S_zs_he_h()
        If e.Node.Text = "合值" Then S_zs_hew_h()
        If e.Node.Text = "尾差" Then S_zs_weica_h()
        If e.Node.Text = "后区跨度" Then S_zs_kuadu_h()
        If e.Node.Text = "后区边距" Then S_zs_bju_h()
        If e.Node.Text = "后区形态" Then S_zs_xt_h()
        If e.Node.Text = "后区五行" Then S_zs_wx_h()
        If e.Node.Text = "后号次数" Then S_tj_nc_h()
        If e.Node.Text = "后尾次数" Then S_tj_ncw_h()
        If e.Node.Text = "后区和" Then S_tj_he_h()
        If e.Node.Text = "后区跨" Then S_tj_kuadu_h()
        If e.Node.Text = "后号重现" Then S_TJ_hisHQ()

        If e.Node.Text = "第1-6项" Then S_YC_N123456()
        If e.Node.Text = "第7-13项" Then S_YC_Nzj()
        If e.Node.Text = "第14-17项" Then S_YC_Nf()
        If e.Node.Text = "前区预测容错" Then S_JH_RC()


        If e.Node.Text = "后区第1-5项" Then S_YC_Hn12345()
        If e.Node.Text = "后区第6-10项" Then S_YC_Hn67890()
        If e.Node.Text = "后区预测容错" Then S_HQ_RC()
        If e.Node.Text = "后区一键中奖" Then S_HQ_Onekey()

        If e.Node.Text = "测试" Then S_TEST()
        ' Runs for any text outside the skip list, even one that no routine matched. The prefix is
        ' three characters long, which Cmb_d_q's handler depends on when it reads the text back.
        lb_wn_data.Text = "当前:" & e.Node.Text
    End Sub
    Private Sub Cmb_d_q_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmb_d_q.SelectedIndexChanged
        ' S_dataSource runs first so that the view routine called at the end rebuilds from the
        ' reloaded data.
        S_dataSource()
        Dim expect As String = ""
        ' Mid is 1-based, so starting at 4 skips the three-character prefix: "当前:跨度" yields "跨度".
        ' The length argument exceeds what remains, and Mid just returns up to the end.
        Dim strtext As String = Mid(lb_wn_data.Text, 4, lb_wn_data.Text.Length)

        ' Scans Dgw_d from the bottom for the highest row index i of at least 4 whose second cell
        ' is non-empty, then steps back four rows. With filled rows 0 to 9 this gives clumn = 9 -
        ' 4 = 5. If no such row exists, clumn stays 0.
        Dim i, clumn As Integer
        clumn = 0
        For i = Dgw_d.RowCount - 1 To 0 Step -1
            ' VB treats a String compared with Nothing as compared with an empty string, so this
            ' is a non-empty test.
            If Dgw_d.Rows(i).Cells(1).Value.ToString <> Nothing Then
                If (i - 4) >= 0 Then
                    clumn = (i - 4)
                    Exit For
                End If
            End If
        Next
        expect = Dgw_d.Rows(clumn).Cells(0).Value.ToString

        S_changcQ(strtext)
    End Sub
    ''' <summary>
    ''' Same text-to-routine table as TVW_AfterSelect, without the skip list or the label update.
    ''' str comes from the label, so only texts that TVW_AfterSelect wrote there can match.
    ''' </summary>
    Private Sub S_changcQ(ByVal str As String)

        If str = "前区开奖" Then S_zs_jb()
        If str = "号遗漏" Then S_zs_yl()
        If str = "尾遗漏" Then S_zs_weiyilou()

        If str = ("常规个数") Then S_zs_nums()
        If str = "和值分组" Then S_zs_heZu()
        If str = "号码分段" Then S_zs_haoDuan()
        If str = "散度" Then S_zs_scat()
        If str = "偏度" Then S_zs_slant()
        If str = "跨度" Then S_zs_kuadu()
        If str = "AC值" Then S_zs_ac()
        If str = "边距" Then S_zs_bju()
        If str = "间距" Then S_zs_jianju()
        If str = "间距合" Then S_zs_weihe(5)
        If str = "边距合" Then S_zs_weihe(6)
        If str = "尾位积合" Then S_zs_weihe(7)

        If str = "开奖合" Then S_zs_weihe(0)
        If str = "1/5位合" Then S_zs_weihe(1)
        If str = "前3位合" Then S_zs_weihe(2)
        If str = "中3位合" Then S_zs_weihe(3)
        If str = "后3位合" Then S_zs_weihe(4)
        If str = "2/4位差" Then S_zs_24ca()
        If str = "向心指数" Then S_zs_toHeart(0)

        If str = "对称指数" Then S_zs_toHeart(1)
        If str = "聚合指数" Then S_zs_toHeart(2)
        If str = "同位波动指数" Then S_zs_toHeart(3)
        If str = "综合复杂指数" Then S_zs_toHeart(4)
        If str = "五行" Then S_zs_wx()

        If str = "常规" Then S_tj_offen()
        If str = "前号次数" Then S_tj_nc()
        If str = "前尾次数" Then S_tj_ncw()
        If str = "2/4差" Then S_TJ_24ca()
        If str = "前AC值" Then S_tj_ac()
        If str = "前跨度" Then S_tj_kuadu()
        If str = "前散度" Then S_tj_scat()
        If str = "前偏度" Then S_tj_slant()
        If str = "前区和" Then S_TJ_he()
        If str = "首尾合" Then S_TJ_15hew()
        If str = "前3合" Then S_TJ_123hew()
        If str = "中3合" Then S_TJ_234hew()
        If str = "后3合" Then S_TJ_345hew()
        If str = "五项重合" Then S_TJ_fiveHe()
        If str = "尾组重现" Then S_TJ_hiscwei()
        If str = "两位和" Then S_TJ_weiHe(2, 0)
        If str = "三位和" Then S_TJ_weiHe(3, 0)
        If str = "四位和" Then S_TJ_weiHe(4, 0)
        If str = "两位合" Then S_TJ_weiHe(2, 1)
        If str = "三位合" Then S_TJ_weiHe(3, 1)
        If str = "四位合" Then S_TJ_weiHe(4, 1)
        If str = "两位遗漏和" Then S_TJ_weiylHe(2, 0)
        If str = "三位遗漏和" Then S_TJ_weiylHe(3, 0)
        If str = "四位遗漏和" Then S_TJ_weiylHe(4, 0)
        If str = "两位遗漏合" Then S_TJ_weiylHe(2, 1)
        If str = "三位遗漏合" Then S_TJ_weiylHe(3, 1)
        If str = "四位遗漏合" Then S_TJ_weiylHe(4, 1)

        If str = "后区开奖" Then S_zs_award_h()
        If str = "后号遗漏" Then S_zs_yl_h()
        If str = "后尾遗漏" Then S_zs_weiyilou_h()
        If str = "定位开奖" Then S_zs_dw_h()
        If str = "定位遗漏" Then S_zs_dwyl_h()
        If str = "和值" Then S_zs_he_h()
        If str = "合值" Then S_zs_hew_h()
        If str = "尾差" Then S_zs_weica_h()
        If str = "后区跨度" Then S_zs_kuadu_h()
        If str = "后区边距" Then S_zs_bju_h()
        If str = "后区形态" Then S_zs_xt_h()
        If str = "后区五行" Then S_zs_wx_h()
        If str = "后号次数" Then S_tj_nc_h()
        If str = "后尾次数" Then S_tj_ncw_h()
        If str = "后区和" Then S_tj_he_h()
        If str = "后区跨" Then S_tj_kuadu_h()
        If str = "后号重现" Then S_TJ_hisHQ()
        If str = "第1-6项" Then S_YC_N123456()
        If str = "第7-13项" Then S_YC_Nzj()
        If str = "第14-17项" Then S_YC_Nf()
        If str = "前区预测容错" Then S_JH_RC()


        If str = "后区第1-5项" Then S_YC_Hn12345()
        If str = "后区第6-10项" Then S_YC_Hn67890()
        If str = "后区预测容错" Then S_HQ_RC()
        If str = "后区一键中奖" Then S_HQ_Onekey()

        If str = "测试" Then S_TEST()

    End Sub

    ''' <summary>
    ''' Creates colu + 1 columns, since a VB array bound is the upper index. colu must be at least
    ''' 1, because columns 0 and 1 are styled below. Columns past 1 are left blank for the calling
    ''' view routine to fill.
    ''' </summary>
    Private Sub S_addcolumn_zs(ByVal colu As Integer)
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0
        ' Update repaints the emptied grid before it is rebuilt.
        Update()

        Dim xy, n, m, k As Integer
        n = 0 : k = 0
        Dim dgcol(colu) As DataGridViewTextBoxColumn
        For xy = 0 To dgcol.Length - 1
            dgcol(xy) = New DataGridViewTextBoxColumn()
            Dgw_v.Columns.Add(dgcol(xy))
        Next
        Dgw_v.Columns(0).Width = 60
        Dgw_v.Columns(1).Width = 105
        Dgw_v.Columns(1).DefaultCellStyle.ForeColor = Color.Red

        Dgw_v.Columns(0).DividerWidth = 1
        Dgw_v.Columns(1).DividerWidth = 1


        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(1).DefaultCellStyle.BackColor = Color.Bisque


        Dgw_v.Columns(0).HeaderText = "期号"
        Dgw_v.Columns(1).HeaderText = "前区开奖"

        ' n counts the rows of Dgw_d that have a non-empty draw cell. Blank rows are neither
        ' counted nor copied.
        For xy = 0 To Dgw_d.RowCount - 1
            If Dgw_d.Rows(xy).Cells(1).Value.ToString <> Nothing Then
                n = n + 1
            End If
        Next

        ' An empty combo or "-----" gives the default of 50 rows, and "全部" shows all n rows.
        ' Otherwise Val reads the leading number of the text, so "30" gives 30.
        If Cmb_d_q.Text = Nothing Or Cmb_d_q.Text = "-----" Then
            m = 50
        ElseIf Cmb_d_q.Text = "全部" Then
            m = n
        Else
            m = CInt(Val(Cmb_d_q.Text))
        End If

        Dim fq As String
        Dim fj As String

        For xy = 0 To Dgw_d.RowCount - 1
            fq = ""
            fj = ""
            If Dgw_d.Rows(xy).Cells(1).Value.ToString <> Nothing Then
                ' k numbers the filled rows in grid order, and only rows with k > n - m are added,
                ' which are the last m. With n = 120 and m = 50, filled rows 71 to 120 are copied.
                ' If m exceeds n, n - m is negative and every filled row is copied.
                k += 1
                fq = CStr(Me.Dgw_d.Rows(xy).Cells(0).Value)
                fj = CStr(Me.Dgw_d.Rows(xy).Cells(1).Value)
                If k > (n - m) Then
                    Me.Dgw_v.Rows.Add(fq, fj)
                End If
            End If
        Next

        ' NotSortable turns off sorting by header click, so the row order is the one set by the
        ' Sort call below.
        For xy = 0 To Dgw_v.ColumnCount - 1
            Dgw_v.Columns(xy).SortMode = DataGridViewColumnSortMode.NotSortable
            Dgw_v.Columns(xy).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        ' The cells hold strings produced by CStr, so this sort compares column 0 as text.
        Dgw_v.Sort(Dgw_v.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

    End Sub


End Class
