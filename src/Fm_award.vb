''' <summary>
''' Checks every bet line in Fm_main.TmpTB against the draw result for one chosen period and shows
''' the prize breakdown. On load, it fills the period list from the first column of Fm_main.Dgw_d,
''' preselects the period one below Fm_main.Cmb_q, and looks up that draw in Fm_start's TbDlt table
''' without any warning. Picking another period repeats the lookup and warns if the draw has no
''' result. The button runs the tally, which reads the red and blue text boxes that the lookup
''' filled, so a lookup must come first. While the tally runs, it drives Fm_main's progress bar and
''' status label.
''' </summary>
Public Class Fm_award

    Private kfunc As KFUN = New KFUN

    Private Sub Fm_award_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Icon = My.Resources.idlt
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        '
        S_setiteam()
        ' The combo text is converted to a number implicitly, so "12050" gives 12049.
        Cmb_imp_qnum.Text = Fm_main.Cmb_q.Text - 1
        S_getawrd(0)
    End Sub

    Private Sub S_setiteam()
        Dim i As Integer
        Cmb_imp_qnum.Items.Clear()
        For i = 0 To Fm_main.Dgw_d.RowCount - 1
            Cmb_imp_qnum.Items.Add(Fm_main.Dgw_d.Rows.Item(i).Cells(0).Value)
        Next
    End Sub

    ' 根据选择期号获取开奖结果。
    Public Sub S_getawrd(ByVal s As Integer)
        ' Old prize rows are cleared so a new period never shows stale results.
        If Dgw_award.RowCount > 0 Then
            Dgw_award.RowCount = 0
        End If

        Dim t_qnum As String
        Dim i As Integer
        t_qnum = Cmb_imp_qnum.Text
        Tbx_red.Text = "?"
        Tbx_blue.Text = "?"
        ' 过滤数据。
        For i = 0 To Fm_start.TalraniaDataSet.TbDlt.Rows.Count - 1
            ' The first matching period wins. If no row matches, the result boxes show "?".
            If Fm_start.TalraniaDataSet.TbDlt.Rows.Item(i).Item(0).ToString = t_qnum Then
                ' 给相关控件赋值数据！
                If Fm_start.TalraniaDataSet.TbDlt.Rows.Item(i).Item(1).ToString <> Nothing Then
                    Tbx_red.Text = Fm_start.TalraniaDataSet.TbDlt.Rows.Item(i).Item(1).ToString
                    Tbx_blue.Text = Fm_start.TalraniaDataSet.TbDlt.Rows.Item(i).Item(2).ToString()
                Else
                    Tbx_red.Text = "?"
                    Tbx_blue.Text = "?"
                    ' Only a user selection passes 1, so the initial lookup on load stays silent.
                    If s = 1 Then
                        MsgBox("提醒:" & vbCrLf & "  数据库中所选期号无开奖记录。" & vbCrLf & _
                            "  请添加或更新开奖数据到最新！", MsgBoxStyle.Information, "请完善已开奖数据...")
                        '或者是数据库更新不完全！
                        Me.Update()
                    End If
                End If
                Exit For
            End If
        Next
    End Sub

    ' 开奖查询！
    Public Sub s_sql_award()
        ' "?" is the marker that S_getawrd leaves when no usable draw was found.
        If Tbx_red.Text = "?" Or Tbx_blue.Text = "?" Then
            kfunc.S_MsgA("所选兑奖期号的开奖结果不完整!" & vbCrLf & _
                        "请更新数据后重新选择正确的期号。")
            Return
        End If
        Dgw_award.RowCount = 0
        Dim i As Integer, wqn As Integer, wqh As Integer
        ' Indexed by the number of matched front numbers, 0 to 5.
        Dim mg(5) As Integer '按中前区号个数统计的注数。
        Dim strNum As String = Tbx_red.Text, strNumb As String = Tbx_blue.Text '开奖结果的前后区号。
        Dim s1(5) As Integer, s2(5) As Integer, s3(5) As Integer '后区中2、中1、中0的注数。
        Dim yizhuxzh As Integer = 0 '已算注数。
        Dim all_zhuj As Integer = 0
        Dim dlen As Integer
        Dim sr As Integer, sb As Integer, sz As Integer, sall As Integer
        Dim j As Integer, n As Integer
        Dim sblue As String, sred As String, sline As String 'DGV中数据的前后区号。
        '
        dlen = Fm_main.TmpTB.Rows.Count * 2
        Fm_main.Activate()
        '
        Fm_main.WindowState = FormWindowState.Normal
        Fm_main.lb_wning.Text = "正在查询中奖..."
        Fm_main.Update()
        Fm_main.Bar1.Visible = True
        Fm_main.Bar1.Value = 0
        '
        Fm_main.Bar1.Maximum = Int(Fm_main.TmpTB.Rows.Count / 1000) + 1
        For i = 0 To Fm_main.TmpTB.Rows.Count - 1
            all_zhuj += 1
            j = 0
            n = 0
            '
            sline = Fm_main.TmpTB.Rows(i)(0)
            ' A line holds five two-digit front numbers in its first 14 characters. The back
            ' numbers start at 16 for 20-character lines and at 18 for 22-character lines. Any
            ' other length leaves sblue empty, which counts as zero back matches.
            sred = Mid(sline, 1, 14)
            sblue = ""
            If sline.Length = 20 Then
                sblue = Mid(sline, 16, 5)
            ElseIf sline.Length = 22 Then
                sblue = Mid(sline, 18, 5)
            End If
            ' Numbers are read as two-character tokens every 3 characters. For "01 05 12 20 33",
            ' the tokens sit at positions 1, 4, 7, 10 and 13. Each equal pair adds one to j.
            For wqn = 1 To strNum.Length Step 3
                For wqh = 1 To sred.Length Step 3
                    If Mid(strNum, wqn, 2) = Mid(sred, wqh, 2) Then
                        j += 1
                    End If
                Next
            Next
            mg(j) += 1
            '
            For wqn = 1 To strNumb.Length Step 3
                For wqh = 1 To sblue.Length Step 3
                    If Mid(strNumb, wqn, 2) = Mid(sblue, wqh, 2) Then
                        n += 1
                    End If
                Next
            Next
            ' The bet is filed by its front match count j in the array for 2, 1 or 0 back matches.
            If n = 2 Then
                s1(j) += 1
            ElseIf n = 1 Then
                s2(j) += 1
            ElseIf n = 0 Then
                s3(j) += 1
            End If

            If all_zhuj Mod 1000 = 0 Then
                yizhuxzh += 1
                Fm_main.Bar1.Value = yizhuxzh
            End If
        Next
        '
        sr = 0
        sb = 0
        sz = 0
        '
        For wqn = 0 To 5
            If s1(wqn) > 0 Then
                sr += 1
            End If
        Next
        For wqn = 2 To 5
            If s2(wqn) > 0 Then
                sb += 1
            End If
        Next
        For wqn = 3 To 5
            If s3(wqn) > 0 Then
                sz += 1
            End If
        Next
        '
        sall = sr + sb + sz
        ' No prize tier at all adds one row of zeros.
        If sall = 0 Then
            Dgw_award.Rows.Add("-", "0", "0", "0", "0")
        End If
        If s1(5) > 0 Then
            ' Each amount is the count times a fixed prize. For example, two 4 + 1 bets give 1000.
            ' Tiers are listed from highest to lowest payout.
            Dim r() As String = {"5 + 2", "一等奖", s1(5), "500W[估]", s1(5) * 5000000}
            Dgw_award.Rows.Add(r)
        End If
        If s2(5) > 0 Then
            Dim r() As String = {"5 + 1", "二等奖", s2(5), "30W[估]", s2(5) * 300000}
            Dgw_award.Rows.Add(r)
        End If
        If s3(5) > 0 Then
            Dim r() As String = {"5 + 0", "三等奖", s3(5), "2W", s3(5) * 20000}
            Dgw_award.Rows.Add(r)
        End If
        If s1(4) > 0 Then
            Dim r() As String = {"4 + 2", "四等奖", s1(4), "3000", s1(4) * 3000}
            Dgw_award.Rows.Add(r)
        End If
        If s2(4) > 0 Then
            Dim r() As String = {"4 + 1", "五等奖", s2(4), "500", s2(4) * 500}
            Dgw_award.Rows.Add(r)
        End If
        If s3(4) > 0 Then
            Dim r() As String = {"4 + 0", "六等奖", s3(4), "200", s3(4) * 200}
            Dgw_award.Rows.Add(r)
        End If
        If s1(3) > 0 Then
            Dim r() As String = {"3 + 2", "六等奖", s1(3), "200", s1(3) * 200}
            Dgw_award.Rows.Add(r)
        End If
        If s2(3) > 0 Then
            Dim r() As String = {"3 + 1", "七等奖", s2(3), "10", s2(3) * 10}
            Dgw_award.Rows.Add(r)
        End If
        If s1(2) > 0 Then
            Dim r() As String = {"2 + 2", "七等奖", s1(2), "10", s1(2) * 10}
            Dgw_award.Rows.Add(r)
        End If
        If s3(3) > 0 Then
            Dim r() As String = {"3 + 0", "八等奖", s3(3), "5", s3(3) * 5}
            Dgw_award.Rows.Add(r)
        End If
        If s1(1) > 0 Then
            Dim r() As String = {"1 + 2", "八等奖", s1(1), "5", s1(1) * 5}
            Dgw_award.Rows.Add(r)
        End If
        If s2(2) > 0 Then
            Dim r() As String = {"2 + 1", "八等奖", s2(2), "5", s2(2) * 5}
            Dgw_award.Rows.Add(r)
        End If
        If s1(0) > 0 Then
            Dim r() As String = {"0 + 2", "八等奖", s1(0), "5", s1(0) * 5}
            Dgw_award.Rows.Add(r)
        End If

        '
        Dim zjzhus As Integer = 0
        Dim syzhu As Integer = 0
        ' Val sums the amount column, so the "-" placeholder row contributes 0.
        For i = 0 To Dgw_award.RowCount - 1
            zjzhus += Val(Dgw_award.Rows(i).Cells(4).Value)
        Next
        ' Profit is winnings minus stake. For example, 100 bets (stake 200) that win 15 give -185.
        syzhu = zjzhus - dlen
        '
        Dgw_award.Rows.Add("", "", "", "", "")
        Dgw_award.Rows.Add("", "", "", "投注总额", dlen)
        Dgw_award.Rows.Add("", "", "", "中奖总额", zjzhus)
        Dgw_award.Rows.Add("", "", "", "利润总额", syzhu)
        Dgw_award.Rows.Add("其它:", "", "", "", "")
        Dgw_award.Rows.Add("", "中前区号", "注数", "", "")
        ' Lists the bet count for 5 front matches down to 0, regardless of the back numbers.
        For i = 0 To 5
            Dgw_award.Rows.Add("", "中 " & 5 - i, mg(5 - i), "", "")
        Next

        ' Hides and resets the bar so the next run starts from zero.
        Fm_main.Bar1.Visible = False
        Fm_main.Bar1.Value = 0
        Fm_main.lb_wning.Text = "中奖查询完成..."
        Me.Activate()
        Me.WindowState = FormWindowState.Normal
    End Sub

    Private Sub Cmb_imp_qnum_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmb_imp_qnum.SelectedIndexChanged
        ' Passing 1 enables the warning for a period without a draw result.
        S_getawrd(1)
    End Sub

    Private Sub Btn_yn_award_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_yn_award.Click
        s_sql_award() '开奖查询
    End Sub
End Class
