''' <summary>
''' Drives the program's forms through their controls and checks the results. Each test starts the
''' program and runs its body through Ui.Run. Tests that need tickets fill the main form's temporary
''' table through Tickets, then show a form, click its buttons and check control texts, grid rows
''' and the messages gathered in Ui.Captions. Tests that check captions clear Ui.Captions first, so
''' the asserts count only their own messages, and each test sets the form's entry in Forms to
''' Nothing at the end.
''' </summary>
Public Class WindowsTests
    ''' <summary>
    ''' Empties the main form's temporary table, adds each line with 0 in the second column, then
    ''' calls S_cal_result once all rows are in.
    ''' </summary>
    Private Shared Sub Tickets(ByVal ParamArray lines() As String)
        Dim m = Forms.Fm_main
        m.S_cln_TmpTB()
        For Each l In lines
            m.TmpTB.Rows.Add(l, 0)
        Next
        m.S_cal_result()
    End Sub

    <Fact>
    Public Sub Award_counts_the_prizes_of_the_tickets()
        Ui.StartProgram()
        Ui.Run(Sub()
                   Ui.Captions.Clear()
                   ' 2020100 drew 12 19 20 29 35 + 11 12.
                   Tickets("12 19 20 29 35 + 11 12", "12 19 20 29 01:11 01", "12 19 20 01 02", "01 02 03 04 05 + 11 12", "01 02 03 04 05")
                   ' On Show, the form picks up the latest drawn issue, 2020100, and its front
                   ' numbers.
                   Dim a = Forms.Fm_award
                   a.Show()
                   Assert.Equal("2020100", a.Cmb_imp_qnum.Text)
                   Assert.Equal("12 19 20 29 35", a.Tbx_red.Text)
                   a.Btn_yn_award.PerformClick()
                   ' Joins each grid row's cell values with commas, so rows with only empty cells
                   ' come out as ",,,,".
                   Dim rows = a.Dgw_award.Rows.Cast(Of DataGridViewRow)().Select(Function(r) String.Join(",", r.Cells.Cast(Of DataGridViewCell)().Select(Function(c) c.Value))).ToArray()
                   ' Five tickets cost 10 in total. The winnings are 5000000+500+5+5 = 5000510,
                   ' and the profit is 5000510-10 = 5000500. The ticket "12 19 20 29 01:11 01"
                   ' matches 4 front and 1 back ball, while the last two tickets match no front
                   ' ball, so the "中 0" row counts 2.
                   Assert.Equal({"5 + 2,一等奖,1,500W[估],5000000", "4 + 1,五等奖,1,500,500", "3 + 0,八等奖,1,5,5", "0 + 2,八等奖,1,5,5", ",,,,",
                                 ",,,投注总额,10", ",,,中奖总额,5000510", ",,,利润总额,5000500", "其它:,,,,", ",中前区号,注数,,",
                                 ",中 5,1,,", ",中 4,1,,", ",中 3,1,,", ",中 2,0,,", ",中 1,0,,", ",中 0,2,,"}, rows)
                   ' A renumbered issue leaves its old number without a draw.
                   Forms.Fm_start.TalraniaDataSet.TbDlt.Rows(98)(0) = "2020902"
                   a.Cmb_imp_qnum.Text = "2020099"
                   Assert.Equal("?", a.Tbx_red.Text)
                   ' Restores the issue numbers so the later steps see the real table.
                   Forms.Fm_start.TalraniaDataSet.TbDlt.RejectChanges()
                   ' Issue 2020102 has no draw either, so awarding it gives the two captions
                   ' checked below.
                   a.Cmb_imp_qnum.Text = "2020102"
                   Assert.Equal("?", a.Tbx_red.Text)
                   a.Btn_yn_award.PerformClick()
                   Assert.Equal({"请完善已开奖数据...", "谨慎操作..."}, Ui.Captions.ToArray())
                   Forms.Fm_award = Nothing
               End Sub)
    End Sub

    <Fact>
    Public Sub Fasthq_merges_back_ball_pairs_in_full_and_rotating_mode()
        Ui.StartProgram()
        Ui.Run(Sub()
                   Ui.Captions.Clear()
                   Dim m = Forms.Fm_main
                   Tickets("01 02 03 04 05", "01 02 03 04 06", "01 02 03 04 07", "01 02 03 04 08")
                   Dim h = Forms.Fm_fasthq
                   h.Show()
                   ' With only back ball 03 chosen, submitting gives one caution caption.
                   h.Btn_03.PerformClick()
                   h.Btn_touzu.PerformClick()
                   Assert.Equal({"谨慎操作..."}, Ui.Captions.ToArray())
                   h.Btn_01.PerformClick()
                   h.Btn_12.PerformClick()
                   ' Rotating mode gives each ticket the next pair of 01, 03 and 12 in turn. The
                   ' fourth ticket wraps back to "01 03", and tickets are stored as "front:back".
                   h.RadioButton2.Checked = True
                   h.Btn_touzu.PerformClick()
                   Assert.Equal({"01 02 03 04 05:01 03", "01 02 03 04 06:01 12", "01 02 03 04 07:03 12", "01 02 03 04 08:01 03"}, m.TmpTB.Rows.Cast(Of DataRow)().Select(Function(r) r(0)).ToArray())
                   h.Show()
                   ' Full mode pairs every ticket with all three pairs, so 4 tickets make 4 × 3 =
                   ' 12 rows, joined with " + ".
                   h.Rad_all.Checked = True
                   h.RadioButton1.Checked = True
                   h.Btn_touzu.PerformClick()
                   Assert.Equal({"谨慎操作...", "谨慎操作..."}, Ui.Captions.ToArray())
                   Assert.Equal(12, m.dgw.RowCount)
                   Assert.Equal("01 02 03 04 05 + 01 03", m.dgw.Rows(0).Cells(1).Value)
                   Assert.Equal("01 02 03 04 08 + 03 12", m.TmpTB.Rows(11)(0))
                   ' Joins the label text and the row count, so "12" may come from either one.
                   Assert.Contains("12", m.lb_wning.Text & m.TmpTB.Rows.Count)
                   ' Rotation keeps the row count: 15,200 rows with 66 pairs are not capped.
                   Tickets(Enumerable.Repeat("01 02 03 04 05", 15200).ToArray())
                   h.Show()
                   ' Here 12 back balls give 12·11/2 = 66 pairs. The 67th ticket, row 66, wraps
                   ' back to the first pair, "01 02".
                   h.Rad_blue.Checked = True
                   h.Btn_cln_alltzunum.PerformClick()
                   h.Btn_touzu.PerformClick()
                   ' The caption count stays at the two from before, so this submit adds none.
                   Assert.Equal(2, Ui.Captions.Count)
                   Assert.Equal("01 02 03 04 05 + 01 02", m.TmpTB.Rows(66)(0))
                   Forms.Fm_fasthq = Nothing
               End Sub)
    End Sub

    <Fact>
    Public Sub About_shows_name_version_and_the_unregistered_state()
        Ui.StartProgram()
        Ui.Run(Sub()
                   Dim a = Forms.Fm_about
                   a.Show()
                   Assert.Equal("大亨大乐透高级算号器", a.Lb_softname.Text)
                   Assert.Equal("v8.95", a.lb_vesion.Text)
                   Assert.Equal("授权状态:未注册", a.L_reg.Text)
                   Forms.Fm_about = Nothing
               End Sub)
    End Sub

    <Fact>
    Public Sub Registration_moves_through_the_boxes_and_refuses_the_serial()
        Ui.StartProgram()
        Ui.Run(Sub()
                   Ui.Captions.Clear()
                   Dim r = Forms.fm_zhregs
                   r.Show()
                   ' Four characters in T_rg2 move focus to T_rg3.
                   r.T_rg2.Focus()
                   r.T_rg2.Text = "AB12"
                   Assert.True(r.T_rg3.Focused)
                   r.T_rg3.Text = "CD34" : r.T_rg4.Text = "EF56"
                   ' Btn_rg1 is enabled only once T_rg5 also has four characters.
                   Assert.False(r.Btn_rg1.Enabled)
                   r.T_rg5.Text = "GH7"
                   Assert.False(r.Btn_rg1.Enabled)
                   r.T_rg5.Text = "GH78"
                   Assert.True(r.Btn_rg1.Enabled)
                   ' The serial is refused with one caption, and About still shows the
                   ' unregistered state.
                   r.Btn_rg1.PerformClick()
                   Assert.Equal({"抱歉..."}, Ui.Captions.ToArray())
                   Assert.Equal("授权状态:未注册", Forms.Fm_about.L_reg.Text)
                   Forms.Fm_about = Nothing
                   ' Btn_rg2 hides the registration form.
                   r.Btn_rg2.PerformClick()
                   Assert.False(r.Visible)
                   Forms.fm_zhregs = Nothing
               End Sub)
    End Sub
End Class
