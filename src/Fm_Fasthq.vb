''' <summary>
''' Lets the user pick back-area balls from twelve toggle buttons and merges pairs of the picked
''' balls onto the bet rows held in Fm_main.TmpTB. Selection lives only in each button's BackColor:
''' LightSkyBlue means picked and WhiteSmoke means not. The click handlers and the select-all button
''' flip that colour, and s_merger reads it. s_merger turns the picked ball texts into pairs, then
''' either crosses every row with every pair through the staging table Fm_main.TTB, or appends one
''' pair per row in rotation. Finally it has Fm_main recompute results, showing progress on
''' Fm_main.Bar1.
''' </summary>
Public Class Fm_fasthq
    ''' <summary>
    ''' In this form it is used only to show messages through S_MsgA.
    ''' </summary>
    Dim kfunc As New KFUN

    Private Sub Fm_fasthq_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Clears every selection when the form loads; F_tzbtn is called again on each pass, each
        ' time building a fresh array of the same twelve buttons.
        For i = 0 To F_tzbtn.length - 1
            F_tzbtn()(i).BackColor = Color.WhiteSmoke
        Next
    End Sub

    ''' <summary>
    ''' Returns the twelve ball buttons in display order as a new array on each call; it has no
    ''' declared return type, so callers reach Length and the items late-bound.
    ''' </summary>
    Public Function F_tzbtn()
        Dim btn(11) As Button
        btn(0) = Btn_01
        btn(1) = Btn_02
        btn(2) = Btn_03
        btn(3) = Btn_04
        btn(4) = Btn_05
        btn(5) = Btn_06
        btn(6) = Btn_07
        btn(7) = Btn_08
        btn(8) = Btn_09
        btn(9) = Btn_10
        btn(10) = Btn_11
        btn(11) = Btn_12
        Return btn
    End Function
    ''' <summary>
    ''' Flips a button between picked and unpicked; a button with any other colour is left unchanged
    ''' and is never counted as picked by s_merger.
    ''' </summary>
    Public Sub s_btn_ball(ByVal s As Button)
        If s.BackColor = Color.WhiteSmoke Then
            s.BackColor = Color.LightSkyBlue
        ElseIf s.BackColor = Color.LightSkyBlue Then
            s.BackColor = Color.WhiteSmoke
        End If
    End Sub
    ''' <summary>
    ''' Each of the twelve click handlers only toggles its own button.
    ''' </summary>
    Private Sub Btn_01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_01.Click
        s_btn_ball(Btn_01)
    End Sub

    Private Sub Btn_02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_02.Click
        s_btn_ball(Btn_02)
    End Sub

    Private Sub Btn_03_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_03.Click
        s_btn_ball(Btn_03)
    End Sub

    Private Sub Btn_04_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_04.Click
        s_btn_ball(Btn_04)
    End Sub

    Private Sub Btn_05_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_05.Click
        s_btn_ball(Btn_05)
    End Sub

    Private Sub Btn_06_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_06.Click
        s_btn_ball(Btn_06)
    End Sub

    Private Sub Btn_07_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_07.Click
        s_btn_ball(Btn_07)
    End Sub

    Private Sub Btn_08_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_08.Click
        s_btn_ball(Btn_08)
    End Sub

    Private Sub Btn_09_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_09.Click
        s_btn_ball(Btn_09)
    End Sub

    Private Sub Btn_10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_10.Click
        s_btn_ball(Btn_10)
    End Sub

    Private Sub Btn_11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_11.Click
        s_btn_ball(Btn_11)
    End Sub

    Private Sub Btn_12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_12.Click
        s_btn_ball(Btn_12)
    End Sub

    Private Sub Btn_cln_alltzunum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_cln_alltzunum.Click
        ' The caption doubles as state: "全" selects all twelve and switches the caption to "清",
        ' "清" clears all and switches back, and any other caption does nothing.
        If Btn_cln_alltzunum.Text = "全" Then
            For i = 0 To F_tzbtn.length - 1
                F_tzbtn()(i).BackColor = Color.LightSkyBlue
            Next
            Btn_cln_alltzunum.Text = "清"
        ElseIf Btn_cln_alltzunum.Text = "清" Then
            For i = 0 To F_tzbtn.length - 1
                F_tzbtn()(i).BackColor = Color.WhiteSmoke
            Next
            Btn_cln_alltzunum.Text = "全"
        End If
    End Sub

    ''' <summary>
    ''' Checks run in order (at least two balls, the full-mode size cap, a merge mode, then existing
    ''' back-area numbers), and each failure exits before TmpTB or TTB is touched.
    ''' </summary>
    Public Sub s_merger()   '前后区
        Dim jisji As Integer = 0
        Dim jisji1 As Integer = 0
        Dim i, j, k As Integer
        Dim ts As Integer
        Dim yb1 As Integer = 0
        Dim yb2 As Integer = 0
        Dim ball_hou() As String
        ts = 0
        Dim hbq As String = ""
        For i = 0 To F_tzbtn.length - 1
            If F_tzbtn()(i).BackColor = Color.LightSkyBlue Then jisji += 1
        Next
        If jisji < 2 Then
            kfunc.S_MsgA("必须至少选择2个后区号码!")
            Exit Sub
        Else
            ' ball_hou receives the picked texts in button order.
            ReDim ball_hou(jisji - 1)
            For i = 0 To F_tzbtn.length - 1
                If F_tzbtn()(i).BackColor = Color.LightSkyBlue Then
                    jisji1 += 1
                    ball_hou(jisji1 - 1) = F_tzbtn()(i).text
                End If
            Next
            ' n picked balls give n(n-1)/2 pairs, e.g. 4 balls give 6; n(n-1) is always even, so
            ' the division is exact.
            ts = ((ball_hou.Length * (ball_hou.Length - 1)) / 2)  '计算合并总注数
            jisji = 0
            Dim ball_hou2() As String
            ReDim ball_hou2(ts - 1)
            ' A pair is kept only when the earlier button's text compares less than the later
            ' one's as strings, so picking 01, 03 and 07 gives "01 03", "01 07", "03 07".
            For i = 0 To ball_hou.Length - 2
                For j = 0 To ball_hou.Length - 1
                    If ball_hou(i) < ball_hou(j) Then
                        jisji += 1
                        ball_hou2(jisji - 1) = ball_hou(i) + " " + ball_hou(j)
                    End If
                Next
            Next

            ' Full-mode combinations are capped before any work starts. For example, 100,000 rows ×
            ' 15 pairs (6 balls) = 1,500,000 is rejected. Rotation keeps the row count.
            If Rad_all.Checked And Fm_main.TmpTB.Rows.Count * ball_hou2.Length > 1000000 Then
                kfunc.S_MsgA("合并后的注数超过一百万注，" + vbCrLf + "合并很耗费时间且对购彩已无实际意义！" + vbCrLf + vbCrLf + "请减少前区注数或后区球再试！")
                Fm_main.Bar1.Visible = False
                Fm_main.Bar1.Value = 0
                Exit Sub
            End If


            ' fs 1 is full merge and 2 is rotation; Rad_all wins if both are checked, and with
            ' neither checked the merge stops with a message.
            Dim fs As Integer = 0
            If Rad_all.Checked = False And Rad_blue.Checked = False Then
                fs = 0
            ElseIf Rad_all.Checked = True Then
                fs = 1
            ElseIf Rad_blue.Checked = True Then
                fs = 2
            End If
            If fs = 0 Then
                kfunc.S_MsgA("请选择一种合并方式!")
                Exit Sub
            End If

            ' Separator choice: 0 joins row and pair with " + ", 1 with ":"; if neither radio
            ' button is checked it stays 0.
            Dim ffgf As Integer = 0
            If RadioButton1.Checked = True Then
                ffgf = 0
            ElseIf RadioButton2.Checked = True Then
                ffgf = 1
            End If
            If Fm_main.dgw.Rows(0).Cells(1).Value.ToString.Length > 14 Then '检测后区投注结果中是否存在后区号码
                Dim r As MsgBoxResult
                r = MsgBox("提醒:" + vbCrLf + vbCrLf + "   投注结果中已经存在后区号码!" + vbCrLf + vbCrLf + "　  ● 先清除后区球再合并,请点击‘确定’;" + vbCrLf + "　  ● 不想合并,请点击‘取消’!", MsgBoxStyle.OkCancel + vbQuestion, "谨慎操作...")
                ' OK strips the back-area numbers through S_delhou and carries on with the merge;
                ' Cancel leaves everything as it was.
                If r = MsgBoxResult.Ok Then
                    Fm_main.S_delhou()
                Else
                    Exit Sub
                End If
            End If

            If fs = 1 Then  '全部合并
                Fm_main.S_cln_TTB()
                Fm_main.Bar1.Visible = True
                Fm_main.Bar1.Value = 0
                ' The maximum counts blocks of 5000 adds plus one, e.g. 12,000 rows × 6 pairs =
                ' 72,000 gives 15, and the bar steps once per 5000 adds, reaching 14; the cap
                ' above keeps the maximum at most 201.
                Fm_main.Bar1.Maximum = Int(Fm_main.TmpTB.Rows.Count * ball_hou2.Length / 5000) + 1
                yb1 = 0
                yb2 = 0
                ' Every row is crossed with every pair into TTB, so r rows become r × pairs rows.
                For i = 0 To Fm_main.TmpTB.Rows.Count - 1
                    hbq = ""
                    For j = 0 To ball_hou2.Length - 1   '遍历合并总注数
                        yb2 += 1
                        If ffgf = 0 Then
                            hbq = Fm_main.TmpTB.Rows(i)(0) & " + " & ball_hou2(j)
                        Else
                            hbq = Fm_main.TmpTB.Rows(i)(0) & ":" & ball_hou2(j)
                        End If
                        Fm_main.TTB.Rows.Add(hbq, 0)
                        If yb2 Mod 5000 = 0 Then
                            yb1 += 1
                            Fm_main.Bar1.Value = yb1
                        End If
                    Next
                Next
                ' TTB is only a staging table: TmpTB is emptied and refilled from TTB's first
                ' column with 0 in the second, then TTB is cleared before S_cal_result runs on the
                ' merged rows.
                Fm_main.S_cln_TmpTB()
                For i = 0 To Fm_main.TTB.Rows.Count - 1
                    Fm_main.TmpTB.Rows.Add(Fm_main.TTB.Rows(i)(0), 0)
                Next
                Fm_main.S_cln_TTB()
                Fm_main.S_cal_result()
                Me.Hide()
                Fm_main.Activate()
                Fm_main.Bar1.Visible = False
                Fm_main.Bar1.Value = 0
                Fm_main.lb_wning.Text = "前后区合并完成..."
                Fm_main.Update()
            ElseIf fs = 2 Then ' 仅后区球循环合并

                yb1 = 0
                yb2 = 0
                ' For each row exactly one k, namely i Mod pairs, passes the test, so this count
                ' equals TmpTB's row count and sizes the bar.
                For i = 0 To Fm_main.TmpTB.Rows.Count - 1
                    For k = 0 To ball_hou2.Length - 1  '遍历合并总注数
                        If (i - k) Mod ball_hou2.Length = 0 Then
                            yb1 += 1
                        End If
                    Next
                Next

                Fm_main.Bar1.Visible = True
                Fm_main.Bar1.Value = 0
                Fm_main.Bar1.Maximum = Int(yb1 / 5000) + 1
                yb1 = 0
                ' Rows are edited in place and keep their count: row i receives pair i Mod pairs,
                ' so with 3 pairs rows 0, 3 and 6 get the first pair and rows 1 and 4 the second.
                For i = 0 To Fm_main.TmpTB.Rows.Count - 1
                    hbq = ""
                    For j = 0 To ball_hou2.Length - 1  '遍历合并总注数
                        If (i - j) Mod ball_hou2.Length = 0 Then
                            yb2 += 1
                            If ffgf = 0 Then
                                Fm_main.TmpTB.Rows(i)(0) = Fm_main.TmpTB.Rows(i)(0) & " + " & ball_hou2(j)
                            Else
                                Fm_main.TmpTB.Rows(i)(0) = Fm_main.TmpTB.Rows(i)(0) & ":" & ball_hou2(j)
                            End If

                            If yb2 Mod 5000 = 0 Then
                                yb1 += 1
                                Fm_main.Bar1.Value = yb1

                            End If
                        End If
                    Next
                Next
                ' Unlike full mode, S_cal_result runs here only after the bar has been hidden.
                Me.Hide()
                Fm_main.Activate()
                Fm_main.Bar1.Visible = False
                Fm_main.Bar1.Value = 0
                Fm_main.S_cal_result()
                Fm_main.lb_wning.Text = "前后区合并完成..."
                Fm_main.Update()

            End If
        End If
    End Sub

    Private Sub Btn_touzu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_touzu.Click
        s_merger()
    End Sub

End Class
